' Presents the settings of the service type reached through PupilConsent5ServiceType_ServiceTypeLK
' as read-only properties of ConfigurationViewModel, mostly in groups of a value getter, a _Label
' getter and a _Visible getter. Each value getter here returns a fixed result in design mode, a
' default when the lookup is Nothing, and otherwise the matching member of the
' LKServiceTypeViewModel. Before any built-in rule runs, labels and visibility first let the hook
' methods UserGetLabelDsc and UserCodeCheckVisibility decide, keyed by a field-name string.
' Invoice frequency also has a _Formatted getter that turns its one-letter code into a word, and a
' separate visibility key for each choice. No getter keeps state between reads, so each read works
' again from the lookup, Bootstrapper.IsDesignMode and ViewMode, and no call order is needed.
Imports Tortenix.Xperios.Core
Imports System.ComponentModel


Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Turns the stored invoice-frequency code into display text. A user override comes first;
    ''' otherwise only the codes T and Y produce words. For example, a stored Y with no override
    ''' returns Yearly, while Q, an empty string or Nothing each return an empty string.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim result As String = ""
            ' When UserGetFormattedValue returns True, result is returned exactly as that call
            ' leaves it, so its text is final even if it is empty. The built-in mapping runs only
            ' when the call returns False.
            If Not UserGetFormattedValue("PupilConsent5ServiceType_InvoiceFrequency", result) Then
                ' A missing code and an unknown code both end as an empty string. This branch
                ' settles the Nothing case before any comparison is made.
                If PupilConsent5ServiceType_InvoiceFrequency Is Nothing Then
                    result = ""
                Else
                    ' Compares the code against the single letters T and Y, and each letter maps
                    ' to one word. A new frequency code needs its own Case here, or it falls into
                    ' Case Else and displays as blank.
                    Select Case PupilConsent5ServiceType_InvoiceFrequency
                        Case "T"
                            result = "Termly"
                        Case "Y"
                            result = "Yearly"
                        ' Any other code gives an empty string rather than the raw code, so an
                        ' unrecognised value shows as blank text instead of a letter.
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Builds the caption for the invoice frequency field. UserGetLabelDsc may supply it. If it
    ''' does not, GetLanguageString is asked for the InvoiceFrequency entry and is passed Invoice
    ''' Frequency as the fallback text.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_InvoiceFrequency_Label As String
        Get
            Dim result As String = ""
            ' The override is keyed by the full prefixed name, so it can change this caption alone
            ' without changing other captions that use the same language entry.
            If Not UserGetLabelDsc("PupilConsent5ServiceType_InvoiceFrequency", result) Then
                ' The language key is the bare field name without the PupilConsent5ServiceType_
                ' prefix. Any other property that looks up InvoiceFrequency therefore gets the
                ' same caption from the language table.
                result = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the invoice frequency field is shown. An explicit Hide or Show from
    ''' UserCodeCheckVisibility is final. With no preference, the field is hidden only when ViewMode
    ''' is 0 and the stored code is empty.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Dim result As Boolean
            ' The hook is asked first on every read, and the result is not cached. A change in
            ' what user code returns takes effect the next time the binding reads this property.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Notspecified is the only case where the built-in rule applies. It hides empty
                ' values when ViewMode is 0, and shows the field in every other mode even when the
                ' value is empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB's = operator treats Nothing as equal to an empty string, so a
                        ' frequency of Nothing hides the field just as an empty string does. A
                        ' code of T, or even an unknown code such as Q, keeps the field visible,
                        ' although Q then formats as blank text.
                        If PupilConsent5ServiceType_InvoiceFrequency = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any result other than the three named members hides the field. A new
                ' CheckVisibilityEnum member would therefore hide it until a Case is added for
                ' that member.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Controls the Termly choice on its own, using a key with a _Termly suffix, so user code can
    ''' hide or show that option apart from the field. With no preference the option is always
    ''' shown, whatever the ViewMode or the stored code.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Dim result As Boolean
            ' The key is the field name plus the option word, which is not itself a property name.
            ' UserCodeCheckVisibility must recognise this exact string for an override to apply.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level rule, there is no empty-value test here. The option
                    ' stays visible in ViewMode 0 even when no frequency is stored.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the Termly option, under its own _Yearly key. Hiding one choice
    ''' hides neither the other choice nor the field itself.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reports whether the linked service type has AutoSchedule set. The attribute pairs this
    ''' property with tblServiceType and the AutoSchedule field. The getter only reads from the
    ''' lookup and has no setter.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property PupilConsent5ServiceType_AutoSchedule As Boolean
        Get
            Dim result As Boolean
            ' In design mode the lookup is never evaluated and False is returned. Every Boolean
            ' setting below follows this same branch.
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                ' The lookup is read once into a local. The Nothing test and the member read then
                ' use the same object, and the lookup property runs only once per get.
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                ' No linked service type reads as False, exactly like a service type with the flag
                ' cleared. Callers cannot tell these two cases apart from this value alone.
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.AutoSchedule
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Takes the caption from the AutoSchedule override or, failing that, from the AutoSchedule
    ''' language entry with Auto Schedule as the fallback text.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AutoSchedule_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_AutoSchedule", result) Then
                result = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean settings have no empty state, unlike the invoice frequency and the text fields. With
    ''' no user preference this field is therefore shown in every ViewMode, even when the value is
    ''' False.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AutoSchedule_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the service type's ProgressActivitiesDiscountsReApply flag. Design mode and a
    ''' missing lookup are handled as for AutoSchedule: both read as False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.ProgressActivitiesDiscountsReApply
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The override is checked under the full prefixed name. The fallback caption comes from
    ''' GetLanguageString using the bare ProgressActivitiesDiscountsReApply key.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_ProgressActivitiesDiscountsReApply", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The field is shown unless user code returns Hide or a value outside the three named cases.
    ''' The flag's own value plays no part in this decision.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the flag from the linked service type. It reads False both in design mode and when
    ''' PupilConsent5ServiceType_ServiceTypeLK is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property PupilConsent5ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.IncludeTimeInOfferEmails
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the IncludeTimeInOfferEmails language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_IncludeTimeInOfferEmails", result) Then
                result = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the hook's answer. With no preference the field is shown.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads AllowOrganisations from the linked service type, or False in design mode or when there
    ''' is no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property PupilConsent5ServiceType_AllowOrganisations As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.AllowOrganisations
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the AllowOrganisations language entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AllowOrganisations_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_AllowOrganisations", result) Then
                result = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook says Hide or returns an unlisted value.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Read separately from AllowOrganisations, so the two flags may appear here in any
    ''' combination, including both False when no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property PupilConsent5ServiceType_AllowIndividuals As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.AllowIndividuals
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the AllowIndividuals language entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AllowIndividuals_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_AllowIndividuals", result) Then
                result = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the plain Boolean visibility rule: the value is never consulted.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the service type's TeacherActivityType as a nullable Guid. A missing lookup gives
    ''' Nothing rather than a Guid, so callers must test HasValue before using Value.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property PupilConsent5ServiceType_TeacherActivityType As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed Guid rather than Nothing. In design mode the
                ' HasValue test in the visibility getter below therefore sees a value and shows
                ' the field.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' Nothing here is what drives the ViewMode 0 hiding rule in the visibility
                    ' getter further down.
                    result = Nothing
                Else
                    result = serviceType.TeacherActivityType
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_TeacherActivityType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_TeacherActivityType", result) Then
                ' Gets its fallback caption from the TeacherActivityType language entry when the
                ' override declines.
                result = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Applies to a nullable value the same rule the text fields use. When user code gives no
    ''' preference, the field is hidden in ViewMode 0 only when no Guid is present.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' HasValue takes the place of the empty-string comparison. For example,
                        ' with no linked service type and ViewMode 0, the value getter returns
                        ' Nothing and the field is hidden; with ViewMode 1 it stays visible.
                        If Not PupilConsent5ServiceType_TeacherActivityType.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the service type's SendNewApplicationToTeacherEmail flag, with False in design mode
    ''' or with no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property PupilConsent5ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.SendNewApplicationToTeacherEmail
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the SendNewApplicationToTeacherEmail
    ''' language entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_SendNewApplicationToTeacherEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility here is independent of TeacherActivityType; each field asks the hook under its
    ''' own key.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the SendScheduleChangeEmail flag, with the same False defaults as the other Boolean
    ''' settings.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property PupilConsent5ServiceType_SendScheduleChangeEmail As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.SendScheduleChangeEmail
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the SendScheduleChangeEmail language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_SendScheduleChangeEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook answers Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the SendCancelEmail flag, with False in design mode or when no service type is
    ''' linked.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property PupilConsent5ServiceType_SendCancelEmail As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.SendCancelEmail
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the SendCancelEmail language entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendCancelEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_SendCancelEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the plain Boolean visibility rule.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the SendNewApplicationEmail flag. It is read separately from the teacher email flag
    ''' above.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property PupilConsent5ServiceType_SendNewApplicationEmail As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.SendNewApplicationEmail
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the SendNewApplicationEmail language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_SendNewApplicationEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook answers Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 4000 for this text. The getter itself neither checks
    ''' nor truncates the length, and returns whatever the service type holds.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent5ServiceType_WithdrawalRequestText As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns fixed literal text naming the field. In design mode the
                ' ViewMode 0 rule in the visibility getter then sees a non-empty value and shows
                ' the field.
                result = "(WithdrawalRequestText Value)"
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' A missing lookup gives Nothing, not an empty string. The visibility check
                    ' below still treats it as empty because of how VB compares Nothing with an
                    ' empty string.
                    result = Nothing
                Else
                    result = serviceType.WithdrawalRequestText
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_WithdrawalRequestText", result) Then
                result = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the text-field rule: with no user preference, a Nothing or empty text hides the
    ''' field in ViewMode 0, and any other ViewMode shows it.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The comparison tests only for emptiness, not for blank content. A text
                        ' holding a single space is not equal to an empty string, so the field
                        ' stays visible in ViewMode 0.
                        If PupilConsent5ServiceType_WithdrawalRequestText = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Holds the second 4000-length text of the service type. Its design-mode, missing-lookup and
    ''' visibility handling match WithdrawalRequestText.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent5ServiceType_SignTandCsText As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The fixed design-mode literal is non-empty, so in design mode this field is
                ' shown even in ViewMode 0.
                result = "(SignTandCsText Value)"
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' Nothing here makes the field hide in ViewMode 0, through VB's treatment of
                    ' Nothing as equal to an empty string.
                    result = Nothing
                Else
                    result = serviceType.SignTandCsText
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_SignTandCsText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_SignTandCsText", result) Then
                ' Gets its fallback caption from the bare SignTandCsText language key when the
                ' prefixed override declines.
                result = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_SignTandCsText_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This is the same emptiness test as for WithdrawalRequestText;
                        ' whitespace-only text still counts as present.
                        If PupilConsent5ServiceType_SignTandCsText = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the Requires2ndContact flag, with False in design mode or when no service type is
    ''' linked.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property PupilConsent5ServiceType_Requires2ndContact As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.Requires2ndContact
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the Requires2ndContact language entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_Requires2ndContact_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_Requires2ndContact", result) Then
                result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the plain Boolean visibility rule.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the RequiresDoctorDetails flag, with the same False defaults.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property PupilConsent5ServiceType_RequiresDoctorDetails As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.RequiresDoctorDetails
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the RequiresDoctorDetails language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_RequiresDoctorDetails", result) Then
                result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook answers Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the AutoGenerateCredits flag, with False in design mode or with no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property PupilConsent5ServiceType_AutoGenerateCredits As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.AutoGenerateCredits
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the AutoGenerateCredits language entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_AutoGenerateCredits", result) Then
                result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the plain Boolean visibility rule.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns a Byte setting from the service type. Design mode gives 1 and a missing lookup gives
    ''' 0, so the design-time value differs from the value shown when no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property PupilConsent5ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' Byte has no empty state, so 0 is the only sign of a missing lookup. It
                    ' cannot be told apart from a stored 0.
                    result = 0
                Else
                    result = serviceType.PupilAbsentSessionsEmailsTrigger
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_PupilAbsentSessionsEmailsTrigger", result) Then
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule for Byte settings has no emptiness test. A value of 0 is still shown
    ''' when user code gives no preference, in any ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same Byte handling as the emails trigger above: 1 in design mode, 0 with no linked
    ''' service type.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property PupilConsent5ServiceType_PupilAbsentSessionsMax As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' A missing lookup reads as 0, which looks the same as a service type whose
                    ' stored maximum is 0.
                    result = 0
                Else
                    result = serviceType.PupilAbsentSessionsMax
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_PupilAbsentSessionsMax", result) Then
                ' Gets its fallback caption from the bare PupilAbsentSessionsMax language key.
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook answers Hide or an unlisted value. The numeric value is never tested.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the RequestDOBIfAdult flag, with False in design mode or when no service type is
    ''' linked.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property PupilConsent5ServiceType_RequestDOBIfAdult As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent5ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    result = serviceType.RequestDOBIfAdult
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Gets its caption from the override first, then from the RequestDOBIfAdult language entry
    ''' with its fallback text.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent5ServiceType_RequestDOBIfAdult", result) Then
                result = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the plain Boolean visibility rule, as do the other flags in this group.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

End Class
