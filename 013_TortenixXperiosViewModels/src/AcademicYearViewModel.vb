' Backs the record card for one academic year. Each stored field is a bindable property that reads
' the loaded AcademicYearModel, falls back to the lookup row in LKAcademicYearViewModel when only
' a lookup is loaded, and on assignment raises change notifications and passes the old value to
' PropertyModified. The companion _Label, _ToolTip, _Visible and _Formatted properties ask the
' user-code hooks first and use language strings or fixed formats as the fallback. GetItemAsync
' loads the model, then LoadLinkedTablesAsync loads the term list, then AfterGetItemAsync takes a
' snapshot of the two progression flags. SaveDataAsync writes the model, uses that snapshot to
' decide whether to diarise, and keeps the lookup list in step. The AddRecord and AddTerms
' commands build a default set of terms from the year number, the first session date and the term
' count.
Imports System.ComponentModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Record-card view model for an academic year and its child terms. Non-working time is held in a
''' second collection that exists only in memory and is pushed to the server in
''' AfterUpdateProcessUserCodeAsync.
''' </summary>
Public Class AcademicYearViewModel
    Inherits RecordCardBaseViewModel(Of AcademicYearModel)

#Region "DB Fields (optionally bound to the UI)"

    ''' <summary>
    ''' In design mode the getter returns a fixed sample key. Otherwise it reads the loaded model
    ''' first, then the lookup row, and returns the type's default value when neither is present.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property [AcademicYear] As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.AcademicYear

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    ' The lookup row stores this key under the name "ID", not under the property
                    ' name.
                    Return Me.LKAcademicYearViewModel.GetValue(Of Guid)("ID")
                End If

                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' When no ItemModel is loaded, for example when only a lookup row is held, the
            ' assignment is ignored. SetRecordID goes through this setter, so the same rule
            ' applies there.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.AcademicYear
                If ChangePropertyValue(ItemModel.AcademicYear, value) Then
                    RaisePropertyChanged("AcademicYear")

                End If

                ' PropertyModified runs on every assignment, even when ChangePropertyValue reports
                ' no change, and always receives the value from before the assignment.
                Me.PropertyModified("AcademicYear", OldValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from the user hook when it returns True. Otherwise it is the language
    ''' string, with "Academic Year" as the default text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim tmp As String = ""
            ' The UserGetLabelDsc override in this class sends this name straight to the base
            ' hook.
            If UserGetLabelDsc(NameOf(AcademicYear), tmp) Then
                Return tmp
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show result from the hook decides the outcome. Notspecified gives True in every
    ''' view mode, because both inner branches return True. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddMode, TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' In VB, comparing with "" also matches Nothing, so a missing user tooltip and an
            ' empty one both fall back to the language string.
            Dim tmp As String = Me.UserDefinedToolTip("AcademicYear")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If

            Return tmp

        End Get
    End Property
    ''' <summary>
    ''' The getter reads the model first, then the lookup row's "AcademicYearDsc" column, and
    ''' returns Nothing when neither is loaded. PropertyModified fills this value automatically
    ''' whenever AcademicYearNo is assigned.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public Property AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.AcademicYearDsc

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of String)("AcademicYearDsc")
                End If

            End If

            Return Nothing
        End Get
        Set(value As String)
            ' When Nothing is assigned, the model is left alone and PropertyModified is not
            ' called, so the call tracked for modification never sees a null description.
            If value IsNot Nothing Then 'avoid infinite loop
                If Me.ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.AcademicYearDsc
                    If ChangePropertyValue(ItemModel.AcademicYearDsc, value) Then
                        RaisePropertyChanged("AcademicYearDsc")

                    End If

                    Me.PropertyModified("AcademicYearDsc", OldValue)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearDsc_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYearDsc), tmp) Then
                Return tmp
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The UserCodeCheckVisibility override below returns Hide for "AcademicYearDsc", so this
    ''' property gives False. The edit-mode branch is reached only if a further override changes
    ''' that answer.
    ''' </summary>
    Public ReadOnly Property AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode

                            ' In edit mode an empty description hides the field. Because of the VB
                            ' comparison rule, a Nothing description counts as empty.
                            If AcademicYearDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearDsc_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("AcademicYearDsc")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("AcademicYearDsc_ToolTip", "Enter Academic Year")
            End If

            Return tmp

        End Get
    End Property
    ''' <summary>
    ''' The getter returns a fixed sample year number of 1 in design mode, and 0 when neither the
    ''' model nor the lookup is loaded.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property [AcademicYearNo] As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.AcademicYearNo

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of Integer)("AcademicYearNo")
                End If

                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.AcademicYearNo
                If ChangePropertyValue(ItemModel.AcademicYearNo, value) Then
                    RaisePropertyChanged("AcademicYearNo")

                End If

                ' The PropertyModified override reacts to this name. It rebuilds
                ' DefaultFirstSession in the new year and copies the number into AcademicYearDsc,
                ' so one assignment changes three fields.
                Me.PropertyModified("AcademicYearNo", OldValue)

            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYearNo), tmp) Then
                Return tmp
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode

                            ' Comparing an Integer with Nothing tests for 0, so in edit mode the
                            ' field is hidden while no year number is set.
                            If AcademicYearNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("AcademicYearNo")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
            End If

            Return tmp

        End Get
    End Property

    ''' <summary>
    ''' The user hook is asked first. The fallback uses the UI culture's "dd-MMM-yy" pattern: a
    ''' two-digit day, the abbreviated month name and a two-digit year, joined by hyphens. An unset
    ''' date therefore shows the format of Date's default value rather than an empty string.
    ''' </summary>
    Public ReadOnly Property DefaultFirstSession_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(DefaultFirstSession), tmp) Then
                Return tmp
            Else
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DefaultFirstSession)
            End If
        End Get

    End Property

    ''' <summary>
    ''' This is a non-nullable Date, so a missing value reads as Date's default value. The
    ''' design-mode string is converted to a sample Date.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public Property DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.DefaultFirstSession

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of Date)("DefaultFirstSession")
                End If

                Return Nothing
            End If
        End Get
        Set(value As Date)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Date = ItemModel.DefaultFirstSession
                ' The formatted text is derived from this value, so its notification is raised
                ' together with the value's own.
                If ChangePropertyValue(ItemModel.DefaultFirstSession, value) Then
                    RaisePropertyChanged("DefaultFirstSession")
                    RaisePropertyChanged("DefaultFirstSession_Formatted")
                End If

                ' In the override, this name raises "DisplayDateEnd" and asks the toolbar to
                ' refresh once.
                Me.PropertyModified("DefaultFirstSession", OldValue)

            End If
        End Set
    End Property

    Public ReadOnly Property DefaultFirstSession_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(DefaultFirstSession), tmp) Then
                Return tmp
            Else
                Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
        End Get
    End Property

    Public ReadOnly Property DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode

                            ' Comparing with Nothing tests for Date's default value, so in edit
                            ' mode an unset first session hides the field.
                            If DefaultFirstSession = Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultFirstSession_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("DefaultFirstSession")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("DefaultFirstSession_ToolTip", "Enter Default First Session")
            End If

            Return tmp

        End Get
    End Property
    ''' <summary>
    ''' This is a Byte, so it holds 0 to 255. AddTerms assigns the total of the term sessions to it,
    ''' and VB's checked conversion throws OverflowException if an Integer total above 255 is
    ''' assigned.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "DefaultSessions")>
    Public Property [DefaultSessions] As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.DefaultSessions

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of Byte)("DefaultSessions")
                End If

                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Byte = ItemModel.DefaultSessions
                If ChangePropertyValue(ItemModel.DefaultSessions, value) Then
                    RaisePropertyChanged("DefaultSessions")

                End If

                Me.PropertyModified("DefaultSessions", OldValue)

            End If
        End Set
    End Property

    Public ReadOnly Property DefaultSessions_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(DefaultSessions), tmp) Then
                Return tmp
            Else
                Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Notspecified gives True in every view mode, as for AcademicYear, so only the hook can hide
    ''' this field.
    ''' </summary>
    Public ReadOnly Property DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddMode, TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultSessions_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("DefaultSessions")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("DefaultSessions_ToolTip", "Enter Default Sessions")
            End If

            Return tmp

        End Get
    End Property

    ''' <summary>
    ''' When the hook does not supply text, a set date is formatted as "dd-MMM-yy" in the UI
    ''' culture. A null date gives the empty string held in tmp.
    ''' </summary>
    Public ReadOnly Property OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(OpenIndividualApplicationInvoicing), tmp) Then
                Return tmp
            Else
                If OpenIndividualApplicationInvoicing IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenIndividualApplicationInvoicing)
                End If

            End If

            Return tmp
        End Get

    End Property

    ''' <summary>
    ''' The stored value is optional. When a model is loaded but its value is null, the getter
    ''' returns Nothing without asking the lookup row. The lookup row is read only when no model is
    ''' loaded.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public Property [OpenIndividualApplicationInvoicing] As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.OpenIndividualApplicationInvoicing IsNot Nothing Then
                        Return ItemModel.OpenIndividualApplicationInvoicing

                    End If

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of Date?)("OpenIndividualApplicationInvoicing")
                End If

            End If

            Return Nothing

        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.OpenIndividualApplicationInvoicing
                If ChangePropertyValue(ItemModel.OpenIndividualApplicationInvoicing, value) Then
                    RaisePropertyChanged("OpenIndividualApplicationInvoicing")
                    ' The visibility in edit mode depends on whether a date is set, so the
                    ' _Visible notification is raised together with the value and its formatted
                    ' text.
                    RaisePropertyChanged("OpenIndividualApplicationInvoicing_Formatted")
                    RaisePropertyChanged("OpenIndividualApplicationInvoicing_Visible")
                End If

                Me.PropertyModified("OpenIndividualApplicationInvoicing", OldValue)

            End If
        End Set
    End Property

    Public ReadOnly Property OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(OpenIndividualApplicationInvoicing), tmp) Then
                Return tmp

            Else
                Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")

            End If
        End Get
    End Property

    ''' <summary>
    ''' This checkbox is the same value seen as a Boolean: True means a date is stored. Checking it
    ''' always stamps today's date with the time removed, even when it is already checked.
    ''' Unchecking it clears the date.
    ''' </summary>
    Public Property OpenIndividualApplicationInvoicing_IsChecked As Boolean
        Get
            Return OpenIndividualApplicationInvoicing IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue = OpenIndividualApplicationInvoicing IsNot Nothing
            ' CType(Nothing, Date?) is needed. Without it the If operator would type its result as
            ' Date, and the False branch would store Date's default value instead of null.
            OpenIndividualApplicationInvoicing = If(value, DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("OpenIndividualApplicationInvoicing_IsChecked")
            RaisePropertyChanged("OpenIndividualApplicationInvoicing_Visible")
            ' This PropertyModified call is separate from the one the date setter has already
            ' made. It is recorded under the checkbox's own name, with the old Boolean.
            Me.PropertyModified("OpenIndividualApplicationInvoicing_IsChecked", OldValue)

        End Set
    End Property

    ''' <summary>
    ''' In edit mode the field is shown only while a date is set. In every other mode Notspecified
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            If OpenIndividualApplicationInvoicing IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property OpenIndividualApplicationInvoicing_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("OpenIndividualApplicationInvoicing")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing_ToolTip", "Enter Open Individual Application Invoicing")
            End If

            Return tmp

        End Get
    End Property

    ''' <summary>
    ''' This uses the same formatting rule as the application-invoicing date: the user hook first,
    ''' then "dd-MMM-yy", or an empty string when no date is set.
    ''' </summary>
    Public ReadOnly Property OpenIndividualInvoicing_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(OpenIndividualInvoicing), tmp) Then
                Return tmp
            Else
                If OpenIndividualInvoicing IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenIndividualInvoicing)
                End If

            End If

            Return tmp
        End Get

    End Property

    <Core.VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public Property [OpenIndividualInvoicing] As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' As with the other optional dates, a loaded model with a null value returns
                ' Nothing without falling back to the lookup row.
                If ItemModel IsNot Nothing Then
                    If ItemModel.OpenIndividualInvoicing IsNot Nothing Then
                        Return ItemModel.OpenIndividualInvoicing

                    End If

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of Date?)("OpenIndividualInvoicing")
                End If

            End If

            Return Nothing

        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.OpenIndividualInvoicing
                If ChangePropertyValue(ItemModel.OpenIndividualInvoicing, value) Then
                    RaisePropertyChanged("OpenIndividualInvoicing")
                    RaisePropertyChanged("OpenIndividualInvoicing_Formatted")
                    RaisePropertyChanged("OpenIndividualInvoicing_Visible")
                End If

                Me.PropertyModified("OpenIndividualInvoicing", OldValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The UserGetLabelDsc override returns the fixed text "Open Annual Individual Invoicing" for
    ''' this name, so the language lookup below is used only if a further override changes that.
    ''' </summary>
    Public ReadOnly Property OpenIndividualInvoicing_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(OpenIndividualInvoicing), tmp) Then
                Return tmp

            Else
                Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")

            End If
        End Get
    End Property

    Public Property OpenIndividualInvoicing_IsChecked As Boolean
        Get
            Return OpenIndividualInvoicing IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue = OpenIndividualInvoicing IsNot Nothing
            ' Checking the box stores today's date, and OKToSaveAsync later checks that date
            ' against the year's allowed invoicing window.
            OpenIndividualInvoicing = If(value, DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("OpenIndividualInvoicing_IsChecked")
            RaisePropertyChanged("OpenIndividualInvoicing_Visible")
            Me.PropertyModified("OpenIndividualInvoicing_IsChecked", OldValue)

        End Set
    End Property

    Public ReadOnly Property OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            If OpenIndividualInvoicing IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property OpenIndividualInvoicing_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("OpenIndividualInvoicing")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing_ToolTip", "Enter Open Individual Invoicing")
            End If

            Return tmp

        End Get
    End Property

    Public ReadOnly Property OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(OpenOrganisationApplicationInvoicing), tmp) Then
                Return tmp
            Else
                If OpenOrganisationApplicationInvoicing IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenOrganisationApplicationInvoicing)
                End If

            End If

            Return tmp
        End Get

    End Property

    ''' <summary>
    ''' The organisation application-invoicing date has no check in OKToSaveAsync. Only the two
    ''' annual invoicing dates are validated there.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public Property [OpenOrganisationApplicationInvoicing] As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.OpenOrganisationApplicationInvoicing IsNot Nothing Then
                        Return ItemModel.OpenOrganisationApplicationInvoicing

                    End If

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of Date?)("OpenOrganisationApplicationInvoicing")
                End If

            End If

            Return Nothing

        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.OpenOrganisationApplicationInvoicing
                If ChangePropertyValue(ItemModel.OpenOrganisationApplicationInvoicing, value) Then
                    RaisePropertyChanged("OpenOrganisationApplicationInvoicing")
                    RaisePropertyChanged("OpenOrganisationApplicationInvoicing_Formatted")
                    RaisePropertyChanged("OpenOrganisationApplicationInvoicing_Visible")
                End If

                Me.PropertyModified("OpenOrganisationApplicationInvoicing", OldValue)

            End If
        End Set
    End Property

    Public ReadOnly Property OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim tmp As String = ""
            ' The label override in this class does not list this name, so it goes to the base
            ' hook.
            If UserGetLabelDsc(NameOf(OpenOrganisationApplicationInvoicing), tmp) Then
                Return tmp

            Else
                Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")

            End If
        End Get
    End Property

    Public Property OpenOrganisationApplicationInvoicing_IsChecked As Boolean
        Get
            Return OpenOrganisationApplicationInvoicing IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue = OpenOrganisationApplicationInvoicing IsNot Nothing
            OpenOrganisationApplicationInvoicing = If(value, DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("OpenOrganisationApplicationInvoicing_IsChecked")
            RaisePropertyChanged("OpenOrganisationApplicationInvoicing_Visible")
            Me.PropertyModified("OpenOrganisationApplicationInvoicing_IsChecked", OldValue)

        End Set
    End Property

    Public ReadOnly Property OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            If OpenOrganisationApplicationInvoicing IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationApplicationInvoicing_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("OpenOrganisationApplicationInvoicing")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing_ToolTip", "Enter Open Organisation Application Invoicing")
            End If

            Return tmp

        End Get
    End Property

    Public ReadOnly Property OpenOrganisationInvoicing_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(OpenOrganisationInvoicing), tmp) Then
                Return tmp
            Else
                If OpenOrganisationInvoicing IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenOrganisationInvoicing)
                End If

            End If

            Return tmp
        End Get

    End Property

    ''' <summary>
    ''' OKToSaveAsync checks this date against the same window as OpenIndividualInvoicing: from
    ''' three months before to nine months after the start of the academic year.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public Property [OpenOrganisationInvoicing] As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.OpenOrganisationInvoicing IsNot Nothing Then
                        Return ItemModel.OpenOrganisationInvoicing

                    End If

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of Date?)("OpenOrganisationInvoicing")
                End If

            End If

            Return Nothing

        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.OpenOrganisationInvoicing
                If ChangePropertyValue(ItemModel.OpenOrganisationInvoicing, value) Then
                    RaisePropertyChanged("OpenOrganisationInvoicing")
                    RaisePropertyChanged("OpenOrganisationInvoicing_Formatted")
                    RaisePropertyChanged("OpenOrganisationInvoicing_Visible")
                End If

                Me.PropertyModified("OpenOrganisationInvoicing", OldValue)

            End If
        End Set
    End Property

    Public ReadOnly Property OpenOrganisationInvoicing_Label As String
        Get
            Dim tmp As String = ""
            ' The override returns the fixed text "Open Annual Organisation Invoicing" for this
            ' name.
            If UserGetLabelDsc(NameOf(OpenOrganisationInvoicing), tmp) Then
                Return tmp

            Else
                Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")

            End If
        End Get
    End Property

    Public Property OpenOrganisationInvoicing_IsChecked As Boolean
        Get
            Return OpenOrganisationInvoicing IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue = OpenOrganisationInvoicing IsNot Nothing
            OpenOrganisationInvoicing = If(value, DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("OpenOrganisationInvoicing_IsChecked")
            RaisePropertyChanged("OpenOrganisationInvoicing_Visible")
            Me.PropertyModified("OpenOrganisationInvoicing_IsChecked", OldValue)

        End Set
    End Property

    Public ReadOnly Property OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            If OpenOrganisationInvoicing IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationInvoicing_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("OpenOrganisationInvoicing")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing_ToolTip", "Enter Open Organisation Invoicing")
            End If

            Return tmp

        End Get
    End Property
    ''' <summary>
    ''' AfterGetItemAsync copies this flag into OriginalOpenProgression. When a save finds it
    ''' changed from off to on, OKToSaveAsync asks the user to confirm and sets it back to False if
    ''' the user declines.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "OpenProgression")>
    Public Property [OpenProgression] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.OpenProgression

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of Boolean)("OpenProgression")
                End If

                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.OpenProgression
                If ChangePropertyValue(ItemModel.OpenProgression, value) Then
                    RaisePropertyChanged("OpenProgression")

                End If

                Me.PropertyModified("OpenProgression", OldValue)

            End If
        End Set
    End Property

    Public ReadOnly Property OpenProgression_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(OpenProgression), tmp) Then
                Return tmp
            Else
                Return XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
        End Get
    End Property

    Public ReadOnly Property OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddMode, TortenixCoreEnums.ViewModeEnum.EditMode

                            Return True
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property OpenProgression_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("OpenProgression")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("OpenProgression_ToolTip", "Enter Open Progression")
            End If

            Return tmp

        End Get
    End Property
    ''' <summary>
    ''' AfterGetItemAsync copies this flag into OriginalScheduleProgression. Switching it from off
    ''' to on makes OKToSaveAsync ask for confirmation, and makes AfterUpdateUserCodeAsync run
    ''' ProgressAndDiariseAsync after a successful update.
    ''' </summary>
    <Core.VSEditor("tblAcademicYear", "OpenSchedule")>
    Public Property [OpenSchedule] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.OpenSchedule

                ElseIf Me.LKAcademicYearViewModel IsNot Nothing Then
                    Return Me.LKAcademicYearViewModel.GetValue(Of Boolean)("OpenSchedule")
                End If

                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.OpenSchedule
                If ChangePropertyValue(ItemModel.OpenSchedule, value) Then
                    RaisePropertyChanged("OpenSchedule")

                End If

                Me.PropertyModified("OpenSchedule", OldValue)

            End If
        End Set
    End Property

    Public ReadOnly Property OpenSchedule_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(OpenSchedule), tmp) Then
                Return tmp
            Else
                Return XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
        End Get
    End Property

    Public ReadOnly Property OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddMode, TortenixCoreEnums.ViewModeEnum.EditMode

                            Return True
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property OpenSchedule_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("OpenSchedule")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("OpenSchedule_ToolTip", "When switched on this will result in Schedules from the previous year progressing into this year")
            End If

            Return tmp

        End Get
    End Property

