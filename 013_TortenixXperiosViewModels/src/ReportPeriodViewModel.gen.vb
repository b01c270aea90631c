' Wraps one report period record for data binding. Each field getter reads from the loaded
' ReportPeriodModel, falls back to the lookup view model when no model is loaded, and returns
' fixed values in design mode. Each field setter writes through to the model, raises change
' notification, then marks the model, this item and (when attached) the parent collection as
' modified, and passes the old value to PropertyModified. Companion _Label, _ToolTip, _Visible and
' _Formatted properties let user code override captions, tooltips, visibility and display text
' before falling back to language strings and view-mode rules. GetItemAsync fetches the model
' through ReportPeriodProxy, while SaveDataAsync chains user hooks, the proxy update and a lookup
' sync, stopping at the first failed reply.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Item view model for one report period, held in a ReportPeriodViewModelCollection or standing
''' alone when built without one. The model, lookup, parent and modified state that every property
''' here reads and writes live in the base class.
''' </summary>
Public Class ReportPeriodViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Initialise Classes"

    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing for a standalone item, which is
    ''' why RootViewModel and GetItemAsync test it before use.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ReportPeriodViewModelCollection
        Get
            ' The base value is returned as this typed collection, so the constructor's
            ' ParentCollection argument is what comes back here.
            Return Me.ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Shadows the base member so callers get a ReportPeriodModel, while storage stays in
    ''' ItemModelBase so base-class code sees the same instance. Nothing means no record is loaded,
    ''' and then every field setter does nothing at all.
    ''' </summary>
    Public Shadows Property ItemModel As ReportPeriodModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As ReportPeriodModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Initialise Lookup"

    ''' <summary>
    ''' Typed view of the base LKViewModel. Field getters read from it by column name only when
    ''' ItemModel is Nothing, for example for a lookup-only row before EnsureItemLoadedAsync has
    ''' fetched the full record.
    ''' </summary>
    Public ReadOnly Property LKReportPeriodViewModel As LKReportPeriodViewModel

        Get
            Return MyBase.LKViewModel
        End Get
    End Property

#End Region

