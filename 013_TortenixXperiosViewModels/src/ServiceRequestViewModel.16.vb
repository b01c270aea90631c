' Exposes fields of the service-type lookup record on the service-request view model, each with a
' display label and a visibility flag for the UI. Each value getter reads
' Me.ServiceType_ServiceTypeLK on every call. When no lookup item is attached it falls back to
' False, 0 or Nothing, and in design mode it returns a fixed value without touching the lookup.
' Each label getter asks UserGetLabelDsc for an override and otherwise takes a localized string
' from XperiosLanguage. Each visibility getter asks UserCodeCheckVisibility, where Hide and Show
' are final and Notspecified falls back to ViewMode and, for some fields, to whether the value is
' empty. Two _Formatted getters turn a status code and a date into display text, and
' EnsureItemLoadedAsync fetches the item only when no model is held yet.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy.ServiceRequestProxy
Imports System.ComponentModel
Imports System.Threading.Tasks
Imports System.ComponentModel.DataAnnotations
Imports System.Threading

Partial Public Class ServiceRequestViewModel


    ''' <summary>
    ''' The label override key is the field name with the ServiceType_ prefix, while the language
    ''' key drops the prefix, so a rename has to change both strings together.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            ' result starts as an empty string, and that is what comes back if UserGetLabelDsc
            ' reports success but leaves it unchanged.
            Dim result As String = ""

            ' A True return means a user-defined label applies, and the language lookup below is
            ' skipped entirely.
            If UserGetLabelDsc("ServiceType_Requires2ndContact", result) = False Then
                ' Falls back to the language resource keyed by the bare column name, passing the
                ' English wording as the second argument.
                result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            ' User code gets the first say: Hide and Show settle the result outright, and only
            ' Notspecified lets this getter apply its own rule.
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' With no user-code rule this flag is shown in View mode and in every other mode
                ' alike, so the value itself never affects visibility.
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '{ ServiceType_RequiresDoctorDetails columns from tblServiceType table
    ''' <summary>
    ''' Requires Doctor Details
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            ' In design mode the getter returns at once, so a designer surface never reads
            ' ServiceType_ServiceTypeLK or anything behind it.
            If (Bootstrapper.IsDesignMode) Then Return False

            ' The lookup view model is read fresh on every get and is not cached here, so the
            ' value follows whichever service type is attached at that moment.
            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' With no service type attached the flag reads as False, and callers cannot tell this
            ' apart from a lookup whose flag is really False.
            If (parentItem Is Nothing) Then
                Return False
            Else
                Return parentItem.RequiresDoctorDetails
            End If
        End Get
    End Property

    ''' <summary>
    ''' Requires Doctor Details
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim result As String = ""

            ' Same two-step resolution as the other labels: user override first, then the language
            ' resource "RequiresDoctorDetails" with its English text.
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", result) = False Then
                result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Requires Doctor Details
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            ' Hide and Show come from user code; otherwise the field is visible in any view mode,
            ' whatever the flag holds.
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_RequiresDoctorDetails columns from tblServiceType table
    '{ ServiceType_AutoGenerateCredits columns from tblServiceType table
    ''' <summary>
    ''' Auto Generate Credits
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            ' Design mode short-circuits to False before any lookup access.
            If (Bootstrapper.IsDesignMode) Then Return False

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' A missing lookup item reads as False, the same as a lookup that does not
            ' auto-generate credits.
            If (parentItem Is Nothing) Then
                Return False
            Else
                Return parentItem.AutoGenerateCredits
            End If
        End Get
    End Property

    ''' <summary>
    ''' Auto Generate Credits
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim result As String = ""

            ' A user-supplied label wins; otherwise the "AutoGenerateCredits" language entry is
            ' used.
            If UserGetLabelDsc("ServiceType_AutoGenerateCredits", result) = False Then
                result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Auto Generate Credits
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            ' Visibility here does not look at the flag or the lookup, only at user code and, for
            ' Notspecified, ends up True.
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_AutoGenerateCredits columns from tblServiceType table
    '{ ServiceType_PupilAbsentSessionsEmailsTrigger columns from tblServiceType table
    ''' <summary>
    ''' Pupil Absent Sessions Emails Trigger
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            ' Byte fields return 1 in design mode but 0 at runtime when no lookup is attached, so
            ' a designer preview and an empty runtime form show different numbers.
            If (Bootstrapper.IsDesignMode) Then Return 1

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' The property is a plain Byte, not nullable, so a missing service type surfaces as 0
            ' rather than Nothing.
            If (parentItem Is Nothing) Then
                Return 0
            Else
                Return parentItem.PupilAbsentSessionsEmailsTrigger
            End If
        End Get
    End Property

    ''' <summary>
    ''' Pupil Absent Sessions Emails Trigger
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim result As String = ""

            ' Label resolution follows the same override-then-language order as every other field
            ' in this class.
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Absent Sessions Emails Trigger
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            ' With no user-code rule the trigger field stays visible even when its value is 0.
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_PupilAbsentSessionsEmailsTrigger columns from tblServiceType table
    '{ ServiceType_PupilAbsentSessionsMax columns from tblServiceType table
    ''' <summary>
    ''' Pupil Absent Sessions Max
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            ' Design mode returns 1 without reading the lookup, matching the trigger field above.
            If (Bootstrapper.IsDesignMode) Then Return 1

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' 0 here means no lookup item is attached; to a caller it looks the same as a
            ' configured maximum of zero.
            If (parentItem Is Nothing) Then
                Return 0
            Else
                Return parentItem.PupilAbsentSessionsMax
            End If
        End Get
    End Property

    ''' <summary>
    ''' Pupil Absent Sessions Max
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim result As String = ""

            ' The override key keeps the ServiceType_ prefix; the language key
            ' "PupilAbsentSessionsMax" does not.
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Absent Sessions Max
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            ' Unlike the text and date fields, this numeric field is not hidden in View mode when
            ' it is 0.
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_PupilAbsentSessionsMax columns from tblServiceType table
    '{ ServiceType_RequestDOBIfAdult columns from tblServiceType table
    ''' <summary>
    ''' Request DOBIf Adult
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            ' Design mode returns False before the lookup is touched.
            If (Bootstrapper.IsDesignMode) Then Return False

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' No service type attached gives False.
            If (parentItem Is Nothing) Then
                Return False
            Else
                Return parentItem.RequestDOBIfAdult
            End If
        End Get
    End Property

    ''' <summary>
    ''' Request DOBIf Adult
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim result As String = ""

            ' The English fallback passed to the language lookup is the column name split into
            ' words.
            If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", result) = False Then
                result = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Request DOBIf Adult
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            ' Hide and Show are final; Notspecified shows the field in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_RequestDOBIfAdult columns from tblServiceType table
    '{ ServiceType_ProgressPlansStatus columns from tblServiceType table
    ''' <summary>
    ''' Progress Plans Status
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            ' Design mode yields the single-letter code "C", which the Formatted getter below
            ' turns into "Confirmed".
            If (Bootstrapper.IsDesignMode) Then Return "C"

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' Unlike the Boolean fields, a missing lookup gives Nothing here, which both the
            ' Formatted and the Visible getters treat as empty.
            If (parentItem Is Nothing) Then
                Return Nothing
            Else
                Return parentItem.ProgressPlansStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status code into display text: a user-code formatter wins; otherwise
    ''' "C" becomes "Confirmed", "P" becomes "Pending", and anything else, including Nothing,
    ''' becomes an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim result As String = ""

            ' When UserGetFormattedValue returns True, result holds its text and is returned at
            ' the end, untouched by the code mapping below.
            If UserGetFormattedValue("ServiceType_ProgressPlansStatus", result) = False Then
                ' Checked before the Select so that a missing code leaves result as the empty
                ' string.
                If Me.ServiceType_ProgressPlansStatus Is Nothing Then
                    result = ""
                Else
                    ' These cases return straight out of the getter and bypass the final Return.
                    ' Example: a stored "P" returns "Pending", while an unknown code such as "X"
                    ' returns an empty string.
                    Select Case ServiceType_ProgressPlansStatus
                        Case "C" : Return "Confirmed"
                        Case "P" : Return "Pending"
                        Case Else : Return ""
                    End Select
                End If
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Progress Plans Status
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim result As String = ""

            ' Label comes from user code if available, else from the "ProgressPlansStatus"
            ' language entry.
            If UserGetLabelDsc("ServiceType_ProgressPlansStatus", result) = False Then
                result = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Progress Plans Status
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            ' Hide and Show from user code are final; only Notspecified reaches the view-mode
            ' check below.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so in View mode both a
                        ' missing lookup and an empty code hide the field; in any other mode the
                        ' field is shown.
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

    'RadioButtons used to display a choice between fields
    'Hide RadioButton
    'Confirmed
    'Pending
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            ' The Confirmed radio option has its own user-code key, and this getter does not
            ' consult the parent field's visibility, so hiding the field does not by itself hide
            ' this option.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' With no user-code rule the option is shown regardless of ViewMode or of which
                ' status is currently stored.
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Pending radio option is decided on its own key, independent of both the parent field and
    ''' the Confirmed option.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option unconditionally, exactly as for Confirmed.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '} ServiceType_ProgressPlansStatus columns from tblServiceType table
    '{ ServiceType_RequestChangeInfoText columns from tblServiceType table
    ''' <summary>
    ''' Request Change Info Text
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            ' Design mode returns a fixed string before the lookup is read.
            If (Bootstrapper.IsDesignMode) Then Return "(RequestChangeInfoText Value)"

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' A missing lookup yields Nothing. The MaxLength of 4000 on the attribute is metadata
            ' only and is not checked by this getter.
            If (parentItem Is Nothing) Then
                Return Nothing
            Else
                Return parentItem.RequestChangeInfoText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Request Change Info Text
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim result As String = ""

            ' The label follows the usual order: user override, then the "RequestChangeInfoText"
            ' language entry.
            If UserGetLabelDsc("ServiceType_RequestChangeInfoText", result) = False Then
                result = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Request Change Info Text
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            ' User code decides first; only Notspecified falls through to the emptiness check.
            Select Case UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" compare equal here, so in View mode the text is hidden
                        ' when the lookup is missing or the text is empty. Whitespace-only text is
                        ' not equal to "" and still shows.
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

    '} ServiceType_RequestChangeInfoText columns from tblServiceType table
    '{ ServiceType_SendServiceRequestAndChangeEmail columns from tblServiceType table
    ''' <summary>
    ''' Send Service Request And Change Email
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If (Bootstrapper.IsDesignMode) Then Return False

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' A missing service type makes this flag read as False.
            If (parentItem Is Nothing) Then
                Return False
            Else
                Return parentItem.SendServiceRequestAndChangeEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Send Service Request And Change Email
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim result As String = ""

            ' A user label wins over the "SendServiceRequestAndChangeEmail" language entry.
            If UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", result) = False Then
                result = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Send Service Request And Change Email
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            ' With no user-code rule the flag is shown in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_SendServiceRequestAndChangeEmail columns from tblServiceType table
    '{ ServiceType_AllowRequestWithdrawal columns from tblServiceType table
    ''' <summary>
    ''' Allow Request Withdrawal
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            ' Design mode returns False before any lookup access.
            If (Bootstrapper.IsDesignMode) Then Return False

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' Without a lookup item, withdrawal reads as not allowed.
            If (parentItem Is Nothing) Then
                Return False
            Else
                Return parentItem.AllowRequestWithdrawal
            End If
        End Get
    End Property

    ''' <summary>
    ''' Allow Request Withdrawal
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim result As String = ""

            ' Label resolution: user override first, then the "AllowRequestWithdrawal" language
            ' entry.
            If UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", result) = False Then
                result = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Allow Request Withdrawal
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            ' Visibility ignores the flag's value; Notspecified always leads to True.
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_AllowRequestWithdrawal columns from tblServiceType table
    '{ ServiceType_AllowRequestModification columns from tblServiceType table
    ''' <summary>
    ''' Allow Request Modification
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property ServiceType_AllowRequestModification As Boolean
        Get
            ' Design mode returns False at once.
            If (Bootstrapper.IsDesignMode) Then Return False

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' Without a lookup item, modification reads as not allowed, the same as an explicit
            ' False on the lookup.
            If (parentItem Is Nothing) Then
                Return False
            Else
                Return parentItem.AllowRequestModification
            End If
        End Get
    End Property

    ''' <summary>
    ''' Allow Request Modification
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_AllowRequestModification_Label As String
        Get
            Dim result As String = ""

            ' A user-supplied label takes priority over the language entry.
            If UserGetLabelDsc("ServiceType_AllowRequestModification", result) = False Then
                result = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Allow Request Modification
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_AllowRequestModification_Visible As Boolean
        Get
            ' Only an explicit Hide, or an enum value not handled here, hides this field.
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestModification")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_AllowRequestModification columns from tblServiceType table
    '{ ServiceType_SLABased columns from tblServiceType table
    ''' <summary>
    ''' SLABased
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If (Bootstrapper.IsDesignMode) Then Return False

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' No lookup item gives False.
            If (parentItem Is Nothing) Then
                Return False
            Else
                Return parentItem.SLABased
            End If
        End Get
    End Property

    ''' <summary>
    ''' SLABased
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("ServiceType_SLABased", result) = False Then
                ' Both the language key and the English fallback are the raw column name
                ' "SLABased", so the default label is not split into words.
                result = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' SLABased
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            ' Notspecified leads to True in either branch of the view-mode check.
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_SLABased columns from tblServiceType table
    '{ ServiceType_Area columns from tblServiceType table
    ''' <summary>
    ''' Area
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Nullable(Of Guid)
        Get
            ' Design mode parses and returns a constant Guid without reading the lookup.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' The property is Nullable(Of Guid), so a missing lookup gives a value with no Guid in
            ' it rather than a default Guid.
            If (parentItem Is Nothing) Then
                Return Nothing
            Else
                Return parentItem.Area
            End If
        End Get
    End Property

    ''' <summary>
    ''' Area
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("ServiceType_Area", result) = False Then
                ' The language key "Area" is shared wording, so a translation for it appears
                ' wherever that key is used.
                result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Area
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Is Nothing on a Nullable(Of Guid) is True when it holds no value, so in
                        ' View mode an unset area hides the field; in other modes it is shown.
                        If Me.ServiceType_Area Is Nothing Then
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

    '} ServiceType_Area columns from tblServiceType table
    '{ ServiceType_InvoiceFrom columns from tblServiceType table
    ''' <summary>
    ''' Invoice From
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Nullable(Of Date)
        Get
            ' Design mode returns a fixed date converted with CDate, without reading the lookup.
            If (Bootstrapper.IsDesignMode) Then Return CDate("01-Jan-2000")

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' A missing lookup gives a Nullable(Of Date) with no value, which the Formatted and
            ' Visible getters treat as "no date".
            If (parentItem Is Nothing) Then
                Return Nothing
            Else
                Return parentItem.InvoiceFrom
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the invoice start date: a user-code formatter first, otherwise a
    ''' day-month-year pattern, or an empty string when no date is set.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim result As String = ""

            ' A True return from UserGetFormattedValue means result already holds the text and the
            ' built-in format is skipped.
            If UserGetFormattedValue("ServiceType_InvoiceFrom", result) = False Then
                ' Formats only when a date exists; with no date, result stays empty and is
                ' returned below.
                If (Me.ServiceType_InvoiceFrom Is Nothing) = False Then
                    ' "dd-MMM-yy" gives a two-digit day, the month abbreviation of the current UI
                    ' culture and a two-digit year, so a date on the 3rd of a month shows its day
                    ' as "03" and the century is not shown.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
                End If
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Invoice From
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim result As String = ""

            ' The label comes from user code if available, else from the "InvoiceFrom" language
            ' entry.
            If UserGetLabelDsc("ServiceType_InvoiceFrom", result) = False Then
                result = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Invoice From
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode a missing date hides the field; in other modes the field is
                        ' shown even when empty.
                        If Me.ServiceType_InvoiceFrom Is Nothing Then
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

    '} ServiceType_InvoiceFrom columns from tblServiceType table
    '{ ServiceType_ProgressActivitiesToNewActivityPlan columns from tblServiceType table
    ''' <summary>
    ''' Progress Activities To New Activity Plan
    ''' </summary><return></return>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            ' Design mode returns False without touching the lookup.
            If (Bootstrapper.IsDesignMode) Then Return False

            Dim parentItem As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK

            ' A missing service type gives False.
            If (parentItem Is Nothing) Then
                Return False
            Else
                Return parentItem.ProgressActivitiesToNewActivityPlan
            End If
        End Get
    End Property

    ''' <summary>
    ''' Progress Activities To New Activity Plan
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim result As String = ""

            ' A user-defined label wins over the language entry with the same key minus the
            ' prefix.
            If UserGetLabelDsc("ServiceType_ProgressActivitiesToNewActivityPlan", result) = False Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Progress Activities To New Activity Plan
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            ' With no user-code rule this flag is shown in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesToNewActivityPlan")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_ProgressActivitiesToNewActivityPlan columns from tblServiceType table
    '{ ServiceType_Archive columns from tblServiceType table
    ''' <summary>
    ''' Archive
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("ServiceType_Archive", result) = False Then
                ' Falls back to the "Archive" language entry when no user label is defined.
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Archive
    ''' </summary><return></return>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            ' Hide and Show from user code are final; Notspecified shows the field in all view
            ' modes.
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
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

    '} ServiceType_Archive columns from tblServiceType table


    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' If an item model is already held, the method returns a new, empty ServerReplyContext at
        ' once and does not call GetItemAsync again.
        If (Me.ItemModel IsNot Nothing) Then Return New ServerReplyContext()

        ' Otherwise the item is fetched through GetItemAsync with the argument 0, and its reply
        ' context goes back to the caller unchanged.
        Return Await GetItemAsync(0)
    End Function

End Class
