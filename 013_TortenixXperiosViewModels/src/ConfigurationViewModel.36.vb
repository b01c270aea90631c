' Exposes the fields of the service type held in PupilConsent3ServiceType_ServiceTypeLK as
' read-only values that a form can bind to, with most fields also getting a label and a visibility
' flag. Each value getter works in the same order. It returns a fixed design-time value when
' Bootstrapper.IsDesignMode is set, returns a type default when the lookup is Nothing, and
' otherwise reads the matching lookup member. Labels, visibility and formatted text first ask the
' user hooks UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue, and fall back to
' built-in rules only when the hook declines. No fields are declared here, so every getter
' recomputes its result from the lookup and the hooks on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' VSEditor binds this value to the DirectPurchase column of tblServiceType. The design-mode
    ''' test runs before the lookup is touched, so a designer can render the form with no service
    ''' type loaded. A missing lookup also yields False, so callers can't tell "no service type
    ''' selected" apart from "flag not set".
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property PupilConsent3ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.DirectPurchase
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets first say through the ByRef-style tmp argument: when it returns True
    ''' its text is used as is, even if that text is empty. Otherwise the localized string keyed
    ''' "DirectPurchase" is returned, with the English text as its fallback.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_DirectPurchase_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_DirectPurchase", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
        End Get
    End Property
    ''' <summary>
    ''' Resolves visibility in two stages. The user hook's Hide or Show is final, and only
    ''' Notspecified reaches the view-mode rules below.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified both the Inquire branch and the other-mode branch return
                    ' True, so this field shows whenever the hook has no opinion. Compare the
                    ' ReminderPeriod, InvoiceFrequency and TeacherActivityType versions, where
                    ' Inquire mode depends on the stored value.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the field
                ' rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same guard order as the other Boolean fields: design mode and a missing lookup both give
    ''' False before UseOfferProcess is read.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property PupilConsent3ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.UseOfferProcess
        End Get
    End Property
    ''' <summary>
    ''' Two different keys are involved here. The user hook is keyed by the full prefixed property
    ''' name, while the language table is keyed by the bare column name "UseOfferProcess".
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_UseOfferProcess_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_UseOfferProcess", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided only by the hook verdict, because under Notspecified every view mode
    ''' shows the field.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the ProgressSchedules column. A missing lookup yields False instead of throwing a
    ''' null reference.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.ProgressSchedules
        End Get
    End Property
    ''' <summary>
    ''' Override text from the hook wins; otherwise the localized "ProgressSchedules" string is
    ''' used, with an English default.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressSchedules_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ProgressSchedules", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show from the hook are final. Notspecified shows the field in every view mode, and
    ''' unknown verdicts hide it.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads ProgressActivities. Checking design mode first keeps the designer away from the lookup
    ''' entirely.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivities As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.ProgressActivities
        End Get
    End Property
    ''' <summary>
    ''' Label for ProgressActivities, resolved by the user override first and the language lookup
    ''' second.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivities_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ProgressActivities", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
        End Get
    End Property
    ''' <summary>
    ''' Same visibility rules as the other flag fields: an unknown hook verdict hides the field,
    ''' while Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads ProgressActivitiesAutomatically, giving False both when in design mode and when no
    ''' service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.ProgressActivitiesAutomatically
        End Get
    End Property
    ''' <summary>
    ''' The localized key is "ProgressActivitiesAutomatically", and the spaced English text is used
    ''' only when no translation is found.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ProgressActivitiesAutomatically", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for ProgressActivitiesAutomatically, with no value-based hiding in Inquire mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An Integer field. Design mode returns 1 while a missing lookup returns 0, so in the designer
    ''' the Inquire-mode visibility test below sees a non-zero period and shows the field.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return 0
            Return PupilConsent3ServiceType_ServiceTypeLK.ProgressActivitiesReminderPeriod
        End Get
    End Property
    ''' <summary>
    ''' Label for the reminder period: the hook first, then the "ProgressActivitiesReminderPeriod"
    ''' language key.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ProgressActivitiesReminderPeriod", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
        End Get
    End Property
    ''' <summary>
    ''' Unlike most fields here, Inquire mode hides this one when it has no meaningful value.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            ' For an Integer, comparing with Nothing means comparing with 0. For
                            ' example, a period of 7 shows the field, while a stored 0, or the 0
                            ' returned when the lookup is missing, hides it in Inquire mode. Other
                            ' view modes still show it so it can be edited.
                            If PupilConsent3ServiceType_ProgressActivitiesReminderPeriod = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Byte field, so its value range is 0 to 255. Design mode returns 1 and a missing lookup
    ''' returns 0. Unlike the reminder period, a zero here does not hide the field in Inquire mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return 0
            Return PupilConsent3ServiceType_ServiceTypeLK.ProgressActivitiesTimeLimit
        End Get
    End Property
    ''' <summary>
    ''' Label for the time limit, resolved from the user override or the
    ''' "ProgressActivitiesTimeLimit" language key.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ProgressActivitiesTimeLimit", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
        End Get
    End Property
    ''' <summary>
    ''' Visible under Notspecified in every view mode, even when the time limit is 0.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' StartDateOption is read as a set of bit flags, which the _Formatted property decodes. The
    ''' design-mode value 1 sets only the lowest bit, so the designer shows "Start ASAP".
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOption As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return 0
            Return PupilConsent3ServiceType_ServiceTypeLK.StartDateOption
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, builds the text by testing bits 1, 2 and 4 in that order and joining
    ''' the matches with " And ". For example, 5 gives "Start ASAP And Start Next Term", 3 gives
    ''' "Start ASAP And Start of Term or Half Term", and 7 gives all three in bit order.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOption_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue("PupilConsent3ServiceType_StartDateOption", tmp) Then Return tmp
            If (PupilConsent3ServiceType_StartDateOption And 1) <> 0 Then
                ' The separator is added only once tmp already holds text, so a single set flag
                ' produces no leading " And ".
                If tmp <> "" Then tmp &= " And "
                tmp &= "Start ASAP"
            End If
            If (PupilConsent3ServiceType_StartDateOption And 2) <> 0 Then
                If tmp <> "" Then tmp &= " And "
                tmp &= "Start of Term or Half Term"
            End If
            ' Bit 4 is the highest bit this getter decodes.
            If (PupilConsent3ServiceType_StartDateOption And 4) <> 0 Then
                If tmp <> "" Then tmp &= " And "
                tmp &= "Start Next Term"
            End If
            ' Bits above 4 add nothing to the text, so a value of 0 or 8 returns an empty string.
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Label for StartDateOption. It does not use the formatted text.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOption_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_StartDateOption", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the StartDateOption field as a whole. The per-option properties below control
    ''' the individual choices.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility consults only the user hook under the key
    ''' "..._StartDateOption_StartASAP". It ignores ViewMode and the stored flags, so with no
    ''' override the choice is shown.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_StartDateOption_StartASAP")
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
    ''' Hook key for this option is "StartNextHalfTerm". Notspecified shows it and any unknown
    ''' verdict hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_StartDateOption_StartNextHalfTerm")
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
    ''' Controls the Start Next Term option, which the formatter matches to bit 4. Only the hook can
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_StartDateOption_StartNextTerm")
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
    ''' A Byte field like the time limit: 1 in design mode, 0 when no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return 0
            Return PupilConsent3ServiceType_ServiceTypeLK.StartDateOverrun
        End Get
    End Property
    ''' <summary>
    ''' Label for StartDateOverrun, taken from the hook override or the "StartDateOverrun" language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOverrun_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_StartDateOverrun", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
        End Get
    End Property
    ''' <summary>
    ''' Shown under Notspecified in both Inquire and other modes, whatever the overrun value.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 on the editor attribute matches the single-letter codes that the formatter
    ''' decodes. Design mode returns "T". A missing lookup returns Nothing rather than an empty
    ''' string, and both Visible and _Formatted handle that case.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then Return "T"
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return PupilConsent3ServiceType_ServiceTypeLK.InvoiceFrequency
        End Get
    End Property
    ''' <summary>
    ''' Maps the single-letter code to display text once the hook declines: "T" becomes Termly, "Y"
    ''' becomes Yearly, and any other code becomes an empty string.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue("PupilConsent3ServiceType_InvoiceFrequency", tmp) Then Return tmp
            ' A missing code returns an empty string before the Select Case runs.
            If PupilConsent3ServiceType_InvoiceFrequency Is Nothing Then
                Return ""
            Else
                Select Case PupilConsent3ServiceType_InvoiceFrequency
                    Case "T" : Return "Termly"
                    Case "Y" : Return "Yearly"
                    Case Else : Return ""
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrequency_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_InvoiceFrequency", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
        End Get
    End Property
    ''' <summary>
    ''' Inquire mode hides this field when no invoice frequency is set. Other modes always show it
    ''' under Notspecified.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            ' VB's string = operator treats Nothing as equal to "", so both a
                            ' blank code and the Nothing returned for a missing lookup hide the
                            ' field in Inquire mode. The design-mode "T" keeps it visible in the
                            ' designer.
                            If PupilConsent3ServiceType_InvoiceFrequency = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Termly choice. It depends only on the hook key
    ''' "..._InvoiceFrequency_Termly" and not on the current code.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_InvoiceFrequency_Termly")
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
    ''' Visibility of the Yearly choice, following the same hook-only rules as the Termly choice.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_InvoiceFrequency_Yearly")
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
    ''' Reads AutoSchedule. Design mode and a missing lookup both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property PupilConsent3ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.AutoSchedule
        End Get
    End Property
    ''' <summary>
    ''' Label for AutoSchedule, from the hook or from the language string with an English fallback.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AutoSchedule_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_AutoSchedule", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
        End Get
    End Property
    ''' <summary>
    ''' Hook verdict first. Under Notspecified the field is visible whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads ProgressActivitiesDiscountsReApply, which is False until a service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.ProgressActivitiesDiscountsReApply
        End Get
    End Property
    ''' <summary>
    ''' The English fallback splits the column name word by word, which gives "Re Apply". A hook
    ''' override or a translation replaces it.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_ProgressActivitiesDiscountsReApply", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
        End Get
    End Property
    ''' <summary>
    ''' Visible unless the hook hides it or returns an unhandled verdict.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads IncludeTimeInOfferEmails, returning False in design mode and when no service type is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property PupilConsent3ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.IncludeTimeInOfferEmails
        End Get
    End Property
    ''' <summary>
    ''' Label for IncludeTimeInOfferEmails, keyed by the bare column name in the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_IncludeTimeInOfferEmails", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
        End Get
    End Property
    ''' <summary>
    ''' No value-based hiding applies here: an unset flag still shows in Inquire mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads AllowOrganisations, with the usual design-mode and missing-lookup defaults of False.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property PupilConsent3ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.AllowOrganisations
        End Get
    End Property
    ''' <summary>
    ''' Label for AllowOrganisations, resolved by the user override first.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AllowOrganisations_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_AllowOrganisations", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
        End Get
    End Property
    ''' <summary>
    ''' The Inquire and non-Inquire branches agree under Notspecified, so only the hook can hide
    ''' this field.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads AllowIndividuals. It is independent of AllowOrganisations, and nothing in this getter
    ''' relates the two flags.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property PupilConsent3ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.AllowIndividuals
        End Get
    End Property
    ''' <summary>
    ''' Label for AllowIndividuals, resolved from the hook or the localized "AllowIndividuals"
    ''' string.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AllowIndividuals_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_AllowIndividuals", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
        End Get
    End Property
    ''' <summary>
    ''' Follows the same visibility rules as AllowOrganisations: Hide or an unknown verdict hides
    ''' it, and Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid, so a missing lookup returns Nothing and HasValue is False. Design mode
    ''' instead returns a parsed value, so HasValue is True in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property PupilConsent3ServiceType_TeacherActivityType As Guid?
        Get
            ' The literal is parsed again on every read during design mode. It is well-formed, so
            ' Parse does not throw here.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return PupilConsent3ServiceType_ServiceTypeLK.TeacherActivityType
        End Get
    End Property
    ''' <summary>
    ''' Label for TeacherActivityType, resolved from the hook or the language key of the same name.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_TeacherActivityType_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_TeacherActivityType", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
        End Get
    End Property
    ''' <summary>
    ''' Inquire-mode visibility depends on whether an activity type is assigned.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            ' HasValue is False both when the service type has no activity type
                            ' and when the lookup itself is missing. In either case the field is
                            ' hidden in Inquire mode but shown in other modes.
                            If Not PupilConsent3ServiceType_TeacherActivityType.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads SendNewApplicationToTeacherEmail, which is False in design mode or without a loaded
    ''' service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.SendNewApplicationToTeacherEmail
        End Get
    End Property
    ''' <summary>
    ''' Label for SendNewApplicationToTeacherEmail, taken from the hook override or the language
    ''' string.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("PupilConsent3ServiceType_SendNewApplicationToTeacherEmail", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
        End Get
    End Property
    ''' <summary>
    ''' Visible under Notspecified in every view mode. The TeacherActivityType value does not affect
    ''' this flag's visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.XperiosViewMode.Inquire
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads SendScheduleChangeEmail using the same guards as the other Boolean fields: False in
    ''' design mode and False when no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return PupilConsent3ServiceType_ServiceTypeLK.SendScheduleChangeEmail
        End Get
    End Property

End Class