#End Region

    ''' <summary>
    ''' The abbreviation comes from the definition first. If that is empty, it is derived from
    ''' DisplayName when no lookup is loaded, or taken from the lookup's AbbrvDsc otherwise.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                'Use Abbreviation from Definition
                Dim tmp As String = Me.GetAbbrv()
                If tmp = "" Then
                    If Me.LKViewModel Is Nothing Then
                        tmp = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        tmp = Me.LKViewModel.AbbrvDsc
                    End If
                End If
                Return tmp
            End If
        End Get
    End Property

    ''' <summary>
    ''' A definition-supplied name wins. Without a lookup, the name is the description, with Nothing
    ''' treated as empty. A new record with no description shows "Adding New Record". With a lookup
    ''' loaded, the lookup's DisplayName is used.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            'Look for custom display name from Definition
            Dim tmp As String = Me.GetDisplayName()
            If tmp = "" Then
                If Me.LKViewModel Is Nothing Then
                    tmp = If(AcademicYearDsc Is Nothing, "", AcademicYearDsc)
                    If tmp = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        tmp = "Adding New Record"
                    End If
                Else
                    tmp = Me.LKViewModel.DisplayName
                End If
            End If

            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' DefineDependantViewModels creates this collection. GetLookupByAcademicYearNoAsync replaces
    ''' it with one that is not complex.
    ''' </summary>
    Public Property AcademicYearTermViewModelCollection As AcademicYearTermViewModelCollection

    ''' <summary>
    ''' Both the getter and the setter go straight to the collection's CurrentListViewModel, so the
    ''' collection must already exist. CurrentAcademicTermViewModel below returns the same item but
    ''' checks for a missing collection first.
    ''' </summary>
    Public Property CurrentAcademicYearTermViewModel As AcademicYearTermViewModel
        Get
            Return Me.AcademicYearTermViewModelCollection.CurrentListViewModel
        End Get
        Set(value As AcademicYearTermViewModel)
            If Me.ChangePropertyValue(Me.AcademicYearTermViewModelCollection.CurrentListViewModel, value) Then
                RaisePropertyChanged("CurrentAcademicYearTermViewModel")
            End If

        End Set
    End Property
    ''' <summary>
    ''' This is LKViewModel viewed as the academic-year lookup type. DirectCast passes Nothing
    ''' through and throws InvalidCastException for any other lookup type.
    ''' </summary>
    Public ReadOnly Property LKAcademicYearViewModel As LKAcademicYearViewModel
        Get
            Return DirectCast(LKViewModel, LKAcademicYearViewModel)
        End Get
    End Property

    ''' <summary>
    ''' SetParentExtractViewModel sets this property.
    ''' </summary>
    Private Property ParentExtractViewModel As AcademicYearViewModel

    ''' <summary>
    ''' These are the progression flags as they were loaded or last saved. OKToSaveAsync and
    ''' AfterUpdateUserCodeAsync compare them with the current flags to detect a switch from off to
    ''' on, and AfterUpdateUserCodeAsync resets them after each save.
    ''' </summary>
    Private OriginalScheduleProgression As Boolean = False
    Private OriginalOpenProgression As Boolean = False
    Private LoadedNonWorkingTime As New List(Of Guid)

