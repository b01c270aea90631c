' Projects the service-type record reached through ServiceType_ServiceTypeLK onto the
' non-working-time view model as read-only fields. Each field usually comes as a value, a display
' label and visibility flags for the UI. Value getters return fixed sample values when
' Bootstrapper.IsDesignMode is set. Otherwise they read the lookup view model, falling back to
' False, 0 or Nothing when no lookup is present. Labels ask UserGetLabelDsc first and fall back to
' XperiosLanguage.GetLanguageString with an English default. Visibility asks
' UserCodeCheckVisibility with a per-field key, and a few fields also weigh ViewMode and their
' current value; nothing is cached, so every getter re-reads the lookup on each access.
Imports Tortenix.Xperios.Core

Partial Public Class NonWorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Children Objects"

#Region "tblServiceType Object"
    ''' <summary>
    ''' Visibility decision table repeated by most _Visible properties below: Hide gives False, Show
    ''' gives True, Notspecified gives True in every view mode, and any other enum value gives
    ''' False. This field has no value or label property in this part of the class.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            ' The hook key is the property name without the _Visible suffix, ServiceType_ prefix
            ' included; a hook rule written under any other spelling has no effect on this field.
            Dim eVis_ServiceType_DirectPurchase As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DirectPurchase")
            Select Case eVis_ServiceType_DirectPurchase
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only a Case Else, so ViewMode does not change the
                    ' outcome here. ReminderPeriod, InvoiceFrequency and TeacherActivityType show
                    ' the pattern where ReadOnlyView gets its own case.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                ' Reached for any CheckVisibilityEnum value outside the three handled above, so an
                ' unlisted visibility option hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#Region "ServiceType_UseOfferProcess tblServiceType"
    ''' <summary>
    ''' The VSEditor attribute names the source table and column. The property itself stores
    ''' nothing; it reads through to the looked-up service type on every get.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            ' Under design mode the lookup is never touched and a fixed sample is returned, so
            ' designer rendering does not depend on ServiceType_ServiceTypeLK.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Reading the lookup once into a local means the null test and the member read
                ' below use the same instance within this get.
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' With no lookup the flag reads as False, which callers cannot tell apart from a
                ' service type whose flag is actually False.
                If objref Is Nothing Then Return False
                Return objref.UseOfferProcess
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label resolution: UserGetLabelDsc is consulted first. When it returns True, sLabelText is
    ''' returned as it stands after the call. When it returns False, the language string is used
    ''' instead.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim sLabelText As String = ""
            ' The hook key carries the ServiceType_ prefix while the language key below does not;
            ' renaming the field means updating both strings in step.
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_UseOfferProcess", sLabelText)
            ' Example: the hook returns False, so the text comes from the language table under
            ' "UseOfferProcess", with "Use Offer Process" as the default when that key has no
            ' entry.
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Only the hook result matters here; the value of UseOfferProcess is never consulted, so a
    ''' False flag is still shown in read-only view.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Dim eVis_ServiceType_UseOfferProcess As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_UseOfferProcess")
            Select Case eVis_ServiceType_UseOfferProcess
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_ProgressSchedules tblServiceType"
    ''' <summary>
    ''' ProgressSchedules flag read through the lookup; both design mode and an absent lookup yield
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Same single read of the lookup as in UseOfferProcess, so the null test and the
                ' member access see one instance.
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.ProgressSchedules
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_ProgressSchedules, language key ProgressSchedules, English default
    ''' "Progress Schedules".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_ProgressSchedules", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Visible in every view mode unless the hook returns Hide or an unhandled value; the flag's
    ''' own value plays no part.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Dim eVis_ServiceType_ProgressSchedules As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ProgressSchedules")
            Select Case eVis_ServiceType_ProgressSchedules
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_ProgressActivities tblServiceType"
    ''' <summary>
    ''' ProgressActivities flag read through the lookup. As with the other Boolean fields, False
    ''' stands both for a stored False and for no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.ProgressActivities
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_ProgressActivities, language key ProgressActivities, default "Progress
    ''' Activities".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_ProgressActivities", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Same three-way table; a read-only view shows the field even when the flag is False.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Dim eVis_ServiceType_ProgressActivities As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ProgressActivities")
            Select Case eVis_ServiceType_ProgressActivities
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_ProgressActivitiesAutomatically tblServiceType"
    ''' <summary>
    ''' Flag read through the lookup, False under design mode and False when the lookup is absent.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.ProgressActivitiesAutomatically
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label resolution for the automatic-progress flag, with the prefix dropped for the language
    ''' key and the default text spaced word by word.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Plain three-way table with no read-only rule, so this field stays visible regardless of its
    ''' value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Dim eVis_ServiceType_ProgressActivitiesAutomatically As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
            Select Case eVis_ServiceType_ProgressActivitiesAutomatically
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_ProgressActivitiesReminderPeriod tblServiceType"
    ''' <summary>
    ''' Int32 period. Design mode gives 1 while an absent lookup gives 0, so in the designer the
    ''' ReadOnlyView rule below sees a non-zero sample and keeps the field visible.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' Zero doubles as the no-lookup marker, so a stored period of 0 and an absent
                ' service type look the same to every caller, including the visibility rule.
                If objref Is Nothing Then Return 0
                Return objref.ProgressActivitiesReminderPeriod
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_ProgressActivitiesReminderPeriod, language key
    ''' ProgressActivitiesReminderPeriod, default "Progress Activities Reminder Period".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Differs from the plain table only in the ReadOnlyView case, which hides a zero period;
    ''' editable views always show the field so a value can be entered.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Dim eVis_ServiceType_ProgressActivitiesReminderPeriod As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
            Select Case eVis_ServiceType_ProgressActivitiesReminderPeriod
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In read-only view the field is hidden when the period equals 0, either
                        ' stored or from an absent lookup. Any other value, including a negative
                        ' one, is shown, since the test is equality with 0 only.
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyView
                            ' This calls the value getter again, which re-reads
                            ' ServiceType_ServiceTypeLK each time visibility is evaluated.
                            If ServiceType_ProgressActivitiesReminderPeriod = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType_ProgressActivitiesTimeLimit tblServiceType"
    ''' <summary>
    ''' Byte-typed limit, so values range from 0 to 255. Design mode gives 1 and an absent lookup
    ''' gives 0.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return 0
                Return objref.ProgressActivitiesTimeLimit
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_ProgressActivitiesTimeLimit, language key ProgressActivitiesTimeLimit,
    ''' default "Progress Activities Time Limit".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Unlike ReminderPeriod there is no ReadOnlyView case, so a limit of 0 is still shown in
    ''' read-only view.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Dim eVis_ServiceType_ProgressActivitiesTimeLimit As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
            Select Case eVis_ServiceType_ProgressActivitiesTimeLimit
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_StartDateOption tblServiceType"
    ''' <summary>
    ''' StartDateOption is treated as a bit set by the _Formatted property below, which reads bits
    ''' 1, 2 and 4. The design-mode sample 1 therefore formats as "Start ASAP".
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return 0
                Return objref.StartDateOption
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text: UserGetFormattedValue may supply the whole string. When it returns False, the
    ''' text is built from bits 1, 2 and 4 in that fixed order, joined by " And ".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim sFormattedText As String = ""
            ' sFormattedText starts empty. When the hook returns False, the built-in phrases are
            ' appended to whatever the variable holds after the call, and the separator logic
            ' below takes that into account.
            Dim bRet As Boolean = UserGetFormattedValue("ServiceType_StartDateOption", sFormattedText)
            If Not bRet Then
                ' Bit 1 adds "Start ASAP". Worked example: 5 is 1 + 4, giving "Start ASAP And
                ' Start Next Term"; 7 gives all three phrases joined by two " And " separators; 0
                ' gives "".
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is inserted only when text already precedes it, so the result
                    ' never starts with " And ", whichever bit is the first one set.
                    If sFormattedText <> "" Then
                        sFormattedText += " And "
                    End If
                    sFormattedText += "Start ASAP"
                End If
                ' Bit 2 adds "Start of Term or Half Term". Example: value 6 yields "Start of Term
                ' or Half Term And Start Next Term".
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If sFormattedText <> "" Then
                        sFormattedText += " And "
                    End If
                    sFormattedText += "Start of Term or Half Term"
                End If
                ' Bit 4 adds "Start Next Term". Bits 8 and above are never tested, so 8 formats as
                ' "" and 12 formats as "Start Next Term" alone.
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If sFormattedText <> "" Then
                        sFormattedText += " And "
                    End If
                    sFormattedText += "Start Next Term"
                End If
            End If
            ' The fallback phrases are literal English and are not passed through XperiosLanguage,
            ' unlike the labels in this class.
            Return sFormattedText
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_StartDateOption, language key StartDateOption, default "Start Date
    ''' Option".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_StartDateOption", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Plain three-way table for the field as a whole; the per-option flags below are resolved
    ''' separately.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Dim eVis_ServiceType_StartDateOption As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_StartDateOption")
            Select Case eVis_ServiceType_StartDateOption
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the ASAP choice has no ViewMode step: only Hide or an unhandled value hides
    ''' it. It ignores StartDateOption, so the choice shows whether or not its bit is set.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Dim eVis_ServiceType_StartDateOption_StartASAP As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
            Select Case eVis_ServiceType_StartDateOption_StartASAP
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
    ''' Same three-way table under its own key. Hiding this choice leaves the other two choices and
    ''' the overall field unaffected.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Dim eVis_ServiceType_StartDateOption_StartNextHalfTerm As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
            Select Case eVis_ServiceType_StartDateOption_StartNextHalfTerm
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
    ''' Same table again for the next-term choice. Each option key is looked up independently of the
    ''' others and of ServiceType_StartDateOption_Visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Dim eVis_ServiceType_StartDateOption_StartNextTerm As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
            Select Case eVis_ServiceType_StartDateOption_StartNextTerm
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
#End Region
#Region "ServiceType_StartDateOverrun tblServiceType"
    ''' <summary>
    ''' Byte overrun value read through the lookup: 1 in design mode, 0 when no lookup exists. No
    ''' formatted form exists for it in this part of the class.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return 0
                Return objref.StartDateOverrun
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_StartDateOverrun, language key StartDateOverrun, default "Start Date
    ''' Overrun".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_StartDateOverrun", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' No read-only rule here, so an overrun of 0 is shown in every view mode unless the hook hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Dim eVis_ServiceType_StartDateOverrun As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_StartDateOverrun")
            Select Case eVis_ServiceType_StartDateOverrun
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_InvoiceFrequency tblServiceType"
    ''' <summary>
    ''' MaxLength:=1 marks a one-character code. The design-mode sample "T" renders as "Termly"
    ''' through _Formatted.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "T"
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' Returns Nothing rather than "" when there is no lookup; _Formatted and _Visible
                ' both handle that case.
                If objref Is Nothing Then Return Nothing
                Return objref.InvoiceFrequency
            End If
        End Get
    End Property
    ''' <summary>
    ''' Decoding of the code: the hook is tried first; otherwise "T" gives "Termly", "Y" gives
    ''' "Yearly", and Nothing or any other code, such as "M", gives "".
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim sFormattedText As String = ""
            Dim bRet As Boolean = UserGetFormattedValue("ServiceType_InvoiceFrequency", sFormattedText)
            If Not bRet Then
                ' Nothing and an unrecognised code both end as "", so a caller of _Formatted
                ' cannot tell an absent lookup from an unknown code.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    sFormattedText = ""
                Else
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            sFormattedText = "Termly"
                        Case "Y"
                            sFormattedText = "Yearly"
                        ' Unknown codes are rendered as empty text rather than echoed back, so a
                        ' new code shows blank until a Case is written for it.
                        Case Else
                            sFormattedText = ""
                    End Select
                End If
            End If
            Return sFormattedText
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_InvoiceFrequency, language key InvoiceFrequency, default "Invoice
    ''' Frequency".
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_InvoiceFrequency", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Like ReminderPeriod, this adds a ReadOnlyView rule that hides an empty value, while editable
    ''' views always show the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Dim eVis_ServiceType_InvoiceFrequency As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
            Select Case eVis_ServiceType_InvoiceFrequency
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In read-only view an empty code hides the field. Visual Basic's =
                        ' operator treats Nothing as equal to "", so an absent lookup hides it as
                        ' well.
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyView
                            ' The test looks at the raw code, not the formatted text, so a code
                            ' such as "M" stays visible even though _Formatted renders it as "".
                            If ServiceType_InvoiceFrequency = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Visibility of the Termly choice: the three-way table with no ViewMode step and no check of
    ''' the stored frequency.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Dim eVis_ServiceType_InvoiceFrequency_Termly As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
            Select Case eVis_ServiceType_InvoiceFrequency_Termly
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
    ''' Same table for the Yearly choice, keyed independently of Termly and of the field-level
    ''' visibility.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Dim eVis_ServiceType_InvoiceFrequency_Yearly As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
            Select Case eVis_ServiceType_InvoiceFrequency_Yearly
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
#Region "ServiceType_AutoSchedule tblServiceType"
    ''' <summary>
    ''' AutoSchedule flag from the lookup; False under design mode and when the lookup is absent.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.AutoSchedule
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_AutoSchedule, language key AutoSchedule, default "Auto Schedule".
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_AutoSchedule", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Plain three-way table; the flag's value never hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Dim eVis_ServiceType_AutoSchedule As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_AutoSchedule")
            Select Case eVis_ServiceType_AutoSchedule
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_ProgressActivitiesDiscountsReApply tblServiceType"
    ''' <summary>
    ''' Flag read through the lookup with the same False fallbacks as the other Boolean fields.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.ProgressActivitiesDiscountsReApply
            End If
        End Get
    End Property
    ''' <summary>
    ''' The default text splits the name word by word, giving "Progress Activities Discounts Re
    ''' Apply" with a space inside "Re Apply".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Plain three-way table keyed ServiceType_ProgressActivitiesDiscountsReApply.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Dim eVis_ServiceType_ProgressActivitiesDiscountsReApply As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
            Select Case eVis_ServiceType_ProgressActivitiesDiscountsReApply
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_IncludeTimeInOfferEmails tblServiceType"
    ''' <summary>
    ''' IncludeTimeInOfferEmails flag read through the lookup. Design mode and an absent lookup both
    ''' give False.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.IncludeTimeInOfferEmails
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_IncludeTimeInOfferEmails, language key IncludeTimeInOfferEmails,
    ''' default "Include Time In Offer Emails".
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the hook returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Dim eVis_ServiceType_IncludeTimeInOfferEmails As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
            Select Case eVis_ServiceType_IncludeTimeInOfferEmails
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_AllowOrganisations tblServiceType"
    ''' <summary>
    ''' AllowOrganisations flag from the lookup, False when absent.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.AllowOrganisations
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_AllowOrganisations, language key AllowOrganisations, default "Allow
    ''' Organisations".
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_AllowOrganisations", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Plain three-way table; it does not check AllowIndividuals or any other field.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Dim eVis_ServiceType_AllowOrganisations As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_AllowOrganisations")
            Select Case eVis_ServiceType_AllowOrganisations
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_AllowIndividuals tblServiceType"
    ''' <summary>
    ''' AllowIndividuals flag from the lookup. It is read independently of AllowOrganisations, so
    ''' both may be False at once, as they are when no lookup exists.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.AllowIndividuals
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_AllowIndividuals, language key AllowIndividuals, default "Allow
    ''' Individuals".
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_AllowIndividuals", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Plain three-way table keyed ServiceType_AllowIndividuals.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Dim eVis_ServiceType_AllowIndividuals As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_AllowIndividuals")
            Select Case eVis_ServiceType_AllowIndividuals
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_TeacherActivityType tblServiceType"
    ''' <summary>
    ''' Nullable Guid referring to another record. Design mode returns a fixed parsed Guid, so
    ''' HasValue is True in the designer, while an absent lookup returns a Guid? without a value.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' Nothing here becomes a Guid? with HasValue False, which the ReadOnlyView rule
                ' below treats as empty.
                If objref Is Nothing Then Return Nothing
                Return objref.TeacherActivityType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_TeacherActivityType, language key TeacherActivityType, default "Teacher
    ''' Activity Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_TeacherActivityType", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Adds a ReadOnlyView rule like ReminderPeriod and InvoiceFrequency, with emptiness tested
    ''' through HasValue.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Dim eVis_ServiceType_TeacherActivityType As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_TeacherActivityType")
            Select Case eVis_ServiceType_TeacherActivityType
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyView
                            ' Hidden in read-only view when there is no Guid, from an absent
                            ' lookup or no stored activity type. Any Guid value, whatever it is,
                            ' counts as present and keeps the field shown.
                            If ServiceType_TeacherActivityType.HasValue = False Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ServiceType_SendNewApplicationToTeacherEmail tblServiceType"
    ''' <summary>
    ''' Flag read through the lookup. False covers both a stored False and no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.SendNewApplicationToTeacherEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_SendNewApplicationToTeacherEmail, language key
    ''' SendNewApplicationToTeacherEmail, default "Send New Application To Teacher Email".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Plain three-way table; the flag's value is not consulted.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Dim eVis_ServiceType_SendNewApplicationToTeacherEmail As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
            Select Case eVis_ServiceType_SendNewApplicationToTeacherEmail
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_SendScheduleChangeEmail tblServiceType"
    ''' <summary>
    ''' SendScheduleChangeEmail flag from the lookup, False under design mode and when the lookup is
    ''' absent.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.SendScheduleChangeEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_SendScheduleChangeEmail, language key SendScheduleChangeEmail, default
    ''' "Send Schedule Change Email".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Plain three-way table keyed ServiceType_SendScheduleChangeEmail.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Dim eVis_ServiceType_SendScheduleChangeEmail As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
            Select Case eVis_ServiceType_SendScheduleChangeEmail
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_SendCancelEmail tblServiceType"
    ''' <summary>
    ''' SendCancelEmail flag from the lookup with the usual False fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.SendCancelEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_SendCancelEmail, language key SendCancelEmail, default "Send Cancel
    ''' Email".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_SendCancelEmail", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Plain three-way table; visible in every view mode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Dim eVis_ServiceType_SendCancelEmail As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_SendCancelEmail")
            Select Case eVis_ServiceType_SendCancelEmail
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
#Region "ServiceType_SendNewApplicationEmail tblServiceType"
    ''' <summary>
    ''' SendNewApplicationEmail flag from the lookup, False under design mode and when no lookup
    ''' exists. It is read separately from the teacher-email flag above.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objref As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If objref Is Nothing Then Return False
                Return objref.SendNewApplicationEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook key ServiceType_SendNewApplicationEmail, language key SendNewApplicationEmail, default
    ''' "Send New Application Email".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim sLabelText As String = ""
            Dim bRet As Boolean = UserGetLabelDsc("ServiceType_SendNewApplicationEmail", sLabelText)
            If Not bRet Then sLabelText = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            Return sLabelText
        End Get
    End Property
#End Region

#End Region

#End Region

End Class
