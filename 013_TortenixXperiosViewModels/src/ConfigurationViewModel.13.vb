' Exposes part of the configuration record held in ItemModel to a bound form, with one group of
' members per field: a value property plus _Label, _Visible and _ToolTip. Getters read straight
' through to ItemModel. They return a placeholder in design mode and the type's default value when
' no model is loaded. Every setter follows the same path: drop the write if there is no model
' (string setters also drop Nothing), keep the old value, let ChangePropertyValue apply the new
' one, raise PropertyChanged only when it reports True, then call PropertyModified with the old
' value. Visibility first honours UserCodeCheckVisibility, and only when that is Notspecified do
' some fields hide themselves in view mode when empty; PupilConsent1ServiceType adds a checkbox
' that switches its nullable value on and off.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Linq
Imports System.ComponentModel

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility always win, and any enum value other than the
    ''' three listed hides the field. With Notspecified the field is hidden only in view mode when
    ''' its text is empty, so other modes still offer it for entry.
    ''' </summary>
    Public ReadOnly Property OrganisationTermsAndConditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OrganisationTermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormModeEnum.ViewMode Then
                        ' VB string equality treats Nothing as equal to an empty string, so a null
                        ' value hides the field exactly as an empty one does.
                        If Me.OrganisationTermsAndConditions = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip takes precedence; an empty or Nothing result falls back to the
    ''' language string keyed with the _ToolTip suffix, whose English default is the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property OrganisationTermsAndConditions_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("OrganisationTermsAndConditions")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("OrganisationTermsAndConditions_ToolTip", "Enter Organisation Terms And Conditions")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the OrganisationTermsAndConditionsURL column of
    ''' tblConfiguration with a MaxLength of 200.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationTermsAndConditionsURL", MaxLength:=200)>
    Public Property OrganisationTermsAndConditionsURL As String
        Get
            ' Checked before ItemModel, so the designer shows readable placeholder text without
            ' any model being loaded.
            If Bootstrapper.IsDesignMode Then Return "(OrganisationTermsAndConditionsURL Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.OrganisationTermsAndConditionsURL
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is ignored before any other check, so a binding that pushes null
            ' leaves the stored URL untouched and raises nothing; an empty string is accepted and
            ' goes through.
            If Value Is Nothing Then Exit Property

            ' Without a loaded model the write is discarded silently, and PropertyModified is not
            ' reached either.
            If ItemModel Is Nothing Then Exit Property
            ' The prior value is read before ChangePropertyValue runs, because PropertyModified
            ' below needs what the field held before the write.
            Dim OldValue As String = ItemModel.OrganisationTermsAndConditionsURL
            ' ChangePropertyValue decides whether the model takes the value, and PropertyChanged
            ' is raised only when it returns True.
            If Me.ChangePropertyValue(ItemModel.OrganisationTermsAndConditionsURL, Value, "OrganisationTermsAndConditionsURL") Then
                RaisePropertyChanged("OrganisationTermsAndConditionsURL")
            End If
            ' Called whether or not ChangePropertyValue reported a change, with True as its third
            ' argument, so it is handed every write that reached a loaded model.
            Me.PropertyModified("OrganisationTermsAndConditionsURL", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is tried first; only when it returns False is the language string used,
    ''' keyed by the field name with a spaced English default.
    ''' </summary>
    Public ReadOnly Property OrganisationTermsAndConditionsURL_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("OrganisationTermsAndConditionsURL", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("OrganisationTermsAndConditionsURL", "Organisation Terms And Conditions URL")
            End If
            Return strLabel
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the terms text: in view mode with Notspecified, an empty or Nothing URL hides
    ''' the field, while in any other mode it stays visible.
    ''' </summary>
    Public ReadOnly Property OrganisationTermsAndConditionsURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OrganisationTermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormModeEnum.ViewMode Then
                        If Me.OrganisationTermsAndConditionsURL = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Falls back to the OrganisationTermsAndConditionsURL_ToolTip language key when the
    ''' user-defined tooltip comes back empty.
    ''' </summary>
    Public ReadOnly Property OrganisationTermsAndConditionsURL_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("OrganisationTermsAndConditionsURL")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("OrganisationTermsAndConditionsURL_ToolTip", "Enter Organisation Terms And Conditions URL")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' A Byte column, so the attribute carries no MaxLength; the type itself limits values to 0
    ''' through 255.
    ''' </summary>
    <VSEditor("tblConfiguration", "PayClaimIncludeMonths")>
    Public Property PayClaimIncludeMonths As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Return Nothing from a Byte getter yields 0, so a missing model reads as zero months
            ' rather than null, while the designer sees 1.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PayClaimIncludeMonths
        End Get
        Set(ByVal Value As Byte)
            ' A Byte can't hold Nothing, so unlike the string setters only the model check is
            ' needed.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Byte = ItemModel.PayClaimIncludeMonths
            If Me.ChangePropertyValue(ItemModel.PayClaimIncludeMonths, Value, "PayClaimIncludeMonths") Then
                RaisePropertyChanged("PayClaimIncludeMonths")
            End If
            ' The old Byte value is passed on; for example, changing from 3 to 6 hands 3 to
            ' PropertyModified.
            Me.PropertyModified("PayClaimIncludeMonths", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PayClaimIncludeMonths_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PayClaimIncludeMonths", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PayClaimIncludeMonths", "Pay Claim Include Months")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property PayClaimIncludeMonths_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PayClaimIncludeMonths")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the string fields, Notspecified always shows this one, even in view
                    ' mode with a value of 0.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PayClaimIncludeMonths_ToolTip() As String
        Get
            ' Same fallback order as the other tooltips: user-defined text first, then the
            ' PayClaimIncludeMonths_ToolTip language string.
            Dim tooltip As String = UserDefinedToolTip("PayClaimIncludeMonths")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PayClaimIncludeMonths_ToolTip", "Enter Pay Claim Include Months")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' A free-text column with MaxLength 4000, the largest limit in this part of the class.
    ''' </summary>
    <VSEditor("tblConfiguration", "PaymentInfo", MaxLength:=4000)>
    Public Property PaymentInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentInfo Value)"
            ' Returns Nothing rather than an empty string when no model is loaded; the _Visible
            ' check still treats that as empty.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PaymentInfo
        End Get
        Set(ByVal Value As String)
            ' Nothing is dropped here too, so clearing payment details through a binding only
            ' works by sending an empty string.
            If Value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.PaymentInfo
            If Me.ChangePropertyValue(ItemModel.PaymentInfo, Value, "PaymentInfo") Then
                RaisePropertyChanged("PaymentInfo")
            End If
            Me.PropertyModified("PaymentInfo", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentInfo_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PaymentInfo", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PaymentInfo", "Payment Info")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property PaymentInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormModeEnum.ViewMode Then
                        ' PaymentInfo of Nothing or an empty string hides the field in view mode,
                        ' by VB string comparison.
                        If Me.PaymentInfo = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PaymentInfo_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PaymentInfo")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PaymentInfo_ToolTip", "Enter Payment Info")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits PostCode to 9 characters in tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "PostCode", MaxLength:=9)>
    Public Property PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PostCode
        End Get
        Set(ByVal Value As String)
            ' As with the other strings, a Nothing write leaves the stored post code and raises no
            ' events.
            If Value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.PostCode
            If Me.ChangePropertyValue(ItemModel.PostCode, Value, "PostCode") Then
                RaisePropertyChanged("PostCode")
            End If
            Me.PropertyModified("PostCode", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PostCode_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PostCode", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormModeEnum.ViewMode Then
                        ' An empty post code hides the field only in view mode; edit and other
                        ' modes keep it visible for entry.
                        If Me.PostCode = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PostCode_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PostCode")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PostCode_ToolTip", "Enter Post Code")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag column with no length limit in the attribute.
    ''' </summary>
    <VSEditor("tblConfiguration", "ProcessAbsenceNotifications")>
    Public Property ProcessAbsenceNotifications As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Nothing converts to False for a Boolean, so both design mode and a missing model
            ' read as False.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ProcessAbsenceNotifications
        End Get
        Set(ByVal Value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Boolean = ItemModel.ProcessAbsenceNotifications
            ' A Boolean can't be Nothing, so the value always reaches ChangePropertyValue once a
            ' model is loaded.
            If Me.ChangePropertyValue(ItemModel.ProcessAbsenceNotifications, Value, "ProcessAbsenceNotifications") Then
                RaisePropertyChanged("ProcessAbsenceNotifications")
            End If
            Me.PropertyModified("ProcessAbsenceNotifications", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ProcessAbsenceNotifications_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ProcessAbsenceNotifications", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProcessAbsenceNotifications", "Process Absence Notifications")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ProcessAbsenceNotifications_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProcessAbsenceNotifications")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no emptiness test here, so an unticked flag stays visible in view
                    ' mode when visibility is Notspecified.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ProcessAbsenceNotifications_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("ProcessAbsenceNotifications")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("ProcessAbsenceNotifications_ToolTip", "Enter Process Absence Notifications")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' An Integer column; design mode shows 1, and a missing model reads as 0 through Return
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblConfiguration", "PublishCalendarContactCategory")>
    Public Property PublishCalendarContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PublishCalendarContactCategory
        End Get
        Set(ByVal Value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = ItemModel.PublishCalendarContactCategory
            If Me.ChangePropertyValue(ItemModel.PublishCalendarContactCategory, Value, "PublishCalendarContactCategory") Then
                RaisePropertyChanged("PublishCalendarContactCategory")
            End If
            Me.PropertyModified("PublishCalendarContactCategory", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PublishCalendarContactCategory_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PublishCalendarContactCategory", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PublishCalendarContactCategory", "Publish Calendar Contact Category")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property PublishCalendarContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PublishCalendarContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormModeEnum.ViewMode Then
                        ' For this Integer field 0 counts as empty: in view mode with Notspecified
                        ' a value of 0 hides it, while 1 or any other non-zero value shows it.
                        If Me.PublishCalendarContactCategory = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PublishCalendarContactCategory_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PublishCalendarContactCategory")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PublishCalendarContactCategory_ToolTip", "Enter Publish Calendar Contact Category")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean flag that follows the same read and write path as
    ''' ProcessAbsenceNotifications.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent1")>
    Public Property PupilConsent1 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilConsent1
        End Get
        Set(ByVal Value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Boolean = ItemModel.PupilConsent1
            If Me.ChangePropertyValue(ItemModel.PupilConsent1, Value, "PupilConsent1") Then
                RaisePropertyChanged("PupilConsent1")
            End If
            Me.PropertyModified("PupilConsent1", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilConsent1_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilConsent1", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PupilConsent1", "Pupil Consent 1")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property PupilConsent1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Always visible under Notspecified, even in view mode when the flag is False.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PupilConsent1_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PupilConsent1")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PupilConsent1_ToolTip", "Enter Pupil Consent 1")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Another Boolean flag; a missing model reads as False, and the setter skips the write when
    ''' there is no model.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent1IncludeAdult")>
    Public Property PupilConsent1IncludeAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilConsent1IncludeAdult
        End Get
        Set(ByVal Value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Boolean = ItemModel.PupilConsent1IncludeAdult
            If Me.ChangePropertyValue(ItemModel.PupilConsent1IncludeAdult, Value, "PupilConsent1IncludeAdult") Then
                RaisePropertyChanged("PupilConsent1IncludeAdult")
            End If
            Me.PropertyModified("PupilConsent1IncludeAdult", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilConsent1IncludeAdult_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilConsent1IncludeAdult", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PupilConsent1IncludeAdult", "Pupil Consent 1 Include Adult")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property PupilConsent1IncludeAdult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1IncludeAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with PupilConsent1, an unticked value doesn't hide this field in view
                    ' mode.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PupilConsent1IncludeAdult_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PupilConsent1IncludeAdult")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PupilConsent1IncludeAdult_ToolTip", "Enter Pupil Consent 1 Include Adult")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits the label text to 50 characters.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent1Label", MaxLength:=50)>
    Public Property PupilConsent1Label As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilConsent1Label Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilConsent1Label
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.PupilConsent1Label
            If Me.ChangePropertyValue(ItemModel.PupilConsent1Label, Value, "PupilConsent1Label") Then
                RaisePropertyChanged("PupilConsent1Label")
            End If
            Me.PropertyModified("PupilConsent1Label", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilConsent1Label_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilConsent1Label", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PupilConsent1Label", "Pupil Consent 1 Label")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property PupilConsent1Label_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1Label")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormModeEnum.ViewMode Then
                        ' An empty label hides itself in view mode when visibility is
                        ' Notspecified.
                        If Me.PupilConsent1Label = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PupilConsent1Label_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PupilConsent1Label")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PupilConsent1Label_ToolTip", "Enter Pupil Consent 1 Label")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' The attribute allows question text of up to 500 characters.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent1Question", MaxLength:=500)>
    Public Property PupilConsent1Question As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilConsent1Question Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilConsent1Question
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored, so the stored question is kept and no events fire.
            If Value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.PupilConsent1Question
            If Me.ChangePropertyValue(ItemModel.PupilConsent1Question, Value, "PupilConsent1Question") Then
                RaisePropertyChanged("PupilConsent1Question")
            End If
            Me.PropertyModified("PupilConsent1Question", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilConsent1Question_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilConsent1Question", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PupilConsent1Question", "Pupil Consent 1 Question")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property PupilConsent1Question_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1Question")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormModeEnum.ViewMode Then
                        ' The question is hidden in view mode only when it is empty or Nothing and
                        ' no user rule applies.
                        If Me.PupilConsent1Question = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PupilConsent1Question_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PupilConsent1Question")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PupilConsent1Question_ToolTip", "Enter Pupil Consent 1 Question")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid: a value means a service type is chosen, and Nothing means none. Both the
    ''' checkbox property and the visibility check read HasValue.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilConsent1ServiceType")>
    Public Property PupilConsent1ServiceType As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so HasValue is True and the companion
            ' checkbox appears ticked in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' Unwraps and rewraps the nullable, so the caller sees the same HasValue as the model.
            If ItemModel.PupilConsent1ServiceType.HasValue Then
                Return ItemModel.PupilConsent1ServiceType.Value
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Guid?)
            ' Nothing is a legitimate value here and is passed on to the model, unlike the string
            ' setters that drop it; unticking the checkbox clears the choice this way.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid? = ItemModel.PupilConsent1ServiceType
            If Me.ChangePropertyValue(ItemModel.PupilConsent1ServiceType, Value, "PupilConsent1ServiceType") Then
                RaisePropertyChanged("PupilConsent1ServiceType")
                ' In view mode visibility depends on HasValue, so it is re-raised along with the
                ' lookup property name, letting both bindings re-read after the value changes.
                RaisePropertyChanged("PupilConsent1ServiceType_Visible")
                RaisePropertyChanged("PupilConsent1ServiceType_ServiceTypeLK")
            End If
            Me.PropertyModified("PupilConsent1ServiceType", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilConsent1ServiceType_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PupilConsent1ServiceType", "Pupil Consent 1 Service Type")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Drives a checkbox from the nullable service type: reading it reports HasValue, writing False
    ''' clears the value, and writing True tries to pick a default.
    ''' </summary>
    Public Property PupilConsent1ServiceType_IsChecked As Boolean
        Get
            Return PupilConsent1ServiceType.HasValue
        End Get
        Set(value As Boolean)
            ' OldValue is the checked state before the write, not the Guid, so modification
            ' tracking for this member records a Boolean.
            Dim OldValue As Boolean = PupilConsent1ServiceType.HasValue
            If value = False Then
                ' Goes through the PupilConsent1ServiceType setter, so the model update, its own
                ' events and its PropertyModified call all happen before the notifications below.
                PupilConsent1ServiceType = Nothing
            Else
                ' With no available service types nothing is assigned and a message is shown.
                ' HasValue stays False, so the IsChecked notification below makes the checkbox
                ' read False again. For example, with Count = 0 the message appears and the box
                ' unticks; with Count = 3 the first of the three is selected.
                If AvailableServiceTypeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Me.PupilConsent1ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
                Else
                    ' Item(0) is the first available service type, so which one is chosen depends
                    ' on the order of AvailableServiceTypeLK.
                    PupilConsent1ServiceType_ServiceTypeLK = AvailableServiceTypeLK.Item(0)
                    RaisePropertyChanged("PupilConsent1ServiceType_ServiceTypeLK")
                End If
            End If
            ' Raised on every path, including the one where nothing could be selected, so bindings
            ' re-read the getter and show the real state.
            RaisePropertyChanged("PupilConsent1ServiceType_IsChecked")
            RaisePropertyChanged("PupilConsent1ServiceType_Visible")
            ' Recorded under the IsChecked name even when the write had no effect; for example,
            ' ticking with no service types passes False as the old value.
            Me.PropertyModified("PupilConsent1ServiceType_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In view mode an unset service type hides the field when visibility is Notspecified; other
    ''' modes show it so a type can be chosen.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = FormModeEnum.ViewMode Then
                        If Me.PupilConsent1ServiceType.HasValue = False Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PupilConsent1ServiceType_ToolTip() As String
        Get
            ' Like the other tooltips, an empty user-defined value falls back to the
            ' PupilConsent1ServiceType_ToolTip language key.
            Dim tooltip As String = UserDefinedToolTip("PupilConsent1ServiceType")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("PupilConsent1ServiceType_ToolTip", "Enter Pupil Consent 1 Service Type")
            Return tooltip
        End Get
    End Property

End Class