#Region "Initialisation"

    ''' <summary>
    ''' The parameterless constructor does no initialisation. No collections exist until the owner
    ''' calls InitialiseViewModel.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The root, parent and complex flag are set before InitialiseViewModel runs, so that
    ''' initialisation and the dependant collections it creates can use them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' The term collection is created with this record as its parent and the complex flag set
        ' to True.
        Me.AcademicYearTermViewModelCollection = New AcademicYearTermViewModelCollection(Me.RootViewModel, Me, True)
    End Sub

    ''' <summary>
    ''' The function result is set to True first, then the term collection is cleared.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        SetLookupValues = True

        Me.AcademicYearTermViewModelCollection.ClearCollection(True)

    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        Me.AcademicYearTermViewModelCollection.ClearCollection(True)
    End Sub

#End Region

#Region "AcademicYearTerm"

    ''' <summary>
    ''' ItemModel must be loaded, because the new term model is created by and attached to it. The
    ''' record is marked Modified, and the term list is refreshed so that the current item is the
    ''' first record.
    ''' </summary>
    Public Function AddAcademicYearTerm() As AcademicYearTermViewModel
        Dim mod1 As AcademicYearTermModel = Me.ItemModel.AddAcademicYearTerm()
        AddAcademicYearTerm = New AcademicYearTermViewModel(Me.AcademicYearTermViewModelCollection, True, mod1, Nothing, False)

        Me.Modified = True

        Me.AcademicYearTermViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)
    End Function

#End Region

#Region "LOOKUPS"
    ''' <summary>
    ''' This goes through the AcademicYear setter, so it has an effect only when an ItemModel is
    ''' loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.AcademicYear = ID
    End Sub

