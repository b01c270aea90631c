' Exposes the settings of the service type held in PupilConsent6ServiceType_ServiceTypeLK as
' read-only properties that an editor can bind to. Each setting has a group of getters: a value
' getter that reads one member of that lookup, or returns a fixed placeholder in design mode; a
' _Label getter that prefers a user-supplied caption over a language-table string; and a _Visible
' getter where UserCodeCheckVisibility decides first and ViewMode decides second. The status
' setting also has a _Formatted getter that turns its one-letter code into text, plus a visibility
' flag for each option. Nothing is cached, so each read goes back to the lookup and to the user
' hooks, and a change to either shows on the next read.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region "Service Types Lookups"

    ''' <summary>
    ''' Caption for the AllowOrganisations setting. The user hook is asked under the full prefixed
    ''' key, while the language table is asked under the bare column name. An override and a
    ''' translation are therefore looked up under different keys.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AllowOrganisations_Label As String
        Get
            ' Starts as an empty string, which is what comes back if the hook reports True but
            ' leaves val unchanged.
            Dim val As String = ""
            ' The hook receives val so that it can supply the caption. Only a False result falls
            ' through to the language table, with the English text passed as the default.
            If UserGetLabelDsc("PupilConsent6ServiceType_AllowOrganisations", val) = False Then
                val = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the AllowOrganisations row. When user code answers Hide or Show, that answer
    ''' is final. When it answers Notspecified, this row has no value-based rule and is shown in
    ''' every mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AllowOrganisations_Visible As Boolean
        Get
            ' The key passed here must match the property's base name, because that name is what
            ' user code receives to decide on this row.
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_AllowOrganisations")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Notspecified means user code left the decision to the defaults. ViewMode is read
                ' into m, but this row returns True whatever the mode is.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                ' A result outside the three handled values hides the row, so an unrecognised
                ' answer from the hook defaults to hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether the service type allows individuals, read from the lookup on every access. The
    ''' attribute pairs this property with the tblServiceType table and the AllowIndividuals column.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property PupilConsent6ServiceType_AllowIndividuals As Boolean
        Get
            ' In design mode the lookup is never touched and False is returned, so a designer can
            ' render the editor with no data loaded.
            If Bootstrapper.IsDesignMode Then Return False
            ' The Is Nothing test guards the member access when no service type is loaded. In that
            ' case the If operator yields Nothing in place of the member's value.
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.AllowIndividuals)
        End Get
    End Property

    ''' <summary>
    ''' Caption for AllowIndividuals, built the same way: a user caption if the hook returns True,
    ''' otherwise the language entry AllowIndividuals with Allow Individuals as the default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AllowIndividuals_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_AllowIndividuals", val) = False Then
                val = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of AllowIndividuals. Hide and Show from user code are final. Notspecified shows
    ''' the row in every ViewMode, even when no service type is loaded. Any other answer hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_AllowIndividuals")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Teacher activity type linked to the service type. It is typed as a Nullable Guid, and the
    ''' _Visible rule below tests HasValue to decide whether an activity type is set.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property PupilConsent6ServiceType_TeacherActivityType As System.Nullable(Of Guid)
        Get
            ' Design mode returns a parsed Guid, which always has a value. If visibility then
            ' falls to the Detail-mode rule, the row stays visible in a designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No design-mode shortcut applies past this point, so the lookup is read again on
            ' every access, including each visibility check.
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.TeacherActivityType)
        End Get
    End Property

    ''' <summary>
    ''' Caption for TeacherActivityType. The hook key carries the PupilConsent6ServiceType_ prefix;
    ''' the language key does not.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_TeacherActivityType_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_TeacherActivityType", val) = False Then
                val = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of TeacherActivityType. Besides the user-code check, this row has a value rule.
    ''' In Detail mode it is hidden when no activity type is set. In every other mode it is shown,
    ''' even when empty.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_TeacherActivityType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Only this branch consults ViewMode; Hide and Show from user code override the
                ' empty-value rule in both directions.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    ' The empty-value test applies to Detail mode only. Any other
                    ' PropertyEditorMode goes to the Else branch and returns True.
                    If m = TortenixCoreEnums.PropertyEditorMode.Detail Then
                        ' HasValue is read through the value property, so this triggers a fresh
                        ' read of the lookup rather than using a stored value.
                        If PupilConsent6ServiceType_TeacherActivityType.HasValue = False Then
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
    ''' Flag from the lookup for sending the new-application email to the teacher. It returns False
    ''' in design mode and is guarded against a missing lookup like the other flags.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            ' Design-mode placeholder; keeps the designer from evaluating
            ' PupilConsent6ServiceType_ServiceTypeLK.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.SendNewApplicationToTeacherEmail)
        End Get
    End Property

    ''' <summary>
    ''' Caption for SendNewApplicationToTeacherEmail: a user caption first, then the language entry
    ''' of the same bare name with the spaced English text as the default.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_SendNewApplicationToTeacherEmail", val) = False Then
                val = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of SendNewApplicationToTeacherEmail. This is a flag row, so Notspecified shows it
    ''' in every mode. Only an explicit Hide, or an unrecognised answer, removes it.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_SendNewApplicationToTeacherEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Schedule-change email flag from the lookup. It is mapped to the SendScheduleChangeEmail
    ''' column of tblServiceType by its attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendScheduleChangeEmail As Boolean
        Get
            ' Design mode short-circuits before the lookup is referenced.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.SendScheduleChangeEmail)
        End Get
    End Property

    ''' <summary>
    ''' Caption for SendScheduleChangeEmail. If UserGetLabelDsc returns True, val is returned as the
    ''' hook left it, even if that is the initial empty string.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_SendScheduleChangeEmail", val) = False Then
                val = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of SendScheduleChangeEmail. User code decides first; with Notspecified the row is
    ''' shown in every mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_SendScheduleChangeEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cancel-email flag from the lookup. It returns False in design mode and is guarded against a
    ''' missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.SendCancelEmail)
        End Get
    End Property

    ''' <summary>
    ''' Caption for SendCancelEmail: a user override first, then the language entry SendCancelEmail
    ''' with Send Cancel Email as the default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendCancelEmail_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_SendCancelEmail", val) = False Then
                val = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of SendCancelEmail. Notspecified shows the row in every mode; Hide and any
    ''' unrecognised answer hide it.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_SendCancelEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' New-application email flag from the lookup. It is a separate column from the teacher variant
    ''' above, and each has its own label and visibility.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.SendNewApplicationEmail)
        End Get
    End Property

    ''' <summary>
    ''' Caption for SendNewApplicationEmail, resolved on each read with no caching.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_SendNewApplicationEmail", val) = False Then
                val = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of SendNewApplicationEmail. User code decides first; otherwise the row is always
    ''' shown.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_SendNewApplicationEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Withdrawal-request text from the lookup. The attribute gives it a MaxLength of 4000. It
    ''' returns Nothing when no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_WithdrawalRequestText As String
        Get
            ' The bracketed design-mode placeholder is non-empty, so the field is not treated as
            ' empty by the Detail-mode rule in a designer.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            ' Unlike the Boolean and Byte getters, this String getter can return Nothing. The
            ' _Visible check below handles that case.
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.WithdrawalRequestText)
        End Get
    End Property

    ''' <summary>
    ''' Caption for WithdrawalRequestText: a user override first, then the language entry
    ''' WithdrawalRequestText.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_WithdrawalRequestText", val) = False Then
                val = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of WithdrawalRequestText. In Detail mode the row is hidden when the text is
    ''' empty; in other modes it is always shown. Example: Detail with text "" gives False; Detail
    ''' with text "x" gives True; any other mode with text "" gives True.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_WithdrawalRequestText")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    ' The empty-text rule applies only when ViewMode is Detail.
                    If m = TortenixCoreEnums.PropertyEditorMode.Detail Then
                        ' In VB string equality Nothing equals "". So a missing lookup, which
                        ' yields Nothing, hides the row in Detail mode just as an empty text does.
                        If PupilConsent6ServiceType_WithdrawalRequestText = "" Then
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
    ''' Terms-and-conditions text from the lookup, with a MaxLength of 4000 in the attribute. It
    ''' returns Nothing when no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_SignTandCsText As String
        Get
            ' A fixed bracketed placeholder for the designer; it is never written back anywhere.
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            ' The value is read directly from the lookup with no trimming, so text made only of
            ' spaces is not equal to "" and counts as non-empty in the visibility rule.
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.SignTandCsText)
        End Get
    End Property

    ''' <summary>
    ''' Caption for SignTandCsText. The default English text is used as passed when the language
    ''' table is consulted.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SignTandCsText_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_SignTandCsText", val) = False Then
                val = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of SignTandCsText. It follows the same rule as WithdrawalRequestText: hidden in
    ''' Detail mode when the text is Nothing or empty, and shown otherwise unless user code decides.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_SignTandCsText")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    ' Other modes skip the text test and show the row even when the text is empty.
                    If m = TortenixCoreEnums.PropertyEditorMode.Detail Then
                        ' Nothing and "" compare equal here, so both the missing-lookup case and
                        ' the blank-text case return False.
                        If PupilConsent6ServiceType_SignTandCsText = "" Then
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
    ''' Second-contact requirement flag from the lookup. The design-mode value is False.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property PupilConsent6ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.Requires2ndContact)
        End Get
    End Property

    ''' <summary>
    ''' Caption for Requires2ndContact, resolved through the user hook and then the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_Requires2ndContact_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_Requires2ndContact", val) = False Then
                val = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Requires2ndContact. Notspecified shows the row in every mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_Requires2ndContact")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Doctor-details requirement flag from the lookup, mapped to the RequiresDoctorDetails column
    ''' by its attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property PupilConsent6ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.RequiresDoctorDetails)
        End Get
    End Property

    ''' <summary>
    ''' Caption for RequiresDoctorDetails: a user override first, then the language entry of the
    ''' same bare name.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_RequiresDoctorDetails", val) = False Then
                val = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of RequiresDoctorDetails. User code decides first; otherwise the row is shown in
    ''' every mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_RequiresDoctorDetails")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Auto-generate-credits flag from the lookup. It returns False in design mode and is guarded
    ''' against a missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property PupilConsent6ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.AutoGenerateCredits)
        End Get
    End Property

    ''' <summary>
    ''' Caption for AutoGenerateCredits, resolved on each read.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_AutoGenerateCredits", val) = False Then
                val = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of AutoGenerateCredits. Notspecified shows the row in every mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_AutoGenerateCredits")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte setting from the lookup, limited to 0–255 by its type. Design mode returns a fixed 1
    ''' instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property PupilConsent6ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            ' A Byte literal placeholder for the designer; no lookup is needed to produce it.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The Nothing branch guards the member access when no service type is loaded.
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.PupilAbsentSessionsEmailsTrigger)
        End Get
    End Property

    ''' <summary>
    ''' Caption for PupilAbsentSessionsEmailsTrigger: a user override first, then the language entry
    ''' with the spaced English text as the default.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_PupilAbsentSessionsEmailsTrigger", val) = False Then
                val = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of PupilAbsentSessionsEmailsTrigger. Notspecified shows the row in every mode,
    ''' with no value-based rule even when the value is zero.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second Byte setting from the lookup, also 0–255 by type. Design mode returns a fixed 1.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property PupilConsent6ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Read fresh from PupilConsent6ServiceType_ServiceTypeLK on each access, like every
            ' value getter here.
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.PupilAbsentSessionsMax)
        End Get
    End Property

    ''' <summary>
    ''' Caption for PupilAbsentSessionsMax, resolved through the user hook and then the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_PupilAbsentSessionsMax", val) = False Then
                val = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of PupilAbsentSessionsMax. User code decides first; otherwise the row is always
    ''' shown.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_PupilAbsentSessionsMax")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from the lookup mapped to the RequestDOBIfAdult column. It returns False in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property PupilConsent6ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.RequestDOBIfAdult)
        End Get
    End Property

    ''' <summary>
    ''' Caption for RequestDOBIfAdult. The default text is passed to the language lookup exactly as
    ''' written.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_RequestDOBIfAdult", val) = False Then
                val = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of RequestDOBIfAdult. Notspecified shows the row in every mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_RequestDOBIfAdult")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-letter status code from the lookup, with a MaxLength of 1 in the attribute. The
    ''' _Formatted getter below knows the codes C and P.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressPlansStatus As String
        Get
            ' Design mode returns C. Unless the user hook supplies other text, the formatted value
            ' in a designer then reads Confirmed.
            If Bootstrapper.IsDesignMode Then Return "C"
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.ProgressPlansStatus)
        End Get
    End Property

    ''' <summary>
    ''' Display text for the status code. UserGetFormattedValue may supply it. If the hook returns
    ''' False, C maps to Confirmed, P maps to Pending, and Nothing or any other code maps to an
    ''' empty string. These texts are fixed here and are not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim val As String = ""
            ' A True result from the hook skips the built-in mapping completely, so the hook's val
            ' is returned even for codes the mapping does not know.
            If UserGetFormattedValue("PupilConsent6ServiceType_ProgressPlansStatus", val) = False Then
                ' The Nothing test returns "" before Select Case is reached, which keeps a missing
                ' lookup out of the code mapping.
                If PupilConsent6ServiceType_ProgressPlansStatus Is Nothing Then
                    val = ""
                Else
                    ' Under the default Option Compare Binary, the matching is case-sensitive.
                    ' Example: "P" gives Pending, but "p" falls to Case Else and gives "".
                    Select Case PupilConsent6ServiceType_ProgressPlansStatus
                        Case "C"
                            val = "Confirmed"
                        Case "P"
                            val = "Pending"
                        Case Else
                            val = ""
                    End Select
                End If
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Caption for ProgressPlansStatus: a user override first, then the language entry
    ''' ProgressPlansStatus.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ProgressPlansStatus", val) = False Then
                val = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the ProgressPlansStatus row. In Detail mode it is hidden when the code is
    ''' Nothing or empty; in other modes it is shown unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ProgressPlansStatus")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    ' The test is on the raw code, not on the formatted text. An unknown code such
                    ' as "X" keeps the row visible in Detail mode even though its formatted text
                    ' is "".
                    If m = TortenixCoreEnums.PropertyEditorMode.Detail Then
                        If PupilConsent6ServiceType_ProgressPlansStatus = "" Then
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
    ''' Visibility of the Confirmed option of the status choice. It uses its own _Confirmed key, so
    ''' user code can hide that single option. Notspecified shows it without reading ViewMode or the
    ''' current status.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ProgressPlansStatus_Confirmed")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No mode or value rule applies to an option, so Notspecified always shows it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Pending option, keyed with the _Pending suffix. As with Confirmed, only
    ''' user code can hide it, and Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ProgressPlansStatus_Pending")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Change-information text from the lookup, with a MaxLength of 4000 in the attribute. It
    ''' returns Nothing when no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RequestChangeInfoText Value)"
            ' Read fresh on each access. The Detail-mode visibility rule below calls this getter
            ' again.
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.RequestChangeInfoText)
        End Get
    End Property

    ''' <summary>
    ''' Caption for RequestChangeInfoText: a user override first, then the language entry of the
    ''' same bare name.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_RequestChangeInfoText", val) = False Then
                val = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of RequestChangeInfoText. In Detail mode it is hidden when the text is Nothing or
    ''' empty, and shown in every other mode. Example: Detail with no lookup loaded gives False,
    ''' because Nothing equals "".
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_RequestChangeInfoText")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    ' Only Detail mode applies the empty-text rule.
                    If m = TortenixCoreEnums.PropertyEditorMode.Detail Then
                        If PupilConsent6ServiceType_RequestChangeInfoText = "" Then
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
    ''' Service-request-and-change email flag from the lookup. It returns False in design mode and
    ''' is guarded against a missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.SendServiceRequestAndChangeEmail)
        End Get
    End Property

    ''' <summary>
    ''' Caption for SendServiceRequestAndChangeEmail, resolved through the user hook and then the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_SendServiceRequestAndChangeEmail", val) = False Then
                val = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of SendServiceRequestAndChangeEmail. Notspecified shows the row in every mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_SendServiceRequestAndChangeEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Allow-request-withdrawal flag from the lookup, mapped to the AllowRequestWithdrawal column
    ''' by its attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property PupilConsent6ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup's member is read only when the lookup is present; otherwise Nothing is
            ' yielded.
            Return If(PupilConsent6ServiceType_ServiceTypeLK Is Nothing, Nothing, PupilConsent6ServiceType_ServiceTypeLK.AllowRequestWithdrawal)
        End Get
    End Property

    ''' <summary>
    ''' Caption for AllowRequestWithdrawal: a user override first, then the language entry with
    ''' Allow Request Withdrawal as the default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_AllowRequestWithdrawal", val) = False Then
                val = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Visibility of AllowRequestWithdrawal. User code decides first; with Notspecified the row is
    ''' shown in every mode, and any unrecognised answer hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_AllowRequestWithdrawal")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim m As Core.TortenixCoreEnums.PropertyEditorMode = Me.ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
