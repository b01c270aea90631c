' Exposes the settings of the linked service type as read-only view-model properties. Each field
' appears as a value, a label and a visibility flag, with a few extra formatted or per-option
' flags. Every value getter reads ServiceType_ServiceTypeLK afresh: it returns a design-mode
' placeholder first, and a typed default when no service type is linked. Labels, formatting and
' visibility let user code decide first through UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, then fall back to a language lookup or to ViewMode rules. Nothing is
' cached or stored here, so each read reflects whatever the lookup and hooks return at that
' moment.
Imports Tortenix.Xperios.ClientWrapper
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class NonWorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Service Type Properties "

#Region " User Properties "

    ''' <summary>
    ''' Visibility is resolved in a fixed order. An explicit Hide or Show from the user-code hook
    ''' wins, Notspecified falls through to the view-mode rules, and any other enum value hides the
    ''' field. For this Boolean field every view mode lands in Case Else, so Notspecified always
    ''' yields True.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            ' The hook key is the property name without the _Visible suffix, the same pattern
            ' every visibility getter in this class uses.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only a Case Else, so a mode-specific rule would go here
                    ' as a new Case placed before it.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                ' An enum value other than Hide, Show or Notspecified hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Designer Properties "

    ''' <summary>
    ''' The attribute names the WithdrawalRequestText column of tblServiceType with a 4000-character
    ''' limit. The getter does not check length; it passes through whatever the lookup holds.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            ' In design mode a visible placeholder is returned before ServiceType_ServiceTypeLK is
            ' touched, so a designer surface can render the field without a loaded record.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            ' The lookup is read once into a local, so the property behind it is evaluated only
            ' once per get and the null test and the member read see the same object.
            Dim lk = ServiceType_ServiceTypeLK
            ' With no linked service type the text is Nothing rather than an empty string; the
            ' visibility rule below treats both alike.
            Return If(lk Is Nothing, Nothing, lk.WithdrawalRequestText)
        End Get
    End Property
    ''' <summary>
    ''' The hook writes its label into result_labeldsc and returns True when it supplies one; only
    ''' then is that text used. Otherwise the language lookup receives the bare column name as its
    ''' key, without the ServiceType_ prefix the hook uses, plus a readable fallback text.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            ' Starts empty, so a hook that returns True without writing a label yields an empty
            ' label.
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", result_labeldsc) Then Return result_labeldsc
            ' Runs only when the hook declines, and is evaluated on every read with no caching.
            Return XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
        End Get
    End Property
    ''' <summary>
    ''' Unlike the Boolean fields, this text field can be hidden by its own content when the record
    ''' is shown read-only.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' VB string equality treats Nothing as equal to "". So with no linked
                            ' service type, lk is Nothing, the text is Nothing, and the field is
                            ' hidden in Readonly mode. In every other mode it shows even when
                            ' empty.
                            If ServiceType_WithdrawalRequestText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same column-backed text pattern as WithdrawalRequestText, bound to SignTandCsText with the
    ''' same 4000-character limit.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            Dim lk = ServiceType_ServiceTypeLK
            Return If(lk Is Nothing, Nothing, lk.SignTandCsText)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_SignTandCsText", result_labeldsc) Then Return result_labeldsc
            ' The fallback text is the column name split at capitals, so SignTandCsText reads
            ' "Sign Tand Cs Text"; only the hook or the language lookup can give different
            ' wording.
            Return XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Example: in Readonly mode, a linked service type whose
                            ' SignTandCsText is "" hides the field, and any non-empty text shows
                            ' it, including text made only of spaces.
                            If ServiceType_SignTandCsText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean columns carry no MaxLength argument. False is both the design-mode value and the
    ''' unlinked default, so an unlinked record reads as the flag being off.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk = ServiceType_ServiceTypeLK
            Return If(lk Is Nothing, False, lk.Requires2ndContact)
        End Get
    End Property
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_Requires2ndContact", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so Readonly mode does not hide it: both False and True show
    ''' when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk = ServiceType_ServiceTypeLK
            ' lk.RequiresDoctorDetails is read only when lk is not Nothing, because the If
            ' operator evaluates just the chosen branch; reading it directly on an unlinked record
            ' would throw a NullReferenceException.
            Return If(lk Is Nothing, False, lk.RequiresDoctorDetails)
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk = ServiceType_ServiceTypeLK
            ' Each read goes back to the lookup, so a change of linked service type shows up at
            ' the next get of this flag.
            Return If(lk Is Nothing, False, lk.AutoGenerateCredits)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_AutoGenerateCredits", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
        End Get
    End Property
    ''' <summary>
    ''' Each field's visibility is resolved independently, so hiding one Boolean flag has no effect
    ''' on the others.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' For this Byte field the design value and the unlinked default differ (1 against 0), so a
    ''' designer surface and an unlinked runtime record show different numbers.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = ServiceType_ServiceTypeLK
            ' CByte(0) types the fallback branch as Byte to match the property, so the If
            ' expression needs no widening to Integer and narrowing back.
            Return If(lk Is Nothing, CByte(0), lk.PupilAbsentSessionsEmailsTrigger)
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
        End Get
    End Property
    ''' <summary>
    ''' A 0 from an unlinked record still shows in Readonly mode, because only the text, Guid? and
    ''' Date? fields in this class have an empty check.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The property type limits what callers see to 0 through 255. The getter passes the stored
    ''' value through without clamping or relating it to the trigger value above.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = ServiceType_ServiceTypeLK
            Return If(lk Is Nothing, CByte(0), lk.PupilAbsentSessionsMax)
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag following the same design-mode, lookup and False-default sequence as the other
    ''' flags.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk = ServiceType_ServiceTypeLK
            Return If(lk Is Nothing, False, lk.RequestDOBIfAdult)
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", result_labeldsc) Then Return result_labeldsc
            ' Splitting at capitals yields "Request DOBIf Adult" for this name, because the
            ' acronym runs into the next word.
            Return XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute allows a single character, and the formatter below recognises two codes. The
    ''' design value is one of them, so the designer shows a formatted word.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "C"
            Dim lk = ServiceType_ServiceTypeLK
            ' Returns the raw one-character code; turning it into a word is left to the _Formatted
            ' property.
            Return If(lk Is Nothing, Nothing, lk.ProgressPlansStatus)
        End Get
    End Property
    ''' <summary>
    ''' Formatted text has its own hook, UserGetFormattedValue, tried before the built-in mapping. A
    ''' True return wins even if the text it wrote is empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim result_formattedvalue As String = ""
            If UserGetFormattedValue("ServiceType_ProgressPlansStatus", result_formattedvalue) Then Return result_formattedvalue
            ' An unlinked service type yields Nothing here, which becomes empty text before the
            ' mapping is tried.
            If ServiceType_ProgressPlansStatus Is Nothing Then Return ""
            ' The Select reads the property once more after the guard. "C" gives Confirmed, "P"
            ' gives Pending, and any other code, such as "X" or "", gives empty text.
            Select Case ServiceType_ProgressPlansStatus
                Case "C"
                    Return "Confirmed"
                Case "P"
                    Return "Pending"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPlansStatus", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
        End Get
    End Property
    ''' <summary>
    ''' Visibility checks the raw code, not the formatted word.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Because the raw code is tested, an unrecognised code such as "X"
                            ' keeps the field visible in Readonly mode even though its formatted
                            ' text is empty.
                            If ServiceType_ProgressPlansStatus = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Confirmed choice. Only the hook decides, and Notspecified
    ''' shows it in every view mode regardless of the current status value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Mirrors the Confirmed flag for the Pending choice. Hiding one option changes neither the
    ''' other option nor the field's own _Visible result.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Another 4000-character text column resolved through the same lookup, with Nothing as the
    ''' unlinked result.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RequestChangeInfoText Value)"
            Dim lk = ServiceType_ServiceTypeLK
            Return If(lk Is Nothing, Nothing, lk.RequestChangeInfoText)
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_RequestChangeInfoText", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Whitespace-only text is not equal to "", so it counts as present and
                            ' keeps the field visible in Readonly mode.
                            If ServiceType_RequestChangeInfoText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk = ServiceType_ServiceTypeLK
            ' Like the other flags, an unlinked record reads as False, so code testing this value
            ' cannot tell "not linked" from "switched off".
            Return If(lk Is Nothing, False, lk.SendServiceRequestAndChangeEmail)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each flag and text here is resolved on its own: the visibility of WithdrawalRequestText does
    ''' not consult this flag, and this flag does not consult the text.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk = ServiceType_ServiceTypeLK
            Return If(lk Is Nothing, False, lk.AllowRequestWithdrawal)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property ServiceType_AllowRequestModification As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk = ServiceType_ServiceTypeLK
            ' The value comes straight from the lookup; no view-mode or hook logic affects the
            ' value itself, only its label and visibility.
            Return If(lk Is Nothing, False, lk.AllowRequestModification)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowRequestModification_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_AllowRequestModification", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowRequestModification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestModification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk = ServiceType_ServiceTypeLK
            ' No ViewMode test applies to the value; only the _Visible getter looks at ViewMode.
            Return If(lk Is Nothing, False, lk.SLABased)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_SLABased", result_labeldsc) Then Return result_labeldsc
            ' The column name has no lower-case letter before a capital to split at, so the
            ' fallback label is the name unchanged.
            Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so the field appears
            ' populated on a designer surface.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = ServiceType_ServiceTypeLK
            ' Nothing is the unlinked result, and the nullable type lets Readonly visibility tell
            ' a missing area from a set one.
            Return If(lk Is Nothing, Nothing, lk.Area)
        End Get
    End Property
    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_Area", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' For Guid? the empty test is Is Nothing rather than a comparison with
                            ' "", since there is no string to compare.
                            If ServiceType_Area Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            ' Design mode returns a fixed parsed date, so the formatted and visibility getters
            ' have a value to work with in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim lk = ServiceType_ServiceTypeLK
            ' Nothing is returned when no service type is linked, and the formatter and visibility
            ' getter below both test for it.
            Return If(lk Is Nothing, Nothing, lk.InvoiceFrom)
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim result_formattedvalue As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrom", result_formattedvalue) Then Return result_formattedvalue
            ' A missing date gives "" before String.Format is reached.
            If Me.ServiceType_InvoiceFrom Is Nothing Then Return ""
            ' Uses the UI culture rather than the thread's formatting culture, producing a
            ' two-digit day, the abbreviated month name and a two-digit year joined by hyphens, so
            ' month names follow the UI language. The nullable is boxed as its underlying Date,
            ' which the guard above ensures has a value.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrom", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Readonly mode hides only a missing date; any set date, however
                            ' early, still shows.
                            If ServiceType_InvoiceFrom Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk = ServiceType_ServiceTypeLK
            ' Same Boolean pattern as the other flags; an unlinked record yields False.
            Return If(lk Is Nothing, False, lk.ProgressActivitiesToNewActivityPlan)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesToNewActivityPlan", result_labeldsc) Then Return result_labeldsc
            ' The fallback label spells the column name out word by word, as for the other
            ' multi-word flags.
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesToNewActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Label for Archive, following the same hook-then-language order as the other fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim result_labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_Archive", result_labeldsc) Then Return result_labeldsc
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    ''' <summary>
    ''' There is no value to test for Archive, so every view mode shows it when the hook returns
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

End Class
