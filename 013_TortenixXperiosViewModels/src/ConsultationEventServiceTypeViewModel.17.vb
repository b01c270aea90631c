' Exposes read-only, display-ready facts about the service type behind a consultation event, each
' read from the ServiceType_ServiceTypeLK lookup object. Most fields come as a trio of getters:
' the value, a _Label text and a _Visible flag; the invoice frequency also gets a _Formatted text
' and a flag for each option. Each value getter checks Bootstrapper.IsDesignMode first and returns
' a fixed sample, then reads the lookup once and returns Nothing when it is absent. Label and
' visibility getters ask user hooks first and use built-in rules only when the hook does not
' decide. Nothing is cached, so every read recomputes.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ConsultationEventServiceTypeViewModel

    ''' <summary>
    ''' The attribute ties this getter to the StartDateOverrun column of tblServiceType. The
    ''' property is Byte, so the Return Nothing below yields 0. With no linked service type the
    ''' getter therefore reads 0, which cannot be told apart from a stored 0.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            ' Design mode returns before the lookup is touched, so a designer can render the field
            ' with the sample value 1 without a loaded record.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The lookup is read into a local once. The null test and the member read then use the
            ' same object, and the property is evaluated only once per get.
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.StartDateOverrun
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolution order: a user hook keyed by the full property name wins. Otherwise the
    ''' language lookup is asked with the bare column key and an English default text.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim labelStr As String = ""
            ' The result is compared with False explicitly. When the hook returns True, whatever
            ' labelStr holds after the call is returned unchanged. A hook that reports success
            ' without filling the text leaves the starting empty string as the label.
            If UserGetLabelDsc("ServiceType_StartDateOverrun", labelStr) = False Then
                ' The hook key carries the ServiceType_ prefix but the language key does not. Both
                ' strings must be updated by hand if the property or column is renamed, because
                ' neither is derived from the other.
                labelStr = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return labelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in layers. A Hide or Show answer from the hook is final. Notspecified
    ''' falls through to this field's default rule, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                ' The default rule for this field does not depend on the view mode: with no hook
                ' decision the result is True whatever ViewMode returns.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                ' Case Else catches enum values other than the three named ones, so an
                ' unrecognised hook answer hides the field rather than showing it.
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-character codes that the _Formatted getter recognises. The
    ''' design-mode sample "T" formats as Termly.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "T"
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                ' A String property keeps Nothing as Nothing, unlike the Boolean and Byte getters
                ' in this class. Callers that compare with = "" still treat it as empty under VB
                ' string comparison.
                Return Nothing
            Else
                Return lk.InvoiceFrequency
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored one-character code into display text. A user hook may supply the whole
    ''' text. Otherwise only the exact codes "T" and "Y" map to words, and on that fallback path
    ''' every other value, Nothing included, becomes an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim formatted As String = ""
            ' On the fallback path ServiceType_InvoiceFrequency is read up to twice, and each read
            ' repeats the design-mode check and the lookup access.
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", formatted) = False Then
                If ServiceType_InvoiceFrequency Is Nothing Then
                    formatted = ""
                Else
                    ' Example: a stored "Y" gives "Yearly", while a stored "M" or "" falls to Case
                    ' Else and gives "". Supporting a new code means adding a Case here and
                    ' raising nothing else, since MaxLength already limits codes to one character.
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            formatted = "Termly"
                        Case "Y"
                            formatted = "Yearly"
                        Case Else
                            formatted = ""
                    End Select
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-language order as the other labels, using the hook key
    ''' ServiceType_InvoiceFrequency and the language key InvoiceFrequency.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return labelStr
        End Get
    End Property

    ''' <summary>
    ''' Unlike most fields here, the default rule depends on the view mode. In Create mode the field
    ''' is hidden while no frequency is set, and in every other mode it is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' VB's = treats Nothing and "" as equal, so a missing lookup (getter
                            ' returns Nothing) and a stored empty code both hide the field.
                            ' Example: in Create mode with no linked service type, Nothing = "" is
                            ' True, so visible is False. In Create mode under design mode the
                            ' value is "T", so visible is True.
                            If ServiceType_InvoiceFrequency = "" Then visible = False Else visible = True
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' The Termly option's visibility depends only on its own hook key. It ignores the current
    ''' frequency value and the view mode, so with no hook decision it is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' The Yearly option follows the same rule as Termly under a separate key, so a hook can hide
    ''' one option while keeping the other.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean getter: the design-mode branch and the no-lookup branch both Return Nothing, which
    ''' VB converts to False. The designer therefore shows an unchecked value, and a missing service
    ''' type reads the same as a stored False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' Read once into a local, as in the other getters, so the null check and the member
            ' read agree even if the lookup property is recomputed on each access.
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.AutoSchedule
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key ServiceType_AutoSchedule and language key AutoSchedule, with "Auto Schedule" as the
    ''' default text passed to the language lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return labelStr
        End Get
    End Property

    ''' <summary>
    ''' With no hook decision this flag is shown in every view mode, including Create, even though
    ''' its value is False whenever no service type is linked.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean rules as AutoSchedule: False in design mode and False when no service type is
    ''' linked.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.ProgressActivitiesDiscountsReApply
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", labelStr) = False Then
                ' The default text passed to the language lookup does not repeat the key word for
                ' word. Changing either string affects only its own role: the key selects the
                ' entry and the text is the default.
                labelStr = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return labelStr
        End Get
    End Property

    ''' <summary>
    ''' Hook key ServiceType_ProgressActivitiesDiscountsReApply. With no hook decision the flag is
    ''' shown regardless of view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read straight from the lookup. Outside design mode it is True only when a
    ''' service type is linked and its own member is True.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.IncludeTimeInOfferEmails
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return labelStr
        End Get
    End Property

    ''' <summary>
    ''' Shown by default in every view mode. Only a hook answer of Hide, or an unrecognised enum
    ''' value, hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Read independently of AllowIndividuals. Nothing here requires either flag to be True, so
    ''' both read False together, for example whenever no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.AllowOrganisations
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_AllowOrganisations", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern as AllowOrganisations. Callers that need at least one of the two flags
    ''' must check that themselves.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.AllowIndividuals
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return labelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility for this flag is decided separately from AllowOrganisations under its own hook
    ''' key, so the two can be shown or hidden independently.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so unlike the Boolean and Byte getters a missing lookup yields a real null,
    ''' which the visibility rule below can detect.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed, non-null Guid rather than Nothing, so under design
                ' mode the Create-mode visibility check sees a value and keeps the field shown.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.TeacherActivityType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key ServiceType_TeacherActivityType and language key TeacherActivityType, with the same
    ''' fallback order as every label getter here.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_TeacherActivityType", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Is Nothing on a Guid? is True only when it has no value. In Create
                            ' mode the field is therefore hidden exactly when this getter returns
                            ' null, such as when no service type is linked outside design mode.
                            If ServiceType_TeacherActivityType Is Nothing Then visible = False Else visible = True
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag with the same rules as the other flags: False in design mode and with no linked
    ''' service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.SendNewApplicationToTeacherEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return labelStr
        End Get
    End Property

    ''' <summary>
    ''' Shown by default in all view modes. Its visibility is not tied to the
    ''' SendNewApplicationEmail flag, which has its own hook key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' SendScheduleChangeEmail, SendCancelEmail and SendNewApplicationEmail are separate flags,
    ''' each with its own hook keys. One can be hidden or shown, and read as True or False, without
    ''' the others.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.SendScheduleChangeEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Reads False whenever no service type is linked, the same as a stored False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.SendCancelEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_SendCancelEmail", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern. In design mode the field shows as False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.SendNewApplicationEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Free text of up to 4000 characters. Design mode returns a non-empty placeholder, which the
    ''' Create-mode rule below treats as a value, so the field stays shown in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalRequestText Value)"
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.WithdrawalRequestText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key ServiceType_WithdrawalRequestText and language key WithdrawalRequestText, resolved
    ''' in the same order as the other labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Example: in Create mode, a service type whose text is "" or Nothing
                            ' hides the field. In any mode other than Create the field is shown
                            ' even when the text is empty.
                            If ServiceType_WithdrawalRequestText = "" Then visible = False Else visible = True
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same free-text pattern as WithdrawalRequestText, with a 4000-character limit and a non-empty
    ''' design-mode placeholder.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SignTandCsText Value)"
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.SignTandCsText
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_SignTandCsText", labelStr) = False Then
                ' The default text is passed to the language lookup exactly as written, spacing
                ' included.
                labelStr = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' The full text is read only to test whether it is empty, and each
                            ' read goes back through the design-mode check and the lookup.
                            If ServiceType_SignTandCsText = "" Then visible = False Else visible = True
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag: False in design mode and with no linked service type, True only when the
    ''' linked service type's own member is True.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.Requires2ndContact
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_Requires2ndContact", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return labelStr
        End Get
    End Property

    ''' <summary>
    ''' Shown by default in every view mode, including Create, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern as Requires2ndContact, read independently of it.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.RequiresDoctorDetails
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag with the usual rules. A missing lookup and a stored False both read False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.AutoGenerateCredits
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_AutoGenerateCredits", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Byte, so values lie in 0–255. A missing lookup reads 0, and design mode shows the sample
    ''' value 1.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.PupilAbsentSessionsEmailsTrigger
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same Byte rules as the trigger above. A missing service type reads 0, which is also a
    ''' possible stored maximum, so 0 alone cannot tell the two apart.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.PupilAbsentSessionsMax
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", labelStr) = False Then
                labelStr = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return labelStr
        End Get
    End Property

    ''' <summary>
    ''' Shown by default regardless of view mode. Only a hook answer decides otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag: False in design mode and with no linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.RequestDOBIfAdult
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim labelStr As String = ""
            If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", labelStr) = False Then
                ' The default text passed to the language lookup is used exactly as written,
                ' spacing included.
                labelStr = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return labelStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vMode = ViewMode
                    visible = True
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Single-character code with the design-mode sample "C". Unlike InvoiceFrequency, this getter
    ''' returns the raw code without mapping it to text, and returns Nothing when no service type is
    ''' linked.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            End If
            Dim lk = ServiceType_ServiceTypeLK
            If lk Is Nothing Then
                Return Nothing
            Else
                ' The lookup's value is returned unchanged, so any case or trimming rules depend
                ' on what the lookup holds.
                Return lk.ProgressPlansStatus
            End If
        End Get
    End Property

End Class
