' Exposes a service type's settings on the adjustment view model as read-only values, one group of
' properties per setting. Each value property reads the object returned by
' ServiceType_ServiceTypeLK and passes one of its members through. Each value has a _Label
' property that lets the user-code hook supply the caption and otherwise falls back to a language
' lookup. Each value also has a _Visible property that asks the visibility hook first, then
' applies a per-ViewMode rule. None of the properties cache anything, so every read goes back to
' the lookup object and the hooks.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Partial Class DLAdjustmentViewModel

    ''' <summary>
    ''' The attribute carries the table and column names of the value shown here. In design mode the
    ''' getter returns a fixed False, so the designer never needs a loaded service type.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")> _
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            ' The design-mode check comes first, so ServiceType_ServiceTypeLK is never read while
            ' designing.
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup property is read once into a local. The null check and the member access
            ' then use the same reference, and the lookup getter runs only once per call.
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            ' In a Boolean property, Return Nothing yields False. A missing service type therefore
            ' reads the same as a service type whose flag is off.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.AutoSchedule
        End Get
    End Property
    ''' <summary>
    ''' Caption text comes from the user-code hook when it supplies one, and otherwise from the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim retval As String = ""
            ' retval is handed to UserGetLabelDsc, and the result after that call is returned when
            ' the hook returns True. When it returns False, the key "AutoSchedule" is looked up,
            ' with "Auto Schedule" as the default text.
            If Me.UserGetLabelDsc(NameOf(ServiceType_AutoSchedule), retval) = False Then retval = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Visibility has three steps: an explicit Hide or Show from the hook wins; Notspecified falls
    ''' through to a ViewMode rule; anything else hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            ' NameOf gives the hook the property name "ServiceType_AutoSchedule", so a rename here
            ' also changes the key the hook receives.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_AutoSchedule))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so every ViewMode shows the field.
                    ' Per-mode rules, like the Branch checks further down, are added as extra Case
                    ' arms here.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' This line is reached only when the hook returns a value other than Hide, Show or
            ' Notspecified.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as AutoSchedule: False in design mode, and False when no service type is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")> _
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' Returns the member exactly as the lookup object holds it; nothing is converted here.
            Return ServiceType_ServiceTypeLK.ProgressActivitiesDiscountsReApply
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim retval As String = ""
            ' The fallback text reads "Progress Pupils Discounts Re Apply", which does not match
            ' the key's wording. A language entry for the key is needed to show different text.
            If Me.UserGetLabelDsc(NameOf(ServiceType_ProgressActivitiesDiscountsReApply), retval) = False Then retval = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivitiesDiscountsReApply))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode gets a special rule, so once the hook leaves the decision open,
                    ' the field is shown.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Another flag passed straight through; when no service type is loaded it reads as False.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")> _
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.IncludeTimeInOfferEmails
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim retval As String = ""
            ' Key and default text follow the same scheme: the column name, and the same words
            ' split apart with spaces.
            If Me.UserGetLabelDsc(NameOf(ServiceType_IncludeTimeInOfferEmails), retval) = False Then retval = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_IncludeTimeInOfferEmails))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' AllowOrganisations and AllowIndividuals are read independently. With no service type loaded,
    ''' both read False, which looks the same as a service type that allows neither.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")> _
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.AllowOrganisations
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim retval As String = ""
            ' The label key equals the column name given in the attribute above.
            If Me.UserGetLabelDsc(NameOf(ServiceType_AllowOrganisations), retval) = False Then retval = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_AllowOrganisations))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Mirrors AllowOrganisations; the two flags are not checked against each other here.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")> _
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.AllowIndividuals
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim retval As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_AllowIndividuals), retval) = False Then retval = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            ' Same three-way hook check as the other flags; Notspecified always leads to visible.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_AllowIndividuals))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid value. In design mode a fixed parsed Guid is returned, so HasValue is True
    ''' there and the Branch rule below shows the field.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")> _
    Public ReadOnly Property ServiceType_TeacherActivityType As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            ' In a Nullable(Of Guid) property, Return Nothing yields an empty Nullable (HasValue
            ' False) rather than a zero Guid. That is what the Branch check below tests for.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.TeacherActivityType
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim retval As String = ""
            ' Caption fallback for the Guid value; the hook is still asked first.
            If Me.UserGetLabelDsc(NameOf(ServiceType_TeacherActivityType), retval) = False Then retval = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            ' Both the hook result and, in Branch mode, the value itself decide visibility here.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_TeacherActivityType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Branch mode the field shows only when there is a value. Example: no
                        ' service type loaded → value property returns an empty Nullable →
                        ' HasValue False → hidden in Branch, but shown in every other ViewMode.
                        Case AppEnums.ViewModes.Branch
                            ' This calls the value property again, which re-reads
                            ' ServiceType_ServiceTypeLK and repeats the design-mode check rather
                            ' than reusing an earlier result.
                            If Me.ServiceType_TeacherActivityType.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the same lookup object; False in design mode and when no service type is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")> _
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.SendNewApplicationToTeacherEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim retval As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_SendNewApplicationToTeacherEmail), retval) = False Then retval = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            ' Not given a per-mode rule, unlike the Guid and text values, so it is shown in Branch
            ' mode even when False.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SendNewApplicationToTeacherEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag passed through the same way; no ViewMode special case follows.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")> _
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.SendScheduleChangeEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim retval As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_SendScheduleChangeEmail), retval) = False Then retval = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SendScheduleChangeEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag passed through the same way; a missing service type makes it read False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")> _
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.SendCancelEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim retval As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_SendCancelEmail), retval) = False Then retval = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SendCancelEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag passed through the same way; its label fallback is "Send New Application Email".
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")> _
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.SendNewApplicationEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim retval As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_SendNewApplicationEmail), retval) = False Then retval = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SendNewApplicationEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Long text value; the attribute gives a MaxLength of 4000. In design mode a bracketed
    ''' placeholder naming the column is returned, so the designer shows non-empty text.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)> _
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            ' In a String property, Return Nothing yields a null reference, not "". Callers that
            ' use string members directly must allow for it.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.WithdrawalRequestText
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim retval As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_WithdrawalRequestText), retval) = False Then retval = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_WithdrawalRequestText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModes.Branch
                            ' VB's = compares Nothing as equal to "". So in Branch mode the field
                            ' hides both when no service type is loaded and when the text is
                            ' empty. Example: text "" → hidden; text "Please call" → shown.
                            If Me.ServiceType_WithdrawalRequestText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Second long text value, with the same MaxLength of 4000 and the same design-time placeholder
    ''' style as WithdrawalRequestText.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)> _
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.SignTandCsText
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim retval As String = ""
            ' The fallback caption is "Sign Tand Cs Text", built from the column name with spaces
            ' added.
            If Me.UserGetLabelDsc(NameOf(ServiceType_SignTandCsText), retval) = False Then retval = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SignTandCsText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModes.Branch
                            ' The same Nothing-or-empty test as WithdrawalRequestText: in Branch
                            ' mode, blank text hides the field.
                            If Me.ServiceType_SignTandCsText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup; False in design mode and when no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")> _
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.Requires2ndContact
        End Get
    End Property
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim retval As String = ""
            ' The fallback caption splits the "2nd" part: "Requires 2nd Contact".
            If Me.UserGetLabelDsc(NameOf(ServiceType_Requires2ndContact), retval) = False Then retval = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_Requires2ndContact))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag passed through the same way; no per-mode visibility rule.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")> _
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.RequiresDoctorDetails
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim retval As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_RequiresDoctorDetails), retval) = False Then retval = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_RequiresDoctorDetails))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag passed through the same way; shown in every ViewMode unless the hook says Hide.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")> _
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.AutoGenerateCredits
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim retval As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_AutoGenerateCredits), retval) = False Then retval = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_AutoGenerateCredits))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Byte value, with range 0 to 255. Design mode returns 1, while a missing service type returns
    ''' Nothing, which becomes 0 in a Byte. So the designer and a run with no service type show
    ''' different numbers.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")> _
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' The lookup's member is returned as a Byte; its own declared type decides whether
            ' this assignment has to convert.
            Return ServiceType_ServiceTypeLK.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim retval As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_PupilAbsentSessionsEmailsTrigger), retval) = False Then retval = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            ' Numeric values get no Branch rule, so a 0 from a missing service type is still
            ' shown.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_PupilAbsentSessionsEmailsTrigger))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Second Byte value: 1 in design mode, 0 when no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")> _
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.PupilAbsentSessionsMax
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim retval As String = ""
            ' Fallback caption "Pupil Absent Sessions Max"; the hook can replace it.
            If Me.UserGetLabelDsc(NameOf(ServiceType_PupilAbsentSessionsMax), retval) = False Then retval = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_PupilAbsentSessionsMax))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Flag read from the lookup; False in design mode and when no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")> _
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.RequestDOBIfAdult
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim retval As String = ""
            ' The fallback caption is "Request DOBIf Adult", with the words split as given here.
            If Me.UserGetLabelDsc(NameOf(ServiceType_RequestDOBIfAdult), retval) = False Then retval = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_RequestDOBIfAdult))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' One-character status code (MaxLength 1). Design mode returns "C", so the formatted property
    ''' shows "Confirmed" in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)> _
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "C"
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' Returns the raw code; turning the code into display text is done by the _Formatted
            ' property below.
            Return ServiceType_ServiceTypeLK.ProgressPlansStatus
        End Get
    End Property
    ''' <summary>
    ''' Display text for the status code: the user-code hook may supply it; otherwise a fixed table
    ''' maps the code to text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim retval As String = ""
            ' A True return means the hook filled retval, and that text is returned unchanged at
            ' the end without using the table.
            If Me.UserGetFormattedValue(NameOf(ServiceType_ProgressPlansStatus), retval) = False Then
                ' VB's string Select Case treats Nothing as "". So a missing service type takes
                ' the first arm and yields "", the same as an empty code.
                Select Case Me.ServiceType_ProgressPlansStatus
                    Case ""
                        Return ""
                    Case "C"
                        Return "Confirmed"
                    Case "P"
                        Return "Pending"
                End Select
                ' Any code not listed falls to "". Example: "X" → no matching arm → "". Lower-case
                ' "c" also yields "" under the default binary comparison.
                Return ""
            End If
            ' Reached only when the hook supplied the text.
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim retval As String = ""
            ' Caption fallback for the status field; this applies to the label, not to the
            ' formatted value text.
            If Me.UserGetLabelDsc(NameOf(ServiceType_ProgressPlansStatus), retval) = False Then retval = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_ProgressPlansStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModes.Branch
                            ' In Branch mode the status hides when the code is Nothing or "". In
                            ' design mode "C" keeps it visible.
                            If Me.ServiceType_ProgressPlansStatus = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Confirmed" choice. The hook key is a literal string because no property
    ''' by that name exists for NameOf to refer to.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Choice-level visibility skips the ViewMode step: Notspecified shows the
                    ' choice in every mode.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Pending" choice, with the same literal-key lookup and the same
    ''' no-ViewMode rule as the "Confirmed" choice.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only when the hook returns a value outside the three listed ones, which
            ' hides the choice.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Long text value with MaxLength 4000; the design placeholder keeps it non-empty, so the
    ''' Branch rule shows it in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)> _
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RequestChangeInfoText Value)"
            Dim ServiceType_ServiceTypeLK = Me.ServiceType_ServiceTypeLK
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' Null reference when no service type is loaded, as with the other text values.
            Return ServiceType_ServiceTypeLK.RequestChangeInfoText
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim retval As String = ""
            ' The fallback caption is "Request Change Info Text", looked up under the column-name
            ' key.
            If Me.UserGetLabelDsc(NameOf(ServiceType_RequestChangeInfoText), retval) = False Then retval = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_RequestChangeInfoText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case AppEnums.ViewModes.Branch
                            ' Same Branch rule as the other text values: Nothing or "" hides the
                            ' field in Branch mode. Other ViewModes show it regardless.
                            If Me.ServiceType_RequestChangeInfoText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' As with every _Visible property here, a hook result outside the three known values
            ' hides the field.
            Return False
        End Get
    End Property

End Class
