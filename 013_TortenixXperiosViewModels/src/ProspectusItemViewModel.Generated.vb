' Exposes settings of the service-type record held in ServiceType_ServiceTypeLK as read-only
' display properties on ProspectusItemViewModel, grouped per field as a value getter, a label
' getter and usually a visibility getter. Value getters first check Bootstrapper.IsDesignMode and
' return a fixed sample. Otherwise they read the linked record, or fall back to Nothing when there
' is none. Label getters ask UserGetLabelDsc for an override before using XperiosLanguage, and
' visibility getters ask UserCodeCheckVisibility first, applying built-in defaults only on
' Notspecified. Some defaults hide empty text, Guid and status values in View mode. No getter
' caches its result, so each read reflects the current linked record and the current answers of
' the User* hooks.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Label for the AllowOrganisations setting. The override key passed to UserGetLabelDsc carries
    ''' the ServiceType_ prefix, matching this property's name, while the language lookup uses the
    ''' bare name without it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            ' output starts as an empty string and is handed to UserGetLabelDsc; whatever it holds
            ' after that call is what gets returned when the call reports True.
            Dim output As String = ""
            ' Only a False result from the override hook reaches the language fallback, so an
            ' override always wins over the translated text.
            If Not Me.UserGetLabelDsc("ServiceType_AllowOrganisations", output) Then
                ' The second argument is the English text passed alongside the bare key
                ' "AllowOrganisations"; this is the only source of the label when no override
                ' exists.
                output = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in two tiers: the code hook's answer first, then defaults keyed on
    ''' ViewMode, which are used only when the hook says Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible() As Boolean
        Get
            ' The key matches the property name minus the _Visible suffix, so the hook sees the
            ' same name used for the label override above.
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_AllowOrganisations")
            ' Hide and Show are final and bypass every ViewMode rule, so an explicit Show keeps a
            ' field on screen even where a default would hide it.
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified is the only path into the default rules below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has nothing but Case Else, so the default for
                    ' AllowOrganisations is visible in every ViewMode, View included.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                ' Any CheckVisibilityEnum value besides Hide, Show and Notspecified lands here and
                ' hides the field regardless of ViewMode.
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblServiceType and column AllowIndividuals, tying this getter to
    ''' that column.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals() As Boolean
        Get
            ' Checked before the linked record is touched, so in the designer this returns False
            ' without reading ServiceType_ServiceTypeLK at all.
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' In a Boolean property, Return Nothing yields False, so "no linked record" and "flag
            ' not set" both read as False to callers.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.AllowIndividuals Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same two-step lookup as the other labels: override key ServiceType_AllowIndividuals, then
    ''' the bare key AllowIndividuals with its English text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AllowIndividuals", output) Then
                output = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Defaults to visible in every ViewMode. A False value is still shown, because no rule here
    ''' inspects the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_AllowIndividuals")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid column. Its getter and its visibility rule both depend on Nothing meaning
    ''' "no value" here, unlike the Boolean fields.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType() As System.Guid?
        Get
            ' The designer gets a Guid? that has a value, parsed from a fixed literal, so
            ' design-time bindings see a populated field.
            If Bootstrapper.IsDesignMode Then : Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            ' For Guid?, Return Nothing gives an instance with HasValue = False rather than a
            ' default Guid. That empty result is what the View-mode rule below tests.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.TeacherActivityType Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Label for TeacherActivityType, using the same override-then-language fallback as every other
    ''' label getter.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_TeacherActivityType", output) Then
                output = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean flags, this field gets a value-dependent default in View mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_TeacherActivityType")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In View mode the field shows only when the Guid? has a value. Example:
                        ' no linked record → getter returns Nothing → HasValue False → hidden.
                        ' Every other ViewMode falls to Case Else and shows it.
                        Case TortenixCoreEnums.ViewModeEnum.View : Return If(ServiceType_TeacherActivityType.HasValue, True, False)
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column SendNewApplicationToTeacherEmail of tblServiceType. It shares the design-mode
    ''' and no-record behaviour of the other flags.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' A missing linked record returns Nothing, which converts to False, so the flag reads
            ' as off.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.SendNewApplicationToTeacherEmail Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The fallback English text is "Send New Application To Teacher Email", paired with the bare
    ''' key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", output) Then
                output = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Visible by default in all ViewModes. Only the code hook can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the linked record's SendScheduleChangeEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' Design mode was handled on the previous line; past it, the value comes from the
            ' linked record or is False when there is none.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.SendScheduleChangeEmail Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", output) Then
                output = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' No View-mode rule, so an unset (False) flag is still displayed when the hook returns
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mirrored from the linked record's SendCancelEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' Same Nothing-to-False conversion as the other Boolean getters when
            ' ServiceType_ServiceTypeLK is Nothing.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.SendCancelEmail Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendCancelEmail", output) Then
                output = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Default visibility ignores ViewMode entirely. Hide from UserCodeCheckVisibility is the only
    ''' way to drop it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_SendCancelEmail")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mirrored from SendNewApplicationEmail on the linked record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' Returns the linked record's flag, or False via Nothing when no record is linked.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.SendNewApplicationEmail Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendNewApplicationEmail", output) Then
                output = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Follows the plain two-tier pattern: hook answer first, otherwise visible in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text column with a MaxLength of 4000 recorded on the attribute. This getter itself does not
    ''' enforce the length.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText() As String
        Get
            ' The designer sees a bracketed sample string in place of real text.
            If Bootstrapper.IsDesignMode Then : Return "(WithdrawalRequestText Value)" : End If
            ' For a String property, Return Nothing gives a null reference, not "", so callers
            ' that use string members on the result must allow for Nothing.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.WithdrawalRequestText Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_WithdrawalRequestText", output) Then
                output = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Text fields get a View-mode rule that hides them when there is nothing to read.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' VB's = operator treats Nothing as equal to "", so both a null and an
                        ' empty text hide the field in View mode. A text of a single space is not
                        ' equal to "" and stays visible.
                        Case TortenixCoreEnums.ViewModeEnum.View : Return If(ServiceType_WithdrawalRequestText = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another 4000-length text column, SignTandCsText, read from the linked record.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText() As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "(SignTandCsText Value)" : End If
            ' A null text here flows into the visibility rule below, where it counts as empty.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.SignTandCsText Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SignTandCsText", output) Then
                output = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Same View-mode emptiness rule as WithdrawalRequestText; in Edit or any non-View mode the
    ''' field shows even when blank.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_SignTandCsText")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Example: no linked record → getter returns Nothing → Nothing = "" is
                        ' True → the field is hidden in View mode.
                        Case TortenixCoreEnums.ViewModeEnum.View : Return If(ServiceType_SignTandCsText = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag Requires2ndContact from the linked record.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' False is returned both when the record says False and when no record is linked.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.Requires2ndContact Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_Requires2ndContact", output) Then
                output = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Visible in every ViewMode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_Requires2ndContact")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag RequiresDoctorDetails from the linked record.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' A null linked record converts to False through Return Nothing.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.RequiresDoctorDetails Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_RequiresDoctorDetails", output) Then
                output = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Plain default: the Notspecified branch returns True whatever ViewMode is.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag AutoGenerateCredits from the linked record.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' Same Nothing-to-False fallback as the other flags when ServiceType_ServiceTypeLK is
            ' Nothing.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.AutoGenerateCredits Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AutoGenerateCredits", output) Then
                output = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Shown by default in every ViewMode; the code hook alone decides otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Byte column, so the value range is 0 to 255. The no-record fallback lands on 0.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger() As Byte
        Get
            ' CByte("1") converts the string to the Byte value 1, giving the designer a non-zero
            ' sample.
            If Bootstrapper.IsDesignMode Then : Return CByte("1") : End If
            ' For Byte, Return Nothing becomes 0, so a reading of 0 cannot tell a missing linked
            ' record from a stored zero.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.PupilAbsentSessionsEmailsTrigger Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Label uses the bare key PupilAbsentSessionsEmailsTrigger when no override is supplied.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", output) Then
                output = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' No View-mode rule, so a 0 value is still displayed by default.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte column PupilAbsentSessionsMax, with the same 0 fallback when nothing is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax() As Byte
        Get
            ' Design mode returns the Byte 1 here as well.
            If Bootstrapper.IsDesignMode Then : Return CByte("1") : End If
            ' Either the linked record's Byte or 0 via Nothing.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.PupilAbsentSessionsMax Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", output) Then
                output = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Visible in every ViewMode unless UserCodeCheckVisibility says Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag RequestDOBIfAdult from the linked record.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' Returns False through Nothing conversion when no record is linked.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.RequestDOBIfAdult Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The fallback English text passed with the bare key is "Request DOBIf Adult".
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_RequestDOBIfAdult", output) Then
                output = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Plain default: visible regardless of ViewMode when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A one-character status code. The code values recognised by the formatter below are "C" and
    ''' "P".
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus() As String
        Get
            ' The designer gets "C", which the Formatted getter turns into "Confirmed".
            If Bootstrapper.IsDesignMode Then : Return "C" : End If
            ' May return Nothing when no record is linked. The Formatted and Visible getters both
            ' handle that case.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.ProgressPlansStatus Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the status code, giving the UserGetFormattedValue hook the first
    ''' chance to supply it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted() As String
        Get
            Dim output As String = ""
            ' Only when the hook returns False does the built-in mapping run; a True result
            ' returns whatever output then holds.
            If Not Me.UserGetFormattedValue("ServiceType_ProgressPlansStatus", output) Then
                ' A missing code yields an empty display string rather than reaching the mapping.
                If ServiceType_ProgressPlansStatus Is Nothing Then
                    output = ""
                Else
                    ' Maps codes to fixed English words. Example: "C" → "Confirmed", "P" →
                    ' "Pending". These words are not passed through XperiosLanguage the way labels
                    ' are.
                    Select Case ServiceType_ProgressPlansStatus
                        Case "C" : output = ("Confirmed")
                        Case "P" : output = ("Pending")
                        ' Any other code, for instance "X" or "", formats as an empty string.
                        Case Else : output = ""
                    End Select
                End If
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Label for the status field, with the bare key ProgressPlansStatus as fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPlansStatus", output) Then
                output = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Field-level visibility for the status itself. The two option getters that follow are
    ''' separate keys.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In View mode a Nothing or "" code hides the field, since VB's = treats
                        ' them alike. An unrecognised code such as "X" is non-empty and stays
                        ' visible, though it formats as "".
                        Case TortenixCoreEnums.ViewModeEnum.View : Return If(ServiceType_ProgressPlansStatus = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "C" option, under its own hook key
    ''' ServiceType_ProgressPlansStatus_Confirmed.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode test here: with no code-level answer the option is always shown.
                    Return True
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "P" option under key ServiceType_ProgressPlansStatus_Pending, resolved the
    ''' same way as the Confirmed option.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified returns True directly; only an explicit Hide or an unlisted
                    ' enum value removes the option.
                    Return True
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another 4000-length text column, RequestChangeInfoText.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText() As String
        Get
            ' Bracketed sample text for the designer.
            If Bootstrapper.IsDesignMode Then : Return "(RequestChangeInfoText Value)" : End If
            ' A null linked record gives a null string, which the View-mode rule below treats as
            ' empty.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.RequestChangeInfoText Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_RequestChangeInfoText", output) Then
                output = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Applies the empty-text rule in View mode, like the other long text fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Hidden in View mode when the text is Nothing or ""; visible in all other
                        ' modes even when blank.
                        Case TortenixCoreEnums.ViewModeEnum.View : Return If(ServiceType_RequestChangeInfoText = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag SendServiceRequestAndChangeEmail from the linked record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' False when either the record's flag is off or nothing is linked.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.SendServiceRequestAndChangeEmail Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", output) Then
                output = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Default is visible in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag AllowRequestWithdrawal from the linked record.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' Same Nothing-to-False fallback as the other Boolean getters.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.AllowRequestWithdrawal Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", output) Then
                output = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Visible unless the code hook returns Hide or an unlisted enum value.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag SLABased from the linked record.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' Returns False via Nothing when ServiceType_ServiceTypeLK is Nothing.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.SLABased Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The fallback English text equals the key itself, "SLABased", so without a translation the
    ''' label shows the raw name.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SLABased", output) Then
                output = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Visible in every ViewMode by default.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible() As Boolean
        Get
            Dim codeVisibilityResult = Me.UserCodeCheckVisibility("ServiceType_SLABased")
            Select Case codeVisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False 'Cannot be redefined with defaults.
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column Area. Like TeacherActivityType, a missing link gives a Guid? without a
    ''' value.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area() As System.Guid?
        Get
            ' Designer sample is a Guid? with a value, parsed from a fixed literal.
            If Bootstrapper.IsDesignMode Then : Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            ' Returns the linked record's Area, or an empty Guid? (HasValue False) when no record
            ' is linked.
            If Not ServiceType_ServiceTypeLK Is Nothing Then Return ServiceType_ServiceTypeLK.Area Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Label for Area, following the same override-then-language order as the other labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim output As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_Area", output) Then
                ' Key and English text are both "Area", used only when UserGetLabelDsc reports no
                ' override.
                output = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return output
        End Get
    End Property

#End Region

End Class
