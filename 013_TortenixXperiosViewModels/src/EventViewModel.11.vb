' Exposes read-only service-type settings taken from the lookup object returned by
' ServiceType_ServiceTypeLK, grouping each setting as a value getter, a display label, a
' visibility flag and, for coded fields, a formatted text. Every value getter returns a fixed
' sample in design mode, a type default when the lookup is Nothing, and otherwise the lookup's
' matching property. Labels and formatted texts first ask the user hooks UserGetLabelDsc and
' UserGetFormattedValue, then fall back to a language-string lookup or built-in formatting.
' Visibility asks UserCodeCheckVisibility first and, only when it gives no answer, uses ViewMode
' and sometimes the field's own value. Nothing is stored here, and each getter reads
' ServiceType_ServiceTypeLK again on every call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region "ServiceType Type Of Service"

    ''' <summary>
    ''' Visibility here depends only on the key string "ServiceType_UseOfferProcess" passed to the
    ''' hook; no value property is read. Renaming the key changes which hook rule applies, even if
    ''' the property name stays the same.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            ' The hook's answer always wins. Hide and Show are final, and only Notspecified falls
            ' through to the built-in rule below, so a hook can force a field on or off in any
            ' view mode.
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a hook answer this field is shown in View mode and in every other
                    ' mode. Siblings such as ServiceType_ProgressActivitiesReminderPeriod_Visible
                    ' use the View branch to hide an empty value; here both branches give True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field. A new member added to that enum therefore reads as hidden until a case is
                ' added for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblServiceType and column ProgressSchedules. The property has no
    ''' setter, so the value can change only through the lookup object that
    ''' ServiceType_ServiceTypeLK returns.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            ' Design mode is tested before the lookup is touched, so a designer never evaluates
            ' ServiceType_ServiceTypeLK. Boolean settings give False there.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The lookup is read once into a local, so the null test and the property read
                ' below use the same instance even if a second call to ServiceType_ServiceTypeLK
                ' would return another object.
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    ' With no lookup the flag reads False, the same as a setting that is switched
                    ' off, so callers cannot tell a missing service type from a disabled option.
                    Return False
                Else
                    Return serviceTypeLK.ProgressSchedules
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first chance at the label. Only when it returns False is the
    ''' language table asked with key "ProgressSchedules", with "Progress Schedules" as the text
    ''' used when no translation is found.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            ' The result starts as "" and is returned as the hook leaves it when the hook reports
            ' True, so the fallback text is used only on a False return.
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressSchedules", result) Then
                ' The language key is the bare column name, while the hook key carries the
                ' ServiceType_ prefix. The two strings are separate lookups and must both change
                ' when a field is renamed.
                result = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            ' The stored flag plays no part in this rule. A setting of False is still shown in
            ' View mode unless the hook hides it.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the ProgressActivities column with the same defaults as ProgressSchedules: False in
    ''' design mode and False when no service type lookup exists.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.ProgressActivities
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim result As String = ""
            ' Uses the same two-step label rule: the hook key "ServiceType_ProgressActivities"
            ' first, then the language key "ProgressActivities".
            If Not UserGetLabelDsc("ServiceType_ProgressActivities", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean settings, this flag is read straight from the lookup on each access
    ''' and never cached, so it follows any change to the selected service type immediately.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.ProgressActivitiesAutomatically
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            ' Shown in all view modes when the hook is silent; the value of
            ' ServiceType_ProgressActivitiesAutomatically is not consulted.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer setting. Design mode returns 1 instead of 0, so in a designer the matching _Visible
    ''' getter, which hides zero in View mode, still shows the field.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    ' A missing lookup gives 0. Traced through
                    ' ServiceType_ProgressActivitiesReminderPeriod_Visible, that hides the field
                    ' in View mode, the same as a stored period of 0.
                    Return 0
                Else
                    Return serviceTypeLK.ProgressActivitiesReminderPeriod
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            ' One of the few visibility getters here that looks at its own value, so it calls the
            ' value getter and with it ServiceType_ServiceTypeLK on every evaluation.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero period hides the field and any other value shows it.
                        ' For example, a period of 0 with no hook rule gives False, a period of 7
                        ' gives True, and in edit modes either value gives True so it can be
                        ' entered.
                        If ServiceType_ProgressActivitiesReminderPeriod = 0 Then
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
    ''' Byte setting with range 0 to 255. Design mode returns 1 and a missing lookup returns 0.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return 0
                Else
                    ' The value is passed through as the lookup holds it; no range check or
                    ' default is applied here.
                    Return serviceTypeLK.ProgressActivitiesTimeLimit
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the reminder period, a zero time limit is not hidden in View mode.
                    ' With no hook rule, 0 and any other value are both shown in every mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte holding option flags: bit value 1, 2 and 4 are decoded by
    ''' ServiceType_StartDateOption_Formatted, so several start options can be set at once.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return 0
                Else
                    ' A missing lookup gives 0, which decodes to no options and an empty formatted
                    ' text.
                    Return serviceTypeLK.StartDateOption
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the flag byte into readable text by testing each known bit in a fixed order and
    ''' joining the matching phrases with " And ".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim result As String = ""
            ' A hook that returns True supplies the whole text and skips the bit decoding. When it
            ' returns False, the decoding below starts from the empty result.
            If Not UserGetFormattedValue("ServiceType_StartDateOption", result) Then
                ' Bit 1 is tested first, so "Start ASAP" always leads the text when it is set.
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is added only when a phrase is already present, so a single
                    ' set bit yields no leading or trailing " And ".
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Start ASAP"
                End If
                ' Bit 2 is tested second. For example, a value of 3 yields "Start ASAP And Start
                ' of Term or Half Term".
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Start of Term or Half Term"
                End If
                ' Bit 4 is the last bit decoded; any higher bit contributes nothing. For example,
                ' 5 yields "Start ASAP And Start Next Term", and 8 yields "".
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Start Next Term"
                End If
            End If
            ' Returns "" when no known bit is set, including the 0 returned when there is no
            ' lookup; callers get an empty string, never Nothing.
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOption", result) Then
                result = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The per-option visibility getters skip the ViewMode test entirely, so with no hook rule each
    ''' option is shown in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            ' The getter does not read ServiceType_StartDateOption, so the option stays visible
            ' whether or not its bit is set.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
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
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            ' The hook key used here is "ServiceType_StartDateOption_StartNextHalfTerm". A hook
            ' rule must be keyed on exactly that string to affect this option.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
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
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            ' Same rule again: a hook Hide or Show decides, and otherwise the option is shown.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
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
    ''' Byte setting with the usual numeric defaults: 1 in design mode and 0 when there is no
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return 0
                Else
                    Return serviceTypeLK.StartDateOverrun
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOverrun", result) Then
                result = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero overrun is still shown in View mode, because this getter does not
                    ' test its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A one-character code column, as MaxLength:=1 on the attribute states. The getter itself does
    ''' not check the length. Design mode returns "T", which formats as "Termly".
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "T"
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    ' A missing lookup gives Nothing rather than "". Both
                    ' ServiceType_InvoiceFrequency_Formatted and
                    ' ServiceType_InvoiceFrequency_Visible handle that case.
                    Return Nothing
                Else
                    Return serviceTypeLK.InvoiceFrequency
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ServiceType_InvoiceFrequency", result) Then
                ' Nothing is tested before the Select so that a missing code explicitly maps to ""
                ' instead of reaching the code comparison.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    result = ""
                Else
                    ' Only "T" and "Y" have display text. Any other code, including an unknown
                    ' letter or a longer string, shows as blank rather than as the raw code.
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
            ' The result is always a string, never Nothing, whether it comes from the hook, the
            ' code mapping or the blank default.
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim result As String = ""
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The VB = operator on strings treats Nothing as equal to "". So in View
                        ' mode both a missing lookup and an empty code hide the field, while "T"
                        ' or "Y" shows it.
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
    ''' Option-level visibility for the termly choice. It does not depend on the current code, so a
    ''' "Y" setting still shows this option unless a hook hides it.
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
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            ' Keyed on "ServiceType_InvoiceFrequency_Yearly"; hook rules target the two choices
            ' separately from the field itself.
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
    ''' Boolean setting with False both in design mode and when no lookup exists.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.AutoSchedule
                End If
            End If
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
            ' When the hook gives no answer, the field is shown whatever its stored value.
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the ProgressActivitiesDiscountsReApply column. Its default when no lookup exists is
    ''' False, the same as the other progress flags.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.ProgressActivitiesDiscountsReApply
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", result) Then
                ' The fallback text is the column name split into words, "Progress Activities
                ' Discounts Re Apply". A translation under key
                ' "ProgressActivitiesDiscountsReApply" replaces it.
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return result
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting read from the lookup, with False as both the design-mode value and the
    ''' no-lookup value.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.IncludeTimeInOfferEmails
                End If
            End If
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
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AllowOrganisations and AllowIndividuals are separate flags read independently. Nothing here
    ''' keeps at least one of them True, and with no lookup both read False.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.AllowOrganisations
                End If
            End If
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
            ' Shown in every mode when the hook is silent, even when the flag is False.
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            ' Same design-mode and no-lookup defaults as ServiceType_AllowOrganisations.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.AllowIndividuals
                End If
            End If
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid setting. Design mode returns a fixed Guid parsed from a literal, so HasValue
    ''' is True and the matching _Visible getter shows the field in a designer.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    ' Return Nothing from a Guid? property gives an empty nullable, not a default
                    ' Guid, so HasValue is False when there is no lookup.
                    Return Nothing
                Else
                    Return serviceTypeLK.TeacherActivityType
                End If
            End If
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset teacher activity type hides the field. Both a
                        ' missing lookup and a lookup whose value is empty give HasValue False; in
                        ' edit modes the field is always shown so a value can be chosen.
                        If Not ServiceType_TeacherActivityType.HasValue Then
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
    ''' Boolean email setting, read live from the lookup. False is returned in design mode and when
    ''' no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.SendNewApplicationToTeacherEmail
                End If
            End If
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
            ' Shown in every mode unless a hook rule keyed on
            ' "ServiceType_SendNewApplicationToTeacherEmail" says otherwise.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another email flag with the same defaults; its value does not affect its own visibility.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.SendScheduleChangeEmail
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return result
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email flag read from the lookup's SendCancelEmail property, with the shared False defaults.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.SendCancelEmail
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SendCancelEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return result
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email flag for new applications, distinct from ServiceType_SendNewApplicationToTeacherEmail;
    ''' the two are read from separate lookup properties.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    Return False
                Else
                    Return serviceTypeLK.SendNewApplicationEmail
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SendNewApplicationEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            ' Hook first, then shown in every mode; the stored value is not tested.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column with MaxLength 4000 on the attribute. Design mode returns a placeholder
    ''' string so the text has something to display in a designer.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalRequestText Value)"
            Else
                Dim serviceTypeLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If serviceTypeLK Is Nothing Then
                    ' Nothing is returned when there is no lookup. Unlike the label getters, which
                    ' start from "", callers of this getter must handle a null string.
                    Return Nothing
                Else
                    Return serviceTypeLK.WithdrawalRequestText
                End If
            End If
        End Get
    End Property


#End Region


End Class
