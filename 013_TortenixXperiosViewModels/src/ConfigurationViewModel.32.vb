' Exposes fields of the service type record returned by PupilConsent2ServiceType_ServiceTypeLK as
' read-only properties for a configuration screen. Most fields come with three properties: the
' value, a _Label caption and a _Visible flag, and ProgressPlansStatus also has a _Formatted text
' and one visibility flag per option. Value getters read the record anew on every call, return
' fixed placeholders in design mode, and return False, Nothing or zero when no record is loaded.
' Captions and visibility first ask the user override hooks (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) and fall back to built-in defaults only when the
' hook gives no answer.
Imports Tortenix.Xperios.Core.Editor
Imports Tortenix.Xperios.Core.Enums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region "[ PupilConsent2ServiceType ]"

    ''' <summary>
    ''' The VSEditor attribute binds this property to the IncludeTimeInOfferEmails column of
    ''' tblServiceType. The getter reads the lookup once into v so that the null check and the field
    ''' read use the same record. Design mode returns False without touching the lookup, and a
    ''' missing record also gives False, so bindings never see an exception from an empty record.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property PupilConsent2ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.IncludeTimeInOfferEmails
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the user label hook first and from the language table second, so a
    ''' per-user or per-site description overrides the translated default.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim label As String = ""
            ' If the hook reports True, whatever it left in label is returned as is, including an
            ' empty caption; only a False result leads to the language lookup below.
            If Not UserGetLabelDsc("PupilConsent2ServiceType_IncludeTimeInOfferEmails", label) Then
                ' The first argument is the language key and the second is the English text used
                ' when that key has no translation.
                label = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages: an explicit Hide or Show from the user code check wins
    ''' outright, and only Notspecified falls through to the rules for the current view mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_IncludeTimeInOfferEmails")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This field has no mode-specific rule, so the Case Else returns True in every
                    ' view mode, including Add.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when the check returns a value outside the three cases handled above;
            ' the field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as IncludeTimeInOfferEmails: False in design mode or when no service type
    ''' record is loaded, otherwise the record's AllowOrganisations flag.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property PupilConsent2ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.AllowOrganisations
        End Get
    End Property

    ''' <summary>
    ''' The hook key carries the full property name, while the language key uses only the column
    ''' name AllowOrganisations.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AllowOrganisations_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_AllowOrganisations", label) Then
                label = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the user code check says Hide, or returns a value none of
    ''' the cases handle.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_AllowOrganisations")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the record's AllowIndividuals flag, or False in design mode or when the lookup gives
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property PupilConsent2ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.AllowIndividuals
        End Get
    End Property

    ''' <summary>
    ''' The hook override is tried first; the language string for AllowIndividuals is used only when
    ''' the hook declines.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AllowIndividuals_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_AllowIndividuals", label) Then
                label = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' No view-mode rule applies, so Notspecified means visible.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_AllowIndividuals")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid. A missing record returns Nothing, so HasValue is False, and the record's own
    ''' value is passed through unchanged, which can also be empty.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property PupilConsent2ServiceType_TeacherActivityType As Guid?
        Get
            ' Design mode returns a parsed placeholder Guid instead of reading the lookup, so the
            ' designer gets a value that is not Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return Nothing Else Return v.TeacherActivityType
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_TeacherActivityType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_TeacherActivityType", label) Then
                label = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' This is one of the fields whose visibility depends on its own value when the screen is in
    ''' Add mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_TeacherActivityType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormModeEnum.Add
                            ' In Add mode the field shows only when the value getter returns a
                            ' Guid; with no record or a null TeacherActivityType it is hidden.
                            ' Other modes fall to Case Else and show it.
                            Return If(Not PupilConsent2ServiceType_TeacherActivityType.HasValue, False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the record: False in design mode and when no record is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property PupilConsent2ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.SendNewApplicationToTeacherEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption uses the hook first, then the language key SendNewApplicationToTeacherEmail.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_SendNewApplicationToTeacherEmail", label) Then
                label = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visible in all view modes unless the user code check returns Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_SendNewApplicationToTeacherEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the record's SendScheduleChangeEmail, falling back to False in design mode or with
    ''' no record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property PupilConsent2ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.SendScheduleChangeEmail
        End Get
    End Property

    ''' <summary>
    ''' Label fallback key is SendScheduleChangeEmail, with its spaced English text as the default.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_SendScheduleChangeEmail", label) Then
                label = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Only the user code check can hide this field; view mode has no effect.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_SendScheduleChangeEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same value pattern for SendCancelEmail; a missing record reads as False, so it looks the
    ''' same as a record with the flag cleared.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property PupilConsent2ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.SendCancelEmail
        End Get
    End Property

    ''' <summary>
    ''' Hook override first, then the translated SendCancelEmail caption.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendCancelEmail_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_SendCancelEmail", label) Then
                label = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Notspecified always leads to True here, because the inner Select has only a Case Else.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_SendCancelEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns SendNewApplicationEmail from the record, or False in design mode or when the lookup
    ''' is empty.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property PupilConsent2ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.SendNewApplicationEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the language entry SendNewApplicationEmail.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_SendNewApplicationEmail", label) Then
                label = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_SendNewApplicationEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text field with a MaxLength of 4000 on the editor attribute. Design mode returns a bracketed
    ''' sample string; with no record the getter returns Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent2ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return Nothing Else Return v.WithdrawalRequestText
        End Get
    End Property

    ''' <summary>
    ''' The hook may supply a caption; otherwise the WithdrawalRequestText language key is used.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_WithdrawalRequestText", label) Then
                label = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_WithdrawalRequestText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormModeEnum.Add
                            ' VB string equality treats Nothing as equal to "", so in Add mode the
                            ' field is hidden both when no record is loaded and when the text is
                            ' empty; any non-empty text, even a single space, keeps it visible.
                            Return If(PupilConsent2ServiceType_WithdrawalRequestText = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second 4000-character text field; design mode returns a bracketed sample, and a missing
    ''' record gives Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent2ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return Nothing Else Return v.SignTandCsText
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_SignTandCsText_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_SignTandCsText", label) Then
                ' The default English text is built from the column name split at capitals, which
                ' gives "Sign Tand Cs Text".
                label = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_SignTandCsText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormModeEnum.Add
                            ' Same Add-mode rule as WithdrawalRequestText: hidden when the text is
                            ' Nothing or empty.
                            Return If(PupilConsent2ServiceType_SignTandCsText = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Flag from the record, False when none is loaded or in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property PupilConsent2ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.Requires2ndContact
        End Get
    End Property

    ''' <summary>
    ''' Hook override first, then the Requires2ndContact translation.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Requires2ndContact_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_Requires2ndContact", label) Then
                label = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless the user code check returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_Requires2ndContact")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns RequiresDoctorDetails, or False in design mode or when there is no record.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property PupilConsent2ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.RequiresDoctorDetails
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim label As String = ""
            ' A True result from the hook short-circuits the language lookup for this caption.
            If Not UserGetLabelDsc("PupilConsent2ServiceType_RequiresDoctorDetails", label) Then
                label = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' View mode does not change the visibility of this flag.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_RequiresDoctorDetails")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AutoGenerateCredits flag, with the same False fallbacks as the other Boolean fields.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property PupilConsent2ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.AutoGenerateCredits
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_AutoGenerateCredits", label) Then
                ' Fallback caption comes from the AutoGenerateCredits language key.
                label = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            ' Only an explicit Hide, or an unexpected check result, hides this field.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_AutoGenerateCredits")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte-typed field. Return Nothing on a Byte yields the type's default, so a missing record
    ''' reads as 0 and cannot be told apart from a stored 0.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property PupilConsent2ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            ' Design mode returns 1 as a sample value instead of reading the record.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return Nothing Else Return v.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_PupilAbsentSessionsEmailsTrigger", label) Then
                ' The English default is the column name split at capitals.
                label = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            ' Visible whenever the check returns Show or Notspecified.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Another Byte field: 1 in design mode, 0 when no record is loaded (Return Nothing on a Byte),
    ''' otherwise the record's PupilAbsentSessionsMax.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property PupilConsent2ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return Nothing Else Return v.PupilAbsentSessionsMax
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_PupilAbsentSessionsMax", label) Then
                ' Caption from the hook, else from the PupilAbsentSessionsMax language entry.
                label = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            ' No view-mode rule applies, so the field is shown unless the hook hides it.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_PupilAbsentSessionsMax")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' RequestDOBIfAdult flag, with False in design mode or with no record.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property PupilConsent2ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.RequestDOBIfAdult
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_RequestDOBIfAdult", label) Then
                ' Splitting the name at capitals gives "Request DOBIf Adult" as the default text.
                label = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_RequestDOBIfAdult")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Single-character status code (MaxLength 1). Design mode returns "C", which the formatter
    ''' below shows as Confirmed; a missing record gives Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "C" '"Confirmed"
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return Nothing Else Return v.ProgressPlansStatus
        End Get
    End Property

    ''' <summary>
    ''' The display text for the status code. A user formatting hook can supply it; otherwise the
    ''' code is mapped here.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim label As String = ""
            ' When the hook reports True, label is returned as the hook left it, and the mapping
            ' below is skipped.
            If Not UserGetFormattedValue("PupilConsent2ServiceType_ProgressPlansStatus", label) Then
                ' With no record the value is Nothing, so the result is an empty string and the
                ' Select is never reached.
                If PupilConsent2ServiceType_ProgressPlansStatus Is Nothing Then Return ""
                ' The mapping is case-sensitive: "C" gives Confirmed and "P" gives Pending. Any
                ' other code, such as "c" or "X", gives an empty string. These captions are
                ' literals and are not passed through XperiosLanguage, unlike the field labels.
                Select Case PupilConsent2ServiceType_ProgressPlansStatus
                    Case "C" : Return "Confirmed"
                    Case "P" : Return "Pending"
                    Case Else : Return ""
                End Select
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim label As String = ""
            ' The field caption uses the usual hook-then-language order; it is separate from the
            ' per-value text produced by _Formatted.
            If Not UserGetLabelDsc("PupilConsent2ServiceType_ProgressPlansStatus", label) Then
                label = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressPlansStatus")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormModeEnum.Add
                            ' In Add mode the status is shown only when a code is present; Nothing
                            ' counts as "" under VB comparison, so a missing record hides it.
                            Return If(PupilConsent2ServiceType_ProgressPlansStatus = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the single Confirmed option. It is keyed by the field name plus the option
    ''' name, so the hook can hide one option without hiding the field; Notspecified returns True
    ''' directly, with no view-mode check.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressPlansStatus_Confirmed")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Pending option: shown unless the hook for the _Pending key says Hide or
    ''' returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressPlansStatus_Pending")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' 4000-character text field: a bracketed sample in design mode, and Nothing when no record is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent2ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RequestChangeInfoText Value)"
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return Nothing Else Return v.RequestChangeInfoText
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_RequestChangeInfoText", label) Then
                ' Fallback caption comes from the RequestChangeInfoText language key.
                label = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_RequestChangeInfoText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormModeEnum.Add
                            ' In Add mode the field is hidden while the text is Nothing or empty,
                            ' as with the other long text fields.
                            Return If(PupilConsent2ServiceType_RequestChangeInfoText = "", False, True)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean from the record, with False in design mode or when the lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property PupilConsent2ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim v = PupilConsent2ServiceType_ServiceTypeLK
            If v Is Nothing Then Return False Else Return v.SendServiceRequestAndChangeEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption comes from the hook when it reports True, otherwise from the
    ''' SendServiceRequestAndChangeEmail language string with its spaced English default.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_SendServiceRequestAndChangeEmail", label) Then
                label = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return label
        End Get
    End Property

#End Region

End Class
