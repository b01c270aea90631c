' Exposes the settings of the audition's linked service-type lookup record,
' ServiceType_ServiceTypeLK, as read-only flattened properties that screens can bind to. Each
' column gets a value property and a label, and most also get a visibility flag; coded columns add
' a formatted text. Every getter recomputes on each read, so results follow whatever the lookup
' property returns at that moment, and design mode returns fixed placeholders without touching the
' lookup at all. Labels, visibility and formatted text first ask user-code hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and fall back to built-in defaults only when the
' hook doesn't decide. In Create mode, visibility can also hide some fields whose value is empty.
#Region "Imports"

Imports Tortenix.Xperios.Enumerations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region 'Imports

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "LK ServiceType"

    ' ---------------------------------------------------------------------------
#Region "FIELD: ProgressActivities"
    ''' <summary>
    ''' Value getters read the lookup record on every call rather than caching, so they follow
    ''' whatever ServiceType_ServiceTypeLK returns at the time of reading. The VSEditor attribute
    ''' names the tblServiceType column behind the value.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            ' Design mode returns before the lookup is touched, so the designer gets a fixed False
            ' with no data access. The same pattern gives 1 for the numeric columns and bracketed
            ' placeholder text for the long string columns below.
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional ?. keeps a missing lookup record from raising a
            ' NullReferenceException on this access; the Nothing it yields is then converted to
            ' the Boolean return type.
            Return ServiceType_ServiceTypeLK?.ProgressActivities
        End Get
    End Property
    ''' <summary>
    ''' Every _Label property in this file follows the same two-step rule. The UserGetLabelDsc hook
    ''' is asked first with the ServiceType_-prefixed key, and only when it returns False is
    ''' XperiosLanguage queried with the bare column key, using the spaced English text as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            ' strValue starts empty, so a defined string goes into the hook. When the hook returns
            ' True, strValue is returned as it stands after the call.
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivities", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves in order: an explicit Hide or Show from UserCodeCheckVisibility wins,
    ''' and Notspecified defers to ViewMode. For this field every ViewMode leads to True, so only
    ''' the hook can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With only Case Else, the ViewMode switch always returns True. Fields such as
                    ' the reminder period and the invoice frequency add a Create case in this same
                    ' spot.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified,
            ' and in that case the field is hidden.
            Return False
        End Get
    End Property
#End Region 'FIELD: ProgressActivities
    ' ---------------------------------------------------------------------------
