' Exposes the service type that the current record looks up through
' ResourceServiceType_ServiceTypeLK as read-only display properties on a view model. Each field
' has up to four companions: the value, a label, a visibility flag and sometimes a formatted text.
' Value getters return a fixed placeholder in design mode and a default when the lookup is
' Nothing; otherwise they forward the lookup's field. Labels, visibility and formatting each ask a
' user hook first (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back
' to built-in rules only when that hook does not decide. The key string passed to each hook ties
' these companions to one field.
Imports HtmlAgilityPack
Imports Microsoft.CodeAnalysis
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports SkiaSharp
Imports VelneNor.SDK
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Text.Json
Imports Tortenix.Xperios.Core.XperiosModelBase


Partial Public Class ServiceTypeViewModel



#Region "Resource Properties"
    ''' <summary>
    ''' Label for the progress schedules field. UserGetLabelDsc is asked first with the key used by
    ''' the matching visibility property. XperiosLanguage.GetLanguageString is called only when the
    ''' hook reports False, so a user label always wins over the language text.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressSchedules_Label As String
        Get
            ' Starts empty before it is passed to UserGetLabelDsc; the value it holds after that
            ' call is what gets returned when the call reports True.
            Dim strLabel As String = ""

            ' Key format is "ResourceServiceType_" plus the field name. Renaming one side without
            ' the other silently loses any user label configured for this field.
            If Not UserGetLabelDsc("ResourceServiceType_ProgressSchedules", strLabel) Then
                ' Asked with the bare field name and a readable text with spaces; used only when
                ' no user label exists.
                strLabel = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows an order. A user rule from UserCodeCheckVisibility decides first. Only
    ''' when it reports Notspecified is ViewMode considered.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressSchedules_Visible As Boolean
        Get

            ' Same key as the label property above, so one user configuration entry controls both
            ' text and visibility of this field.
            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressSchedules")
                ' An explicit Hide or Show from the user hook overrides any view-mode rule below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, both the List branch and every other mode return True,
                    ' so this field shows unless a user rule hides it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified; such a value hides the field.
            Return False

        End Get
    End Property


    ''' <summary>
    ''' VSEditor pairs this property with column ProgressActivities of table tblServiceType, the
    ''' same name the lookup exposes.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ResourceServiceType_ProgressActivities As Boolean
        Get
            ' Design mode is checked before the lookup, so a designer gets False without touching
            ' ResourceServiceType_ServiceTypeLK.
            If Bootstrapper.IsDesignMode Then Return False
            ' With no service type looked up, the flag reads False, so callers cannot tell a
            ' missing lookup from a switched-off flag.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.ProgressActivities
        End Get
    End Property

    ''' <summary>
    ''' Built the same way as the other labels. The user hook takes precedence, and the language
    ''' lookup is keyed "ProgressActivities".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivities_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_ProgressActivities", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' In List and other view modes alike, this flag shows by default. Only a Hide from the user
    ''' hook, or an unhandled hook result, hides it.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivities_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Bound to column ProgressActivitiesAutomatically of tblServiceType through VSEditor.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            ' Placeholder False for the designer, returned before the lookup is read.
            If Bootstrapper.IsDesignMode Then Return False
            ' Missing lookup yields False rather than an error, keeping bindings valid while no
            ' service type is set.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.ProgressActivitiesAutomatically
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as every label here: a user label from UserGetLabelDsc, else the language
    ''' string for "ProgressActivitiesAutomatically".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_ProgressActivitiesAutomatically", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' With no user rule, every view mode makes this visible. Unlike the reminder period, it does
    ''' not depend on the field's own value.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Integer column ProgressActivitiesReminderPeriod of tblServiceType, exposed read-only.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' Design mode shows 1 so the designer has a non-zero sample value.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Nothing in an Integer getter becomes 0, so a missing lookup and a stored period of 0
            ' look the same to callers and to the visibility rule below.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ResourceServiceType_ServiceTypeLK.ProgressActivitiesReminderPeriod
        End Get
    End Property

    ''' <summary>
    ''' Label for the reminder period. The user label wins; otherwise the language lookup keyed
    ''' "ProgressActivitiesReminderPeriod" supplies the text.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_ProgressActivitiesReminderPeriod", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' The only progress field here whose list visibility depends on its value: empty periods are
    ''' hidden in List mode and shown elsewhere.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Comparing an Integer to Nothing compares it to 0. For example, a
                            ' period of 3 shows the field in List mode, while 0 or a missing
                            ' lookup hides it.
                            If ResourceServiceType_ProgressActivitiesReminderPeriod = Nothing Then Return False Else Return True
                        Case Else
                            ' Outside List mode, the field shows even when the period is 0, so a
                            ' user can see and enter it.
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Byte column ProgressActivitiesTimeLimit of tblServiceType, read-only here.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            ' Sample value 1 in the designer, returned before the lookup is consulted.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Nothing in a Byte getter becomes 0 when no service type is looked up.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ResourceServiceType_ServiceTypeLK.ProgressActivitiesTimeLimit
        End Get
    End Property

    ''' <summary>
    ''' The user label takes precedence; the language lookup keyed "ProgressActivitiesTimeLimit" is
    ''' the fallback.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_ProgressActivitiesTimeLimit", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the reminder period, a time limit of 0 does not hide this in List mode; with no user
    ''' rule, every mode returns True.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' StartDateOption is a Byte read as bit flags by the _Formatted property below. Bits 1, 2 and
    ''' 4 each name one start choice.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ResourceServiceType_StartDateOption As Byte
        Get
            ' Design mode returns 1, which the formatted property renders as "Start ASAP".
            If Bootstrapper.IsDesignMode Then Return 1
            ' No lookup gives 0, for which no flag is set and the formatted text is empty.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ResourceServiceType_ServiceTypeLK.StartDateOption
        End Get
    End Property
    ''' <summary>
    ''' Turns the flag byte into readable text. A user formatter may supply the whole text.
    ''' Otherwise each set bit adds one phrase, in the fixed order 1, 2, 4, joined by " And ".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateOption_Formatted As String
        Get
            Dim strReturn As String = ""
            ' When UserGetFormattedValue reports True, its text is returned unchanged and the bit
            ' decoding below is skipped.
            If UserGetFormattedValue("ResourceServiceType_StartDateOption", strReturn) Then Return strReturn

            ' Bit value 1. Each test re-reads the property, and so the lookup, instead of caching
            ' the byte once.
            If (ResourceServiceType_StartDateOption() And 1) = 1 Then
                ' The separator is added only when earlier text exists, so a single set bit gives
                ' just its own phrase with no leading " And ".
                If strReturn <> "" Then strReturn &= " And "
                strReturn &= "Start ASAP"
            End If
            ' Bit value 2. For example, a value of 3 gives "Start ASAP And Start of Term or Half
            ' Term".
            If (ResourceServiceType_StartDateOption() And 2) = 2 Then
                If strReturn <> "" Then strReturn &= " And "
                strReturn &= "Start of Term or Half Term"
            End If
            ' Bit value 4. For example, 5 gives "Start ASAP And Start Next Term", and 7 joins all
            ' three phrases.
            If (ResourceServiceType_StartDateOption() And 4) = 4 Then
                If strReturn <> "" Then strReturn &= " And "
                strReturn &= "Start Next Term"
            End If

            ' Bits above 4 add nothing, so a value of 8 alone formats to an empty string, the same
            ' as 0.
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Label for the start date option. The user label wins over the language string keyed
    ''' "StartDateOption".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateOption_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_StartDateOption", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Whole-field visibility for the start date option. It shows by default in every view mode and
    ''' does not depend on which flags are set.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateOption_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Per-choice visibility for the StartASAP option key. There is no ViewMode check: Notspecified
    ''' simply shows it.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' Any hook result other than the three handled cases hides the choice.
            Return False

        End Get
    End Property
    ''' <summary>
    ''' Per-choice visibility under the key ending StartNextHalfTerm. It follows the same rule as
    ''' StartASAP: hidden only by Hide or an unhandled result.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_StartDateOption_StartNextHalfTerm")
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
    ''' Per-choice visibility under the key ending StartNextTerm. The user hook alone decides, and
    ''' it defaults to shown.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_StartDateOption_StartNextTerm")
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
    ''' Byte column StartDateOverrun of tblServiceType exposed read-only.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ResourceServiceType_StartDateOverrun As Byte
        Get
            ' The designer sees 1; the lookup is not read in design mode.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Missing lookup gives 0 through the Byte default for Nothing.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ResourceServiceType_ServiceTypeLK.StartDateOverrun
        End Get
    End Property

    ''' <summary>
    ''' The language fallback for this label is keyed "StartDateOverrun"; a user label takes
    ''' precedence.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateOverrun_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_StartDateOverrun", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown by default in every view mode, even when the overrun is 0.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateOverrun_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Byte column StartDateUnderrun of tblServiceType, the counterpart of the overrun above.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateUnderrun")>
    Public ReadOnly Property ResourceServiceType_StartDateUnderrun As Byte
        Get
            ' Placeholder 1 for the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' No lookup yields 0.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ResourceServiceType_ServiceTypeLK.StartDateUnderrun
        End Get
    End Property

    ''' <summary>
    ''' The user label wins; otherwise the language string keyed "StartDateUnderrun" is used.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateUnderrun_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_StartDateUnderrun", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("StartDateUnderrun", "Start Date Underrun")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible unless a user rule hides it. A zero underrun does not affect it.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_StartDateUnderrun_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_StartDateUnderrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' MaxLength:=1 on VSEditor matches the one-character codes decoded by the _Formatted property
    ''' ("T" and "Y").
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ResourceServiceType_InvoiceFrequency As String
        Get
            ' Design mode returns "T", which formats as "Termly" in the designer.
            If Bootstrapper.IsDesignMode Then Return "T"
            ' Unlike the numeric fields, this returns a true Nothing string when no service type
            ' is looked up.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ResourceServiceType_ServiceTypeLK.InvoiceFrequency
        End Get
    End Property
    ''' <summary>
    ''' Maps the frequency code to text. A user formatter may override the mapping. Empty or unknown
    ''' codes give an empty string rather than the raw code.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim strReturn As String = ""
            ' A True result from the user hook returns its text and skips the built-in code
            ' mapping.
            If UserGetFormattedValue("ResourceServiceType_InvoiceFrequency", strReturn) Then Return strReturn
            ' VB string equality treats Nothing and "" as equal, so both a missing lookup and an
            ' empty code return "" here.
            If ResourceServiceType_InvoiceFrequency = Nothing Then Return ""
            ' The comparison is case-sensitive by default. For example, "t" or any code other than
            ' "T" and "Y" falls to Case Else and gives "".
            Select Case ResourceServiceType_InvoiceFrequency()
                Case "T"
                    Return "Termly"
                Case "Y"
                    Return "Yearly"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The user label wins; otherwise the language text keyed "InvoiceFrequency" is used.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_InvoiceFrequency_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_InvoiceFrequency", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' In List mode the field is hidden when there is no frequency code. Other modes always show it
    ''' unless a user rule decides otherwise.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_InvoiceFrequency_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Because VB compares Nothing equal to "", a missing lookup also hides
                            ' the field in List mode. For example, "Y" shows it.
                            If ResourceServiceType_InvoiceFrequency = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Per-choice visibility for the Termly option key. Only the user hook decides; Notspecified
    ''' shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_InvoiceFrequency_Termly")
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
    ''' Per-choice visibility for the Yearly option key, with the same rule as Termly.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_InvoiceFrequency_Yearly")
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
    ''' Boolean column AutoSchedule of tblServiceType, read-only.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ResourceServiceType_AutoSchedule As Boolean
        Get
            ' Design mode and a missing lookup (next line) both report False, before and instead
            ' of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.AutoSchedule
        End Get
    End Property

    ''' <summary>
    ''' The user label takes precedence over the language string keyed "AutoSchedule".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_AutoSchedule_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_AutoSchedule", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown by default in every view mode; a user Hide or an unhandled hook result hides it.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_AutoSchedule_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Boolean column ProgressActivitiesDiscountsReApply of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            ' False in the designer without touching the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' No lookup reads as False.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.ProgressActivitiesDiscountsReApply
        End Get
    End Property

    ''' <summary>
    ''' The fallback text is looked up under "ProgressActivitiesDiscountsReApply" when no user label
    ''' exists.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_ProgressActivitiesDiscountsReApply", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' The value of the flag plays no part; with no user rule, the field is visible in every mode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Boolean column IncludeTimeInOfferEmails of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ResourceServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            ' Design mode returns False first; a missing lookup also returns False.
            If Bootstrapper.IsDesignMode Then Return False
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.IncludeTimeInOfferEmails
        End Get
    End Property

    ''' <summary>
    ''' A user label is returned as set; otherwise the language text keyed
    ''' "IncludeTimeInOfferEmails" is used.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_IncludeTimeInOfferEmails", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible by default in List and every other view mode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Boolean column AllowOrganisations of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ResourceServiceType_AllowOrganisations As Boolean
        Get
            ' Design mode and a missing lookup both read as False, so organisations appear not
            ' allowed until a service type is looked up.
            If Bootstrapper.IsDesignMode Then Return False
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.AllowOrganisations
        End Get
    End Property

    ''' <summary>
    ''' The fallback language key is "AllowOrganisations"; a user label wins.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_AllowOrganisations_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_AllowOrganisations", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown unless the user hook hides it; there is no value check in List mode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_AllowOrganisations_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Boolean column AllowIndividuals of tblServiceType, the counterpart of AllowOrganisations.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ResourceServiceType_AllowIndividuals As Boolean
        Get
            ' Reads False in the designer and, on the next line, when no service type is looked
            ' up.
            If Bootstrapper.IsDesignMode Then Return False
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.AllowIndividuals
        End Get
    End Property

    ''' <summary>
    ''' The user label, or else the language text keyed "AllowIndividuals".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_AllowIndividuals_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_AllowIndividuals", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown by default in every view mode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_AllowIndividuals_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid column TeacherActivityType of tblServiceType. No value means no teacher
    ''' activity type is set.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ResourceServiceType_TeacherActivityType As Nullable(Of Guid)
        Get
            ' The designer receives a fixed parsed Guid rather than Nothing, so HasValue is True
            ' in design mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no lookup, the result is a Guid? without a value, which the visibility rule
            ' below treats as empty.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ResourceServiceType_ServiceTypeLK.TeacherActivityType
        End Get
    End Property

    ''' <summary>
    ''' The user label takes precedence over the language string keyed "TeacherActivityType".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_TeacherActivityType_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_TeacherActivityType", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' In List mode, the field shows only when a Guid is present. Other modes show it even when
    ''' empty.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_TeacherActivityType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' HasValue is False both for a missing lookup and for a lookup whose
                            ' TeacherActivityType holds no value; either case hides the field in
                            ' List mode.
                            If ResourceServiceType_TeacherActivityType.HasValue = False Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Boolean column SendNewApplicationToTeacherEmail of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ResourceServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            ' False in design mode and when no service type is looked up.
            If Bootstrapper.IsDesignMode Then Return False
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.SendNewApplicationToTeacherEmail
        End Get
    End Property

    ''' <summary>
    ''' The language fallback is keyed "SendNewApplicationToTeacherEmail" and is used only without a
    ''' user label.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_SendNewApplicationToTeacherEmail", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible by default regardless of view mode or flag value.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Boolean column SendScheduleChangeEmail of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ResourceServiceType_SendScheduleChangeEmail As Boolean
        Get
            ' Design mode and a missing lookup both give False.
            If Bootstrapper.IsDesignMode Then Return False
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.SendScheduleChangeEmail
        End Get
    End Property

    ''' <summary>
    ''' A user label wins; otherwise the language text keyed "SendScheduleChangeEmail" is used.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_SendScheduleChangeEmail", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Boolean column SendCancelEmail of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ResourceServiceType_SendCancelEmail As Boolean
        Get
            ' False for the designer and, on the next line, when the lookup is Nothing.
            If Bootstrapper.IsDesignMode Then Return False
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.SendCancelEmail
        End Get
    End Property

    ''' <summary>
    ''' The fallback language key is "SendCancelEmail".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SendCancelEmail_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_SendCancelEmail", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible by default; only a user Hide or an unhandled hook result hides it.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SendCancelEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Boolean column SendNewApplicationEmail of tblServiceType, read from the looked-up service
    ''' type.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ResourceServiceType_SendNewApplicationEmail As Boolean
        Get
            ' Design mode returns False before the lookup is read; a missing lookup also returns
            ' False.
            If Bootstrapper.IsDesignMode Then Return False
            If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ResourceServiceType_ServiceTypeLK.SendNewApplicationEmail
        End Get
    End Property

    ''' <summary>
    ''' Label keyed "ResourceServiceType_SendNewApplicationEmail" for the user hook; the language
    ''' text keyed "SendNewApplicationEmail" is used when the hook reports False.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ResourceServiceType_SendNewApplicationEmail", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If

            Return strLabel
        End Get
    End Property

#End Region
End Class
