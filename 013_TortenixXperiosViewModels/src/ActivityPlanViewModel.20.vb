' Exposes fields of the service-type lookup record linked to an activity plan as read-only
' view-model properties, for display alongside the plan. Most fields come as a group of value,
' caption and visibility properties. Each value getter reads ServiceType_ServiceTypeLK once and
' falls back to a type default when no lookup is loaded. Captions and visibility first go to the
' user-code hooks (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue). Only when a
' hook gives no answer do the built-in rules apply. None of the properties keeps state of its own,
' so each read recomputes from the current lookup and view mode.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModel


    ''' <summary>
    ''' Decides whether the AllowOrganisations field is shown; its value and caption properties are
    ''' declared elsewhere in the class. Every _Visible property in this file follows the same
    ''' shape: the user-code hook can force the result, and the view-mode rule only applies when the
    ''' hook leaves the choice open.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible() As Boolean
        Get
            ' The hook is keyed by the property's name through NameOf, so renaming the value
            ' property also renames the key that user code must match.
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_AllowOrganisations))
            ' If the hook returns Show the result is True; if it returns Notspecified the trailing
            ' OrElse True makes the result True in any view mode; any other enum value gives
            ' False.
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' The attribute carries the source table and column names for the editor. The getter reads the
    ''' flag from the linked service-type lookup instead of from the plan itself.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals() As Boolean
        Get
            ' Design mode returns a fixed False before the lookup is touched, so designers can
            ' render the view without loaded data.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            ' The lookup property is read once into a local, so the null test and the member read
            ' use the same instance.
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' When no service type is linked, the flag reads as False, which the UI cannot tell
            ' apart from a lookup whose flag is off.
            If lkP Is Nothing Then Return False
            Return lkP.AllowIndividuals
        End Get
    End Property

    ''' <summary>
    ''' Caption for the AllowIndividuals field. Every _Label property here follows this pattern: a
    ''' user-code override wins, otherwise the language table is searched.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Label() As String
        Get
            ' DescP starts empty; UserGetLabelDsc fills it when it returns True, and that text is
            ' returned unchanged.
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_AllowIndividuals), DescP) = False Then
                ' The first argument is the language key and the second is the English text used
                ' when the key has no translation.
                DescP = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified from the hook this evaluates to True in every view mode, so only user code
    ''' can hide the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_AllowIndividuals))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' The nullable Guid holds the identifier of the teacher activity type linked to the service
    ''' type, or no value.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType() As Guid?
        Get
            ' Design mode returns a fixed Guid so the designer binds to a non-null value.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' Returning Nothing from a Guid? getter yields an empty nullable, so HasValue is False
            ' when no lookup is loaded.
            If lkP Is Nothing Then Return Nothing
            Return lkP.TeacherActivityType
        End Get
    End Property

    ''' <summary>
    ''' Caption for the teacher activity type field, built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_TeacherActivityType), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Unlike the flag fields, this one can be hidden in read-only mode based on its data.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_TeacherActivityType))
            ' Example: hook returns Notspecified and the view is read-only; if the lookup is
            ' missing or its TeacherActivityType is empty, HasValue is False and the field is
            ' hidden; in any other view mode it is shown regardless of value.
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso ((ViewMode() <> ViewMode.ReadOnlyMode) OrElse (ViewMode() = ViewMode.ReadOnlyMode AndAlso ServiceType_TeacherActivityType.HasValue)))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup; the same null and design-mode fallbacks to False apply.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.SendNewApplicationToTeacherEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the teacher notification flag, with the language key matching the column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SendNewApplicationToTeacherEmail), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the user-code hook returns a value other than Show or
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_SendNewApplicationToTeacherEmail))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup record; False when no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.SendScheduleChangeEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the schedule-change notification flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SendScheduleChangeEmail), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the other boolean flags: no data-based hiding in read-only mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_SendScheduleChangeEmail))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup record; False in design mode and when no lookup is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.SendCancelEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the cancel notification flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SendCancelEmail), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_SendCancelEmail))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup record with the same False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.SendNewApplicationEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the new-application notification flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SendNewApplicationEmail), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_SendNewApplicationEmail))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' MaxLength on the attribute limits the editor to 4000 characters for this text column.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a sample string so text bindings have visible content.
                Return "(WithdrawalRequestText Value)"
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' For a String property, Nothing is returned when no lookup is loaded, not an empty
            ' string.
            If lkP Is Nothing Then Return Nothing
            Return lkP.WithdrawalRequestText
        End Get
    End Property

    ''' <summary>
    ''' Caption for the withdrawal request text.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_WithdrawalRequestText), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Text fields are hidden in read-only mode when they hold no text.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_WithdrawalRequestText))
            ' VB string comparison treats Nothing as equal to "", so with no lookup loaded the
            ' value is Nothing, the <> "" test is False, and a read-only view hides the field; in
            ' other view modes it is shown.
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse (ViewMode() = ViewMode.ReadOnlyMode AndAlso ServiceType_WithdrawalRequestText <> "")))
        End Get
    End Property
    ''' <summary>
    ''' Text column limited to 4000 characters in the editor; read from the lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(SignTandCsText Value)"
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' Nothing when no service type is linked.
            If lkP Is Nothing Then Return Nothing
            Return lkP.SignTandCsText
        End Get
    End Property

    ''' <summary>
    ''' Caption for the terms-and-conditions text; the fallback English text is the column name
    ''' split at its capitals.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SignTandCsText), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Like the withdrawal text, hidden in read-only mode when the text is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_SignTandCsText))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse (ViewMode() = ViewMode.ReadOnlyMode AndAlso ServiceType_SignTandCsText <> "")))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup; False when no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.Requires2ndContact
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second-contact flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_Requires2ndContact), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_Requires2ndContact))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup record with the standard False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.RequiresDoctorDetails
        End Get
    End Property

    ''' <summary>
    ''' Caption for the doctor-details flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_RequiresDoctorDetails), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_RequiresDoctorDetails))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup record with the standard False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.AutoGenerateCredits
        End Get
    End Property

    ''' <summary>
    ''' Caption for the credit-generation flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_AutoGenerateCredits), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_AutoGenerateCredits))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Byte-valued field read from the lookup; its range is that of Byte, 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger() As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns 1 so a numeric control has a value to show.
                Return 1
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' A missing lookup reads as 0, which is indistinguishable from a stored 0.
            If lkP Is Nothing Then Return 0
            Return lkP.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property

    ''' <summary>
    ''' Caption for the absent-sessions trigger field.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_PupilAbsentSessionsEmailsTrigger), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Numeric fields use the flag rule, so a 0 value is still shown in read-only mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_PupilAbsentSessionsEmailsTrigger))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Byte-valued field from the lookup, with 1 in design mode and 0 when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax() As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return 0
            Return lkP.PupilAbsentSessionsMax
        End Get
    End Property

    ''' <summary>
    ''' Caption for the absent-sessions maximum.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_PupilAbsentSessionsMax), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_PupilAbsentSessionsMax))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup record with the standard False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.RequestDOBIfAdult
        End Get
    End Property

    ''' <summary>
    ''' Caption for the adult date-of-birth request flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_RequestDOBIfAdult), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_RequestDOBIfAdult))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Single-character code column; the formatted property below maps the known codes to words.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns "C", so the formatted property shows Confirmed in the
                ' designer.
                Return "C"
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' Nothing when no lookup is loaded, which the formatted property turns into an empty
            ' string.
            If lkP Is Nothing Then Return Nothing
            Return lkP.ProgressPlansStatus
        End Get
    End Property

    ''' <summary>
    ''' Display text for the status code, used in place of the raw one-character value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted() As String
        Get
            Dim FnResult As String = ""
            ' User code may supply the display text; only when it returns False are the built-in
            ' mappings used.
            If UserGetFormattedValue(NameOf(ServiceType_ProgressPlansStatus), FnResult) = False Then
                ' A missing code gives an empty display string.
                If ServiceType_ProgressPlansStatus Is Nothing Then
                    FnResult = ""
                Else
                    ' Example: a stored "P" yields "Pending"; any code other than "C" or "P" falls
                    ' to Case Else and yields an empty string.
                    Select Case ServiceType_ProgressPlansStatus
                        Case "C"
                            FnResult = "Confirmed"
                        Case "P"
                            FnResult = "Pending"
                        Case Else
                            FnResult = ""
                    End Select
                End If
            End If
            Return FnResult
        End Get
    End Property

    ''' <summary>
    ''' Caption for the status field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_ProgressPlansStatus), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' A text-style rule: in read-only mode the field hides when the code is Nothing or empty,
    ''' because Nothing compares equal to "".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_ProgressPlansStatus))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse (ViewMode() = ViewMode.ReadOnlyMode AndAlso ServiceType_ProgressPlansStatus <> "")))
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Confirmed choice of the status field, keyed by a literal name since no
    ''' property of that name exists to use NameOf with.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
            ' No view-mode test here: the choice shows unless the hook returns something other
            ' than Show or Notspecified.
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Pending choice, with the same literal-key lookup and rule as the
    ''' Confirmed choice.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Get
    End Property
    ''' <summary>
    ''' Text column limited to 4000 characters in the editor; design mode returns a sample string.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(RequestChangeInfoText Value)"
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' Nothing when no service type is linked.
            If lkP Is Nothing Then Return Nothing
            Return lkP.RequestChangeInfoText
        End Get
    End Property

    ''' <summary>
    ''' Caption for the change-information text.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_RequestChangeInfoText), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Hidden in read-only mode when the text is Nothing or empty; shown in other modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_RequestChangeInfoText))
            ' Example: read-only view, lookup loaded and RequestChangeInfoText = "" gives False,
            ' unless the hook returned Show.
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse (ViewMode() = ViewMode.ReadOnlyMode AndAlso ServiceType_RequestChangeInfoText <> "")))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup record with the standard False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.SendServiceRequestAndChangeEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the service-request notification flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SendServiceRequestAndChangeEmail), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_SendServiceRequestAndChangeEmail))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup record with the standard False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.AllowRequestWithdrawal
        End Get
    End Property

    ''' <summary>
    ''' Caption for the withdrawal-request flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_AllowRequestWithdrawal), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_AllowRequestWithdrawal))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup record with the standard False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return False
            Return lkP.SLABased
        End Get
    End Property

    ''' <summary>
    ''' Caption for the SLABased flag; the fallback text equals the key because the column name has
    ''' no split applied.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SLABased), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return DescP
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible() As Boolean
        Get
            Dim FnResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ServiceType_SLABased))
            Return FnResult = TortenixCoreEnums.CheckVisibilityEnum.Show OrElse (FnResult = TortenixCoreEnums.CheckVisibilityEnum.Notspecified AndAlso (ViewMode() <> ViewMode.ReadOnlyMode OrElse True))
        End Get
    End Property
    ''' <summary>
    ''' Nullable identifier read from the lookup; empty when no lookup is loaded and a fixed Guid in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkP As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkP Is Nothing Then Return Nothing
            Return lkP.Area
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Area field, with the user-code override checked before the language table.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Label() As String
        Get
            Dim DescP As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_Area), DescP) = False Then
                DescP = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return DescP
        End Get
    End Property

End Class
