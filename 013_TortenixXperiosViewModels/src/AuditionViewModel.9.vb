' Exposes read-only fields of two looked-up records to the view: the service type held in
' ServiceType_ServiceTypeLK and the VAT code held in VATCode_VATCodeLK. Each value getter returns
' a fixed sample in design mode, a default when the lookup is Nothing, and otherwise reads the
' lookup's member afresh on every get, with nothing cached. Most fields have a _Label getter,
' which tries a user override and then a language string with an English default. Most also have a
' _Visible getter, which tries a user-code verdict first and then a ViewMode rule; a few have a
' _Formatted getter that turns the raw value into display text. The whole partial class is
' compiled only when the EXCLUDE_AUDITION symbol is not defined.
#If Not EXCLUDE_AUDITION Then
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.XperiosApplication

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Service Type"


    ''' <summary>
    ''' The visibility rule has two steps. A Hide or Show verdict from user code is final. A
    ''' Notspecified verdict hands the choice to ViewMode: in View mode an empty text hides the
    ''' field, and in any other mode it shows even when empty. The ServiceType_SignTandCsText value
    ''' it tests is read through Me.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get

            ' The key is the property name without its _Visible suffix. Every Visible getter in
            ' this class builds its key the same way, including the per-option keys further down.
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")

                ' Hide and Show override the view-mode rule completely, so user code can show an
                ' empty field in View mode or hide a filled one when editing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardModeEnum.View
                            ' VB's = on strings treats Nothing as equal to "", so this one test
                            ' hides the field both when the text is missing and when it is blank.
                            If Me.ServiceType_SignTandCsText = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                ' Any enum value other than the three handled above hides the field rather than
                ' falling through to the view-mode rule.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Service Type"
    ''' <summary>
    ''' The attribute names table tblServiceType and column Requires2ndContact. Every value property
    ''' here carries the matching pair for its own column.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            ' In the designer the getter returns a fixed sample before touching the lookup, so the
            ' lookup does not need to exist there.
            If Bootstrapper.IsDesignMode() Then
                Return False
            End If

            ' With no service type selected, the flag reads as False instead of throwing on a
            ' Nothing lookup. As a result, "no service type" and "flag off" look the same to
            ' callers.
            If ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If

            ' The value is read from the lookup on each call, so assigning a different lookup
            ' object changes the result on the next get with no stored copy to refresh.
            Return ServiceType_ServiceTypeLK.Requires2ndContact
        End Get
    End Property

    ''' <summary>
    ''' The label is resolved fresh on every get, so a change to user overrides or the language is
    ''' picked up without rebuilding the view model.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim result As String = ""
            ' The user override is looked up under the full prefixed name. When UserGetLabelDsc
            ' returns True, its result is used as the label, and no language lookup takes place.
            If Not UserGetLabelDsc("ServiceType_Requires2ndContact", result) Then
                ' The language lookup uses the bare column name as its key, not the prefixed one.
                ' The second argument is the English text used when no translation is found, so an
                ' untranslated setup shows "Requires 2nd Contact".
                result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For this flag, a Notspecified verdict shows the field in every view mode, including View.
    ''' Unlike the text fields, a False value is never hidden for being empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Select on ViewMode has only an empty Case Else, so every mode reaches
                    ' the Return True below.
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Boolean flag read from the RequiresDoctorDetails column of the service type lookup, with the
    ''' same design-mode and missing-lookup defaults of False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            End If

            ' A missing lookup gives False here too, so code that branches on this flag treats "no
            ' service type" as "doctor details not required".
            If ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If

            Return ServiceType_ServiceTypeLK.RequiresDoctorDetails
        End Get
    End Property

    ''' <summary>
    ''' The English default "Requires Doctor Details" is what appears when neither a user override
    ''' nor a translation for the key RequiresDoctorDetails exists.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequiresDoctorDetails", result) Then
                result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This flag has no view-mode rule either, so once user code returns Notspecified the field is
    ''' shown whatever its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Boolean flag from the AutoGenerateCredits column. The design-mode sample and the
    ''' missing-lookup default are both False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If

            Return ServiceType_ServiceTypeLK.AutoGenerateCredits
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim result As String = ""
            ' The override key ServiceType_AutoGenerateCredits and the language key
            ' AutoGenerateCredits differ only by the prefix. Both must be kept in step if the
            ' property is renamed.
            If Not UserGetLabelDsc("ServiceType_AutoGenerateCredits", result) Then
                result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            ' A field that user code hides is still returned by the value getter above, so hiding
            ' affects display only, not the value other code reads.
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Byte field rather than Boolean. The getter returns 1 in design mode but 0 when the lookup is
    ''' missing, so the designer preview shows a non-zero trigger that a runtime record without a
    ''' service type never shows.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If

            ' The 0 returned here cannot be told apart from a service type whose stored trigger
            ' really is 0.
            If ServiceType_ServiceTypeLK Is Nothing Then
                Return 0
            End If

            Return ServiceType_ServiceTypeLK.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", result) Then
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            ' No View-mode rule applies, so a trigger of 0 is still displayed rather than hidden
            ' like empty text fields.
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Byte field with the same defaults as the trigger above: 1 in the designer, 0 with no service
    ''' type. A Byte limits the stored maximum to the range 0 through 255.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return 0
            End If

            ' The lookup member is returned as is, with no range check against the trigger value
            ' above.
            Return ServiceType_ServiceTypeLK.PupilAbsentSessionsMax
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim result As String = ""
            ' The override key is ServiceType_PupilAbsentSessionsMax. Without an override, the
            ' language key PupilAbsentSessionsMax falls back to "Pupil Absent Sessions Max".
            If Not UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", result) Then
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            ' Shown in every view mode when user code does not decide, so a maximum of 0 stays
            ' visible in View mode.
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Boolean flag from the RequestDOBIfAdult column, False in design mode and False when the
    ''' lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If

            Return ServiceType_ServiceTypeLK.RequestDOBIfAdult
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestDOBIfAdult", result) Then
                ' The default text is used exactly as written whenever the RequestDOBIfAdult key
                ' has no translation.
                result = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            ' Follows the unconditional pattern: Notspecified shows the field in every mode.
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' The attribute gives MaxLength 1, matching the single-letter codes that the formatted getter
    ''' below translates.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode() Then
                ' The designer sample is "C", so a design-time preview of the formatted value
                ' shows "Confirmed".
                Return "C"
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                ' A missing lookup gives Nothing rather than "". The formatted getter and the
                ' Visible getter both handle that case explicitly.
                Return Nothing
            End If

            Return ServiceType_ServiceTypeLK.ProgressPlansStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status code into display text. A user-code formatter gets the first
    ''' chance; otherwise the built-in mapping applies.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim result As String = ""
            ' When UserGetFormattedValue returns True, its result is returned from the last line
            ' and the mapping below is skipped entirely.
            If Not UserGetFormattedValue("ServiceType_ProgressPlansStatus", result) Then
                ' A Nothing status yields "" before the Select, so the Select only ever sees a
                ' real string.
                If ServiceType_ProgressPlansStatus Is Nothing Then
                    Return ""
                End If

                ' The codes map as follows: "C" gives "Confirmed" and "P" gives "Pending". Any
                ' other code, for example "X", gives "", so an unknown code displays as blank.
                ' These texts do not go through XperiosLanguage the way the labels do.
                Select Case ServiceType_ProgressPlansStatus
                    Case "C"
                        Return "Confirmed"
                    Case "P"
                        Return "Pending"
                    Case Else
                        Return ""
                End Select
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressPlansStatus", result) Then
                ' The label resolves through the override key ServiceType_ProgressPlansStatus and
                ' then through the language key ProgressPlansStatus.
                result = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility tests the raw code, not the formatted text. In View mode a code of "X" therefore
    ''' keeps the field visible even though its formatted text is "".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardModeEnum.View
                            ' Because VB's = equates Nothing with "", a missing lookup and a blank
                            ' code both hide the field in View mode.
                            If Me.ServiceType_ProgressPlansStatus = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Confirmed choice on its own, keyed
    ''' ServiceType_ProgressPlansStatus_Confirmed. It has no ViewMode step, so Notspecified always
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level getter, this one does not hide in View mode, whatever
                    ' the current status is.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The matching rule for the Pending choice, keyed ServiceType_ProgressPlansStatus_Pending.
    ''' User code can hide either choice independently of the other and of the field itself.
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


#End Region

#Region "Service Type"
    ''' <summary>
    ''' The attribute gives MaxLength 4000 for this free-text column.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode() Then
                ' The designer sees a placeholder text, so in design mode the View-mode emptiness
                ' test below never hides the field.
                Return "(RequestChangeInfoText Value)"
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing is returned when there is no service type. The Visible getter treats
                ' that the same as an empty text.
                Return Nothing
            End If

            Return ServiceType_ServiceTypeLK.RequestChangeInfoText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestChangeInfoText", result) Then
                ' The English default is used when the key RequestChangeInfoText has no
                ' translation.
                result = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A long text field in View mode follows the empty-hides rule. In every other mode it is shown
    ''' even when Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardModeEnum.View
                            ' Both Nothing from a missing lookup and a stored empty string hide
                            ' the field here.
                            If Me.ServiceType_RequestChangeInfoText = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Boolean flag from the SendServiceRequestAndChangeEmail column. A missing lookup reads as
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If

            Return ServiceType_ServiceTypeLK.SendServiceRequestAndChangeEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim result As String = ""
            ' The override is tried under ServiceType_SendServiceRequestAndChangeEmail before the
            ' language key without the prefix.
            If Not UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            ' No View-mode rule applies: a False flag still shows when user code returns
            ' Notspecified.
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Boolean flag from the AllowRequestWithdrawal column, False both in design mode and with no
    ''' service type.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If

            ' Callers testing this flag get False whenever ServiceType_ServiceTypeLK is Nothing,
            ' so withdrawal reads as not allowed until a service type is set.
            Return ServiceType_ServiceTypeLK.AllowRequestWithdrawal
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", result) Then
                result = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            ' Shown in every view mode unless user code returns Hide.
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Boolean flag from the AllowRequestModification column, with the same False defaults as the
    ''' withdrawal flag.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property ServiceType_AllowRequestModification As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If

            ' Read directly from the lookup each time, like every value getter in this class.
            Return ServiceType_ServiceTypeLK.AllowRequestModification
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestModification_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowRequestModification", result) Then
                result = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestModification_Visible As Boolean
        Get
            ' The same unconditional visibility rule as the withdrawal flag: only a Hide verdict
            ' or an unlisted enum value hides it.
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestModification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Boolean flag from the SLABased column, False in the designer and with no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If

            Return ServiceType_ServiceTypeLK.SLABased
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SLABased", result) Then
                ' Here the language key and the English default are the same text, so an
                ' untranslated label reads "SLABased".
                result = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            ' Visibility does not depend on the flag's value in any view mode.
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Nullable Guid from the Area column. Nothing means no area, either because the lookup is
    ''' missing or because the lookup's own Area has no value.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode() Then
                ' The designer gets a parsed Guid that has a value, so the nullable is not Nothing
                ' at design time.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            ' The lookup's Area is returned as is, so a record with no area also yields Nothing
            ' here.
            Return ServiceType_ServiceTypeLK.Area
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_Area", result) Then
                result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable fields use Is Nothing for the View-mode emptiness test instead of the string
    ''' comparison used for text.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Area")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardModeEnum.View
                            ' Only a nullable without a value hides the field. Any Guid that is
                            ' present keeps it visible in View mode.
                            If Me.ServiceType_Area Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Nullable Date from the InvoiceFrom column. Nothing covers both a missing lookup and a record
    ''' with no date.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            If Bootstrapper.IsDesignMode() Then
                ' CDate parses the sample text using the current culture, so the design-time date
                ' depends on the designer's month names.
                Return CDate("01-Jan-2000")
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ServiceType_ServiceTypeLK.InvoiceFrom
        End Get
    End Property


    ''' <summary>
    ''' Display text for the date: a user-code formatter first, then a built-in short date.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim result As String = ""
            ' If user code supplies the text, it is returned unchanged and no date formatting
            ' happens.
            If Not UserGetFormattedValue("ServiceType_InvoiceFrom", result) Then

                ' With no date, result stays "", so a missing date displays as blank.
                If Me.ServiceType_InvoiceFrom IsNot Nothing Then
                    ' The format uses the UI culture for month names. For example, 1 January 2000
                    ' under an English UI culture becomes "01-Jan-00". The two-digit year loses
                    ' the century.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
                End If
                ' Both Return statements hand back the same variable, so either path ends with
                ' result.
                Return result
            End If
            Return result
        End Get
    End Property


    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_InvoiceFrom", result) Then
                ' The English default "Invoice From" applies when the key InvoiceFrom has no
                ' translation.
                result = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode, a date without a value hides the field. Any real date, including the earliest
    ''' possible one, keeps it visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardModeEnum.View
                            ' The test is on the nullable itself, not on the formatted text, so a
                            ' user formatter that returns "" does not hide the field.
                            If Me.ServiceType_InvoiceFrom Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Service Type"
    ''' <summary>
    ''' Boolean flag from the ProgressActivitiesToNewActivityPlan column, False in design mode and
    ''' with no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            End If

            If ServiceType_ServiceTypeLK Is Nothing Then
                Return False
            End If

            ' The value is taken directly from the service type lookup each time it is read.
            Return ServiceType_ServiceTypeLK.ProgressActivitiesToNewActivityPlan
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesToNewActivityPlan", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            ' No view-mode rule applies: a Notspecified verdict shows the field in every mode.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesToNewActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region


    ''' <summary>
    ''' The language key Archive is also used by VATCode_Archive_Label, so both share one
    ''' translation. Their user overrides stay separate under ServiceType_Archive and
    ''' VATCode_Archive.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' User code decides first through the key ServiceType_Archive. Otherwise the field shows in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#Region "Invoices"

#Region "VAT Code"
    ''' <summary>
    ''' First of the VAT code fields, all read from VATCode_VATCodeLK. The attribute gives MaxLength
    ''' 30 for the description.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(VATCodeDsc Value)"
            End If

            ' With no VAT code looked up, Nothing is returned, and the Visible getter treats it as
            ' empty.
            If VATCode_VATCodeLK Is Nothing Then
                Return Nothing
            End If

            Return VATCode_VATCodeLK.VATCodeDsc
        End Get
    End Property


    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", result) Then
                ' The language key is VATCodeDsc, but the English default is "VATCode", so the
                ' untranslated label does not mention a description.
                result = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            ' The same two-step rule as the service type text fields: user-code verdict first,
            ' then the empty test in View mode.
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardModeEnum.View
                            ' Nothing from a missing lookup and a blank description both compare
                            ' equal to "" here and hide the field in View mode.
                            If Me.VATCode_VATCodeDsc = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region