#End Region

#Region "CurrentViewModel"

    Public ReadOnly Property CurrentAcademicTermViewModel As AcademicYearTermViewModel
        Get
            ' Returns Nothing instead of throwing when the term collection has not been created
            ' yet.
            Return If(AcademicYearTermViewModelCollection Is Nothing, Nothing, AcademicYearTermViewModelCollection.CurrentListViewModel)
        End Get
    End Property

#End Region

#Region "Custom Valuess"

    ''' <summary>
    ''' Backing field for the requested term count. It is held only in this view model and is not
    ''' part of the saved model.
    ''' </summary>
    Private m_NoOfTerms As Byte

    ''' <summary>
    ''' The AddRecord command fills this from the configuration, and the AddTerms command reads it
    ''' for the number of terms to generate.
    ''' </summary>
    Public Property NoOfTerms As Byte
        Get
            Return m_NoOfTerms
        End Get
        Set(value As Byte)
            If Me.ChangePropertyValue(m_NoOfTerms, value) Then
                RaisePropertyChanged("NoOfTerms")
            End If
        End Set
    End Property

    Public ReadOnly Property NoOfTerms_Visible As Boolean
        Get
            ' The term-count input is shown only while the filtered term list is empty, so it
            ' reappears after DeleteTerm removes every term.
            Return AcademicYearTermViewModelCollection IsNot Nothing AndAlso AcademicYearTermViewModelCollection.VmFilteredList.Count = 0
        End Get
    End Property

    Public ReadOnly Property NoOfTerms_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NoOfTerms_Label", "Number of Terms")
        End Get
    End Property

    Public ReadOnly Property AddNoOfTerms_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AddNoOfTerms_ToolTip", "Add selected Number of Terms")
        End Get
    End Property

    ''' <summary>
    ''' Created in InitialiseViewModel with this record as both root and parent. Its lookups load in
    ''' InitialiseDataloadAsync, and its changes are saved in AfterUpdateProcessUserCodeAsync.
    ''' </summary>
    Private m_NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection

    Public Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
        Get
            Return m_NonWorkingTimeViewModelCollection
        End Get
        Set(value As NonWorkingTimeViewModelCollection)
            If ChangePropertyValue(m_NonWorkingTimeViewModelCollection, value) Then
                RaisePropertyChanged("NonWorkingTimeViewModelCollection")

            End If
        End Set
    End Property

#End Region

#Region "Tabs"

    Public ReadOnly Property AnnualSchedule_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AnnualSchedule_Label", "Annual Schedule")
        End Get
    End Property

    Public ReadOnly Property TermSchedule_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TermSchedule_Label", "Term Schedule")
        End Get
    End Property

    ''' <summary>
    ''' These values are the tab indexes that TabIndexChangedAsync receives: 0 is the detail tab and
    ''' 1 is the non-working-time tab.
    ''' </summary>
    Public Enum TabIndexEnum
        Detail = 0
        TabNonWorkingTime = 1
    End Enum

    Public ReadOnly Property TabDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property

    Public ReadOnly Property TabNon_Working_Dates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabNon_Working_Dates_Label", "Non Working Dates")
        End Get
    End Property

    Public Overrides Sub InitialiseViewModel()
        ' The non-working-time collection is built before the base initialisation runs, so it
        ' already exists during that initialisation.
        Me.NonWorkingTimeViewModelCollection = New NonWorkingTimeViewModelCollection(Me, Me, False)
        MyBase.InitialiseViewModel()
    End Sub

#End Region

#Region "Dependant Data Logic"

    Public Overrides Sub BeforeGetItem()
        ' Bit 0 (2^0 = 1) asks the server for the term list. GetItemAsync stores the caller's mask
        ' and then calls this method, which replaces the mask, so the term list is always
        ' requested.
        IncludeDependantsMask = (2 ^ 0) 'AcademicTermViewModelCollection
    End Sub
#End Region

#Region "Events"

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base implementation runs first, so the change is recorded before the dependent
        ' fields below are rewritten.
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)

        Select Case PropertyName
            Case NameOf(AcademicYearNo)
                ' A zero year number leaves the first-session date alone. Any other number moves
                ' that date into the new year with the same month and day. For example, a date on
                ' the 3rd of the ninth month stays on that day and month under the new year.
                If AcademicYearNo <> Nothing Then
                    Me.DefaultFirstSession = New Date(AcademicYearNo, DefaultFirstSession.Month, DefaultFirstSession.Day)

                End If

                ' The year number is converted to its text and stored as the description, so
                ' DisplayName shows the year number. This assignment calls PropertyModified again,
                ' with the name AcademicYearDsc.
                Me.AcademicYearDsc = AcademicYearNo

            Case NameOf(DefaultFirstSession)
                ' DefaultFirstSession is the only other name handled here. It raises
                ' "DisplayDateEnd" and asks the toolbar to refresh once.
                RaisePropertyChanged("DisplayDateEnd")
                ToolbarCoordinator.RefreshToolbarOnce()

        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Moves StartDate to a nearby Monday, Friday or other weekday, using day numbers from Sunday =
    ''' 0 to Saturday = 6. The direction of the move depends on the target day, as shown in each
    ''' case below.
    ''' </summary>
    Private Function FindClosest(ByVal StartDate As Date, ByVal DayOfWeek As DayOfWeek) As Date
        Dim StartDayNo As Integer = Integer.Parse(StartDate.DayOfWeek)

        Select Case DayOfWeek

            Case DayOfWeek.Monday
                ' Monday: from Sunday to Thursday it goes to the Monday of the same Sunday-based
                ' week. Sunday (0) moves +1 and Thursday (4) moves -3.
                Dim Add As Integer = 1 - StartDayNo

                ' From Friday (5) or Saturday (6) it goes to the following Monday instead: Friday
                ' moves 7 - 4 = +3 days and Saturday moves +2.
                If StartDayNo > 4 Then
                    Return StartDate.AddDays(7 + Add)

                Else
                    Return StartDate.AddDays(Add)

                End If

            Case DayOfWeek.Friday
                ' Friday: from Monday to Saturday it goes to the Friday of the same week. Monday
                ' (1) moves +4 and Saturday (6) moves -1.
                Dim add As Integer = 5 - StartDayNo

                ' From Sunday it steps back two days to the previous Friday, not forward to the
                ' coming one.
                If StartDayNo = 0 Then
                    Return StartDate.AddDays(-2)

                Else
                    Return StartDate.AddDays(add)

                End If

            Case Else
                ' Any other target goes to that weekday within the same Sunday-to-Saturday week.
                ' For example, a Saturday target from Wednesday (3) gives 6 - 3 = +3 days.
                Return StartDate.AddDays(Integer.Parse(DayOfWeek) - StartDayNo)

        End Select

    End Function

    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        ' The description is always hidden. Any other name goes to the base hook.
        Select Case PropertyName
            Case "AcademicYearDsc"
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)

        End Select
    End Function

    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        ' These two names get fixed English labels, which take precedence over their _Label
        ' fallbacks. Any other name goes to the base hook.
        Select Case PropertyName
            Case "OpenOrganisationInvoicing"
                FormattedValue = "Open Annual Organisation Invoicing"
                Return True

            Case "OpenIndividualInvoicing"
                FormattedValue = "Open Annual Individual Invoicing"
                Return True

            Case Else
                Return MyBase.UserGetLabelDsc(PropertyName, FormattedValue)

        End Select
    End Function

#Region "Tabbing Changed"

    Public Overrides Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Select Case NewTabIndex
            ' Opening the non-working-time tab copies the current year number into that collection
            ' and refreshes the toolbar. The base handler runs for every tab.
            Case AcademicYearViewModel.TabIndexEnum.TabNonWorkingTime
                Me.NonWorkingTimeViewModelCollection.AcademicYearNo = Me.AcademicYearNo
                ToolbarCoordinator.RefreshToolbarOnce()
        End Select

        Return MyBase.TabIndexChangedAsync(NewTabIndex)

    End Function

#End Region

#Region "Toolbars"


    ''' <summary>
    ''' The base toolbar is cast to NotifyingList, so a base that returns any other list type makes
    ''' the DirectCast throw. A separator, DeleteTerm and Diarise are then appended. Their
    ''' visibility lambdas call ShowToolBarTool each time the toolbar is evaluated, not just once
    ''' here.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        'Standard Icons
        Me.ToolBarItems = DirectCast(MyBase.DefineMenuToolBar(), NotifyingList(Of ToolBarItem))

        'Separator
        Me.ToolBarItems.Add(New ToolBarItem() With {
                            .ToolBarItemKey = "Sep1",
                            .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
                            })

        'DeleteTerm
        Me.ToolBarItems.Add(New ToolBarItem() With {
                            .ToolBarItemKey = "DeleteTerm",
                            .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteTerm_ToolTip", "Delete Terms from Academic Year"),
                            .ButtonPath = "DeleteTerm",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteTerm")
                            })

        'Diarise
        Me.ToolBarItems.Add(New ToolBarItem() With {
                            .ToolBarItemKey = "Diarise",
                            .ToolBarToolTip = XperiosLanguage.GetLanguageString("Diarise_ToolTip", "Diarise the year"),
                            .ButtonPath = "Diarise",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("Diarise")
                            })

        Return Me.ToolBarItems

    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Keys other than DeleteTerm and Diarise go to the base.
        Select Case ToolBarItemKey
            Case "DeleteTerm"
                ' Shown only while editing and when at least one term in the filtered list is
                ' not marked Deleted.
                Return Me.EditModeVisible AndAlso Me.AcademicYearTermViewModelCollection IsNot Nothing AndAlso Me.AcademicYearTermViewModelCollection.VmList IsNot Nothing AndAlso Me.AcademicYearTermViewModelCollection.VmFilteredList.Any() AndAlso Me.AcademicYearTermViewModelCollection.VmFilteredList.Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted).Any()

            Case "Diarise"
                ' Diarise is offered only in view mode, so the year cannot be diarised while edits
                ' are pending.
                Return Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)

        End Select
    End Function