#Region "FIELD: ProgressActivitiesAutomatically"
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            ' Follows the same design-mode and lookup pattern as ServiceType_ProgressActivities;
            ' it is read separately, and nothing here ties the two flags together.
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Same resolution as ServiceType_ProgressActivities_Visible: the hook decides first, otherwise
    ''' the field is shown in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: ProgressActivitiesAutomatically
    ' ---------------------------------------------------------------------------
#Region "FIELD: ProgressActivitiesReminderPeriod"
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' Design mode returns 1 rather than 0. If ViewMode is Create, that makes the
            ' Create-mode rule below show the field in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The result is an Integer, and a reminder period of 0 is what the visibility rule
            ' below treats as empty.
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Unlike the flags above, this field adds a Create-mode test on its own value when the hook
    ''' returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Create is the only view mode with its own rule for this field; every
                        ' other mode falls to Case Else and shows it.
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Comparing an Integer to Nothing compares it to 0. A period of 3
                            ' gives 3 = 0 → False → visible, while a period of 0 gives True →
                            ' hidden.
                            Return If(ServiceType_ProgressActivitiesReminderPeriod = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: ProgressActivitiesReminderPeriod
    ' ---------------------------------------------------------------------------
#Region "FIELD: ProgressActivitiesTimeLimit"
    ''' <summary>
    ''' The time limit is held as a Byte, so it ranges from 0 to 255; design mode supplies 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' There is no Create-mode rule here, so a time limit of 0 stays visible in every ViewMode
    ''' unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: ProgressActivitiesTimeLimit
    ' ---------------------------------------------------------------------------
#Region "FIELD: StartDateOption"
    ''' <summary>
    ''' The Byte holds a set of bits rather than a single choice. Bits 1, 2 and 4 are decoded
    ''' separately by ServiceType_StartDateOption_Formatted, and each has its own _Visible flag
    ''' below.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' Design mode returns 1, which the formatter turns into "Start ASAP".
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.StartDateOption
        End Get
    End Property
    ' ------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim strValue As String = ""
            ' A user-code hook can supply the whole text. When UserGetFormattedValue returns True,
            ' its string is returned and the bit decoding is skipped.
            If UserGetFormattedValue("ServiceType_StartDateOption", strValue) Then Return strValue
            'decompose the bit values
            If (ServiceType_StartDateOption And 1) > 0 Then
                ' The separator is added only when strValue already holds text, so a single bit
                ' yields its phrase alone. For 5 (1 + 4) the result is "Start ASAP And Start Next
                ' Term".
                If strValue <> "" Then strValue &= " And "
                strValue &= "Start ASAP"
            End If
            ' Bit 2 is tested independently of bit 1, so 3 gives "Start ASAP And Start of Term or
            ' Half Term". A value of 0 leaves strValue empty, and bits from 8 upward are never
            ' tested.
            If (ServiceType_StartDateOption And 2) > 0 Then
                If strValue <> "" Then strValue &= " And "
                strValue &= "Start of Term or Half Term"
            End If
            ' The phrases are fixed English text, not looked up through XperiosLanguage. They
            ' always appear in the order 1, 2, 4, and each test reads ServiceType_StartDateOption
            ' afresh, going through the lookup once per bit.
            If (ServiceType_StartDateOption And 4) > 0 Then
                If strValue <> "" Then strValue &= " And "
                strValue &= "Start Next Term"
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOption", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' The visibility of the whole option field is separate from the three per-bit flags below;
    ''' hiding it here doesn't change what those flags return.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility for each bit option ignores ViewMode: Notspecified always means shown, so only
    ''' the hook key ServiceType_StartDateOption_StartASAP can hide the bit-1 option.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This flag uses the hook key ServiceType_StartDateOption_StartNextHalfTerm, and user code
    ''' that wants to hide this option must match that exact key.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the option keyed StartNextTerm: shown unless the hook returns Hide or an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: StartDateOption
    ' ---------------------------------------------------------------------------
#Region "FIELD: StartDateOverrun"
    ''' <summary>
    ''' Another Byte column: design mode yields 1, and nothing in this file decodes the number.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.StartDateOverrun
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOverrun", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' There is no Create-mode rule, so the overrun is shown in every ViewMode unless the hook
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: StartDateOverrun
    ' ---------------------------------------------------------------------------
#Region "FIELD: InvoiceFrequency"
    ''' <summary>
    ''' MaxLength:=1 matches the single-character codes the formatter recognises, T and Y.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' Design mode returns "T", so the designer shows "Termly" in the formatted property.
            If Bootstrapper.IsDesignMode Then Return "T"
            ' Because the result is a String, it stays Nothing when the lookup record is missing;
            ' no conversion to a value type happens.
            Return ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property
    ' ------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim strValue As String = ""
            ' When the hook returns True, its text replaces the code mapping completely.
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", strValue) Then Return strValue
            ' This is an early exit for a missing code, and it gives the same empty string that an
            ' unknown code gets at the end.
            If ServiceType_InvoiceFrequency Is Nothing Then Return ""
            ' Only the exact codes T and Y map to text; any other code falls through to the empty
            ' string below.
            Select Case ServiceType_InvoiceFrequency
                Case "T" : Return "Termly"
                Case "Y" : Return "Yearly"
            End Select
            Return ""
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_InvoiceFrequency", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return strValue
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Under VB string equality, Nothing compares equal to "". In Create
                            ' mode the field is therefore hidden both when the code is empty and
                            ' when there is no lookup record, while "T" or "Y" shows it.
                            Return If(ServiceType_InvoiceFrequency = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The per-code option flags ignore ViewMode; with Notspecified they are always shown, and only
    ''' the hook key for each code can hide it.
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
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: InvoiceFrequency
    ' ---------------------------------------------------------------------------
#Region "FIELD: AutoSchedule"
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Like the other Boolean columns, this flag reads as False in design mode whatever the
            ' lookup record holds.
            Return ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_AutoSchedule", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: AutoSchedule
    ' ---------------------------------------------------------------------------
#Region "FIELD: ProgressActivitiesDiscountsReApply"
    ''' <summary>
    ''' The discounts flag uses the common Boolean pattern and has no Create-mode rule, so a False
    ''' value never hides it.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: ProgressActivitiesDiscountsReApply
    ' ---------------------------------------------------------------------------
#Region "FIELD: IncludeTimeInOfferEmails"
    ''' <summary>
    ''' The flag is read straight from the lookup record; nothing in this file uses it when offers
    ''' are produced.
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
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: IncludeTimeInOfferEmails
    ' ---------------------------------------------------------------------------
#Region "FIELD: AllowOrganisations"
    ''' <summary>
    ''' AllowOrganisations and AllowIndividuals are separate flags, each read on its own; nothing
    ''' here makes them exclusive or requires either one to be set.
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
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowOrganisations", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return strValue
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
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: AllowOrganisations
    ' ---------------------------------------------------------------------------
#Region "FIELD: AllowIndividuals"
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AllowIndividuals
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowIndividuals", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return strValue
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
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: AllowIndividuals
    ' ---------------------------------------------------------------------------
#Region "FIELD: TeacherActivityType"
    ''' <summary>
    ''' This is a nullable Guid, so "no teacher activity type" is represented as Nothing. The
    ''' Create-mode visibility rule checks for that with Is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            ' Design mode returns a parsed, non-null Guid, so the designer sees a value and the
            ' Create rule treats the field as set.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Nothing when the lookup record is missing, because ?. produces Nothing
            ' instead of raising an exception.
            Return ServiceType_ServiceTypeLK?.TeacherActivityType
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_TeacherActivityType", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return strValue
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
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Is Nothing on a Guid? is true when it has no value, so Create mode
                            ' hides the field until a type is present.
                            Return If(ServiceType_TeacherActivityType Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: TeacherActivityType
    ' ---------------------------------------------------------------------------
#Region "FIELD: SendNewApplicationToTeacherEmail"
    ''' <summary>
    ''' The email-related Boolean flags from here down use the same read, label and visibility
    ''' pattern with no Create-mode rule, so none is hidden for being False.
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
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return strValue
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
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: SendNewApplicationToTeacherEmail
    ' ---------------------------------------------------------------------------
#Region "FIELD: SendScheduleChangeEmail"
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendScheduleChangeEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: SendScheduleChangeEmail
    ' ---------------------------------------------------------------------------
#Region "FIELD: SendCancelEmail"
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' This cancel flag is read independently of the other email flags; setting one doesn't
            ' imply any other.
            Return ServiceType_ServiceTypeLK?.SendCancelEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_SendCancelEmail", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: SendCancelEmail
    ' ---------------------------------------------------------------------------
#Region "FIELD: SendNewApplicationEmail"
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendNewApplicationEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_SendNewApplicationEmail", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: SendNewApplicationEmail
    ' ---------------------------------------------------------------------------
#Region "FIELD: WithdrawalRequestText"
    ''' <summary>
    ''' MaxLength:=4000 bounds the free text, and in design mode a bracketed placeholder naming the
    ''' column is shown.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            ' The result stays Nothing when the lookup record is missing, which the Create rule
            ' below treats the same as an empty string.
            Return ServiceType_ServiceTypeLK?.WithdrawalRequestText
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_WithdrawalRequestText", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return strValue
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
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' As with the invoice code, Nothing and "" both count as empty, so
                            ' Create mode hides the text until the lookup record carries some.
                            Return If(ServiceType_WithdrawalRequestText = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region 'FIELD: WithdrawalRequestText
    ' ---------------------------------------------------------------------------
#Region "FIELD: SignTandCsText"
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            ' The value follows the WithdrawalRequestText pattern: placeholder text in design
            ' mode, otherwise the record's text, or Nothing if there is no record.
            Return ServiceType_ServiceTypeLK?.SignTandCsText
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ServiceType_SignTandCsText", strValue) Then
                ' "Sign Tand Cs Text" is the literal default shown when there is no language entry
                ' for the key SignTandCsText; the label hook or a language entry supplies any
                ' other wording.
                strValue = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return strValue
        End Get
    End Property
#End Region 'FIELD: SignTandCsText
    ' ---------------------------------------------------------------------------
#End Region 'LK ServiceType

End Class
