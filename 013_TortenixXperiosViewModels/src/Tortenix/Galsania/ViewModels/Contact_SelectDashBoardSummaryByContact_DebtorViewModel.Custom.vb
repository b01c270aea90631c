' Wraps one row of a per-contact debtor dashboard summary model for data binding, exposing each
' model field through a property that reads and writes the ItemModel held in the base class. Each
' field has a value property plus _Label, _Visible and _ToolTip companions, and each date field
' also has a _Formatted string. The companions first ask a base-class user hook (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and use built-in behaviour
' only when the hook supplies nothing. Writes go through ChangePropertyValue, and PropertyChanged
' is raised only when it reports a change. In design mode the field getters return fixed values
' without touching the model, and the constructor skips all parent wiring.
Imports Tortenix.Xperios.ViewModels
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels

    ''' <summary>
    ''' Item view model for one summary row, owned by a
    ''' Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection. It keeps no fields of its
    ''' own: the parent link and the model both live in ListItemBaseViewModel (ParentListCollection
    ''' and ItemModelBase), and the properties here only cast or forward them, so replacing either
    ''' on the base changes what every property below reads.
    ''' </summary>
    Public Class Contact_SelectDashBoardSummaryByContact_DebtorViewModel
        Inherits ListItemBaseViewModel

#Region "Constructor"
        ''' <summary>
        ''' Instansiates the ViewModel
        ''' </summary>
        Public Sub New(ByVal ParentCollection As Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection, ByVal Attach As Boolean)
            ' The base constructor runs first, so the base-class state read below
            ' (ParentListCollection, ItemTypeDsc, the user hooks) exists before anything is
            ' assigned to it.
            MyBase.New()

            ' In design mode the parent link is never set and the item is never added to a list,
            ' so ParentCollection stays Nothing for designer-created instances.
            ' ParentUpdateableViewModel and ParentContainerViewModel at the end of the class check
            ' for that case.
            If Bootstrapper.IsDesignMode = False Then
                'Sets the ParentCollection reference to the Collection ViewModel
                MyBase.ParentListCollection = ParentCollection
                ' Attached records the caller's choice whatever its value, so code elsewhere can
                ' tell a listed item from a detached one built with the same parent reference.
                Me.Attached = Attach
                ' The add reads VmList through the ParentCollection property, which casts the
                ' ParentListCollection assigned just above, so that assignment must come first.
                ' With Attach = True a Nothing ParentCollection argument fails here with a
                ' NullReferenceException; with Attach = False a Nothing parent is allowed and the
                ' item simply has no owner.
                If Attach = True Then
                    'Adds itself to the Parent Collection
                    Me.ParentCollection.VmList.Add(Me)
                End If
            End If

            ' ItemTypeDsc is assigned on both the design-time and runtime paths and before
            ' InitialiseViewModel is called, so that routine always runs with the item type set.
            Me.ItemTypeDsc = "Contact_SelectDashBoardSummaryByContact_Debtors"

            'Call the shared intialisation routine
            InitialiseViewModel()

        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' Returns the Parent Collection ViewModel
        ''' </summary>
        Public ReadOnly Property ParentCollection() As Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection
            Get
                ' DirectCast returns Nothing when the base reference is Nothing and throws
                ' InvalidCastException if the base holds a collection of any other type. Every
                ' item built through the constructor above stores the typed collection, so the
                ' cast holds for them.
                Return DirectCast(MyBase.ParentListCollection, Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection)
            End Get
        End Property

        ''' <summary>
        ''' Returns the ItemModelBase Property as the Contact_SelectDashBoardSummaryByContact_DebtorModel
        ''' </summary>
        Public Property ItemModel() As Contact_SelectDashBoardSummaryByContact_DebtorModel
            Get
                ' The typed view of ItemModelBase used by every field property below. A Nothing
                ' model is passed through, and each field getter and setter checks for it before
                ' reading or writing.
                Return DirectCast(MyBase.ItemModelBase, Contact_SelectDashBoardSummaryByContact_DebtorModel)
            End Get
            Set(ByVal value As Contact_SelectDashBoardSummaryByContact_DebtorModel)
                ' Assigning a new model only swaps the base reference; no PropertyChanged events
                ' for the field properties are raised here, so bound values refresh only if the
                ' caller or the base class raises them.
                MyBase.ItemModelBase = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable Guid field. Both getter branches hand back the model's value, so a model with
        ''' no value and a missing model both read as Nothing. The setter passes Nothing through to
        ''' the model, so this field can be cleared, which the string fields below do not allow.
        ''' </summary>
        <VSEditor("", "AcademicYear")>
        Public Property AcademicYear() As Nullable(Of Guid)
            Get
                ' The design-time branch returns before ItemModel is read, so the designer never
                ' dereferences a model that does not exist.
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.AcademicYear.HasValue Then
                        Return ItemModel.AcademicYear
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Guid))
                ' With no model attached the assignment is dropped silently: no exception and no
                ' event.
                If ItemModel IsNot Nothing Then
                    ' ChangePropertyValue receives the model field, the new value and the property
                    ' name, and its Boolean result decides whether an event goes out, so assigning
                    ' the value already held raises nothing.
                    If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("AcademicYear")
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Label text comes from the UserGetLabelDsc hook when it returns True, with strDsc holding
        ''' the hook's text; otherwise the language lookup is called with the key AcademicYear and
        ''' the text Academic Year.
        ''' </summary>
        Public ReadOnly Property AcademicYear_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("AcademicYear", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("AcademicYear", "Academic Year")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        ''' <summary>
        ''' Visibility resolves in two stages: the UserCodeCheckVisibility hook can force Hidden or
        ''' Visible, and only UseDefault falls through to the mode and value test below. For
        ''' example, UseDefault in View mode with no AcademicYear gives False, while the same row in
        ''' Edit or New mode gives True.
        ''' </summary>
        Public ReadOnly Property AcademicYear_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("AcademicYear")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        ' Only View mode hides empty values; any other ViewMode shows the field so
                        ' it can be filled in.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' Goes through the AcademicYear property, not the model, so a missing
                            ' model also counts as empty and hides the field.
                            If AcademicYear Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    ' Any hook result other than the three handled values hides the field.
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' The tooltip is whatever UserDefinedToolTip returns for the key; the following line
        ''' leaves an empty result empty, so this field has no language-file fallback, unlike the
        ''' few tooltips below that call GetLanguageString.
        ''' </summary>
        Public ReadOnly Property AcademicYear_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("AcademicYear")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Integer field: the model's value is returned as is, Nothing when it has none or
        ''' when there is no model, and the setter lets Nothing through so the number can be
        ''' cleared.
        ''' </summary>
        <VSEditor("", "AcademicYearNo")>
        Public Property AcademicYearNo() As Nullable(Of Integer)
            Get
                If Bootstrapper.IsDesignMode Then
                    ' The design-time value 1 is non-zero, so in View mode with the default rule
                    ' the designer shows this field.
                    Return 1
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.AcademicYearNo.HasValue Then
                        Return ItemModel.AcademicYearNo
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Integer))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.AcademicYearNo, value, "AcademicYearNo") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("AcademicYearNo")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property AcademicYearNo_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("AcademicYearNo", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property AcademicYearNo_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("AcademicYearNo")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' Comparing a Nullable(Of Integer) with 0 gives Nothing when the value
                            ' is missing, and If treats that as False. So in View mode a stored 0
                            ' hides the field, while a missing value takes the Else branch and
                            ' shows it: 0 gives False, Nothing gives True, 3 gives True.
                            If AcademicYearNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property AcademicYearNo_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("AcademicYearNo")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Returns the AcceptedDate formatted as a String
        ''' </summary>
        Public ReadOnly Property AcceptedDate_Formatted() As String
            Get
                ' Starts empty so that a missing date, with no hook override, shows as an empty
                ' string rather than Nothing.
                Dim FormattedValue As String = ""
                ' UserGetFormattedValue gets the first chance; when it returns True, whatever it
                ' left in FormattedValue is returned untouched, even if the date itself is
                ' missing.
                If UserGetFormattedValue("AcceptedDate", FormattedValue) = False Then
                    If AcceptedDate IsNot Nothing Then
                        ' The pattern dd-MMM-yy gives a two-digit day, the month abbreviation of
                        ' the current UI culture and a two-digit year, so the month text follows
                        ' the user's UI language while the order of the parts stays fixed.
                        FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptedDate)
                    End If
                End If
                Return FormattedValue
            End Get
        End Property

        ''' <summary>
        ''' Nullable Date field; its companion AcceptedDate_Formatted reads this property, so the
        ''' design-time date below also flows into the formatted text in the designer.
        ''' </summary>
        <VSEditor("", "AcceptedDate")>
        Public Property AcceptedDate() As Nullable(Of Date)
            Get
                If Bootstrapper.IsDesignMode Then
                    ' CDate converts the literal string to a Date at run time; the result is
                    ' returned only in design mode.
                    Return CDate("01-Jan-2000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.AcceptedDate.HasValue Then
                        Return ItemModel.AcceptedDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Date))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.AcceptedDate, value, "AcceptedDate") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("AcceptedDate")
                        ' The formatted companion is derived from this value, so its change is
                        ' raised in the same step; without it a binding to AcceptedDate_Formatted
                        ' would keep showing the old text.
                        RaisePropertyChanged("AcceptedDate_Formatted")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property AcceptedDate_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("AcceptedDate", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property AcceptedDate_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("AcceptedDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' A missing date hides the field only in View mode, under the
                            ' UseDefault rule; the hook can still force it either way.
                            If AcceptedDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property AcceptedDate_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("AcceptedDate")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' String field; the VSEditor attribute carries a MaxLength of 100, but neither the getter
        ''' nor the setter here checks or trims the length.
        ''' </summary>
        <VSEditor("", "ActivityDsc", MaxLength:=100)>
        Public Property ActivityDsc() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(ActivityDsc Value)"
                End If

                If ItemModel IsNot Nothing Then
                    ' Returns the model's string as is, which can be Nothing; callers that show it
                    ' should expect Nothing as well as an empty string.
                    Return ItemModel.ActivityDsc
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                ' A Nothing assignment is ignored entirely: the model keeps its old text and no
                ' event is raised. To blank the field, assign an empty string instead.
                If value IsNot Nothing Then
                    If ItemModel IsNot Nothing Then
                        If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                            'Raises the Property Changed Event
                            RaisePropertyChanged("ActivityDsc")
                        End If
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ActivityDsc_Label() As String
            Get
                Dim strDsc As String = ""
                ' The label key ActivityDsc is paired with the shorter text Activity rather than a
                ' spaced form of the key.
                If UserGetLabelDsc("ActivityDsc", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ActivityDsc", "Activity")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ActivityDsc_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ActivityDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' VB string comparison treats Nothing as equal to an empty string, so
                            ' in View mode both a missing description and an empty one hide the
                            ' field.
                            If ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ActivityDsc_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ActivityDsc")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Returns the ActivityEndDate formatted as a String
        ''' </summary>
        Public ReadOnly Property ActivityEndDate_Formatted() As String
            Get
                ' Same shape as AcceptedDate_Formatted, here for ActivityEndDate: hook first, then
                ' the fixed day-month-year pattern, empty when there is no date.
                Dim FormattedValue As String = ""
                If UserGetFormattedValue("ActivityEndDate", FormattedValue) = False Then
                    If ActivityEndDate IsNot Nothing Then
                        FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityEndDate)
                    End If
                End If
                Return FormattedValue
            End Get
        End Property

        <VSEditor("", "ActivityEndDate")>
        Public Property ActivityEndDate() As Nullable(Of Date)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.ActivityEndDate.HasValue Then
                        Return ItemModel.ActivityEndDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Date))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.ActivityEndDate, value, "ActivityEndDate") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("ActivityEndDate")
                        ' Raised together with ActivityEndDate so the bound formatted text follows
                        ' every real change of the date.
                        RaisePropertyChanged("ActivityEndDate_Formatted")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ActivityEndDate_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ActivityEndDate", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ActivityEndDate", "Activity End Date")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ActivityEndDate_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ActivityEndDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' Uses the property rather than the model, so in design mode the fixed
                            ' date makes the field visible.
                            If ActivityEndDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ActivityEndDate_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ActivityEndDate")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Non-nullable Guid field: without a model the getter's Return Nothing yields the type's
        ''' default value rather than a null, and the setter has no null guard because a Guid cannot
        ''' be Nothing.
        ''' </summary>
        <VSEditor("", "ActivityID")>
        Public Property ActivityID() As Guid
            Get
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityID
                Else
                    ' Nothing converts to the default Guid here, so a row with no model and a row
                    ' whose model holds the default value read the same.
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Guid)
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("ActivityID")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ActivityID_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ActivityID", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ActivityID", "Activity ID")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ActivityID_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ActivityID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    ' Both ViewMode branches return True, so under UseDefault this field is always
                    ' visible; only the hook results Hidden or an unhandled value can hide it.
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            Return True
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ActivityID_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ActivityID")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Returns the ActivityStartDate formatted as a String
        ''' </summary>
        Public ReadOnly Property ActivityStartDate_Formatted() As String
            Get
                Dim FormattedValue As String = ""
                If UserGetFormattedValue("ActivityStartDate", FormattedValue) = False Then
                    If ActivityStartDate IsNot Nothing Then
                        FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityStartDate)
                    End If
                End If
                Return FormattedValue
            End Get
        End Property

        <VSEditor("", "ActivityStartDate")>
        Public Property ActivityStartDate() As Nullable(Of Date)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.ActivityStartDate.HasValue Then
                        Return ItemModel.ActivityStartDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Date))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.ActivityStartDate, value, "ActivityStartDate") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("ActivityStartDate")
                        RaisePropertyChanged("ActivityStartDate_Formatted")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ActivityStartDate_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ActivityStartDate", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ActivityStartDate", "Activity Start Date")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ActivityStartDate_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ActivityStartDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If ActivityStartDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ActivityStartDate_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ActivityStartDate")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' One-character status code stored as a string (MaxLength 1 on the attribute); the setter,
        ''' like the other string setters, drops Nothing.
        ''' </summary>
        <VSEditor("", "ActivityStatus", MaxLength:=1)>
        Public Property ActivityStatus() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(ActivityStatus Value)"
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityStatus
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing Then
                    If ItemModel IsNot Nothing Then
                        If ChangePropertyValue(ItemModel.ActivityStatus, value, "ActivityStatus") Then
                            'Raises the Property Changed Event
                            RaisePropertyChanged("ActivityStatus")
                        End If
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ActivityStatus_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ActivityStatus", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ActivityStatus", "Activity Status")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ActivityStatus_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ActivityStatus")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' An empty or Nothing status hides the field in View mode; any other
                            ' code, whatever its letter, shows it.
                            If ActivityStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ActivityStatus_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ActivityStatus")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' One-character type code with the same string rules as ActivityStatus: Nothing writes are
        ''' dropped and an empty value is hidden in View mode.
        ''' </summary>
        <VSEditor("", "ActivityType", MaxLength:=1)>
        Public Property ActivityType() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(ActivityType Value)"
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityType
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing Then
                    If ItemModel IsNot Nothing Then
                        If ChangePropertyValue(ItemModel.ActivityType, value, "ActivityType") Then
                            'Raises the Property Changed Event
                            RaisePropertyChanged("ActivityType")
                        End If
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ActivityType_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ActivityType", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ActivityType", "Activity Type")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ActivityType_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ActivityType")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' The comparison is against the property, so with no model the Nothing
                            ' return counts as empty and the field is hidden in View mode.
                            If ActivityType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ActivityType_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ActivityType")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Plain Integer field: without a model the getter's Nothing becomes 0, so a missing model
        ''' and a stored 0 look the same to the visibility rule.
        ''' </summary>
        <VSEditor("", "ApplicantsRequireApproval")>
        Public Property ApplicantsRequireApproval() As Integer
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicantsRequireApproval
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Integer)
                If ItemModel IsNot Nothing Then
                    ' An Integer setter cannot receive Nothing, so unlike the string fields every
                    ' assigned value reaches ChangePropertyValue; assigning Nothing from VB code
                    ' arrives here as 0.
                    If ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("ApplicantsRequireApproval")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ApplicantsRequireApproval_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ApplicantsRequireApproval", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ApplicantsRequireApproval_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' In View mode 0 hides the field and any other value, negative
                            ' included, shows it; e.g. 0 gives False and 2 gives True.
                            If ApplicantsRequireApproval = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ApplicantsRequireApproval_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ApplicantsRequireApproval")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Returns the ApplicationDateTime formatted as a String
        ''' </summary>
        Public ReadOnly Property ApplicationDateTime_Formatted() As String
            Get
                ' ApplicationDateTime holds a date and time, but the dd-MMM-yy pattern shows only
                ' the day, month and year, so two values on the same day format identically.
                Dim FormattedValue As String = ""
                If UserGetFormattedValue("ApplicationDateTime", FormattedValue) = False Then
                    If ApplicationDateTime IsNot Nothing Then
                        ' String.Format is given the UI culture explicitly, so the month
                        ' abbreviation follows CurrentUICulture rather than the formatting culture
                        ' of the thread.
                        FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
                    End If
                End If
                Return FormattedValue
            End Get
        End Property

        <VSEditor("", "ApplicationDateTime")>
        Public Property ApplicationDateTime() As Nullable(Of Date)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.ApplicationDateTime.HasValue Then
                        Return ItemModel.ApplicationDateTime
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Date))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("ApplicationDateTime")
                        ' The formatted companion is refreshed in the same step; a change only in
                        ' the time part still raises it, though the formatted text stays the same.
                        RaisePropertyChanged("ApplicationDateTime_Formatted")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ApplicationDateTime_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ApplicationDateTime", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ApplicationDateTime")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If ApplicationDateTime Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ApplicationDateTime_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ApplicationDateTime")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Reference string limited to 20 characters by the attribute; the setter ignores Nothing
        ''' and otherwise hands the text to ChangePropertyValue unchanged.
        ''' </summary>
        <VSEditor("", "ApplicationRef", MaxLength:=20)>
        Public Property ApplicationRef() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(ApplicationRef Value)"
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicationRef
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing Then
                    If ItemModel IsNot Nothing Then
                        If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                            'Raises the Property Changed Event
                            RaisePropertyChanged("ApplicationRef")
                        End If
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ApplicationRef_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ApplicationRef", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ApplicationRef", "Application Ref")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ApplicationRef_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ApplicationRef")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' Nothing and empty both count as blank here, so a row with no
                            ' reference shows no field in View mode.
                            If ApplicationRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ApplicationRef_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ApplicationRef")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid reference; the setter accepts Nothing, so the link can be removed, and in
        ''' View mode a missing value hides the field.
        ''' </summary>
        <VSEditor("", "AssociatedHireID")>
        Public Property AssociatedHireID() As Nullable(Of Guid)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.AssociatedHireID.HasValue Then
                        Return ItemModel.AssociatedHireID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.AssociatedHireID, value, "AssociatedHireID") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("AssociatedHireID")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property AssociatedHireID_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("AssociatedHireID", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("AssociatedHireID", "Associated Hire ID")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property AssociatedHireID_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("AssociatedHireID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If AssociatedHireID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property AssociatedHireID_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("AssociatedHireID")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid with the same read, write and visibility rules as AssociatedHireID; the
        ''' language text equals the key.
        ''' </summary>
        <VSEditor("", "Booker")>
        Public Property Booker() As Nullable(Of Guid)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.Booker.HasValue Then
                        Return ItemModel.Booker
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("Booker")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property Booker_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("Booker", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("Booker", "Booker")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property Booker_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("Booker")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If Booker Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property Booker_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("Booker")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid; a missing ContactID reads as Nothing and hides the field in View mode,
        ''' while Edit and New modes always show it.
        ''' </summary>
        <VSEditor("", "ContactID")>
        Public Property ContactID() As Nullable(Of Guid)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.ContactID.HasValue Then
                        Return ItemModel.ContactID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("ContactID")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ContactID_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ContactID", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ContactID", "Contact ID")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ContactID_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ContactID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If ContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ContactID_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ContactID")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid following the same rules as the other optional Guid fields; label key and
        ''' text are both Debtor.
        ''' </summary>
        <VSEditor("", "Debtor")>
        Public Property Debtor() As Nullable(Of Guid)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.Debtor.HasValue Then
                        Return ItemModel.Debtor
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("Debtor")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property Debtor_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("Debtor", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("Debtor", "Debtor")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property Debtor_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("Debtor")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If Debtor Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property Debtor_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("Debtor")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Integer with the AcademicYearNo rules: the model's value or Nothing, and the
        ''' setter can clear it.
        ''' </summary>
        <VSEditor("", "Duration")>
        Public Property Duration() As Nullable(Of Integer)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.Duration.HasValue Then
                        Return ItemModel.Duration
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Integer))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("Duration")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property Duration_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("Duration", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("Duration", "Duration")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property Duration_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("Duration")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' A missing Duration makes this comparison Nothing, so the Else branch
                            ' shows the field; only a stored 0 hides it in View mode. For example:
                            ' Nothing gives True, 0 gives False, 45 gives True.
                            If Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property Duration_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("Duration")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Returns the EndDate formatted as a String
        ''' </summary>
        Public ReadOnly Property EndDate_Formatted() As String
            Get
                ' Hook first, then the fixed day-month-year pattern in the UI culture; an empty
                ' string when EndDate is missing and the hook declines.
                Dim FormattedValue As String = ""
                If UserGetFormattedValue("EndDate", FormattedValue) = False Then
                    If EndDate IsNot Nothing Then
                        FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
                    End If
                End If
                Return FormattedValue
            End Get
        End Property

        <VSEditor("", "EndDate")>
        Public Property EndDate() As Nullable(Of Date)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.EndDate.HasValue Then
                        Return ItemModel.EndDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Date))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("EndDate")
                        ' EndDate_Formatted depends on EndDate, so both names are raised whenever
                        ' ChangePropertyValue reports a change.
                        RaisePropertyChanged("EndDate_Formatted")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property EndDate_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("EndDate", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("EndDate", "End Date")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property EndDate_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("EndDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If EndDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property EndDate_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("EndDate")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Plain Integer field: without a model it reads 0, which the View-mode rule below treats
        ''' as hidden.
        ''' </summary>
        <VSEditor("", "EvidenceRequired")>
        Public Property EvidenceRequired() As Integer
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.EvidenceRequired
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Integer)
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.EvidenceRequired, value, "EvidenceRequired") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("EvidenceRequired")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property EvidenceRequired_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("EvidenceRequired", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property EvidenceRequired_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("EvidenceRequired")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' 0, whether stored or produced by a missing model, hides the field in
                            ' View mode; any non-zero value shows it.
                            If EvidenceRequired = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property EvidenceRequired_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("EvidenceRequired")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Integer; as with Duration, a missing value stays visible in View mode while a
        ''' stored 0 is hidden, because the nullable comparison with 0 yields Nothing rather than
        ''' True.
        ''' </summary>
        <VSEditor("", "HireAvailable")>
        Public Property HireAvailable() As Nullable(Of Integer)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.HireAvailable.HasValue Then
                        Return ItemModel.HireAvailable
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Integer))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.HireAvailable, value, "HireAvailable") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("HireAvailable")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property HireAvailable_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("HireAvailable", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("HireAvailable", "Hire Available")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property HireAvailable_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("HireAvailable")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If HireAvailable = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property HireAvailable_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("HireAvailable")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid; its tooltip is one of the few here that falls back to a language string
        ''' when no user tooltip exists.
        ''' </summary>
        <VSEditor("", "InvoiceTransID")>
        Public Property InvoiceTransID() As Nullable(Of Guid)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.InvoiceTransID.HasValue Then
                        Return ItemModel.InvoiceTransID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("InvoiceTransID")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property InvoiceTransID_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("InvoiceTransID", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property InvoiceTransID_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("InvoiceTransID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If InvoiceTransID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property InvoiceTransID_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("InvoiceTransID")
                ' When UserDefinedToolTip gives an empty string, the language lookup is tried with
                ' the key InvoiceTransID_ToolTip and an empty text, so a tooltip can come from the
                ' language resources without a user override.
                If strToolTip = "" Then strToolTip = GalsaniaLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Long free-text field (MaxLength 1000 on the attribute); like the other strings, a
        ''' Nothing assignment is ignored and the old text stays.
        ''' </summary>
        <VSEditor("", "LeaveReasonInfo", MaxLength:=1000)>
        Public Property LeaveReasonInfo() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(LeaveReasonInfo Value)"
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.LeaveReasonInfo
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing Then
                    If ItemModel IsNot Nothing Then
                        If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                            'Raises the Property Changed Event
                            RaisePropertyChanged("LeaveReasonInfo")
                        End If
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property LeaveReasonInfo_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("LeaveReasonInfo", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property LeaveReasonInfo_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("LeaveReasonInfo")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' Nothing or empty text hides the field in View mode; any text, even a
                            ' single space, shows it.
                            If LeaveReasonInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property LeaveReasonInfo_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("LeaveReasonInfo")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Plain Integer field read from the model, 0 when no model is attached.
        ''' </summary>
        <VSEditor("", "ParentArchive")>
        Public Property ParentArchive() As Integer
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ParentArchive
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Integer)
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.ParentArchive, value, "ParentArchive") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("ParentArchive")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ParentArchive_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ParentArchive", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ParentArchive", "Parent Archive")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ParentArchive_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ParentArchive")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' In View mode 0 hides the field; with no model the getter also gives
                            ' 0, so the field is hidden then too.
                            If ParentArchive = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ParentArchive_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ParentArchive")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' One-character code (MaxLength 1) with the string rules: Nothing writes are dropped and
        ''' blank values hide the field in View mode.
        ''' </summary>
        <VSEditor("", "ParentStatus", MaxLength:=1)>
        Public Property ParentStatus() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(ParentStatus Value)"
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ParentStatus
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing Then
                    If ItemModel IsNot Nothing Then
                        If ChangePropertyValue(ItemModel.ParentStatus, value, "ParentStatus") Then
                            'Raises the Property Changed Event
                            RaisePropertyChanged("ParentStatus")
                        End If
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ParentStatus_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ParentStatus", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ParentStatus", "Parent Status")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ParentStatus_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ParentStatus")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' Blank means Nothing or an empty string here, since VB's = on strings
                            ' treats the two as equal.
                            If ParentStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ParentStatus_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ParentStatus")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Name text limited to 30 characters by the attribute; the setter drops Nothing, so a name
        ''' can be blanked only with an empty string.
        ''' </summary>
        <VSEditor("", "PupilFirstName", MaxLength:=30)>
        Public Property PupilFirstName() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(PupilFirstName Value)"
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilFirstName
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing Then
                    If ItemModel IsNot Nothing Then
                        If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                            'Raises the Property Changed Event
                            RaisePropertyChanged("PupilFirstName")
                        End If
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property PupilFirstName_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("PupilFirstName", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property PupilFirstName_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("PupilFirstName")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' An empty name hides the field only in View mode; Edit and New modes
                            ' keep it visible for entry.
                            If PupilFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property PupilFirstName_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("PupilFirstName")
                ' With no user tooltip the language lookup is tried with the key
                ' PupilFirstName_ToolTip and an empty text.
                If strToolTip = "" Then strToolTip = GalsaniaLanguage.GetLanguageString("PupilFirstName_ToolTip", "")
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid; can be cleared through the setter, and a missing value hides the field in
        ''' View mode.
        ''' </summary>
        <VSEditor("", "PupilID")>
        Public Property PupilID() As Nullable(Of Guid)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.PupilID.HasValue Then
                        Return ItemModel.PupilID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("PupilID")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property PupilID_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("PupilID", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("PupilID", "Pupil ID")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property PupilID_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("PupilID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If PupilID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property PupilID_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("PupilID")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Same string rules as PupilFirstName: MaxLength 30 on the attribute, Nothing writes
        ''' dropped, blank hidden in View mode.
        ''' </summary>
        <VSEditor("", "PupilLastName", MaxLength:=30)>
        Public Property PupilLastName() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(PupilLastName Value)"
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilLastName
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing Then
                    If ItemModel IsNot Nothing Then
                        If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
                            'Raises the Property Changed Event
                            RaisePropertyChanged("PupilLastName")
                        End If
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property PupilLastName_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("PupilLastName", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property PupilLastName_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("PupilLastName")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If PupilLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property PupilLastName_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("PupilLastName")
                ' Falls back to the language key PupilLastName_ToolTip when UserDefinedToolTip
                ' returns an empty string.
                If strToolTip = "" Then strToolTip = GalsaniaLanguage.GetLanguageString("PupilLastName_ToolTip", "")
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Non-nullable Guid like ActivityID: a missing model yields the default Guid, and the
        ''' UseDefault visibility rule never hides it.
        ''' </summary>
        <VSEditor("", "ServiceType")>
        Public Property ServiceType() As Guid
            Get
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceType
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Guid)
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("ServiceType")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ServiceType_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ServiceType", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ServiceType", "Service Type")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ServiceType_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ServiceType")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        ' Both branches return True, so this field is shown in every mode unless
                        ' the hook says otherwise.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            Return True
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ServiceType_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ServiceType")
                ' Falls back to the language key ServiceType_ToolTip when no user tooltip is set.
                If strToolTip = "" Then strToolTip = GalsaniaLanguage.GetLanguageString("ServiceType_ToolTip", "")
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Plain Integer field; 0 from the model or from a missing model hides it in View mode.
        ''' </summary>
        <VSEditor("", "ServiceTypeCategory")>
        Public Property ServiceTypeCategory() As Integer
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceTypeCategory
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Integer)
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("ServiceTypeCategory")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property ServiceTypeCategory_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("ServiceTypeCategory", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' With the default rule, View mode shows only non-zero categories;
                            ' e.g. 0 gives False, 1 gives True.
                            If ServiceTypeCategory = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("ServiceTypeCategory")
                ' Falls back to the language key ServiceTypeCategory_ToolTip when
                ' UserDefinedToolTip returns an empty string.
                If strToolTip = "" Then strToolTip = GalsaniaLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "")
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Returns the StartDate formatted as a String
        ''' </summary>
        Public ReadOnly Property StartDate_Formatted() As String
            Get
                ' Hook first, then the day-month-year pattern in the UI culture; returns an empty
                ' string when StartDate is missing and no hook value exists.
                Dim FormattedValue As String = ""
                If UserGetFormattedValue("StartDate", FormattedValue) = False Then
                    If StartDate IsNot Nothing Then
                        FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                    End If
                End If
                Return FormattedValue
            End Get
        End Property

        <VSEditor("", "StartDate")>
        Public Property StartDate() As Nullable(Of Date)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.StartDate.HasValue Then
                        Return ItemModel.StartDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Date))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("StartDate")
                        ' Raised with StartDate so the bound formatted text is refreshed with each
                        ' real change.
                        RaisePropertyChanged("StartDate_Formatted")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property StartDate_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("StartDate", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("StartDate", "Start Date")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property StartDate_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("StartDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If StartDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property StartDate_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("StartDate")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Plain Integer field; without a model the getter gives 0, and 0 hides the field in View
        ''' mode.
        ''' </summary>
        <VSEditor("", "TestIndicator")>
        Public Property TestIndicator() As Integer
            Get
                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.TestIndicator
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Integer)
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.TestIndicator, value, "TestIndicator") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("TestIndicator")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property TestIndicator_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("TestIndicator", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("TestIndicator", "Test Indicator")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property TestIndicator_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("TestIndicator")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' Any non-zero value shows the field in View mode; 0 hides it.
                            If TestIndicator = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property TestIndicator_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("TestIndicator")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid; the setter can clear it and a missing value hides the field in View mode.
        ''' </summary>
        <VSEditor("", "TransferredTo")>
        Public Property TransferredTo() As Nullable(Of Guid)
            Get
                If Bootstrapper.IsDesignMode Then
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                If ItemModel IsNot Nothing Then
                    If ItemModel.TransferredTo.HasValue Then
                        Return ItemModel.TransferredTo
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If ItemModel IsNot Nothing Then
                    If ChangePropertyValue(ItemModel.TransferredTo, value, "TransferredTo") Then
                        'Raises the Property Changed Event
                        RaisePropertyChanged("TransferredTo")
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property TransferredTo_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("TransferredTo", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("TransferredTo", "Transferred To")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property TransferredTo_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("TransferredTo")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            If TransferredTo Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property TransferredTo_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("TransferredTo")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property

        ''' <summary>
        ''' String limited to 100 characters by the attribute; its label text is Venue while the key
        ''' stays VenueDsc.
        ''' </summary>
        <VSEditor("", "VenueDsc", MaxLength:=100)>
        Public Property VenueDsc() As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(VenueDsc Value)"
                End If

                If ItemModel IsNot Nothing Then
                    Return ItemModel.VenueDsc
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing Then
                    If ItemModel IsNot Nothing Then
                        If ChangePropertyValue(ItemModel.VenueDsc, value, "VenueDsc") Then
                            'Raises the Property Changed Event
                            RaisePropertyChanged("VenueDsc")
                        End If
                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property VenueDsc_Label() As String
            Get
                Dim strDsc As String = ""
                If UserGetLabelDsc("VenueDsc", strDsc) = False Then
                    'Return the Model property display text of
                    Return GalsaniaLanguage.GetLanguageString("VenueDsc", "Venue")
                Else
                    Return strDsc
                End If
            End Get
        End Property
        Public ReadOnly Property VenueDsc_Visible() As Boolean
            Get
                'POINT OF CUSTOMISATION : You can override the Visibility Logic here. Be carefuly to control when User CodeOverrides are enabled or disabled
                Select Case UserCodeCheckVisibility("VenueDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                            ' Nothing and empty both hide the field in View mode, because VB
                            ' string equality treats them alike.
                            If VenueDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            'Edit and New Mode
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        Public ReadOnly Property VenueDsc_ToolTip() As String
            Get
                Dim strToolTip As String = Me.UserDefinedToolTip("VenueDsc")
                If strToolTip = "" Then strToolTip = ""
                Return strToolTip
            End Get
        End Property


        ''' <summary>
        ''' Forwards to the owning collection, so an item answers with its collection's parent;
        ''' detached design-mode items, whose ParentCollection is Nothing, get Nothing instead of an
        ''' exception.
        ''' </summary>
        Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
            Get
                ' Guards the design-mode case and any item created with a Nothing parent, both of
                ' which leave ParentCollection as Nothing.
                If ParentCollection Is Nothing Then Return Nothing
                Return ParentCollection.ParentUpdateableViewModel
            End Get
        End Property

        ''' <summary>
        ''' Same forwarding as ParentUpdateableViewModel but for the container parent; Nothing when
        ''' the item has no owning collection.
        ''' </summary>
        Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
            Get
                If ParentCollection Is Nothing Then Return Nothing
                Return ParentCollection.ParentContainerViewModel
            End Get
        End Property

#End Region

    End Class

End Namespace
