' Exposes the service-type record attached to an invoice line as read-only view-model properties,
' one group per column. Each group has a value getter, a caption getter and a visibility getter,
' and some groups also have a formatted-text getter or per-choice visibility. Values are read on
' every access through ServiceType_ServiceTypeLK using null-conditional access, so a missing
' lookup falls back to Nothing, False or 0, while design mode returns fixed sample values.
' Captions first try a per-field override from UserGetLabelDsc and otherwise use the language
' lookup. Visibility obeys an explicit Hide or Show from UserCodeCheckVisibility first, and can
' then depend on ViewMode and on whether the value is empty.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel


Partial Public Class DLInvoiceLineViewModel
   
#Region "BTable Fields"
    ''' <summary>
    ''' Builds the caption in two steps. UserGetLabelDsc is asked first with the full field key, and
    ''' the language lookup runs only when it returns False, using the short key and an English
    ''' default. When the first step returns True, whatever it left in sRet is returned unchanged,
    ''' even an empty string. Every _Label property below uses this order with its own key pair.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If

            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility always decides the result. Any other
    ''' result falls through to the ViewMode check.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' In View mode the field is hidden when it has nothing to display. In every
                    ' other mode it is shown whatever its content.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' This is a reference check with Is Nothing, not a comparison with "",
                            ' so any value that is not Nothing keeps the field visible in View
                            ' mode.
                            If ServiceType_ResourceServiceType Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

