' Supplies read-only service-type settings for a tuition applicant screen. Each value is read from
' the view model's ServiceType_ServiceTypeLK object and paired with a label and a visibility flag.
' Value properties return a fixed result when Bootstrapper.IsDesignMode is set. Otherwise they
' read the lookup through the null-conditional operator on every access, so no value is cached
' here. Label properties try UserGetLabelDsc first and otherwise call
' XperiosLanguage.GetLanguageString. Visibility properties try UserCodeCheckVisibility first and
' apply a ViewMode default only when that hook answers Notspecified; some defaults also depend on
' the field's current content.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel
#Region " LK fields and details --"

    ''' <summary>
    ''' Visibility for the start-date overrun field. An explicit Show or Hide from the hook decides
    ''' it. On Notspecified every view mode gives True, so only a Hide, or an enum value outside the
    ''' three handled ones, removes the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            ' The hook key is the property name without the _Visible suffix, as in every
            ' visibility property below. Asking the hook first lets its answer override the
            ' built-in defaults in either direction.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every listed mode and Case Else return True, so under Notspecified the
                    ' answer does not depend on ViewMode. Editing one mode's line changes only
                    ' that mode.
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show and Notspecified lands here
                ' and hides the field, so a newly added enum member starts out hidden until a case
                ' handles it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names table tblServiceType, column InvoiceFrequency and a MaxLength of 1,
    ''' which matches the single-letter codes that ServiceType_InvoiceFrequency_Formatted turns into
    ''' text.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' Design mode returns "T" without reading the lookup, so the formatted property then
            ' yields Termly and the Details-mode blank test keeps the field visible.
            If Bootstrapper.IsDesignMode Then Return "T"
            ' When ServiceType_ServiceTypeLK is Nothing, the null-conditional read returns Nothing
            ' instead of throwing. Both the formatted property and the visibility rule below treat
            ' that as an empty value.
            Return ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property
    ''' <summary>
    ''' Display text for the invoice frequency. It reads ServiceType_InvoiceFrequency afresh on each
    ''' use, so it always reflects the current lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim retValue As String = ""
            ' A True result from UserGetFormattedValue means the text now in retValue is returned
            ' unchanged and the built-in mapping below is skipped. False falls through to the
            ' mapping.
            If Not UserGetFormattedValue("ServiceType_InvoiceFrequency", retValue) Then
                If ServiceType_InvoiceFrequency Is Nothing Then
                    retValue = ""
                Else
                    ' Worked cases: "T" gives Termly, "Y" gives Yearly, and any other code, an
                    ' empty string included, gives an empty string. Unknown codes therefore show
                    ' as blank rather than raising an error.
                    Select Case ServiceType_InvoiceFrequency
                        Case "T" : retValue = "Termly"
                        Case "Y" : retValue = "Yearly"
                        Case Else : retValue = ""
                    End Select
                End If
            End If
            ' On the built-in path the result is never Nothing, because every branch assigns a
            ' string literal.
            Return retValue
        End Get
    End Property


    ''' <summary>
    ''' A description from UserGetLabelDsc wins. Otherwise the language lookup is asked for key
    ''' InvoiceFrequency with the English text Invoice Frequency as its second argument. The other
    ''' label properties keep this same two-step order with their own keys.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_InvoiceFrequency", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return retValue
        End Get
    End Property


    ''' <summary>
    ''' Keeps the hook-first order, but in Details mode the result also depends on whether a
    ''' frequency code is set.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' An explicit Show skips the Details-mode blank test below, so the hook can force
                ' a blank frequency onto the screen.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details
                            ' VB string equality treats Nothing as equal to "", so this single
                            ' test hides the field both when the lookup is missing and when the
                            ' stored code is blank. Design mode always passes it because of the
                            ' "T" returned above.
                            If ServiceType_InvoiceFrequency = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Add, Edit, Archived and any other mode show the field even when it is
                        ' empty, so only Details drops blank values.
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Termly option within the frequency field, on its own hook key. It ignores
    ''' ViewMode and the current value, so Notspecified always means visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Termly option, applied to the Yearly option. The separate hook key lets
    ''' either option be hidden while the other stays.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute ties this to the AutoSchedule column of tblServiceType. Design mode gives
    ''' False, the same result as an unset flag.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property


    ''' <summary>
    ''' Falls back to key AutoSchedule with Auto Schedule as the English text when UserGetLabelDsc
    ''' supplies nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_AutoSchedule", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return retValue
        End Get
    End Property


    ''' <summary>
    ''' A Boolean field has no empty state to test, so under Notspecified this returns True in
    ''' Details mode whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag read from the ProgressPupilsDiscountsReApply column; design mode gives False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressPupilsDiscountsReApply
        End Get
    End Property


    ''' <summary>
    ''' The English text passed to the language lookup is the member name split into words, Progress
    ''' Pupils Discounts Re Apply, as with the other fallbacks in this region.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return retValue
        End Get
    End Property


    ''' <summary>
    ''' Hook-first with an all-True default, so the field shows in every ViewMode unless the hook
    ''' returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from the IncludeTimeInOfferEmails column, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
        End Get
    End Property


    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return retValue
        End Get
    End Property


    ''' <summary>
    ''' Outcome table: Hide gives False, Show gives True, Notspecified gives True for every mode,
    ''' and anything else gives False.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from AllowOrganisations. It is read independently of AllowIndividuals below, and
    ''' nothing here stops both from being False at the same time.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AllowOrganisations
        End Get
    End Property


    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowOrganisations", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from AllowIndividuals. Design mode gives False, as it does for the other flags.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AllowIndividuals
        End Get
    End Property


    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowIndividuals", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            ' Uses its own hook key, so the two Allow flags can be shown or hidden separately from
            ' each other.
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A nullable Guid, so an unset teacher activity type can be told apart from a set one. Design
    ''' mode returns a Guid parsed from a fixed literal, which has a value and therefore keeps the
    ''' field visible in Details mode.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing lookup gives Nothing through the null-conditional operator, the same
            ' result as a lookup whose own value is unset.
            Return ServiceType_ServiceTypeLK?.TeacherActivityType
        End Get
    End Property


    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_TeacherActivityType", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return retValue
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
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details
                            ' HasValue is False both for a missing lookup and for an unset type,
                            ' so either case hides the field in Details mode. Every other mode
                            ' shows it.
                            If ServiceType_TeacherActivityType.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The hooks use the key ServiceType_Archive, while the language lookup uses the bare key
    ''' Archive.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_Archive", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return retValue
        End Get
    End Property


    ''' <summary>
    ''' Under Notspecified, archive visibility is True in every view mode, Archived included, so
    ''' only a hook Hide or an unhandled value removes it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from the SendNewApplicationToTeacherEmail column, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendNewApplicationToTeacherEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Free text of up to 4000 characters according to the attribute. Design mode returns a
    ''' non-empty fixed text naming the column, so the field stays visible in Details mode.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            Return ServiceType_ServiceTypeLK?.WithdrawalRequestText
        End Get
    End Property


    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_WithdrawalRequestText", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return retValue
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
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details
                            ' Nothing and "" both compare equal to "" here, so a missing lookup or
                            ' blank text hides the field in Details mode. Text made only of spaces
                            ' does not count as blank under this test and still shows.
                            If ServiceType_WithdrawalRequestText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from UseGenericEmailForSLA; False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "UseGenericEmailForSLA")>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.UseGenericEmailForSLA
        End Get
    End Property


    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_UseGenericEmailForSLA", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseGenericEmailForSLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Subject text limited to 200 characters by the attribute. A missing lookup gives Nothing,
    ''' which the check below hides in Details mode.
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
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_SLASignRequestSubject", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
            Return retValue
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
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details
                            ' Same blank test as the withdrawal text: Nothing or "" hides the
                            ' subject in Details mode, and any other text shows it.
                            If ServiceType_SLASignRequestSubject = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer period. Design mode returns 1, so the zero test below passes and the field shows in
    ''' Details mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SLASignRequestReminderPeriod")>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.SLASignRequestReminderPeriod
        End Get
    End Property


    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_SLASignRequestReminderPeriod", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
            End If
            Return retValue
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
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details
                            ' Zero counts as empty. A period of 0 hides the field in Details mode,
                            ' while 1 or any other non-zero value, negatives included, shows it.
                            If ServiceType_SLASignRequestReminderPeriod = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Text of up to 4000 characters; design mode gives a non-empty fixed text naming the column.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            Return ServiceType_ServiceTypeLK?.SignTandCsText
        End Get
    End Property


    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_SignTandCsText", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return retValue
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
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details
                            ' Blank or Nothing hides it in Details mode, by the same string
                            ' equality rule as the other text fields.
                            If ServiceType_SignTandCsText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from Requires2ndContact, False in design mode. Its visibility below has no value test,
    ''' so it shows in Details mode even when False.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.Requires2ndContact
        End Get
    End Property


    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_Requires2ndContact", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from RequiresDoctorDetails. Design mode gives False, matching the other Boolean
    ''' settings.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequiresDoctorDetails
        End Get
    End Property


    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_RequiresDoctorDetails", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from AutoGenerateCredits. Design mode gives False, and like the other flags it is read
    ''' from the lookup on every access.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AutoGenerateCredits
        End Get
    End Property


    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_AutoGenerateCredits", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Byte value, so it ranges from 0 to 255. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property


    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return retValue
        End Get
    End Property


    ''' <summary>
    ''' Unlike the Integer reminder period, this has no zero test, so a trigger of 0 still shows in
    ''' Details mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Byte maximum in the range 0 to 255. Design mode gives 1.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.PupilAbsentSessionsMax
        End Get
    End Property


    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return retValue
        End Get
    End Property


    ''' <summary>
    ''' Shown in every mode under Notspecified, including when the maximum is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlPadModeEnum.Details : Return True
                        Case ControlPadModeEnum.Add : Return True
                        Case ControlPadModeEnum.Edit : Return True
                        Case ControlPadModeEnum.Archived : Return True
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from RequestDOBIfAdult; design mode gives False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestDOBIfAdult
        End Get
    End Property


    ''' <summary>
    ''' Uses key RequestDOBIfAdult with Request DOBIf Adult as the English text. A description from
    ''' UserGetLabelDsc still takes priority over it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestDOBIfAdult", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return retValue
        End Get
    End Property


#End Region


End Class
