' Exposes read-only view-model properties over the service type record held in
' ServiceType_ServiceTypeLK. Most fields get a value getter, a label getter and a visibility
' getter, and one status code also gets a formatted getter. Value getters return fixed
' placeholders in design mode and otherwise read the matching member through a null-conditional
' access. Label getters first ask UserGetLabelDsc for an override and fall back to
' XperiosLanguage. Visibility getters let UserCodeCheckVisibility decide first and consult
' ViewMode only when that reports Notspecified. In Display mode, a few text, code and Guid fields
' are hidden when empty.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class MessageContentTemplateViewModel

#Region " Service Type Setup (Section) "

#Region " ServiceType_IncludeTimeInOfferEmails "

    ''' <summary>
    ''' The visibility key passed to UserCodeCheckVisibility is the property name without the
    ''' _Visible suffix. Hide and Show are final, Notspecified falls through to the ViewMode switch,
    ''' and any other enum value hides the field. Every _Visible getter in this file follows this
    ''' order.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This switch has only Case Else, so once user code leaves the decision open,
                    ' the field shows in every view mode. The Display-mode cases in later regions
                    ' show where a mode-specific rule sits, ahead of Case Else.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                ' Reached for any CheckVisibilityEnum value other than Hide, Show or Notspecified,
                ' and hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " ServiceType_AllowOrganisations "

    ''' <summary>
    ''' The attribute carries the table name and the column name. The column name matches the member
    ''' this getter reads from ServiceType_ServiceTypeLK.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            ' Design mode is tested before ServiceType_ServiceTypeLK is touched, so the designer
            ' gets a constant False and never depends on a loaded record.
            If Bootstrapper.IsDesignMode = True Then Return False

            ' Nothing is cached here: each read goes back to ServiceType_ServiceTypeLK, so
            ' replacing or changing that record changes what this getter returns on its next call.
            Return ServiceType_ServiceTypeLK?.AllowOrganisations
        End Get
    End Property


    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            ' result starts empty and is passed to UserGetLabelDsc. A True return keeps result as
            ' it stands after that call.
            Dim result As String = ""
            ' On a False return the label comes from XperiosLanguage, given a language key and a
            ' default text. For example, key AllowOrganisations comes with the default Allow
            ' Organisations.
            If UserGetLabelDsc("ServiceType_AllowOrganisations", result) = False Then result = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same three-step decision as every other _Visible getter here. With no user-code
    ''' decision, this flag shows in all view modes, including Display, whether it is True or False.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_AllowIndividuals "

    ''' <summary>
    ''' The attribute pairs this getter with the AllowIndividuals column of the same table.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            ' Like the other Boolean flags, the designer sees False instead of a live value.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.AllowIndividuals
        End Get
    End Property


    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim result As String = ""
            ' The fallback label uses key AllowIndividuals with the default Allow Individuals. A
            ' user-code label from UserGetLabelDsc takes priority.
            If UserGetLabelDsc("ServiceType_AllowIndividuals", result) = False Then result = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility key ServiceType_AllowIndividuals. Notspecified shows the field regardless of
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_TeacherActivityType "

    ''' <summary>
    ''' This field is a nullable Guid rather than a Boolean, so "no value" is a real state the
    ''' visibility getter tests.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As System.Nullable(Of System.Guid)
        Get
            ' In design mode a fixed Guid is returned instead of Nothing. HasValue is therefore
            ' True, and the Display-mode check below shows the field in the designer.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' When ServiceType_ServiceTypeLK is Nothing, the null-conditional access yields
            ' Nothing, which the nullable return type can carry as "no value".
            Return ServiceType_ServiceTypeLK?.TeacherActivityType
        End Get
    End Property


    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key TeacherActivityType, default Teacher Activity Type.
            If UserGetLabelDsc("ServiceType_TeacherActivityType", result) = False Then result = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")

            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModelModeEnum.Display
                            ' In Display mode the field shows only when a Guid is present. Nothing
                            ' gives False and any Guid value gives True. Other modes show it even
                            ' when empty.
                            If ServiceType_TeacherActivityType.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_SendNewApplicationToTeacherEmail "

    ''' <summary>
    ''' Boolean email flag read from the SendNewApplicationToTeacherEmail column through
    ''' ServiceType_ServiceTypeLK.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            ' The designer gets False so no record is needed at design time.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.SendNewApplicationToTeacherEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key SendNewApplicationToTeacherEmail, default Send New Application
            ' To Teacher Email.
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", result) = False Then result = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' No Display-mode rule: a False flag is still shown when user code leaves visibility
    ''' unspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_SendScheduleChangeEmail "

    ''' <summary>
    ''' Boolean email flag mapped to the SendScheduleChangeEmail column.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            ' Design-mode short-circuit, as for every value getter here.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.SendScheduleChangeEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key SendScheduleChangeEmail, default Send Schedule Change Email.
            If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", result) = False Then result = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visible in all view modes unless UserCodeCheckVisibility returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_SendCancelEmail "

    ''' <summary>
    ''' Boolean email flag mapped to the SendCancelEmail column.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            ' The designer sees False.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.SendCancelEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key SendCancelEmail, default Send Cancel Email.
            If UserGetLabelDsc("ServiceType_SendCancelEmail", result) = False Then result = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility key ServiceType_SendCancelEmail, with no mode-specific rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_SendNewApplicationEmail "

    ''' <summary>
    ''' Boolean email flag mapped to the SendNewApplicationEmail column.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            ' The designer sees False.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.SendNewApplicationEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key SendNewApplicationEmail, default Send New Application Email.
            If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", result) = False Then result = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visible in all view modes when user code returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_WithdrawalRequestText "

    ''' <summary>
    ''' The attribute records a MaxLength of 4000 for this free-text column, alongside the table and
    ''' column names.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            ' The designer gets a bracketed, non-empty placeholder. Because it is not empty, the
            ' Display-mode check below shows the field at design time.
            If Bootstrapper.IsDesignMode = True Then Return "(WithdrawalRequestText Value)"

            ' When ServiceType_ServiceTypeLK is Nothing the result is a Nothing string, which the
            ' visibility getter treats as empty.
            Return ServiceType_ServiceTypeLK?.WithdrawalRequestText
        End Get
    End Property


    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key WithdrawalRequestText, default Withdrawal Request Text.
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", result) = False Then result = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")

            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModelModeEnum.Display
                            ' VB string equality treats Nothing and "" as equal, so a missing
                            ' record and an empty text both hide the field in Display mode. For
                            ' example, Nothing or "" gives False, and any non-empty text gives
                            ' True.
                            If Me.ServiceType_WithdrawalRequestText = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_SignTandCsText "

    ''' <summary>
    ''' Free-text column of up to 4000 characters, read the same way as WithdrawalRequestText.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            ' A non-empty design-mode placeholder keeps the field visible in Display mode in the
            ' designer.
            If Bootstrapper.IsDesignMode = True Then Return "(SignTandCsText Value)"

            ' Yields a Nothing string when ServiceType_ServiceTypeLK is Nothing.
            Return ServiceType_ServiceTypeLK?.SignTandCsText
        End Get
    End Property


    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim result As String = ""
            ' The default text is the key split into words, so the shown wording changes only
            ' through a UserGetLabelDsc override or the language entry for key SignTandCsText.
            If UserGetLabelDsc("ServiceType_SignTandCsText", result) = False Then result = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")

            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModelModeEnum.Display
                            ' Nothing or "" hides the text in Display mode, and any other mode
                            ' shows it even when empty.
                            If Me.ServiceType_SignTandCsText = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_Requires2ndContact "

    ''' <summary>
    ''' Boolean flag mapped to the Requires2ndContact column.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            ' The designer sees False.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.Requires2ndContact
        End Get
    End Property


    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key Requires2ndContact, default Requires 2nd Contact.
            If UserGetLabelDsc("ServiceType_Requires2ndContact", result) = False Then result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_RequiresDoctorDetails "

    ''' <summary>
    ''' Boolean flag mapped to the RequiresDoctorDetails column.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            ' The designer sees False.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.RequiresDoctorDetails
        End Get
    End Property


    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key RequiresDoctorDetails, default Requires Doctor Details.
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", result) = False Then result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' No Display-mode rule for this flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_AutoGenerateCredits "

    ''' <summary>
    ''' Boolean flag mapped to the AutoGenerateCredits column.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            ' The designer sees False.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.AutoGenerateCredits
        End Get
    End Property


    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key AutoGenerateCredits, default Auto Generate Credits.
            If UserGetLabelDsc("ServiceType_AutoGenerateCredits", result) = False Then result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode when user code leaves it unspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_PupilAbsentSessionsEmailsTrigger "

    ''' <summary>
    ''' Byte-valued setting, unlike the Boolean flags around it, read from the
    ''' PupilAbsentSessionsEmailsTrigger column.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            ' Design mode returns 1 for this Byte.
            If Bootstrapper.IsDesignMode = True Then Return 1

            Return ServiceType_ServiceTypeLK?.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property


    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key PupilAbsentSessionsEmailsTrigger, default Pupil Absent Sessions
            ' Emails Trigger.
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", result) = False Then result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' No Display-mode rule, so a stored 0 is still shown when user code is silent.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_PupilAbsentSessionsMax "

    ''' <summary>
    ''' Byte-valued setting read from the PupilAbsentSessionsMax column.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            ' Design mode returns 1 for this Byte, matching the trigger field above.
            If Bootstrapper.IsDesignMode = True Then Return 1

            Return ServiceType_ServiceTypeLK?.PupilAbsentSessionsMax
        End Get
    End Property


    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key PupilAbsentSessionsMax, default Pupil Absent Sessions Max.
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", result) = False Then result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless user code returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_RequestDOBIfAdult "

    ''' <summary>
    ''' Boolean flag mapped to the RequestDOBIfAdult column.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            ' The designer sees False.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.RequestDOBIfAdult
        End Get
    End Property


    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim result As String = ""
            ' The default text keeps DOBIf joined, so wording changes go through UserGetLabelDsc
            ' or the language entry for key RequestDOBIfAdult.
            If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", result) = False Then result = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' No mode-specific rule for this flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_ProgressPlansStatus "

    ''' <summary>
    ''' MaxLength 1 holds a single-character code, which the _Formatted getter below turns into
    ''' display text.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            ' The designer gets "C", so the formatted text shows Confirmed and the Display-mode
            ' check treats the field as filled.
            If Bootstrapper.IsDesignMode = True Then Return "C"

            ' Returns the raw code. Callers wanting readable text use
            ' ServiceType_ProgressPlansStatus_Formatted.
            Return ServiceType_ServiceTypeLK?.ProgressPlansStatus
        End Get
    End Property


    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue gets the first say. The built-in mapping runs only when it
            ' returns False.
            If UserGetFormattedValue("ServiceType_ProgressPlansStatus", result) = False Then
                ' A Nothing code returns "" before the Select Case is reached.
                If ServiceType_ProgressPlansStatus Is Nothing Then Return ""
                ' Maps the code to fixed English text that is not passed through XperiosLanguage.
                ' For example, "C" gives Confirmed, "P" gives Pending, and any other code,
                ' including "", gives "".
                Select Case ServiceType_ProgressPlansStatus
                    Case "C" : Return "Confirmed"
                    Case "P" : Return "Pending"
                    Case Else : Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue returned True, and returns the text left in
            ' result.
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key ProgressPlansStatus, default Progress Plans Status.
            If UserGetLabelDsc("ServiceType_ProgressPlansStatus", result) = False Then result = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")

            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModelModeEnum.Display
                            ' Tests the raw code, not the formatted text. Nothing or "" hides the
                            ' field in Display mode, while an unmapped code such as "X" stays
                            ' visible with empty formatted text.
                            If Me.ServiceType_ProgressPlansStatus = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Per-option visibility for the Confirmed choice, keyed by the field name plus _Confirmed.
    ''' ViewMode is never consulted, so Notspecified always shows the option.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Pending choice, keyed with the _Pending suffix. Each option can be hidden
    ''' by user code independently of the field itself.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_RequestChangeInfoText "

    ''' <summary>
    ''' Free-text column of up to 4000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            ' A non-empty placeholder in design mode keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(RequestChangeInfoText Value)"

            ' A Nothing ServiceType_ServiceTypeLK yields a Nothing string here.
            Return ServiceType_ServiceTypeLK?.RequestChangeInfoText
        End Get
    End Property


    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key RequestChangeInfoText, default Request Change Info Text.
            If UserGetLabelDsc("ServiceType_RequestChangeInfoText", result) = False Then result = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")

            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModelModeEnum.Display
                            ' Hidden in Display mode when the text is Nothing or "", and shown in
                            ' other modes so it can still be filled in.
                            If Me.ServiceType_RequestChangeInfoText = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_SendServiceRequestAndChangeEmail "

    ''' <summary>
    ''' Boolean email flag mapped to the SendServiceRequestAndChangeEmail column.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            ' The designer sees False.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.SendServiceRequestAndChangeEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key SendServiceRequestAndChangeEmail, default Send Service Request
            ' And Change Email.
            If UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", result) = False Then result = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless user code decides otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_AllowRequestWithdrawal "

    ''' <summary>
    ''' Boolean flag mapped to the AllowRequestWithdrawal column.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            ' The designer sees False.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.AllowRequestWithdrawal
        End Get
    End Property


    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim result As String = ""
            ' Fallback label: key AllowRequestWithdrawal, default Allow Request Withdrawal.
            If UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", result) = False Then result = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")

            Return result
        End Get
    End Property

    ''' <summary>
    ''' No Display-mode rule for this flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ServiceType_SLABased "

    ''' <summary>
    ''' Boolean flag mapped to the SLABased column.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            ' The designer sees False, as for the other Boolean flags.
            If Bootstrapper.IsDesignMode = True Then Return False

            Return ServiceType_ServiceTypeLK?.SLABased
        End Get
    End Property


    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim result As String = ""
            ' The default text here is the key unchanged, SLABased, so readable wording comes only
            ' from UserGetLabelDsc or the language entry.
            If UserGetLabelDsc("ServiceType_SLABased", result) = False Then result = XperiosLanguage.GetLanguageString("SLABased", "SLABased")

            Return result
        End Get
    End Property
#End Region
#End Region

End Class