#Region "GenericAttributes"
#End Region
    ''' <summary>
    ''' The attribute links the property to column AssignmentInfo of tblServiceType with a
    ''' 4000-character limit. The getter itself is read-only and checks no length.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' Design mode returns a fixed placeholder so there is text to render. At run time ?.
            ' yields Nothing instead of throwing when no service-type lookup is loaded.
            If Bootstrapper.IsDesignMode = True Then Return "(AssignmentInfo Value)" Else Return ServiceType_ServiceTypeLK?.AssignmentInfo
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' In VB, comparing a String to "" with = treats Nothing as equal to
                            ' empty. So in View mode the field is hidden both when the lookup is
                            ' missing and when the text is blank.
                            If ServiceType_AssignmentInfo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            ' Uses the same placeholder-or-lookup pattern as AssignmentInfo. A missing lookup
            ' gives Nothing, which the View-mode check below treats as empty.
            If Bootstrapper.IsDesignMode = True Then Return "(ApplicationText Value)" Else Return ServiceType_ServiceTypeLK?.ApplicationText
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' Example: in View mode, ApplicationText of "" or Nothing returns
                            ' False and "Apply now" returns True. In any other mode the result is
                            ' True either way.
                            If ServiceType_ApplicationText = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            ' The text is returned exactly as stored, with no trimming. A whitespace-only value
            ' such as " " therefore does not equal "" and keeps the field visible in View mode.
            If Bootstrapper.IsDesignMode = True Then Return "(AcceptedText Value)" Else Return ServiceType_ServiceTypeLK?.AcceptedText
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            If ServiceType_AcceptedText = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            ' This getter keeps no copy of the value. Each read goes back to the current lookup
            ' object, so a replaced lookup shows up on the next read.
            If Bootstrapper.IsDesignMode = True Then Return "(OfferAcceptanceInfo Value)" Else Return ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            If ServiceType_OfferAcceptanceInfo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            ' Read the same way as the other 4000-character text columns. Design mode shows a
            ' placeholder and a missing lookup gives Nothing.
            If Bootstrapper.IsDesignMode = True Then Return "(WithdrawalEmailText Value)" Else Return ServiceType_ServiceTypeLK?.WithdrawalEmailText
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' A blank or missing withdrawal text hides the field only in View
                            ' mode. Explicit Hide and Show results still take priority.
                            If ServiceType_WithdrawalEmailText = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            ' For Boolean fields, ?. produces a nullable Boolean that is Nothing when no lookup
            ' exists, and the two-argument If turns that into False. Design mode also reports
            ' False, so the designer and missing data look the same.
            If Bootstrapper.IsDesignMode = True Then Return False Else Return If(ServiceType_ServiceTypeLK?.DirectPurchase, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        ' Here the ViewMode Select has only Case Else, so unless there is an
                        ' explicit Hide the field stays visible in every mode. That includes View
                        ' mode with a value of False, which is displayed rather than treated as
                        ' empty.
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            ' Uses the same nullable-to-False fallback as DirectPurchase. A missing lookup reads
            ' as False.
            If Bootstrapper.IsDesignMode = True Then Return False Else Return If(ServiceType_ServiceTypeLK?.UseOfferProcess, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        ' Like the other Boolean fields, it has no View-mode hiding, so False
                        ' stays visible.
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            ' Returns False both in design mode and when no lookup is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False Else Return If(ServiceType_ServiceTypeLK?.ProgressSchedules, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            ' Reads the Boolean with a False fallback when no lookup exists.
            If Bootstrapper.IsDesignMode = True Then Return False Else Return If(ServiceType_ServiceTypeLK?.ProgressActivities, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivities", sRet) = False Then
                ' The language key is ProgressActivities, while the English default passed with it
                ' reads Progress Pupils. Only the default text uses that wording, and the key
                ' matches the field name.
                sRet = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            ' Reads the Boolean with the same False fallback as the other flags in this group.
            If Bootstrapper.IsDesignMode = True Then Return False Else Return If(ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' Integer field. Design mode shows 1, and a missing lookup gives 0 through If(…, 0).
            ' Since 0 also hides the field in View mode below, a stored period of 0 and an absent
            ' lookup look the same on read-only screens.
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return If(ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod, 0)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' This is the numeric form of the empty-text check. A value of 0 hides
                            ' the field in View mode, and any other value, such as 7, shows it.
                            If ServiceType_ProgressActivitiesReminderPeriod = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            ' Byte field, where the literal 0 in If(…, 0) is converted to Byte on return. Unlike
            ' the reminder period, its visibility ignores ViewMode, so 0 is still shown in View
            ' mode.
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return If(ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit, 0)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' The Byte holds bit flags that the _Formatted property below decodes. Design mode
            ' returns 1, which formats as Start ASAP.
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return If(ServiceType_ServiceTypeLK?.StartDateOption, 0)
        End Get
    End Property
    ''' <summary>
    ''' Lists the set option bits as text joined by " And ", always in the order 1, 2, 4. For
    ''' example, 5 (bits 1 and 4) gives "Start ASAP And Start Next Term", 6 gives "Start of Term or
    ''' Half Term And Start Next Term", 7 lists all three, and 0 gives an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim sRet As String = ""

            ' When UserGetFormattedValue returns True, decoding is skipped and the text it placed
            ' in sRet is returned.
            If UserGetFormattedValue("ServiceType_StartDateOption", sRet) = False Then
                ' Byte And Integer gives a number, which VB converts to Boolean as nonzero, so
                ' this tests bit 1 alone. No bit at 8 or above is tested, so a value of 8 formats
                ' as an empty string.
                If ServiceType_StartDateOption And 1 Then
                    ' The Then branch is empty, so the separator is added only after existing
                    ' text. The first matching option therefore never starts with " And ".
                    If sRet = "" Then
                    Else
                        sRet = sRet & " And "
                    End If
                    sRet = sRet & "Start ASAP"
                End If
                ' Tests bit 2 on its own. A value of 2 gives just "Start of Term or Half Term".
                If ServiceType_StartDateOption And 2 Then
                    If sRet = "" Then
                    Else
                        sRet = sRet & " And "
                    End If
                    sRet = sRet & "Start of Term or Half Term"
                End If
                ' Bit 4 is tested last, so when it is set its text always ends the list.
                If ServiceType_StartDateOption And 4 Then
                    If sRet = "" Then
                    Else
                        sRet = sRet & " And "
                    End If
                    sRet = sRet & "Start Next Term"
                End If
            End If

            Return sRet
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If

            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Field-level visibility ignores ViewMode, so the option group stays visible in View mode even
    ''' when the value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility does not look at ViewMode or the stored bits. The result is False only
    ''' when UserCodeCheckVisibility returns Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility is looked up by this key string, whose wording differs from the bit 2 text in the
    ''' formatted value. Changing one does not change the other.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the same Hide-only rule as the other two option properties.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            ' Another Byte with a 0 fallback. Its visibility ignores ViewMode, so 0 stays visible.
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return If(ServiceType_ServiceTypeLK?.StartDateOverrun, 0)
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOverrun", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' Single-character code, limited to one character by the attribute. Design mode
            ' returns "T", which formats as Termly, and a missing lookup returns Nothing.
            If Bootstrapper.IsDesignMode = True Then Return "T" Else Return ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property
    ''' <summary>
    ''' Maps the code to a caption: "T" gives Termly, "Y" gives Yearly, and Nothing or any other
    ''' code, such as "M", gives an empty string. This applies unless UserGetFormattedValue supplies
    ''' the text first.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim sRet As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", sRet) = False Then
                ' Nothing is turned into an empty string before any code comparison runs.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    sRet = ""
                Else
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            sRet = "Termly"
                        Case "Y"
                            sRet = "Yearly"
                        ' An unknown code gives empty formatted text but is not changed itself.
                        ' The raw value is still available from ServiceType_InvoiceFrequency.
                        Case Else
                            sRet = ""
                    End Select
                End If
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' In View mode, Nothing or "" hides the field. An unknown code such as
                            ' "M" keeps it visible even though its formatted text is empty.
                            If ServiceType_InvoiceFrequency = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-choice visibility for the Termly option uses the Hide-only rule and does not look at
    ''' ViewMode or the current code.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same Hide-only rule for the Yearly choice.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            ' Boolean read with a False fallback in design mode and when no lookup is loaded.
            If Bootstrapper.IsDesignMode = True Then Return False Else Return If(ServiceType_ServiceTypeLK?.AutoSchedule, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        ' No View-mode hiding applies, so a False value remains displayed.
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            ' Reads the Boolean with the shared False fallback.
            If Bootstrapper.IsDesignMode = True Then Return False Else Return If(ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim sRet As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            ' An explicit Hide or Show decides the result. Otherwise the field is shown in every
            ' mode.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#Region "GenericAttributes"
#End Region
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            ' Last Boolean field in the group, read with the same nullable-to-False fallback.
            If Bootstrapper.IsDesignMode = True Then Return False Else Return If(ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim sRet As String = ""
            ' The caption is resolved in the same order as every other label: UserGetLabelDsc
            ' first, then the language lookup with the English default.
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If

            Return sRet
        End Get
    End Property
#End Region

#Region "SimpleTableFieldsAndRoutines"

#Region "BTable Properties" 

#End Region


#End Region

#Region "BTable Properties" 
#End Region

End Class
