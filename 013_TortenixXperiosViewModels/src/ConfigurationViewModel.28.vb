' Exposes the settings of two service-type lookups as read-only properties of the configuration
' view model. One lookup is reached through PupilConsent1ServiceType_ServiceTypeLK and the other
' through PupilConsent2ServiceType_ServiceTypeLK, and each field gets a display label, a
' visibility flag and, for some fields, a formatted text. Each value getter reads its lookup again
' on every call, so nothing is cached here and a changed lookup shows up on the next read. Label,
' formatted and visibility getters first ask the base class for a user-code override, keyed by the
' field's property name, and use the built-in rules only when the base declines. Visibility
' getters that test a value call the matching value getter, so they inherit its design-mode and
' missing-lookup defaults.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Visibility rule for the absent-sessions maximum. A base-class override of Hide or Show wins
    ''' outright. When the override is Notspecified, the nested Select has only Case Else, so every
    ''' view mode yields True.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_PupilAbsentSessionsMax_Visible() As Boolean
        Get
            ' The key is the field's property name without the _Visible suffix. The label and
            ' formatted getters use the same key, so one override name covers every facet of a
            ' field.
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has only a Case Else branch, so it returns True for every view
                    ' mode. It keeps the shape of the View-mode rule that text and nullable fields
                    ' use further down.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Reached for any CheckVisibilityEnum value other than the three listed, and hides
                ' the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 Request DOB If Adult -> Service Type Request DOB If Adult</summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property PupilConsent1ServiceType_RequestDOBIfAdult() As Boolean
        Get
            ' In design mode a fixed False lets a designer render the field without a loaded
            ' lookup. At run time the flag comes from the Consent 1 service-type lookup on every
            ' call.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The lookup is read once into a local, so the Nothing test and the member read
                ' use the same reference.
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' With no lookup the flag reads False, the same as a lookup whose flag is
                    ' False; callers cannot tell the two apart from this value.
                    Return False
                Else
                    Return objLK.RequestDOBIfAdult
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label resolves through a user-code override first and then through the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_RequestDOBIfAdult_Label() As String
        Get
            ' strOut starts empty and is returned only when UserGetLabelDsc reports True, meaning
            ' it supplied the label text.
            Dim strOut As String = ""
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_RequestDOBIfAdult", strOut) = True Then
                Return strOut
            Else
                ' The language key is the bare column name, without the PupilConsent1ServiceType_
                ' prefix used for the override key. The second argument is the English fallback
                ' text.
                Return XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
        End Get
    End Property
    ''' <summary>
    ''' This follows the same rule as the absent-sessions flag. A Boolean has no empty state, so
    ''' Notspecified never hides it in any view mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_RequestDOBIfAdult_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                ' Hide from the override always hides, whatever the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 Progress Plans Status -> Service Type Progress Plans Status</summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressPlansStatus() As String
        Get
            ' The designer gets "C", so the formatted getter shows "Confirmed" and the View-mode
            ' emptiness test passes at design time.
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' With no lookup the status is Nothing. The formatted getter turns that into
                    ' "", and the visibility getter treats it as empty.
                    Return Nothing
                Else
                    Return objLK.ProgressPlansStatus
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for the one-letter plan status. A user-code override comes first, then a
    ''' fixed code-to-word mapping.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressPlansStatus_Formatted() As String
        Get
            Dim strOut As String = ""
            ' When UserGetFormattedValue returns True, its text is used unchanged and the mapping
            ' below is skipped.
            If MyBase.UserGetFormattedValue("PupilConsent1ServiceType_ProgressPlansStatus", strOut) = True Then
                Return strOut
            Else
                ' Nothing is handled before the Select, so a missing lookup gives "" instead of
                ' reaching the Case tests.
                If Me.PupilConsent1ServiceType_ProgressPlansStatus Is Nothing Then
                    Return ""
                Else
                    ' Codes map to fixed English words that do not pass through the language
                    ' table. For example, "C" gives "Confirmed" and "P" gives "Pending". Any other
                    ' code, including "", gives "".
                    Select Case Me.PupilConsent1ServiceType_ProgressPlansStatus
                        Case "C"
                            Return "Confirmed"
                        Case "P"
                            Return "Pending"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the plan status, with "ProgressPlansStatus" as the language key.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressPlansStatus_Label() As String
        Get
            Dim strOut As String = ""
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_ProgressPlansStatus", strOut) = True Then
                Return strOut
            Else
                Return XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ProgressPlansStatus_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty status hides the field. Visual Basic's =
                            ' treats Nothing as equal to "", so a missing lookup hides it too. The
                            ' test is on the raw code, not the formatted word, so a code such as
                            ' "X" keeps the field visible while its formatted text is "".
                            If Me.PupilConsent1ServiceType_ProgressPlansStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' In every other view mode the field stays visible even when the status is
                        ' empty.
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Confirmed choice. Unlike the field's own visibility, it never consults
    ''' ViewMode, so Notspecified gives True whatever the mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressPlansStatus_Confirmed_Visible() As Boolean
        Get
            ' The key adds a _Confirmed suffix to the field key, so this choice can be overridden
            ' separately from the field.
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Pending choice, overridden through the _Pending key. Notspecified gives
    ''' True in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressPlansStatus_Pending_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 Request Change Info Text -> Service Type Request Change Info Text</summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_RequestChangeInfoText() As String
        Get
            ' The designer gets a non-empty placeholder, so the View-mode emptiness test passes at
            ' design time.
            If Bootstrapper.IsDesignMode Then
                Return "(RequestChangeInfoText Value)"
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' Nothing here makes the View-mode test below hide the field, because Nothing
                    ' compares equal to "".
                    Return Nothing
                Else
                    Return objLK.RequestChangeInfoText
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_RequestChangeInfoText_Label() As String
        Get
            Dim strOut As String = ""
            ' An override label, when supplied, replaces the language lookup entirely.
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_RequestChangeInfoText", strOut) = True Then
                Return strOut
            Else
                ' The fallback text is used only when the language table has no entry for
                ' RequestChangeInfoText.
                Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_RequestChangeInfoText_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' View mode hides empty change-info text, whether it is Nothing or "";
                            ' edit modes show it so it can be filled in.
                            If Me.PupilConsent1ServiceType_RequestChangeInfoText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 Send Service Request Change Email -> Service Type Send Service Request Change Email</summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendServiceRequestAndChangeEmail() As Boolean
        Get
            ' A Boolean flag read from the Consent 1 lookup, False in design mode.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' A missing lookup yields False. This is also the default value of a Boolean.
                    Return False
                Else
                    Return objLK.SendServiceRequestAndChangeEmail
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_SendServiceRequestAndChangeEmail_Label() As String
        Get
            Dim strOut As String = ""
            ' The override key matches the value property's name exactly, including the Consent 1
            ' prefix.
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_SendServiceRequestAndChangeEmail", strOut) = True Then
                Return strOut
            Else
                ' Fallback English text for the email flag's label.
                Return XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_SendServiceRequestAndChangeEmail_Visible() As Boolean
        Get
            ' Notspecified shows this flag in every view mode, because a Boolean cannot be empty.
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 Allow Request Withdrawal -> Service Type Allow Request Withdrawal</summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property PupilConsent1ServiceType_AllowRequestWithdrawal() As Boolean
        Get
            ' The withdrawal flag comes straight from the lookup, with False for design mode and
            ' for a missing lookup.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    Return False
                Else
                    ' The lookup's own value is returned without conversion.
                    Return objLK.AllowRequestWithdrawal
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_AllowRequestWithdrawal_Label() As String
        Get
            Dim strOut As String = ""
            ' When the override supplies a label, the language table is not consulted at all.
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_AllowRequestWithdrawal", strOut) = True Then
                Return strOut
            Else
                Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_AllowRequestWithdrawal_Visible() As Boolean
        Get
            ' The override result decides the flag's visibility. Notspecified shows it, and
            ' unlisted enum values hide it.
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 Allow Request Modification -> Service Type Allow Request Modification</summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property PupilConsent1ServiceType_AllowRequestModification() As Boolean
        Get
            ' The modification flag uses the same design-mode and missing-lookup defaults as the
            ' withdrawal flag above.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    Return False
                Else
                    Return objLK.AllowRequestModification
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_AllowRequestModification_Label() As String
        Get
            Dim strOut As String = ""
            ' The override label for the modification flag is looked up under its full property
            ' name.
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_AllowRequestModification", strOut) = True Then
                Return strOut
            Else
                Return XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_AllowRequestModification_Visible() As Boolean
        Get
            ' Notspecified shows the flag regardless of ViewMode.
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_AllowRequestModification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 SLA Based -> Service Type SLA Based</summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property PupilConsent1ServiceType_SLABased() As Boolean
        Get
            ' The SLA flag reads False in design mode and when the Consent 1 lookup is absent.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    Return False
                Else
                    Return objLK.SLABased
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_SLABased_Label() As String
        Get
            Dim strOut As String = ""
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_SLABased", strOut) = True Then
                Return strOut
            Else
                ' The fallback text equals the key, so without a translation the label reads
                ' exactly as the column name, with no spaces added.
                Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_SLABased_Visible() As Boolean
        Get
            ' Notspecified shows the SLA flag in every view mode.
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 Area -> Service Type Area</summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property PupilConsent1ServiceType_Area() As Guid?
        Get
            ' Design mode returns a parsed Guid instead of Nothing, so HasValue is True in the
            ' designer and the View-mode test keeps the field visible.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' Nothing here is an empty Guid? with HasValue False, which the visibility
                    ' getter uses to hide the field in View mode.
                    Return Nothing
                Else
                    Return objLK.Area
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_Area_Label() As String
        Get
            Dim strOut As String = ""
            ' The override for the Area label uses the key PupilConsent1ServiceType_Area.
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_Area", strOut) = True Then
                Return strOut
            Else
                ' The key and the fallback text are both "Area".
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_Area_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nullable fields test HasValue rather than comparing with "". A
                            ' missing lookup or an Area without a value hides the field only in
                            ' View mode.
                            If Not Me.PupilConsent1ServiceType_Area.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 Invoice From -> Service Type Invoice From</summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property PupilConsent1ServiceType_InvoiceFrom() As Date?
        Get
            ' Design mode returns a fixed date converted from text by CDate, so the formatted
            ' getter has a value to display.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' Nothing leaves the Date? without a value. The formatted getter then returns
                    ' no date text, and View mode hides the field.
                    Return Nothing
                Else
                    Return objLK.InvoiceFrom
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for the invoice start date. A user-code override comes first, then a fixed
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_InvoiceFrom_Formatted() As String
        Get
            Dim strOut As String = ""
            ' An override that returns True supplies the whole text, and the date pattern below is
            ' not applied.
            If MyBase.UserGetFormattedValue("PupilConsent1ServiceType_InvoiceFrom", strOut) = True Then
                Return strOut
            Else
                If Me.PupilConsent1ServiceType_InvoiceFrom.HasValue Then
                    ' The UI culture, not the formatting culture, supplies the month name. The
                    ' pattern gives a two-digit day, an abbreviated month and a two-digit year,
                    ' joined by hyphens. For example, day 7 renders as "07-", then the culture's
                    ' short month name, then "-" and the year's last two digits.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilConsent1ServiceType_InvoiceFrom)
                Else
                    ' This returns strOut rather than a literal, so whatever UserGetFormattedValue
                    ' left in it when declining is what the caller sees.
                    Return strOut
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_InvoiceFrom_Label() As String
        Get
            Dim strOut As String = ""
            ' The label override is keyed by the value property's name, the same key the formatted
            ' getter uses.
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_InvoiceFrom", strOut) = True Then
                Return strOut
            Else
                Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_InvoiceFrom_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a date without a value hides the field; in edit modes
                            ' the field stays visible so a date can be entered.
                            If Not Me.PupilConsent1ServiceType_InvoiceFrom.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 1 Progress Activities To New Activity Plan -> Service Type Progress Activities To New Activity Plan</summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesToNewActivityPlan() As Boolean
        Get
            ' The activity-plan flag reads False in design mode and when the lookup is absent.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent1ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    Return False
                Else
                    Return objLK.ProgressActivitiesToNewActivityPlan
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesToNewActivityPlan_Label() As String
        Get
            Dim strOut As String = ""
            ' An override label for this flag takes priority over the language table.
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_ProgressActivitiesToNewActivityPlan", strOut) = True Then
                Return strOut
            Else
                ' The language key is the bare column name, with English text as the fallback.
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesToNewActivityPlan_Visible() As Boolean
        Get
            ' Notspecified shows this flag in every view mode.
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressActivitiesToNewActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Archive's label and visibility read no lookup value, so neither depends on whether a service
    ''' type is loaded.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_Archive_Label() As String
        Get
            Dim strOut As String = ""
            If MyBase.UserGetLabelDsc("PupilConsent1ServiceType_Archive", strOut) = True Then
                Return strOut
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property
    ''' <summary>
    ''' With no override, Archive is visible in every view mode; only an explicit Hide, or an
    ''' unlisted enum value, hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_Archive_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent1ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 2 Service Type -> Service Type Service Type</summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeDsc() As String
        Get
            ' From here on, values come from the Consent 2 lookup,
            ' PupilConsent2ServiceType_ServiceTypeLK. The design-mode and missing-lookup defaults
            ' match the Consent 1 fields.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent2ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' A missing Consent 2 lookup gives Nothing, which the View-mode test treats as
                    ' empty.
                    Return Nothing
                Else
                    Return objLK.ServiceTypeDsc
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeDsc_Label() As String
        Get
            Dim strOut As String = ""
            ' Override keys for Consent 2 fields carry the PupilConsent2ServiceType_ prefix, so
            ' they are independent of the Consent 1 keys.
            If MyBase.UserGetLabelDsc("PupilConsent2ServiceType_ServiceTypeDsc", strOut) = True Then
                Return strOut
            Else
                ' The language key drops the prefix. Both consent groups would use the same key if
                ' both exposed this field.
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent2ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' View mode hides an empty or missing service-type description; edit
                            ' modes always show it.
                            If Me.PupilConsent2ServiceType_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 2 Service Type Title -> Service Type Service Type Title</summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeTitle() As String
        Get
            ' Design mode returns a non-empty placeholder title.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeTitle Value)"
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent2ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    ' The title is read from the Consent 2 lookup on every call.
                    Return objLK.ServiceTypeTitle
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeTitle_Label() As String
        Get
            Dim strOut As String = ""
            If MyBase.UserGetLabelDsc("PupilConsent2ServiceType_ServiceTypeTitle", strOut) = True Then
                Return strOut
            Else
                ' Fallback English text for the title label.
                Return XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeTitle_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent2ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty or missing title hides the field only in View mode.
                            If Me.PupilConsent2ServiceType_ServiceTypeTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 2 Service Type Sub Title -> Service Type Service Type Sub Title</summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeSubTitle() As String
        Get
            ' Design mode returns a placeholder subtitle so the field renders in a designer.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeSubTitle Value)"
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent2ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' A missing lookup yields Nothing, which hides the field in View mode.
                    Return Nothing
                Else
                    Return objLK.ServiceTypeSubTitle
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeSubTitle_Label() As String
        Get
            Dim strOut As String = ""
            If MyBase.UserGetLabelDsc("PupilConsent2ServiceType_ServiceTypeSubTitle", strOut) = True Then
                Return strOut
            Else
                ' Label fallback for the subtitle, keyed by the bare column name.
                Return XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeSubTitle_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent2ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same emptiness rule as the title: View mode hides the field when the
                            ' subtitle is Nothing or "".
                            If Me.PupilConsent2ServiceType_ServiceTypeSubTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 2 Service Type Category -> Service Type Service Type Category</summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeCategory() As Byte
        Get
            ' The category is a Byte. Design mode returns 1, so the formatted getter has a number
            ' to look up.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent2ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' A Byte cannot be Nothing, so a missing lookup gives 0. The visibility getter
                    ' never tests this value, so 0 does not hide the field.
                    Return 0
                Else
                    Return objLK.ServiceTypeCategory
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeCategory_Formatted() As String
        Get
            Dim strOut As String = ""
            If MyBase.UserGetFormattedValue("PupilConsent2ServiceType_ServiceTypeCategory", strOut) = True Then
                Return strOut
            Else
                ' GetEnumList yields pairs of a ServiceTypeCategoryEnum member and its display
                ' text.
                Dim lstEnum As List(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)) = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
                ' The list is ordered by text and then filtered on the byte, so if several pairs
                ' share a key, the one whose text sorts first wins. When no member matches,
                ' FirstOrDefault returns a default KeyValuePair, a structure, whose Value is
                ' Nothing. For example, a category byte with no matching member gives Nothing
                ' rather than an error.
                Return lstEnum.OrderBy(Function(x) x.Value).Where(Function(x) x.Key = Me.PupilConsent2ServiceType_ServiceTypeCategory).FirstOrDefault().Value
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeCategory_Label() As String
        Get
            Dim strOut As String = ""
            ' The label override key for the category is its full property name.
            If MyBase.UserGetLabelDsc("PupilConsent2ServiceType_ServiceTypeCategory", strOut) = True Then
                Return strOut
            Else
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeCategory_Visible() As Boolean
        Get
            ' Notspecified shows the category in every view mode, even when the value is 0 because
            ' no lookup is loaded.
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent2ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>Pupil Consent 2 Service Type Full -> Service Type Service Type Full</summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeFullDsc() As String
        Get
            ' Design mode returns a placeholder for the long description, whose editor length is
            ' capped at 10000 by its attribute.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            Else
                Dim objLK As LKServiceTypeViewModel = Me.PupilConsent2ServiceType_ServiceTypeLK
                If objLK Is Nothing Then
                    ' With no Consent 2 lookup, the full description is Nothing.
                    Return Nothing
                Else
                    Return objLK.ServiceTypeFullDsc
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeFullDsc_Label() As String
        Get
            Dim strOut As String = ""
            If MyBase.UserGetLabelDsc("PupilConsent2ServiceType_ServiceTypeFullDsc", strOut) = True Then
                Return strOut
            Else
                ' Fallback English text for the full-description label.
                Return XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent2ServiceType_ServiceTypeFullDsc_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilConsent2ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' View mode hides an empty or missing full description; other modes
                            ' keep the field visible.
                            If Me.PupilConsent2ServiceType_ServiceTypeFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
