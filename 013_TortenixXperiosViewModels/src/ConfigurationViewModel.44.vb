' Exposes read-only properties that surface the fields of the service type object reached through
' PupilConsent5ServiceType_ServiceTypeLK. Each field comes with a caption and a visibility flag
' for data binding. Value getters return fixed values while Bootstrapper.IsDesignMode is set, and
' otherwise read the lookup through a null-conditional access, so a missing lookup is never
' dereferenced. Label getters ask the UserGetLabelDsc hook first and only then call
' XperiosLanguage.GetLanguageString, keyed by the bare field name. Visibility getters let
' UserCodeCheckVisibility decide; only when it answers Notspecified do they apply a default, which
' in ViewForm mode can hide empty text, zero or absent values. Start date options are stored as
' bit flags and turned into readable text here.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region "Public properties bound to model fields"
#Region "ConsentConfiguration"
#Region "Unique ServiceType settings"
    ''' <summary>
    ''' Visibility rule used by every _Visible property here: Show from UserCodeCheckVisibility
    ''' forces True, Notspecified falls through to a default, and any other answer yields False.
    ''' Here the default is the constant True, so this flag shows unless the hook decides otherwise.
    ''' The hook can be called twice per read, because the second comparison runs only when the
    ''' first answer is not Show.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_SendNextLessonEmail") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_SendNextLessonEmail") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property
    ''' <summary>
    ''' The attribute pairs this property with the column SendWithdrawalAndTransferToTeacherEmail of
    ''' tblServiceType; the other value properties below follow the same pairing.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property PupilConsent5ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            ' In design mode a fixed value is returned and the lookup is not read. Otherwise ?.
            ' reads the field, so a Nothing lookup produces a Nothing nullable instead of a
            ' NullReferenceException.
            Return If(Bootstrapper.IsDesignMode, False, PupilConsent5ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail)
        End Get
    End Property
    ''' <summary>
    ''' Caption order: UserGetLabelDsc gets the first chance to supply the text through value. Only
    ''' when it returns False is GetLanguageString called, with the field name minus its
    ''' PupilConsent5ServiceType_ prefix as the key and a spaced English phrase as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_SendWithdrawalAndTransferToTeacherEmail", value) = False Then value = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' The default is an unconditional True, so only the hook can hide this flag, in any view mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_SendWithdrawalAndTransferToTeacherEmail") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_SendWithdrawalAndTransferToTeacherEmail") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property
    ''' <summary>
    ''' Same design-mode and null-conditional read as the other Boolean flags; design mode shows
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property PupilConsent5ServiceType_SendResourceAssignedEmail As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode, False, PupilConsent5ServiceType_ServiceTypeLK?.SendResourceAssignedEmail)
        End Get
    End Property
    ''' <summary>
    ''' A hook that returns True is final: value is returned as the hook left it, even if it is
    ''' still the empty string it started as.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_SendResourceAssignedEmail", value) = False Then value = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_SendResourceAssignedEmail") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_SendResourceAssignedEmail") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property

    ''' <summary>
    ''' Nullable(Of Guid) keeps "no value" apart from any real Guid. When the lookup is Nothing, the
    ''' ?. access leaves the result without a value. In design mode a fixed parsed Guid is returned,
    ''' so HasValue is True there.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property PupilConsent5ServiceType_ResourceServiceType As System.Nullable(Of Guid)
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), PupilConsent5ServiceType_ServiceTypeLK?.ResourceServiceType)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ResourceServiceType_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_ResourceServiceType", value) = False Then value = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' In ViewForm mode the default shows the field only when the Guid has a value; in any other
    ''' view mode the default is True. For example, with ViewMode = ViewForm and a Nothing lookup,
    ''' HasValue is False, so the field stays hidden unless the hook answers Show.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_ResourceServiceType") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_ResourceServiceType") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (If(ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm, PupilConsent5ServiceType_ResourceServiceType.HasValue, True)))
        End Get
    End Property
    ''' <summary>
    ''' Text fields carry MaxLength:=4000 in the attribute. Design mode returns a bracketed literal;
    ''' otherwise the lookup's AssignmentInfo is returned, which is Nothing whenever the lookup
    ''' itself is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent5ServiceType_AssignmentInfo As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AssignmentInfo Value)", PupilConsent5ServiceType_ServiceTypeLK?.AssignmentInfo)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_AssignmentInfo_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_AssignmentInfo", value) = False Then value = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' VB string equality treats Nothing as equal to "", so in ViewForm both an empty and a Nothing
    ''' AssignmentInfo hide the field by default. A lone space counts as content and keeps it
    ''' visible. Outside ViewForm the default is True, so the editor always offers the box.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_AssignmentInfo") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_AssignmentInfo") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (If(ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm, PupilConsent5ServiceType_AssignmentInfo <> "", True)))
        End Get
    End Property
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent5ServiceType_ApplicationText As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(ApplicationText Value)", PupilConsent5ServiceType_ServiceTypeLK?.ApplicationText)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ApplicationText_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_ApplicationText", value) = False Then value = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same empty-text rule as AssignmentInfo: in ViewForm, an empty or Nothing ApplicationText
    ''' hides the field unless the hook answers Show.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ApplicationText_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_ApplicationText") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_ApplicationText") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (If(ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm, PupilConsent5ServiceType_ApplicationText <> "", True)))
        End Get
    End Property
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent5ServiceType_AcceptedText As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AcceptedText Value)", PupilConsent5ServiceType_ServiceTypeLK?.AcceptedText)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_AcceptedText_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_AcceptedText", value) = False Then value = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' In ViewForm the field is hidden by default when AcceptedText is empty or Nothing; other view
    ''' modes show it.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AcceptedText_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_AcceptedText") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_AcceptedText") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (If(ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm, PupilConsent5ServiceType_AcceptedText <> "", True)))
        End Get
    End Property
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent5ServiceType_OfferAcceptanceInfo As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(OfferAcceptanceInfo Value)", PupilConsent5ServiceType_ServiceTypeLK?.OfferAcceptanceInfo)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_OfferAcceptanceInfo", value) = False Then value = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' The empty-text test applies only in ViewForm; an editing form still shows the box so the
    ''' text can be filled in.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_OfferAcceptanceInfo") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_OfferAcceptanceInfo") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (If(ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm, PupilConsent5ServiceType_OfferAcceptanceInfo <> "", True)))
        End Get
    End Property
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent5ServiceType_WithdrawalEmailText As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(WithdrawalEmailText Value)", PupilConsent5ServiceType_ServiceTypeLK?.WithdrawalEmailText)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_WithdrawalEmailText", value) = False Then value = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same ViewForm-only empty check as the other 4000-character text fields.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_WithdrawalEmailText") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_WithdrawalEmailText") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (If(ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm, PupilConsent5ServiceType_WithdrawalEmailText <> "", True)))
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag read from the lookup; design mode yields False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property PupilConsent5ServiceType_DirectPurchase As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode, False, PupilConsent5ServiceType_ServiceTypeLK?.DirectPurchase)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_DirectPurchase_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_DirectPurchase", value) = False Then value = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' The default is True with no view-mode condition, so unlike the text fields a False flag is
    ''' still shown in ViewForm.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_DirectPurchase_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_DirectPurchase") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_DirectPurchase") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the lookup, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property PupilConsent5ServiceType_UseOfferProcess As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode, False, PupilConsent5ServiceType_ServiceTypeLK?.UseOfferProcess)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_UseOfferProcess_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_UseOfferProcess", value) = False Then value = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_UseOfferProcess") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_UseOfferProcess") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the lookup, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressSchedules As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode, False, PupilConsent5ServiceType_ServiceTypeLK?.ProgressSchedules)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ProgressSchedules_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_ProgressSchedules", value) = False Then value = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressSchedules") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressSchedules") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the lookup, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivities As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode, False, PupilConsent5ServiceType_ServiceTypeLK?.ProgressActivities)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivities_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_ProgressActivities", value) = False Then value = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivities_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivities") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivities") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the lookup, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode, False, PupilConsent5ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_ProgressActivitiesAutomatically", value) = False Then value = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivitiesAutomatically") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivitiesAutomatically") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property
    ''' <summary>
    ''' Integer period read from the lookup; design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            Return If(Bootstrapper.IsDesignMode, 1, PupilConsent5ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_ProgressActivitiesReminderPeriod", value) = False Then value = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' In ViewForm a period of 0 hides the field by default, so zero is treated as not set. Any
    ''' nonzero value, negative included, keeps it visible. Outside ViewForm the default is True.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivitiesReminderPeriod") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivitiesReminderPeriod") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (If(ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm, PupilConsent5ServiceType_ProgressActivitiesReminderPeriod <> 0, True)))
        End Get
    End Property
    ''' <summary>
    ''' Byte-typed, so stored values range from 0 to 255; design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            Return If(Bootstrapper.IsDesignMode, 1, PupilConsent5ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_ProgressActivitiesTimeLimit", value) = False Then value = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Unlike the reminder period, a zero time limit does not hide this field, because the default
    ''' here is the constant True.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivitiesTimeLimit") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivitiesTimeLimit") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property
    ''' <summary>
    ''' A Byte holding bit flags, decoded by PupilConsent5ServiceType_StartDateOption_Formatted.
    ''' Design mode returns 1, which formats as Start ASAP.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOption As Byte
        Get
            Return If(Bootstrapper.IsDesignMode, 1, PupilConsent5ServiceType_ServiceTypeLK?.StartDateOption)
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue is asked first. When it returns True, the bit decoding is skipped and
    ''' formatted is returned as it stands after the call. Otherwise bits 1, 2 and 4 are tested in
    ''' that order and their phrases joined with " And ". For example, 5 = 1 + 4 gives "Start ASAP
    ''' And Start Next Term", 3 gives "Start ASAP And Start of Term or Half Term", and 0 gives an
    ''' empty string. Higher bits such as 8 add nothing.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOption_Formatted As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("PupilConsent5ServiceType_StartDateOption", formatted) = False Then
                ' Masking with And isolates one bit; the test > 0 is enough because each mask is a
                ' single positive bit.
                If (PupilConsent5ServiceType_StartDateOption And 1) > 0 Then
                    ' The separator is added only when a phrase is already present, so a single
                    ' set bit never produces a leading " And ".
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Start ASAP"
                End If
                If (PupilConsent5ServiceType_StartDateOption And 2) > 0 Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Start of Term or Half Term"
                End If
                If (PupilConsent5ServiceType_StartDateOption And 4) > 0 Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Start Next Term"
                End If
            End If
            Return formatted
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOption_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_StartDateOption", value) = False Then value = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Governs the StartDateOption control as a whole. The three properties after it each query
    ''' their own key, so the hook can answer separately for each option.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOption_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOption") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOption") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property

    ''' <summary>
    ''' Option-level visibility keyed by PupilConsent5ServiceType_StartDateOption_StartASAP; with no
    ''' hook answer it defaults to True.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOption_StartASAP") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOption_StartASAP") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property

    ''' <summary>
    ''' Keyed by PupilConsent5ServiceType_StartDateOption_StartNextHalfTerm and independent of the
    ''' other option keys; it defaults to True.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOption_StartNextHalfTerm") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOption_StartNextHalfTerm") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property

    ''' <summary>
    ''' Keyed by PupilConsent5ServiceType_StartDateOption_StartNextTerm; it defaults to True when
    ''' the hook answers Notspecified.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOption_StartNextTerm") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOption_StartNextTerm") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property

    ''' <summary>
    ''' A Byte read straight from the lookup, with no flag decoding; design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOverrun As Byte
        Get
            Return If(Bootstrapper.IsDesignMode, 1, PupilConsent5ServiceType_ServiceTypeLK?.StartDateOverrun)
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOverrun_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_StartDateOverrun", value) = False Then value = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' The default is True even when the value is 0, so only the hook can hide this field.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Return UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOverrun") = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse
                (UserCodeCheckVisibility("PupilConsent5ServiceType_StartDateOverrun") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (True))
        End Get
    End Property
    ''' <summary>
    ''' A one-character string, per MaxLength:=1. Design mode returns "T", and a Nothing lookup
    ''' gives Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property PupilConsent5ServiceType_InvoiceFrequency As String
        Get
            Return If(Bootstrapper.IsDesignMode, "T", PupilConsent5ServiceType_ServiceTypeLK?.InvoiceFrequency)
        End Get
    End Property
#End Region
#End Region

#End Region

End Class
