' Extends the hire view model with read-only properties for the display layer that surface fields
' of the service type lookup held in ServiceType_ServiceTypeLK. Most fields come as a group. A
' value property returns a fixed placeholder when Bootstrapper.IsDesignMode is set and otherwise
' reads the lookup through a null-conditional access. A Label property asks the UserGetLabelDsc
' hook first and falls back to a localized string. A Visible property asks UserCodeCheckVisibility
' first and applies its own default only when the hook answers Notspecified. Some Visible defaults
' use ViewMode to hide an empty value in Details mode, and InvoiceFrequency also has a Formatted
' property that turns its one-letter code into text. No property here stores state, so every get
' reads the lookup and the hooks again.
Imports Tortenix.Xperios.Core
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Visibility of the start-date option group. A Hide or Show answer from the user hook wins
    ''' outright. When the hook answers Notspecified, the group is shown in every view mode, with no
    ''' check on data.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                ' Any enum value other than Hide, Show and Notspecified lands here and hides the
                ' element, so an unexpected hook result leads to hiding rather than showing.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each start-date choice has its own hook key, built from the group key plus the choice name.
    ''' A hook can therefore hide only StartASAP and leave the other choices shown. With no override
    ''' the choice is visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = True
                    Return mode
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as StartASAP, under the key ServiceType_StartDateOption_StartNextHalfTerm: only a
    ''' Show or Notspecified answer makes this choice visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = True
                    Return mode
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of each choice does not depend on the group's own Visible result; the display
    ''' layer has to combine the two if the group is hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = True
                    Return mode
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the source table and column. No MaxLength is given here, unlike the
    ''' string columns further down.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            ' A design surface has no loaded lookup, so a fixed sample value of 1 is returned
            ' before ServiceType_ServiceTypeLK is touched.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The null-conditional read yields a nullable Byte, which is narrowed to the Byte
            ' return type. The value is recomputed from the lookup on every get.
            Return ServiceType_ServiceTypeLK?.StartDateOverrun
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result through its ByRef argument and returns True when user
            ' code supplies a caption for the key ServiceType_StartDateOverrun. The localized text
            ' is used only when it returns False.
            If Not UserGetLabelDsc("ServiceType_StartDateOverrun", result) Then
                ' The language key is the bare column name without the ServiceType_ prefix, and
                ' the second argument is the English text that GetLanguageString falls back to.
                result = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            ' With no override this field is shown in every view mode. Unlike
            ' SLASignRequestReminderPeriod, it is not hidden in Details mode when its value is
            ' zero.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 fits the single-character codes that the Formatted property decodes.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' Design mode returns T, so a designer sees the Termly branch of the Formatted
            ' property.
            If Bootstrapper.IsDesignMode Then Return "T"
            ' A missing lookup gives Nothing here. Formatted turns Nothing into an empty string,
            ' and the Details-mode visibility rule counts it as empty.
            Return ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim result As String = ""
            ' User code can supply the whole display text through UserGetFormattedValue. The
            ' built-in decoding below runs only when that hook returns False.
            If Not UserGetFormattedValue("ServiceType_InvoiceFrequency", result) Then
                ' Nothing is handled before the Select Case and maps to an empty string.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    result = ""
                Else
                    ' T gives Termly and Y gives Yearly. Any other code, such as M, gives an empty
                    ' string rather than the raw code, so a new frequency code shows blank until a
                    ' case is added here.
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            result = "Termly"
                        Case "Y"
                            result = "Yearly"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim result As String = ""
            ' The hook key ServiceType_InvoiceFrequency and the language key InvoiceFrequency are
            ' separate, so a per-view caption override does not change the shared localized text.
            If Not UserGetLabelDsc("ServiceType_InvoiceFrequency", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    ' Only Details mode applies the emptiness test. Every other ViewMode value
                    ' falls through to True.
                    If mode = ViewModeEnum.Details Then
                        ' VB string equality treats Nothing as equal to an empty string. A missing
                        ' lookup or an empty code both hide the field in Details mode, while a
                        ' value of T or Y shows it.
                        If ServiceType_InvoiceFrequency = "" Then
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
    ''' Visibility of the Termly choice does not depend on the current InvoiceFrequency value. With
    ''' no override it is shown even when Y is the stored code.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = True
                    Return mode
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key ServiceType_InvoiceFrequency_Yearly lets user code hide only the Yearly choice.
    ''' The default is True.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = True
                    Return mode
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            ' False in design mode keeps the designer preview at the unset state.
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup read produces a nullable Boolean, which VB narrows to the Boolean return
            ' type.
            Return ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_AutoSchedule", result) Then
                result = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            ' Boolean fields get no Details-mode emptiness test, unlike the string and integer
            ' fields. A False value is therefore displayed rather than hidden.
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Read straight from the lookup on each get, with no caching, so a change of service
            ' type shows up on the next read.
            Return ServiceType_ServiceTypeLK?.ProgressPupilsDiscountsReApply
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", result) Then
                ' The fallback text is the column name split at capital letters, giving Re Apply
                ' as two words. A language entry for ProgressPupilsDiscountsReApply replaces it.
                result = XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            ' The default is True in every view mode, so only a Hide answer from the hook, or an
            ' unhandled enum value, conceals this field.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Design mode returns False here, as it does for every Boolean field in this class.
            Return ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", result) Then
                result = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            ' Same hook-then-default order as the other Boolean flags. The key is the property
            ' name without the _Visible suffix.
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Narrowed from a nullable Boolean like the other flags. The property is read-only, so
            ' the lookup, not this view model, owns the value.
            Return ServiceType_ServiceTypeLK?.AllowOrganisations
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowOrganisations", result) Then
                result = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            ' Shown by default in every mode, so a False flag still appears in Details mode.
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Same pattern as AllowOrganisations: a design-mode placeholder, then the lookup
            ' value.
            Return ServiceType_ServiceTypeLK?.AllowIndividuals
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowIndividuals", result) Then
                result = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the only nullable value type in this class, so Nothing from the null-conditional
    ''' read reaches the caller unchanged and drives the Details-mode test directly.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            ' Design mode returns a parsed fixed Guid rather than Nothing, so the designer takes
            ' the visible branch of the Details-mode test.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.TeacherActivityType
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_TeacherActivityType", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    If mode = ViewModeEnum.Details Then
                        ' Is Nothing is used because a Guid? has no empty-string form. A missing
                        ' lookup and a lookup with no teacher activity type both hide the field in
                        ' Details mode.
                        If ServiceType_TeacherActivityType Is Nothing Then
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

    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim result As String = ""
            ' The caption key is ServiceType_Archive, while the language key is the shared word
            ' Archive.
            If Not UserGetLabelDsc("ServiceType_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            ' Archive reads no value from the lookup here, so its default cannot depend on data
            ' and is True whenever the hook answers Notspecified.
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The same narrowing from a nullable Boolean applies. The design-mode value is False.
            Return ServiceType_ServiceTypeLK?.SendNewApplicationToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            ' Visible by default in every view mode; only the hook's Hide or an unhandled enum
            ' value hides it.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 4000 is the same limit as SignTandCsText, and the value is returned as stored,
    ''' with no trimming.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            ' The design-mode value is a non-empty placeholder string, so the Details-mode
            ' visibility test shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            Return ServiceType_ServiceTypeLK?.WithdrawalRequestText
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_WithdrawalRequestText", result) Then
                result = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    If mode = ViewModeEnum.Details Then
                        ' Because Nothing equals an empty string under VB comparison, the field is
                        ' hidden in Details mode both when the text is blank and when no lookup is
                        ' loaded.
                        If ServiceType_WithdrawalRequestText = "" Then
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

    <VSEditor("tblServiceType", "UseGenericEmailForSLA")>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The design-mode value is False; otherwise the flag comes from the current lookup.
            Return ServiceType_ServiceTypeLK?.UseGenericEmailForSLA
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_UseGenericEmailForSLA", result) Then
                result = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible As Boolean
        Get
            ' Whether the generic e-mail is in use does not affect the visibility of the related
            ' SLA subject and reminder fields below; each has its own rule.
            Select Case UserCodeCheckVisibility("ServiceType_UseGenericEmailForSLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 200, far shorter than the 4000 allowed for the free-text fields.
    ''' </summary>
    <VSEditor("tblServiceType", "SLASignRequestSubject", MaxLength:=200)>
    Public ReadOnly Property ServiceType_SLASignRequestSubject As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SLASignRequestSubject Value)"
            Return ServiceType_ServiceTypeLK?.SLASignRequestSubject
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SLASignRequestSubject", result) Then
                ' The fallback keeps SLASign as one word, giving SLASign Request Subject. Add a
                ' language entry for SLASignRequestSubject to change the caption.
                result = XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    If mode = ViewModeEnum.Details Then
                        ' An empty subject or a missing lookup hides the field in Details mode. A
                        ' subject of any length, even one space, shows it.
                        If ServiceType_SLASignRequestSubject = "" Then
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

    <VSEditor("tblServiceType", "SLASignRequestReminderPeriod")>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Narrowed from a nullable Integer to Integer on return, giving the number that the
            ' Details-mode test below compares.
            Return ServiceType_ServiceTypeLK?.SLASignRequestReminderPeriod
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SLASignRequestReminderPeriod", result) Then
                result = XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    If mode = ViewModeEnum.Details Then
                        ' Zero counts as empty. In Details mode a period of 0 hides the field,
                        ' while 1 or more shows it. Design mode returns 1, so the designer always
                        ' shows it.
                        If ServiceType_SLASignRequestReminderPeriod = 0 Then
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

    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            ' The design-mode placeholder is non-empty, which keeps the field visible in the
            ' designer in Details mode.
            Return ServiceType_ServiceTypeLK?.SignTandCsText
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SignTandCsText", result) Then
                result = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    If mode = ViewModeEnum.Details Then
                        ' Same emptiness rule as WithdrawalRequestText. Blank text or a missing
                        ' lookup hides the field in Details mode, and other view modes always show
                        ' it.
                        If ServiceType_SignTandCsText = "" Then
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

    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Flag from the lookup, with False in design mode. It has no Formatted companion, so
            ' any yes/no wording comes from the view.
            Return ServiceType_ServiceTypeLK?.Requires2ndContact
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_Requires2ndContact", result) Then
                result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            ' Shown by default in all modes, so a False value is still displayed in Details mode.
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Read through the null-conditional operator like the other flags, with the narrowing
            ' to Boolean done on return.
            Return ServiceType_ServiceTypeLK?.RequiresDoctorDetails
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequiresDoctorDetails", result) Then
                result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            ' The hook key is ServiceType_RequiresDoctorDetails. Only Show or Notspecified makes
            ' the field visible.
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Design mode gives False; otherwise the current lookup's flag is returned on each
            ' get.
            Return ServiceType_ServiceTypeLK?.AutoGenerateCredits
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_AutoGenerateCredits", result) Then
                result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            ' Like every Boolean field here, there is no Details-mode emptiness test, so the field
            ' stays visible unless the hook hides it.
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read the same way as StartDateOverrun: a fixed 1 in design mode, otherwise the lookup's Byte
    ''' value.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Recomputed from ServiceType_ServiceTypeLK on every read, so the value follows
            ' whichever service type lookup is current when it is read.
            Return ServiceType_ServiceTypeLK?.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property

End Class