#Region "VAT Code"
    ''' <summary>
    ''' Decimal rate from the VATRate column. The design-mode sample is 1.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If

            If VATCode_VATCodeLK Is Nothing Then
                ' Returning Nothing from a Decimal getter gives 0D, so a missing lookup reads as a
                ' rate of 0.
                Return Nothing
            End If

            Return VATCode_VATCodeLK.VATRate
        End Get
    End Property


    ''' <summary>
    ''' Display text for the rate: a user-code formatter first, then plain composite formatting.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("VATCode_VATRate", result) Then
                ' String.Format with "{0}" uses the current culture and keeps the Decimal's scale.
                ' For example, 17.5 formats as "17.5", or as "17,5" in a culture that uses a
                ' decimal comma. A missing lookup shows "0".
                result = String.Format("{0}", Me.VATCode_VATRate)
                Return result
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VATCode_VATRate", result) Then
                ' The language key and the English default are both VATRate.
                result = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            ' A Notspecified verdict leads to the View-mode test below, which works on the numeric
            ' value rather than on the formatted text.
            Select Case UserCodeCheckVisibility("VATCode_VATRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardModeEnum.View
                            ' Because a missing lookup already reads as 0, this test hides the
                            ' field in View mode both when there is no VAT code and when the rate
                            ' really is zero.
                            If Me.VATCode_VATRate = 0 Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region
#Region "VAT Code"
    ''' <summary>
    ''' VAT code reference text, limited to 30 characters by the attribute. It returns Nothing with
    ''' no lookup.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(VATCodeRef Value)"
            End If

            If VATCode_VATCodeLK Is Nothing Then
                Return Nothing
            End If

            Return VATCode_VATCodeLK.VATCodeRef
        End Get
    End Property


    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VATCode_VATCodeRef", result) Then
                ' The English default "VATCode Ref" is shown when the key VATCodeRef has no
                ' translation.
                result = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            ' Same two-step visibility as the description: user code first, then hide-when-empty
            ' in View mode only.
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardModeEnum.View
                            ' A missing lookup and a blank reference both hide the field in View
                            ' mode, since Nothing = "" is True in VB.
                            If Me.VATCode_VATCodeRef = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Label for the VAT code archive field. It shares the language key Archive with
    ''' ServiceType_Archive_Label but has its own override key, VATCode_Archive.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

#End Region


End Class
#End If