#End Region

#Region "Data Access"
    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored before the load, because the parameterless overload reads Me.ID for the
        ' proxy call.
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        'Before Setting IncludeDependantsMask
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync returns False, the method returns an empty reply and does not
        ' load lookups or the model.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        'Get Lookup Values
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        'before GetItem
        Me.BeforeGetItem()
        Dim ServerReply As ServerModelReplyContext(Of AcademicYearModel)

        ' UseMaster selects the proxy's source. The Using block disposes the proxy on every return
        ' path inside it, including the not-found return.
        Using AcademicYearProxy As New AcademicYearProxy(UseMaster:=UseMaster)    'Items take ID
            ServerReply = Await AcademicYearProxy.GetAcademicYearModelAsync(ID, Me.IncludeDependantsMask)

            With ServerReply

                If .Success = True Then
                    ' A reply that succeeds but has no model is turned into a failure with a
                    ' not-found message, so callers never see success without an ItemModel.
                    If .Model Is Nothing Then
                        .ResultInformation = ""
                        .Success = False

                        .ErrorContext = New ErrorContext(String.Format("AcademicYear with ID {0} not found", ID), "", "")

                        Return .ToServerReplyContext()
                    End If

                    ' The model must be in place before the linked tables load, because
                    ' LoadLinkedTablesAsync reads ItemModel.AcademicYearTermModels.
                    Me.ItemModel = .Model

                    Await Me.LoadLinkedTablesAsync()
                    Await AfterGetItemAsync()
                    ' Modified is cleared last, so any field values set during the linked-table
                    ' load or AfterGetItemAsync do not leave the record marked as changed.
                    Me.Modified = False

                End If

                Return .ToServerReplyContext

            End With
        End Using

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' The lookup is fetched only when none is held. If one already exists, an empty reply is
        ' returned and the existing lookup is kept.
        If LKViewModel Is Nothing Then
            Dim AcademicYearProxy As New AcademicYearProxy(UseMaster:=UseMaster)

            Dim ServerReply As ServerLKModelReplyContext(Of LKAcademicYearModel)

            Try
                ServerReply = Await AcademicYearProxy.AcademicYearLookupItemAsync(ID)
                ' A new lookup view model is built only on success. The reply, whether successful
                ' or not, goes back to the caller, and the Finally block disposes the proxy on
                ' both paths.
                If ServerReply.Success = True Then
                    Me.LKViewModel = New LKAcademicYearViewModel With {
                        .LKAcademicYearModel = ServerReply.Model
                    }

                    Await Me.LoadLookupsAsync()
                End If

                Return ServerReply

            Finally
                AcademicYearProxy.Dispose()

            End Try

        Else
            Return New ServerReplyContext()

        End If

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' The And expression is non-zero when bit 0 is set. Only then are the term models from the
        ' loaded model turned into view models and the list refreshed.
        If IncludeDependantsMask And (2 ^ 0) Then   'Academic Year Term List
            Await Me.AcademicYearTermViewModelCollection.LoadDependantListAsync(Me.ItemModel.AcademicYearTermModels)
            Me.AcademicYearTermViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Previous)
        End If

        ' No other linked tables are loaded, so an empty reply is always returned.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' The process-level user code runs first. If it fails, the save stops before a proxy is
        ' opened.
        Dim ServerReplyContext As ServerReplyContext = Await Me.BeforeUpdateProcessUserCodeAsync()
        If ServerReplyContext.Success = False Then
            Return ServerReplyContext
        End If

        Using AcademicYearProxy As New AcademicYearProxy(UseMaster:=UseMaster)
            ' The server update and the follow-up steps run only when the model has added,
            ' modified or deleted changes. The process-level after-update step below runs either
            ' way.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted() = True Then

                'Run BeforeUpdate
                ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
                ' These two counters are advanced once for the before-update stage and once for
                ' the server update.
                UpdateStages += 1

                'Now Run Update
                ServerReplyContext = Await AcademicYearProxy.UpdateAcademicYearModelAsync(Me.ItemModel)
                UpdateProgress += 1

                'Don't run any after Update code if we failed the Update Database Stage
                If ServerReplyContext.Success = True Then
                    'Run AfterUpdate
                    ServerReplyContext = Await Me.AfterUpdateUserCodeAsync()
                    If ServerReplyContext.Success Then
                        ' Reached only after both the database update and AfterUpdateUserCodeAsync
                        ' succeed.
                        Me.Modified = False

                        'Update LK Data if required
                        Dim LKAcademicYearViewModelCollection As LKAcademicYearViewModelCollection = Nothing
                        ' The on-screen lookup list is updated only when the console's display
                        ' container is currently showing an academic-year lookup collection.
                        ' Otherwise the variable stays Nothing, and UpdateLKDataAsync only syncs
                        ' the server.
                        If XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is Nothing = False AndAlso TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKAcademicYearViewModelCollection Then
                            LKAcademicYearViewModelCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKAcademicYearViewModelCollection)

                        End If
                        Await UpdateLKDataAsync(AcademicYearProxy, LKAcademicYearViewModelCollection)

                        If LKAcademicYearViewModelCollection IsNot Nothing Then
                            LKAcademicYearViewModelCollection.RefreshLookupList()

                        End If

                        ' Each term that has a full model also syncs its own lookup data through a
                        ' shared term proxy.
                        Using AcademicYearTermProxy As New AcademicYearTermProxy(UseMaster:=UseMaster)

                            For Each AcademicYearTerm As AcademicYearTermViewModel In Me.AcademicYearTermViewModelCollection.VmFilteredList
                                If AcademicYearTerm.ItemModel Is Nothing = False Then
                                    Await AcademicYearTerm.UpdateLKDataAsync(AcademicYearTermProxy)
                                End If
                            Next

                        End Using

                        Me.AcademicYearTermViewModelCollection.RefreshDependantList()
                        Me.RaisePropertyChanged(NameOf(LKViewModel))

                        ' AcceptAllChanges runs after every lookup sync, so the sync calls can
                        ' still check WasAdded, WasAddedOrModified and WasDeleted against this
                        ' save.
                        Me.ItemModel.AcceptAllChanges()

                    End If
                End If
            End If

            'Do Children
            If ServerReplyContext.Success = True Then
                'Run AfterUpdate
                ServerReplyContext = Await Me.AfterUpdateProcessUserCodeAsync()
            End If

            ' When the update, AfterUpdateUserCodeAsync or AfterUpdateProcessUserCodeAsync fails,
            ' the reply from that step is returned.
            Return ServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' Sends a flat copy of the year's fields to the server sync call and, when a lookup collection
    ''' is given, updates that collection to match. Adds and modifications upsert the row. Deletions
    ''' remove it.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AcademicYearProxy As AcademicYearProxy, LKAcademicYearViewModelCollection As LKAcademicYearViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified() Then

            'Get LK Version of Details
            Dim SaveLKModel As New AcademicYearModel With {
                .AcademicYear = Me.AcademicYear,
                .AcademicYearDsc = Me.AcademicYearDsc,
                .AcademicYearNo = Me.AcademicYearNo,
                .DefaultFirstSession = Me.DefaultFirstSession,
                .DefaultSessions = Me.DefaultSessions,
                .OpenSchedule = Me.OpenSchedule,
                .OpenProgression = Me.OpenProgression,
                .OpenOrganisationInvoicing = Me.OpenOrganisationInvoicing,
                .OpenIndividualInvoicing = Me.OpenIndividualInvoicing,
                .OpenOrganisationApplicationInvoicing = Me.OpenOrganisationApplicationInvoicing,
                .OpenIndividualApplicationInvoicing = Me.OpenIndividualApplicationInvoicing
            }

            'Set Archive so it gets to on screen table, not the history
            SaveLKModel.Archive = Me.Archive

            ' The copy carries only the scalar fields and Archive, not the term list. The reply is
            ' not checked here.
            Dim ServerReply As ServerReplyContext = Await AcademicYearProxy.UpdateAcademicYearToSyncAsync(True, SaveLKModel)

            'Now update the LK Collection
            If LKAcademicYearViewModelCollection IsNot Nothing Then
                Dim LKServerReply As ServerLKModelReplyContext(Of LKAcademicYearModel) = Await AcademicYearProxy.AcademicYearLookupItemAsync(Me.AcademicYear)
                With LKServerReply
                    If .Success = True AndAlso .Model Is Nothing = False Then
                        Dim LKModel As LKAcademicYearModel = .Model

                        ' For a new record, a lookup view model is built from the freshly fetched
                        ' lookup row, added to VMLK and made current. For an existing record, the
                        ' matching row's model is replaced in place, matched by ID.
                        If Me.ItemModel.WasAdded() Then
                            'Add to LK List
                            If LKAcademicYearViewModelCollection.VMLK Is Nothing = False Then
                                Dim LKViewModel As LKAcademicYearViewModel = New LKAcademicYearViewModel With {
                                        .LKAcademicYearModel = LKModel
                                    }
                                LKAcademicYearViewModelCollection.VMLK.Add(LKViewModel)
                                Await LKAcademicYearViewModelCollection.SetCurrentLKViewModelAsync(LKViewModel)

                            End If

                        Else
                            'Reset Fields
                            If LKAcademicYearViewModelCollection Is Nothing = False AndAlso LKAcademicYearViewModelCollection.VMLK Is Nothing = False Then
                                ' Only the first entry whose ID matches is updated. If there is no
                                ' match, nothing changes.
                                Dim LKViewModelList As IEnumerable(Of LKAcademicYearViewModel) = LKAcademicYearViewModelCollection.VMLK.Where(Function(x) x.ID = Me.AcademicYear)
                                Dim LKViewModel As LKAcademicYearViewModel = LKViewModelList.FirstOrDefault()
                                If LKViewModel Is Nothing = False Then
                                    LKViewModel.LKAcademicYearModel = LKModel
                                End If

                            End If
                        End If
                    End If
                End With

            End If

        Else
            ' For a deleted record, the row is removed from the lookup list and the selection is
            ' moved before the server deletion sync is called.
            If Me.ItemModel.WasDeleted() Then

                'Remove Archived Record and ARdocument
                Dim LKViewModel As LKAcademicYearViewModel = Nothing
                If LKAcademicYearViewModelCollection IsNot Nothing Then
                    LKViewModel = (From Rec In LKAcademicYearViewModelCollection.VMLK
                                     Where Rec.ID = Me.AcademicYear).FirstOrDefault()
                    Dim LKModel As LKAcademicYearModel = If(LKViewModel Is Nothing, Nothing, LKViewModel.LKAcademicYearModel)
                    LKAcademicYearViewModelCollection.VMLK.Remove(LKViewModel)

                    ' An empty filtered list leaves nothing to select, so the current item is
                    ' cleared. Otherwise the selection is set to -1.
                    If LKAcademicYearViewModelCollection.VMFilteredLK.Count = 0 Then
                        Await LKAcademicYearViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        Await LKAcademicYearViewModelCollection.SetSelectedAsync(-1)

                    End If
                End If

                'Set Archived Ddate
                Dim ServerReply As ServerReplyContext = Await AcademicYearProxy.DeleteAcademicYearToSyncAsync(True, Me.AcademicYear)

            End If

        End If

    End Function

    ''' <summary>
    ''' This overload does the same server sync without a lookup collection. It adds or modifies on
    ''' change, deletes on deletion, and does nothing for an unchanged model.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AcademicYearProxy As AcademicYearProxy) As Task
        If Me.ItemModel.WasAddedOrModified() Then

            'Get LK Version of Details
            Dim SaveLKModel As New AcademicYearModel With {
                .AcademicYear = Me.AcademicYear,
                .AcademicYearDsc = Me.AcademicYearDsc,
                .AcademicYearNo = Me.AcademicYearNo,
                .DefaultFirstSession = Me.DefaultFirstSession,
                .DefaultSessions = Me.DefaultSessions,
                .OpenSchedule = Me.OpenSchedule,
                .OpenProgression = Me.OpenProgression,
                .OpenOrganisationInvoicing = Me.OpenOrganisationInvoicing,
                .OpenIndividualInvoicing = Me.OpenIndividualInvoicing,
                .OpenOrganisationApplicationInvoicing = Me.OpenOrganisationApplicationInvoicing,
                .OpenIndividualApplicationInvoicing = Me.OpenIndividualApplicationInvoicing
            }

            'Set Archive so it gets to on screen table, not the history
            SaveLKModel.Archive = Me.Archive

            Dim ServerReply As ServerReplyContext = Await AcademicYearProxy.UpdateAcademicYearToSyncAsync(True, SaveLKModel)
        Else
            If Me.ItemModel.WasDeleted() Then

                'Set Archived Ddate
                Dim ServerReply As ServerReplyContext = Await AcademicYearProxy.DeleteAcademicYearToSyncAsync(True, Me.AcademicYear)
            End If

        End If

    End Function

#End Region

#Region "Common Auto Generated Code"

#Region "Lookup Support"


    ''' <summary>
    ''' There are no lookups to fetch, so the flag is set and True is returned at once.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' The non-working-time lookups load before the base data load.
        Await Me.NonWorkingTimeViewModelCollection.LoadLookupsAsync()
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

#End Region


#End Region


#Region "Set Defaults"



    Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)
        Return Await MyBase.SetDefaultsAsync()

    End Function

#End Region

#Region "Command Processing"

    ''' <summary>
    ''' The snapshot is taken on every load, so a later save compares against the values as they
    ''' came from the server.
    ''' </summary>
    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        'Set opening values if user changes values and wants to run Progression or ScheduleProgression
        Me.OriginalOpenProgression = Me.OpenProgression
        Me.OriginalScheduleProgression = Me.OpenSchedule

        Me.AcademicYearTermViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Previous)

        ' This year's non-working-time collection always uses the Organisation type.
        Me.NonWorkingTimeViewModelCollection.NonWorkingTimeType = NonWorkingTimeViewModelCollection.NonWorkingTimeTypeEnum.Organisation

        Return Await MyBase.AfterGetItemAsync()

    End Function

    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        'Process Dates
        Dim ProcessDates As Boolean = False
        ' Diarisation is triggered when OpenSchedule was switched from off to on since the last
        ' load or save. Switching it off does not trigger it.
        If Me.OriginalScheduleProgression <> Me.OpenSchedule Then
            If Me.OpenSchedule Then
                ProcessDates = True
            End If
        End If

        If ProcessDates = False Then
            ' When no schedule switch is pending, changed term dates lead to a question. Only a
            ' Yes answer starts diarisation.
            If Me.AcademicYearTermViewModelCollection.TermDatesChanged Then
                If Question("Academic Year Changed", "You have modified the terms for this year.  Would you like to re-diarise the schedule to use these new term dates?") Then
                    ProcessDates = True

                End If
            End If
        End If

        If ProcessDates Then
            ' A failure is reported to the user but does not stop the save, because the base
            ' after-update code still runs and its reply is the one returned.
            Dim ServerReplyContext As ServerReplyContext = Await Me.ProgressAndDiariseAsync()
            If ServerReplyContext.Success = False Then
                DisplayErrorMessage("ProgressAndDiarise", ServerReplyContext, True, Nothing)
            End If
        End If

        ' The snapshots are refreshed after each update, so the next save compares against the
        ' values just saved.
        Me.OriginalScheduleProgression = Me.OpenSchedule
        Me.OriginalOpenProgression = Me.OpenProgression

        Return Await MyBase.AfterUpdateUserCodeAsync()

    End Function

    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Dim ValidationErrors As New ServerReplyContext

        ' The year-number checks apply only to new records.
        If Me.ItemModel Is Nothing = False AndAlso Me.ItemModel.IsAdded() Then

            'Start Year No
            If Me.AcademicYearNo < Date.Now.Year - 1 OrElse Me.AcademicYearNo > Date.Now.Year + 1 Then
                ' The allowed range is the clock year plus or minus one. For example, in clock
                ' year Y the values Y-1, Y and Y+1 pass.
                ValidationErrors.SetError("Validate Academic Year", String.Format("The Academic Year Number must be between {0} and {1}", Date.Now.Year - 1, Date.Now.Year + 1), "")
                Return ValidationErrors

            Else
                Using AcademicYearProxy As New AcademicYearProxy
                    Dim LookupItemsReply As ServerLKModelListReplyContext(Of LKAcademicYearModel)
                    ' A new year may not reuse a year number already on the server. If the lookup
                    ' call fails, its reply is returned as the validation result.
                    LookupItemsReply = Await AcademicYearProxy.AcademicYearLookupByAcademicYearNoAsync(Me.AcademicYearNo)
                    With LookupItemsReply
                        If .Success Then
                            If .ModelList.Count > 0 Then
                                ValidationErrors.SetError("Validate Academic Year", "This Year already Exists", "")
                                Return ValidationErrors

                            End If
                        Else
                            Return .ToServerReplyContext()

                        End If
                    End With
                End Using
            End If

        End If

        'Validate Invoicing dates are in range
        If OpenIndividualInvoicing IsNot Nothing AndAlso OpenIndividualInvoicing < DateAdd(DateInterval.Month, -3, New Date(AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)) Then
            ' The window runs from three months before to nine months after the 1st of the
            ' configured start month in AcademicYearNo. For example, with start month 9 it runs
            ' from the 1st of month 6 to the 1st of month 6 of the next year. Both comparisons are
            ' strict, so both end dates are accepted.
            ValidationErrors.SetError("Validate Dates", "You cannot set Open Annual Individual Invoicing this early", "")
            Return ValidationErrors
        End If

        If OpenIndividualInvoicing IsNot Nothing AndAlso OpenIndividualInvoicing > DateAdd(DateInterval.Month, +9, New Date(AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)) Then
            ValidationErrors.SetError("Validate Dates", "You cannot set Open Annual Individual Invoicing this Late", "")
            Return ValidationErrors
        End If

        If OpenOrganisationInvoicing IsNot Nothing AndAlso OpenOrganisationInvoicing < DateAdd(DateInterval.Month, -3, New Date(AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)) Then
            ValidationErrors.SetError("Validate Dates", "You cannot set Open Annual Organisation Invoicing this early", "")
            Return ValidationErrors
        End If

        If OpenOrganisationInvoicing IsNot Nothing AndAlso OpenOrganisationInvoicing > DateAdd(DateInterval.Month, +9, New Date(AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)) Then
            ValidationErrors.SetError("Validate Dates", "You cannot set Open Annual Organisation Invoicing this Late", "")
            Return ValidationErrors
        End If

        'DefaultFirstSession
        If ValidationErrors.Success Then
            ' Only the month is compared, not the year. With start month 9, a first session in
            ' month 8 is rejected and one in month 10 passes.
            If Me.DefaultFirstSession.Month < XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth Then
                ValidationErrors.SetError(XperiosLanguage.GetLanguageString("DFSWarning", "Default First Session Warning"), XperiosLanguage.GetLanguageString("DFSWarningMessage", "Default First Session must be on or after") & " 01/0" & XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth.ToString(), "")
                Return ValidationErrors
            End If
        End If

        If ValidationErrors.Success = True Then
            If Me.AcademicYearTermViewModelCollection IsNot Nothing AndAlso Me.AcademicYearTermViewModelCollection.Modified Then
                ' Term validation runs only when the term collection reports changes. When it
                ' passes, the result of ResolveDates becomes the returned reply.
                ValidationErrors = Await Me.AcademicYearTermViewModelCollection.OKToSaveAsync()

                If ValidationErrors.Success = False Then
                    Return ValidationErrors
                Else
                    ValidationErrors = Me.AcademicYearTermViewModelCollection.ResolveDates()
                End If
            End If
        End If

        If Me.OriginalOpenProgression <> Me.OpenProgression Then
            If Me.OpenProgression Then
                If Question("Validate Options", "You have turned on Progression.  With this turned on the system will automatically start the progression process progressing Tuition, Group Membership and Hire Activities into this year from last year. Do you want to continue and save this option?") = False Then
                    ' If the user declines, the flag is turned back off and an empty error marked
                    ' as handled is returned, so the save stops without showing a further message.
                    ' If the user accepts, the method also returns at this point.
                    Me.OpenProgression = False
                    ValidationErrors.SetError("", "", "")
                    ValidationErrors.ErrorContext.IsHandled = True
                End If
                Return ValidationErrors
            End If
        End If

        If Me.OriginalScheduleProgression <> Me.OpenSchedule Then
            If Me.OpenSchedule Then
                If Question("ValidateAsync Options", "You have turned on Schedule Progression.  With this turned on the system will automatically create schedules based on the previous year for any Service Type which also has this option set.  Do you want to continue and save this option?") = False Then
                    ' Declining schedule progression turns the flag off and stops the save in the
                    ' same way as the progression question.
                    Me.OpenSchedule = False
                    ValidationErrors.SetError("", "", "")
                    ValidationErrors.ErrorContext.IsHandled = True
                End If
                Return ValidationErrors
            End If
        End If

        ' With no errors and no confirmation needed, the reply is still in its initial state.
        Return ValidationErrors

    End Function

    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

        ' This calls the base AfterUpdateUserCodeAsync. Its reply is replaced by the
        ' non-working-time result on the next line, so only that result is returned.
        Dim ServerReplyContext As ServerReplyContext = Await MyBase.AfterUpdateUserCodeAsync()

        'Do Children
        'Update Non Working Times if Academic Year has changed
        ServerReplyContext = Await Me.NonWorkingTimeViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateAcademicYearNo)

        Return ServerReplyContext

    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CStr(Param)
            Case "AddRecord"
                ' The base command runs first to create the new record. The fields below are then
                ' filled in on that record.
                Dim CommandReplyContext As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

                ' The year number is the current academic year when the filtered lookup list is
                ' empty, and one more than the highest listed year otherwise. Through
                ' PropertyModified, this also sets the description and moves the first-session
                ' date into that year.
                Me.AcademicYearNo = If(DisplayContainerViewModel.LKViewModelCollection.GetFilteredLKList.Count() <= 0, XperiosViewModel.CurrentAcademicYearNo, DisplayContainerViewModel.LKViewModelCollection.GetFilteredLKList.Cast(Of LKAcademicYearViewModel).Max(Function(x) x.AcademicYearNo) + 1)
                ' This overwrites the date just derived, putting the first session on the 3rd of
                ' the configured start month.
                Me.DefaultFirstSession = New Date(Me.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 3)

                Me.NoOfTerms = XperiosViewModel.CurrentConfiguration.NoOfTerms

                ' The term count comes from the configuration. Terms are generated at once through
                ' the AddTerms command.
                Await Me.ProcessCommandAsync("AddTerms")

                Return CommandReplyContext

            Case "AddTerms"
                'Add the new terms for the year
                Dim FirstOfYear As Date = FindClosest(Me.DefaultFirstSession, DayOfWeek.Monday)

                ' If the nearest Monday falls before the first-session date, the first-session
                ' date itself is used. For example, if the 3rd is a Thursday, the Monday found is
                ' three days earlier, so the 3rd is used.
                If FirstOfYear < Me.DefaultFirstSession Then FirstOfYear = Me.DefaultFirstSession

                ' The term length is about 40 weeks divided by the term count, rounded to whole
                ' weeks. Three terms give 40 / 3 = 13.33, rounded to 13 weeks = 91 days, and four
                ' terms give 70 days. With zero terms the loop below never runs and
                ' DefaultSessions becomes 0.
                Dim YearLength As Double = (Math.Round(40 / Me.NoOfTerms)) * 7
                Dim TotalSessionsInYear As Integer = 0

                ' The loop bound is copied once, so the number of iterations is fixed when the
                ' loop starts.
                Dim DelNoOfTerms As Integer = Me.NoOfTerms
                Dim NewTerm As AcademicYearTermViewModel

                For Term As Integer = 1 To DelNoOfTerms
                    NewTerm = Me.AddAcademicYearTerm

                    ' Three terms are named Autumn, Spring and Summer, and four terms add Winter
                    ' as the second term. Any other count gives numbered names such as "Term 2",
                    ' each prefixed with the year number.
                    Select Case Me.NoOfTerms
                        Case 3
                            Select Case Term
                                Case 1
                                    NewTerm.AcademicYearTermDsc = Me.AcademicYearNo & " " & XperiosLanguage.GetLanguageString("Autumn", "Autumn")
                                Case 2
                                    NewTerm.AcademicYearTermDsc = Me.AcademicYearNo & " " & XperiosLanguage.GetLanguageString("Spring", "Spring")

                                Case Else
                                    NewTerm.AcademicYearTermDsc = Me.AcademicYearNo & " " & XperiosLanguage.GetLanguageString("Summer", "Summer")

                            End Select

                        Case 4
                            Select Case Term
                                Case 1
                                    NewTerm.AcademicYearTermDsc = Me.AcademicYearNo & " " & XperiosLanguage.GetLanguageString("Autumn", "Autumn")
                                Case 2
                                    NewTerm.AcademicYearTermDsc = Me.AcademicYearNo & " " & XperiosLanguage.GetLanguageString("Winter", "Winter")
                                Case 3
                                    NewTerm.AcademicYearTermDsc = Me.AcademicYearNo & " " & XperiosLanguage.GetLanguageString("Spring", "Spring")

                                Case Else
                                    NewTerm.AcademicYearTermDsc = Me.AcademicYearNo & " " & XperiosLanguage.GetLanguageString("Summer", "Summer")

                            End Select

                        Case Else
                            NewTerm.AcademicYearTermDsc = Me.AcademicYearNo & " " & XperiosLanguage.GetLanguageString("Term", "Term") & " " & Term.ToString()

                    End Select

                    NewTerm.TermNo = Term
                    NewTerm.FromDate = FirstOfYear
                    NewTerm.DefaultFirstSession = FirstOfYear
                    ' A term ends on the Friday near its start plus the term length, and gets one
                    ' session per week. Three terms give 13 sessions each, 39 in total.
                    NewTerm.ToDate = FindClosest(FirstOfYear.AddDays(YearLength), DayOfWeek.Friday)
                    NewTerm.DefaultSessions = (YearLength / 7)
                    ' The break starts on the Saturday of the week containing the term's midpoint
                    ' and ends eight days later.
                    NewTerm.BreakFromDate = FindClosest(FirstOfYear.AddDays(YearLength / 2), DayOfWeek.Saturday)
                    NewTerm.BreakToDate = NewTerm.BreakFromDate.Value.AddDays(8)

                    TotalSessionsInYear += NewTerm.DefaultSessions

                    ' The next term starts on the 1st of the month after this term ends. Only the
                    ' first term is aligned to a Monday.
                    FirstOfYear = New Date(NewTerm.ToDate.Year, NewTerm.ToDate.Month, 1).AddMonths(1)

                Next

                ' The year's default sessions are the total across the generated terms, for
                ' example 39 for three terms.
                Me.DefaultSessions = TotalSessionsInYear
                Me.RaisePropertyChanged("NoOfTerms_Visible")

                Me.AcademicYearTermViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Previous)
                Me.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "DeleteTerm"
                ' Every term is deleted. The term-count input is then notified so it can show
                ' again once the filtered list is empty.
                Me.AcademicYearTermViewModelCollection.DeleteAll()
                Me.RaisePropertyChanged("NoOfTerms_Visible")

                Me.AcademicYearTermViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Previous)
                Me.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "Diarise"
                'Progress this year
                Dim ServerReplyContext As ServerReplyContext = Await Me.ProgressAndDiariseAsync
                ' This reports that the server-side process has started. A failure is also
                ' reported inside ProgressAndDiariseAsync, before this method reports it.
                If ServerReplyContext.Success = True Then
                    DisplayMessage("Diarise", "Process will run in the background")
                Else
                    DisplayErrorMessage("Diarise", ServerReplyContext, True, Nothing)
                End If

                Return New CommandReplyContext(True)

            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)

        End Select
    End Function

#End Region

    ''' <summary>
    ''' Loads the year as a lookup only, with no full model, so the field getters read from the
    ''' lookup row. The terms are built as lookup-backed view models.
    ''' </summary>
    Public Async Function GetLookupByAcademicYearNoAsync(AcademicYearNo As Integer) As Task(Of ServerReplyContext)

        ' ItemModel is cleared first, so the getters, including AcademicYear used below, read the
        ' lookup row.
        Me.ItemModel = Nothing
        Dim AcademicYearProxy As New AcademicYearProxy
        Try
            'Get list of LKAcademicYearModel 
            Dim ServerReplyLKItemModelList As ServerLKModelListReplyContext(Of LKAcademicYearModel)
            ServerReplyLKItemModelList = Await AcademicYearProxy.AcademicYearLookupByAcademicYearNoAsync(AcademicYearNo)
            If ServerReplyLKItemModelList.Success Then
                ' The first matching row becomes the lookup. When nothing matches, LKViewModel is
                ' set to Nothing.
                Me.LKViewModel = If(ServerReplyLKItemModelList.ModelList.Count <= 0, Nothing, New LKAcademicYearViewModel With {
                    .LKAcademicYearModel = ServerReplyLKItemModelList.ModelList(0)})
            Else
                Return ServerReplyLKItemModelList
            End If

        Finally
            AcademicYearProxy.Dispose()
        End Try

        ' A new term collection, not complex, replaces any existing one before the terms are
        ' loaded.
        Me.AcademicYearTermViewModelCollection = New AcademicYearTermViewModelCollection(Me, Me, False) With {.ComplexViewModel = False}
        Dim AcademicYearTermProxy As New AcademicYearTermProxy
        Try
            Dim ServerReplyLKItemModelList As ServerLKModelListReplyContext(Of LKAcademicYearTermModel)
            ServerReplyLKItemModelList = Await AcademicYearTermProxy.AcademicYearTermLookupByAcademicYearAsync(Me.AcademicYear)
            If ServerReplyLKItemModelList.Success Then
                For Each LKAcademicYearTermModel As LKAcademicYearTermModel In ServerReplyLKItemModelList.ModelList
                    Dim LKAcademicYearTermViewModel As LKAcademicYearTermViewModel = New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = LKAcademicYearTermModel}
                    ' Each term view model is created with the collection and its lookup view
                    ' model, and no model. The local variable is not used after construction.
                    Dim NewAcademicYearTermViewModel As New AcademicYearTermViewModel(Me.AcademicYearTermViewModelCollection, True, Nothing, LKAcademicYearTermViewModel, False)
                Next
            Else
                Return ServerReplyLKItemModelList
            End If

        Finally
            AcademicYearTermProxy.Dispose()
        End Try

        Return New ServerReplyContext()

    End Function

#Region "Diarise"

    ''' <summary>
    ''' Asks the server to progress and diarise this year by its key, reports any failure to the
    ''' user, and returns the reply to the caller.
    ''' </summary>
    Private Async Function ProgressAndDiariseAsync() As Task(Of ServerReplyContext)
        Using AcademicYearProxy As New AcademicYearProxy
            Dim ServerReplyContext As ServerReplyContext = Await AcademicYearProxy.ProgressAndDiariseAsync(Me.AcademicYear)   'ensure Dates copied are still correct
            If ServerReplyContext.Success = False Then
                DisplayErrorMessage("ProgressAndDiarise", ServerReplyContext, True, Nothing)
            End If

            Return ServerReplyContext
        End Using

    End Function

#End Region

End Class
