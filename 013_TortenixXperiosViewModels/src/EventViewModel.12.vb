' Exposes fields of the event's linked service type record, plus two date fields of its primary
' teacher record, as read-only properties on the EventViewModel partial class. Each field follows
' the same set: a value property that reads through a lookup object with null-conditional access,
' a _Label property that prefers a user-defined caption over a localized default, and a _Visible
' property where a user rule can force Show or Hide before view-mode logic applies. Date and code
' fields also get a _Formatted property that first asks UserGetFormattedValue for an override. In
' design mode each value property returns a fixed literal and never touches the lookup, so layouts
' render without a loaded record.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Localization
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Service Type"

    ''' <summary>
    ''' Label resolution has two steps. UserGetLabelDsc fills Result and returns True when a
    ''' user-defined caption exists for the key "ServiceType_WithdrawalRequestText". Only when it
    ''' returns False is the localized string fetched, and the English text passed to
    ''' GetLanguageString is the fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_WithdrawalRequestText", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility decision: an explicit Hide or Show from UserCodeCheckVisibility wins outright.
    ''' With Notspecified, View mode hides the field when its text is empty, and every other mode
    ''' shows it. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a missing service
                        ' type lookup (value Nothing) also hides the field in View mode.
                        If Me.ServiceType_WithdrawalRequestText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names column SignTandCsText of tblServiceType with a MaxLength of 4000. The
    ''' property itself is read-only and only mirrors the lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            ' The design-mode branch returns a fixed literal so the designer shows text without
            ' any ServiceType_ServiceTypeLK being loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(SignTandCsText Value)"
            Else
                ' The ?. operator yields Nothing when no service type lookup is attached, so
                ' consumers must treat Nothing the same as empty text.
                Return Me.ServiceType_ServiceTypeLK?.SignTandCsText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two-step label lookup as the other fields, with key
    ''' "ServiceType_SignTandCsText" and its own English default.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_SignTandCsText", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' For this text field, Notspecified in View mode shows the label only when there is text to
    ''' show.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' When the lookup is absent, the value is Nothing and this comparison is
                        ' True, so the field is hidden.
                        If Me.ServiceType_SignTandCsText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mirrored from the service type lookup. Design mode reports False.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' ?. on a Boolean member produces Boolean?. If(…, False) collapses Nothing to
                ' False, so a missing lookup reads as the flag being off instead of raising an
                ' error.
                Return If(Me.ServiceType_ServiceTypeLK?.Requires2ndContact, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label key "ServiceType_Requires2ndContact". A user caption overrides the localized "Requires
    ''' 2nd Contact".
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_Requires2ndContact", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no emptiness test. Under Notspecified both the View and the edit branch
    ''' return True, so the flag shows even when False. Only an explicit Hide or an unlisted enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag taken from the service type lookup. It is False in design mode and when no
    ''' lookup is attached.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Same Nothing-to-False collapse as the other Boolean flags.
                Return If(Me.ServiceType_ServiceTypeLK?.RequiresDoctorDetails, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_RequiresDoctorDetails", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified in every mode, like the other Boolean flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the service type lookup, with the same design-mode and missing-lookup
    ''' handling.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing lookup yields False here, so the flag reads as off.
                Return If(Me.ServiceType_ServiceTypeLK?.AutoGenerateCredits, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_AutoGenerateCredits", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' No user rule means visible in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte-valued field from the service type lookup. Design mode returns 1, while the live path
    ''' falls back to 0.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' CByte(0) keeps both operands of If as Byte so the result type matches the
                ' property. For example, no lookup gives 0, and a lookup holding 3 gives 3.
                Return If(Me.ServiceType_ServiceTypeLK?.PupilAbsentSessionsEmailsTrigger, CByte(0))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label key "ServiceType_PupilAbsentSessionsEmailsTrigger", with the spaced English default as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Numeric fields here skip the empty test, so a value of 0 is still shown in View mode unless
    ''' a user rule hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte-valued field from the service type lookup, with the same design-mode value of 1 and
    ''' live fallback of 0.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' With no lookup the result is 0. A consumer cannot tell that apart from a stored
                ' 0.
                Return If(Me.ServiceType_ServiceTypeLK?.PupilAbsentSessionsMax, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified in both modes, so a 0 maximum still displays.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the service type lookup. It is False in design mode and when the lookup is
    ''' absent.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Nothing collapses to False, as for the other flags.
                Return If(Me.ServiceType_ServiceTypeLK?.RequestDOBIfAdult, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default caption is built from the key by splitting words, so it reads "Request DOBIf
    ''' Adult". A user label can replace it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_RequestDOBIfAdult", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visible under Notspecified in both modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A MaxLength of 1 matches the single-character codes that _Formatted recognizes.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns "C", which the _Formatted property turns into "Confirmed".
                Return "C"
            Else
                ' Raw code straight from the lookup. It is Nothing when no lookup is attached.
                Return Me.ServiceType_ServiceTypeLK?.ProgressPlansStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting order: a user override from UserGetFormattedValue wins. Otherwise the code is
    ''' mapped, with "C" becoming "Confirmed", "P" becoming "Pending", and Nothing or any other code
    ''' becoming "".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim Result As String = ""
            If Me.UserGetFormattedValue("ServiceType_ProgressPlansStatus", Result) = False Then
                ' A missing code is handled before the Select Case, so the result is "" without
                ' entering the mapping.
                If Me.ServiceType_ProgressPlansStatus Is Nothing Then
                    Result = ""
                Else
                    Select Case Me.ServiceType_ProgressPlansStatus
                        Case "C"
                            Result = "Confirmed"
                        Case "P"
                            Result = "Pending"
                        ' Any code other than C or P falls here and yields an empty display
                        ' string.
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Label key "ServiceType_ProgressPlansStatus", defaulting to "Progress Plans Status".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPlansStatus", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility tests the raw code, not the formatted text. An unrecognized code such as "X"
    ''' therefore stays visible in View mode even though _Formatted returns "".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Nothing or "" hides the field in View mode, because VB treats both as
                        ' equal to "".
                        If Me.ServiceType_ProgressPlansStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Confirmed choice, keyed
    ''' "ServiceType_ProgressPlansStatus_Confirmed". With no user rule it shows regardless of view
    ''' mode or the current code.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode check here: Notspecified always shows the option.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Pending choice. Only a user rule can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same unconditional default as the Confirmed option.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long text field of up to 4000 characters, mirrored from the service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed design-time text, so the designer renders without a lookup.
                Return "(RequestChangeInfoText Value)"
            Else
                ' Nothing when no service type lookup is attached.
                Return Me.ServiceType_ServiceTypeLK?.RequestChangeInfoText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label key "ServiceType_RequestChangeInfoText", defaulting to "Request Change Info Text".
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_RequestChangeInfoText", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Text-field visibility: in View mode the field shows only when the text is non-empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A missing lookup gives Nothing, which compares equal to "" and hides the
                        ' field.
                        If Me.ServiceType_RequestChangeInfoText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the service type lookup. It is False in design mode or without a lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Nothing from an absent lookup becomes False.
                Return If(Me.ServiceType_ServiceTypeLK?.SendServiceRequestAndChangeEmail, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Defaults to False when the lookup is absent, so the flag reads as off.
                Return If(Me.ServiceType_ServiceTypeLK?.AllowRequestWithdrawal, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visible under Notspecified in both modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property ServiceType_AllowRequestModification As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Nothing becomes False via If.
                Return If(Me.ServiceType_ServiceTypeLK?.AllowRequestModification, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestModification_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_AllowRequestModification", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visible under Notspecified in both modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestModification_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AllowRequestModification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing lookup gives False.
                Return If(Me.ServiceType_ServiceTypeLK?.SLABased, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_SLABased", Result) = False Then
                ' Here the English fallback text is identical to the key.
                Result = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visible under Notspecified in both modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed, non-null Guid, so HasValue is True and the field
                ' shows at design time.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ?. access yields a null Guid? when no lookup is attached.
                Return Me.ServiceType_ServiceTypeLK?.Area
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_Area", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The nullable value uses HasValue as its emptiness test in View mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' No value, either from a missing lookup or from a null column, hides the
                        ' field in View mode.
                        If Not (Me.ServiceType_Area.HasValue) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date from the service type lookup. Design mode returns a fixed date.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the literal into a Date, which is then wrapped as Date?.
                Return CDate("01-Jan-2000")
            Else
                Return Me.ServiceType_ServiceTypeLK?.InvoiceFrom
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user override from UserGetFormattedValue takes priority. Otherwise a present date is
    ''' formatted and a missing one leaves "".
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim Result As String = ""
            If Me.UserGetFormattedValue("ServiceType_InvoiceFrom", Result) = False Then
                ' Formats with CurrentUICulture (not CurrentCulture), using the pattern dd-MMM-yy.
                ' For example, 1 January 2000 under an English UI culture gives "01-Jan-00", and
                ' the month abbreviation changes with the UI language.
                If Me.ServiceType_InvoiceFrom.HasValue Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_InvoiceFrom", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' In View mode this date field is hidden when empty. Edit modes always show it under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' HasValue is False when the lookup is absent or the stored date is null.
                        If Not (Me.ServiceType_InvoiceFrom.HasValue) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Nothing from a missing lookup reads as False.
                Return If(Me.ServiceType_ServiceTypeLK?.ProgressActivitiesToNewActivityPlan, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivitiesToNewActivityPlan", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visible under Notspecified in both modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressActivitiesToNewActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive has only a label and a visibility rule here. Its label key is "ServiceType_Archive".
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ServiceType_Archive", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' With no user rule it is visible in every mode, since there is no value to test for
    ''' emptiness.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Primary teacher fields follow the same pattern, but read through PrimaryTeacherID_TeacherLK
    ''' instead of the service type lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property PrimaryTeacherID_DateStarted As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed design-time date, so formatted output and visibility have a value to work
                ' with.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when no teacher lookup is attached.
                Return Me.PrimaryTeacherID_TeacherLK?.DateStarted
            End If
        End Get
    End Property

    ''' <summary>
    ''' The formatted text comes from the user override if present, otherwise from dd-MMM-yy in the
    ''' UI culture. An absent date gives "".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DateStarted_Formatted As String
        Get
            Dim Result As String = ""
            If Me.UserGetFormattedValue("PrimaryTeacherID_DateStarted", Result) = False Then
                ' String.Format receives the nullable date; with HasValue already checked, it
                ' formats the contained Date, for example 01-Jan-00.
                If Me.PrimaryTeacherID_DateStarted.HasValue Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PrimaryTeacherID_DateStarted)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Label key "PrimaryTeacherID_DateStarted". Its localized default uses the shared key
    ''' "DateStarted".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DateStarted_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_DateStarted", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Date-field visibility: in View mode the field is hidden when there is no start date or no
    ''' teacher lookup.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DateStarted_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Both a missing teacher lookup and a null column produce HasValue False
                        ' here.
                        If Not (Me.PrimaryTeacherID_DateStarted.HasValue) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Finish date from the primary teacher lookup. It uses the same fixed design-time date as the
    ''' start date.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property PrimaryTeacherID_DateFinished As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when there is no teacher lookup or no finish date recorded.
                Return Me.PrimaryTeacherID_TeacherLK?.DateFinished
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same formatting path as the start date. A user override comes first, then dd-MMM-yy in the
    ''' current UI culture, and an absent date gives "".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DateFinished_Formatted As String
        Get
            Dim Result As String = ""
            If Me.UserGetFormattedValue("PrimaryTeacherID_DateFinished", Result) = False Then
                ' Only a present date is formatted, so Result stays "" for a null finish date.
                If Me.PrimaryTeacherID_DateFinished.HasValue Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PrimaryTeacherID_DateFinished)
            End If
            Return Result
        End Get
    End Property

End Class