#Region "Property Events"

    ''' <summary>
    ''' The getter tests in a fixed order: design mode first, then the loaded model, then the lookup
    ''' row. With neither a model nor a lookup, Nothing converts to False for a Boolean.
    ''' </summary>
    <VSEditor("tblReportPeriod", "Archive")>
    Public Property Archive() As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                ' The lookup is read by the column name "Archive", matching the name in the
                ' VSEditor attribute.
                Return LKReportPeriodViewModel.GetValue(Of Boolean)("Archive")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' With no model loaded, the assigned value is dropped, no flags change and no
            ' notification is raised; the lookup row is never written by a setter.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue, so PropertyModified receives the value held
                ' before this assignment.
                Dim savedValue = ItemModel.Archive
                ' Only the Boolean result of ChangePropertyValue decides whether notifications
                ' fire. The modified flags below are set even when it returns False.
                Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.Archive, value, "Archive")
                If raisePropertyChanged Then
                    Me.RaisePropertyChanged("Archive")
                End If
                ' Marks the model, then the parent collection if this item is attached to it, then
                ' this view model. A detached item leaves its collection's Modified flag alone.
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Called last, after all flags are set, with the field name, the captured old
                ' value and True.
                Me.PropertyModified(Of Boolean)("Archive", savedValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code can supply the caption through the ByRef dsc argument and a True result. Otherwise
    ''' the language string keyed by the field name is used, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Archive", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show result from user code wins outright. Notspecified falls back to the standard
    ''' rules, and any other result hides the field. For this Boolean the standard rule shows it in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip takes precedence. When it comes back empty, the language key with the
    ''' _ToolTip suffix is used, with an "Enter ..." English fallback.
    ''' </summary>
    Public ReadOnly Property Archive_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("Archive")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' User code may supply the display text through overrideString. Otherwise the date is
    ''' formatted under the current thread's UI culture as a two-digit day, an abbreviated month
    ''' name and a two-digit year, so the month name follows that culture's language.
    ''' </summary>
    Public ReadOnly Property AttendanceFromDate_Formatted() As String
        Get
            Dim overrideString As String = ""
            If UserGetFormattedValue("AttendanceFromDate", overrideString) = True Then
                Return overrideString
            End If
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AttendanceFromDate)
        End Get
    End Property

    ''' <summary>
    ''' Like the other date fields, design mode returns a fixed date. With neither a model nor a
    ''' lookup, Nothing yields DateTime's default value, which the matching _Visible property treats
    ''' as unset.
    ''' </summary>
    <VSEditor("tblReportPeriod", "AttendanceFromDate")>
    Public Property AttendanceFromDate() As DateTime
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AttendanceFromDate
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                Return LKReportPeriodViewModel.GetValue(Of DateTime)("AttendanceFromDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.AttendanceFromDate
                ' The raw name and the _Formatted name are raised together, so bound text showing
                ' the formatted date refreshes along with the value.
                Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.AttendanceFromDate, value, "AttendanceFromDate")
                If raisePropertyChanged Then
                    Me.RaisePropertyChanged("AttendanceFromDate")
                    Me.RaisePropertyChanged("AttendanceFromDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' The generic type argument matches the field type, so the old value reaches
                ' PropertyModified as a DateTime.
                Me.PropertyModified(Of DateTime)("AttendanceFromDate", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AttendanceFromDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AttendanceFromDate", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("AttendanceFromDate", "Attendance From Date")
        End Get
    End Property

    ''' <summary>
    ''' In View mode, the field is hidden while the date equals DateTime's default value, that is,
    ''' when nothing has been set. Add and Modify always show it. Any other view mode leaves the
    ''' inner Select and reaches the final Return True.
    ''' </summary>
    Public ReadOnly Property AttendanceFromDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AttendanceFromDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModelMode.View
                            If AttendanceFromDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModelMode.Add,
                             TortenixCoreEnums.ViewModelMode.Modify
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property AttendanceFromDate_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("AttendanceFromDate")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("AttendanceFromDate_ToolTip", "Enter Attendance From Date")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Uses the same override-then-format path as AttendanceFromDate_Formatted, applied to
    ''' AttendanceToDate.
    ''' </summary>
    Public ReadOnly Property AttendanceToDate_Formatted() As String
        Get
            Dim overrideString As String = ""
            If UserGetFormattedValue("AttendanceToDate", overrideString) = True Then
                Return overrideString
            End If
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AttendanceToDate)
        End Get
    End Property

    ''' <summary>
    ''' Read from the model, or from the lookup column of the same name when no model is loaded.
    ''' </summary>
    <VSEditor("tblReportPeriod", "AttendanceToDate")>
    Public Property AttendanceToDate() As DateTime
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AttendanceToDate
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                Return LKReportPeriodViewModel.GetValue(Of DateTime)("AttendanceToDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.AttendanceToDate
                Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.AttendanceToDate, value, "AttendanceToDate")
                ' Raising AttendanceToDate_Formatted as well keeps the displayed text in step with
                ' the stored date.
                If raisePropertyChanged Then
                    Me.RaisePropertyChanged("AttendanceToDate")
                    Me.RaisePropertyChanged("AttendanceToDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                Me.PropertyModified(Of DateTime)("AttendanceToDate", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AttendanceToDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AttendanceToDate", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("AttendanceToDate", "Attendance To Date")
        End Get
    End Property

    ''' <summary>
    ''' Uses the same visibility rule as AttendanceFromDate_Visible, keyed on AttendanceToDate:
    ''' hidden in View mode while the date is DateTime's default value.
    ''' </summary>
    Public ReadOnly Property AttendanceToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AttendanceToDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModelMode.View
                            If AttendanceToDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModelMode.Add,
                             TortenixCoreEnums.ViewModelMode.Modify
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property AttendanceToDate_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("AttendanceToDate")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("AttendanceToDate_ToolTip", "Enter Attendance To Date")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' The displayed FromDate goes through the same user override, then the same culture-aware
    ''' format as the attendance dates.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted() As String
        Get
            Dim overrideString As String = ""
            If UserGetFormattedValue("FromDate", overrideString) = True Then
                Return overrideString
            End If
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FromDate)
        End Get
    End Property

    ''' <summary>
    ''' Holds the start of the report period. Design mode, model and lookup fallbacks work as for
    ''' the other date fields.
    ''' </summary>
    <VSEditor("tblReportPeriod", "FromDate")>
    Public Property FromDate() As DateTime
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FromDate
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                Return LKReportPeriodViewModel.GetValue(Of DateTime)("FromDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            ' As in every setter here, the modified flags and PropertyModified run after the write
            ' whether or not ChangePropertyValue reported a change.
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.FromDate
                Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.FromDate, value, "FromDate")
                If raisePropertyChanged Then
                    Me.RaisePropertyChanged("FromDate")
                    Me.RaisePropertyChanged("FromDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                Me.PropertyModified(Of DateTime)("FromDate", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("FromDate", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode only while FromDate still holds DateTime's default value; shown in Add
    ''' and Modify.
    ''' </summary>
    Public ReadOnly Property FromDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModelMode.View
                            If FromDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModelMode.Add,
                             TortenixCoreEnums.ViewModelMode.Modify
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The tooltip key is the field name plus _ToolTip, so translations are keyed separately from
    ''' the caption.
    ''' </summary>
    Public ReadOnly Property FromDate_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("FromDate")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag with no dependent display property, so its setter raises only its own name on
    ''' change.
    ''' </summary>
    <VSEditor("tblReportPeriod", "OpenPublish")>
    Public Property OpenPublish() As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OpenPublish
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                Return LKReportPeriodViewModel.GetValue(Of Boolean)("OpenPublish")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.OpenPublish
                Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.OpenPublish, value, "OpenPublish")
                If raisePropertyChanged Then
                    Me.RaisePropertyChanged("OpenPublish")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                Me.PropertyModified(Of Boolean)("OpenPublish", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OpenPublish_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("OpenPublish", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("OpenPublish", "Open Publish")
        End Get
    End Property

    ''' <summary>
    ''' The Notspecified branch shows this flag in every view mode, including View.
    ''' </summary>
    Public ReadOnly Property OpenPublish_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenPublish")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property OpenPublish_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("OpenPublish")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("OpenPublish_ToolTip", "Enter Open Publish")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag read from the model or from the lookup column OpenReporting, and False when
    ''' neither is available.
    ''' </summary>
    <VSEditor("tblReportPeriod", "OpenReporting")>
    Public Property OpenReporting() As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OpenReporting
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                Return LKReportPeriodViewModel.GetValue(Of Boolean)("OpenReporting")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.OpenReporting
                Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.OpenReporting, value, "OpenReporting")
                If raisePropertyChanged Then
                    Me.RaisePropertyChanged("OpenReporting")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                Me.PropertyModified(Of Boolean)("OpenReporting", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OpenReporting_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("OpenReporting", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("OpenReporting", "Open Reporting")
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as OpenPublish_Visible: user code decides first, and otherwise the
    ''' flag is always shown.
    ''' </summary>
    Public ReadOnly Property OpenReporting_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenReporting")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property OpenReporting_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("OpenReporting")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("OpenReporting_ToolTip", "Enter Open Reporting")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' The record's key. GetItemAsync without an ID and EnsureItemLoadedAsync fetch by this value.
    ''' Without a model it comes from the lookup's "ID" column, not a column named ReportPeriod.
    ''' With neither, Nothing gives Guid's default value.
    ''' </summary>
    <VSEditor("tblReportPeriod", "ReportPeriod")>
    Public Property ReportPeriod() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReportPeriod
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                Return LKReportPeriodViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Changing the key changes only the in-memory model. A later GetItemAsync() call
            ' without an ID would fetch by the new value.
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.ReportPeriod
                Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.ReportPeriod, value, "ReportPeriod")
                If raisePropertyChanged Then
                    Me.RaisePropertyChanged("ReportPeriod")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                Me.PropertyModified(Of Guid)("ReportPeriod", savedValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The caption falls back to the language key ReportPeriod when user code supplies none.
    ''' </summary>
    Public ReadOnly Property ReportPeriod_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ReportPeriod", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("ReportPeriod", "Report Period")
        End Get
    End Property

    Public ReadOnly Property ReportPeriod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPeriod")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ReportPeriod_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("ReportPeriod")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ReportPeriod_ToolTip", "Enter Report Period")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' A text field limited to 100 characters by its VSEditor attribute. In design mode it returns
    ''' a marker string that names the field.
    ''' </summary>
    <VSEditor("tblReportPeriod", "ReportPeriodDsc", MaxLength:=100)>
    Public Property ReportPeriodDsc() As String
        Get
            If IsDesignMode Then
                Return "(ReportPeriodDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReportPeriodDsc
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                Return LKReportPeriodViewModel.GetValue(Of String)("ReportPeriodDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' An assignment of Nothing is ignored entirely, with no notification and no flag
            ' changes. An empty string is still written through.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim savedValue = ItemModel.ReportPeriodDsc
                    Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.ReportPeriodDsc, value, "ReportPeriodDsc")
                    If raisePropertyChanged Then
                        Me.RaisePropertyChanged("ReportPeriodDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    Me.PropertyModified(Of String)("ReportPeriodDsc", savedValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The English fallback here is the same text as the ReportPeriod caption, so the two captions
    ''' differ only by their language keys.
    ''' </summary>
    Public ReadOnly Property ReportPeriodDsc_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ReportPeriodDsc", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("ReportPeriodDsc", "Report Period")
        End Get
    End Property

    ''' <summary>
    ''' In View mode, the description is hidden when it compares equal to "". VB string equality
    ''' also treats Nothing as equal to "", so a missing description hides it too.
    ''' </summary>
    Public ReadOnly Property ReportPeriodDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPeriodDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModelMode.View
                            If ReportPeriodDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModelMode.Add,
                             TortenixCoreEnums.ViewModelMode.Modify
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ReportPeriodDsc_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("ReportPeriodDsc")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ReportPeriodDsc_ToolTip", "Enter Report Period")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' A Guid reference to a service type. When no model is loaded it is read from the lookup's
    ''' ServiceType column.
    ''' </summary>
    <VSEditor("tblReportPeriod", "ServiceType")>
    Public Property ServiceType() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                Return LKReportPeriodViewModel.GetValue(Of Guid)("ServiceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.ServiceType
                Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType")
                If raisePropertyChanged Then
                    ' Alongside its own name, ServiceType_ServiceTypeLK is raised, so bindings on
                    ' that name re-read after the Guid changes.
                    Me.RaisePropertyChanged("ServiceType")
                    Me.RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                Me.PropertyModified(Of Guid)("ServiceType", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ServiceType", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' User code may hide or show this field; otherwise it is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("ServiceType")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Formats ToDate the same way as FromDate_Formatted, unless user code supplies the text.
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted() As String
        Get
            Dim overrideString As String = ""
            If UserGetFormattedValue("ToDate", overrideString) = True Then
                Return overrideString
            End If
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ToDate)
        End Get
    End Property

    ''' <summary>
    ''' Holds the end of the report period, with the same design-mode, model and lookup fallbacks as
    ''' FromDate.
    ''' </summary>
    <VSEditor("tblReportPeriod", "ToDate")>
    Public Property ToDate() As DateTime
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ToDate
            ElseIf LKReportPeriodViewModel IsNot Nothing Then
                Return LKReportPeriodViewModel.GetValue(Of DateTime)("ToDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.ToDate
                Dim raisePropertyChanged As Boolean = ChangePropertyValue(ItemModel.ToDate, value, "ToDate")
                If raisePropertyChanged Then
                    ' The formatted name is raised here too, so a bound display of
                    ' ToDate_Formatted does not keep the old date.
                    Me.RaisePropertyChanged("ToDate")
                    Me.RaisePropertyChanged("ToDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                Me.PropertyModified(Of DateTime)("ToDate", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ToDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ToDate", dsc) = True Then
                Return dsc
            End If
            Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode while ToDate is DateTime's default value; shown in Add and Modify; any
    ''' other mode falls through to True.
    ''' </summary>
    Public ReadOnly Property ToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Standard VisibleSet
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModelMode.View
                            If ToDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModelMode.Add,
                             TortenixCoreEnums.ViewModelMode.Modify
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Prefers a user-defined tooltip; otherwise uses the ToDate_ToolTip language string.
    ''' </summary>
    Public ReadOnly Property ToDate_ToolTip() As String
        Get
            Dim tip = Me.UserDefinedToolTip("ToDate")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
            End If
            Return tip
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Walks up through the parent collection to the root. A standalone item has no root and
    ''' returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Sets all base state before InitialiseViewModel runs, so that call sees the parent, model,
    ''' lookup and flags already in place. Attach True needs a non-Nothing ParentCollection, because
    ''' the item is added to its VmList. With no collection, ParentViewModel becomes Nothing through
    ''' the null-conditional.
    ''' </summary>
    Public Sub New(ParentCollection As ReportPeriodViewModelCollection,
                   Attach As Boolean, ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)
        MyBase.ParentListCollection = ParentCollection
        MyBase.ParentViewModel = ParentCollection?.ParentViewModel
        MyBase.ItemModelBase = ItemModel
        ' When no lookup is passed, LKViewModel starts as Nothing and getters have no fallback
        ' besides the model.
        Me.LKViewModel = LKViewModel
        MyBase.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        If Attach Then
            ' Registration happens only for attached items, so a detached item is never added to
            ' the collection's VmList.
            Me.ParentCollection.VmList.Add(Me)
        End If
        MyBase.ItemTypeDsc = "ReportPeriods"
        InitialiseViewModel()
    End Sub


    ''' <summary>
    ''' Assigns a new lookup view model wrapping an empty LKReportPeriodModel, replacing whatever
    ''' LKViewModel held before.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vmLK As LKReportPeriodViewModel = New LKReportPeriodViewModel
        vmLK.LKReportPeriodModel = New LKReportPeriodModel
        MyBase.LKViewModel = vmLK
    End Sub

    ''' <summary>
    ''' Returns a fresh reply without any server call when a model is already present. Otherwise it
    ''' loads by ReportPeriod, which then comes from the lookup's ID column, or Guid's default value
    ''' if there is no lookup either.
    ''' </summary>
    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' If we already have an item bypass anybody calling the data layer
        If ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        End If

        ' We have to call the database
        Return Await GetItemAsync()

    End Function

    ''' <summary>
    ''' Fetches by the current key; see ReportPeriod for where that key comes from when no model is
    ''' loaded.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.ReportPeriod, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)


        ' Stored before the update check, so it is kept even when no fetch follows.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When the base class reports that no update is needed, the method returns a fresh reply
        ' and leaves ItemModel, the lookups and Modified untouched.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        'Load the lookup tables if reqd (e.g. for a grid)
        If ParentCollection Is Nothing Then
            ' Ensure that lookup tables linked to are loaded
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' The hook runs before the server request and after the lookup load, which happens only
        ' for a standalone item.
        BeforeGetItem()

        ' UseMaster is passed to the proxy constructor. The reply carries the Success flag and,
        ' when found, the model for ID.
        Dim serverReply As ServerModelReplyContext(Of ReportPeriodModel) = Await New ReportPeriodProxy(Me.UseMaster).GetReportPeriodModelAsync(ID)

        If serverReply.Success = True Then
            ' A successful reply without a model is turned into a failure with a not-found error
            ' and an empty ResultInformation, so callers handle a missing record like any other
            ' failed fetch.
            If serverReply.Model Is Nothing Then
                serverReply.ResultInformation = ""
                serverReply.Success = False
                serverReply.ErrorContext = New ErrorContext($"ReportPeriod with ID {ID} not found")
                Return serverReply.ToServerReplyContext
            Else
                ' Assigned through the shadowed property, so it lands in ItemModelBase. The field
                ' setters are not involved, so no per-field notifications fire here.
                Me.ItemModel = serverReply.Model

                ' Ensure that lookup lists are initialised
                Dim linkedTablesReply As ServerReplyContext = Await LoadLinkedTablesAsync()

                ' Replies from the linked-table load and the after-get hook are not checked. The
                ' method still returns the proxy reply.
                Dim afterGetReply As ServerReplyContext = Await AfterGetItemAsync()
                ' Cleared last, so the freshly fetched record starts unmodified whatever the hooks
                ' above did with the flag.
                Me.Modified = False

            End If

        End If

        ' On proxy failure, ItemModel keeps its previous value and the proxy's failure is returned
        ' as is.
        Return serverReply.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Completes at once with a new reply; nothing is fetched.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' GetItemAsync awaits this after storing the model. It completes at once with a new reply and
    ''' loads nothing.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Each stage runs only if the previous reply succeeded, and each replaces serverReply, so the
    ''' first failure stops the chain and is what the caller receives.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim serverReply As ServerReplyContext
        Dim LKReportPeriodProxy As ReportPeriodProxy = Nothing


        ' Before Update
        serverReply = Await BeforeUpdateUserCodeAsync()

        ' Save
        If serverReply.Success = True Then
            ' The proxy is created only in this stage. UpdateLKDataAsync below is reached only
            ' after this update succeeded, so it never receives the initial Nothing.
            LKReportPeriodProxy = New ReportPeriodProxy(Me.UseMaster)
            ' Sends ItemModel itself. Its WasAddedOrModified and WasDeleted flags are read again
            ' afterwards by UpdateLKDataAsync.
            serverReply = Await LKReportPeriodProxy.UpdateReportPeriodModelAsync(Me.ItemModel)

        End If

        ' After Update
        If serverReply.Success = True Then
            serverReply = Await AfterUpdateUserCodeAsync()
        End If

        ' Save the lookup data
        If serverReply.Success = True Then
            ' Modified is cleared before the lookup sync, and the sync's outcome does not change
            ' the returned reply.
            Me.Modified = False
            Await UpdateLKDataAsync(LKReportPeriodProxy)
        End If

        Return serverReply

    End Function

    ''' <summary>
    ''' Mirrors the saved record into the lookup data. An added or modified record is sent as a new
    ''' model copied field by field, a deleted one by key alone, and a record with neither flag
    ''' sends nothing. ItemModel must be non-Nothing here.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ReportPeriodProxy As ReportPeriodProxy) As Task
        ' Update Lookup

        If ItemModel.WasAddedOrModified Then
            ' A separate model is built from this view model's getters, which read ItemModel
            ' because it is loaded. The sync call therefore gets a copy of the ten values, never
            ' the ItemModel instance.
            Dim listRecordsModel As New ReportPeriodModel
            listRecordsModel.ReportPeriod = Me.ReportPeriod
            listRecordsModel.ReportPeriodDsc = Me.ReportPeriodDsc
            listRecordsModel.ServiceType = Me.ServiceType
            listRecordsModel.FromDate = Me.FromDate
            listRecordsModel.ToDate = Me.ToDate
            listRecordsModel.OpenReporting = Me.OpenReporting
            listRecordsModel.OpenPublish = Me.OpenPublish
            listRecordsModel.AttendanceFromDate = Me.AttendanceFromDate
            listRecordsModel.AttendanceToDate = Me.AttendanceToDate
            listRecordsModel.Archive = Me.Archive
            ' The same proxy that performed the save is reused for the sync, with True as the
            ' first argument.
            Await ReportPeriodProxy.UpdateReportPeriodToSyncAsync(True, listRecordsModel)
        ElseIf ItemModel.WasDeleted Then
            ' Only the key is sent to remove the lookup entry.
            Await ReportPeriodProxy.DeleteReportPeriodToSyncAsync(True, Me.ReportPeriod)
        End If

        Return
    End Function

#Region "Initialise Lookups"

    ''' <summary>
    ''' This class has no lookup tables to load, so the method marks LookupsLoaded and reports True.
    ''' GetItemAsync assigns that same result to LookupsLoaded again.
    ''' </summary>
    Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
