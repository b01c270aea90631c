' Exposes read-only fields of two lookups on the invoice view model: the debtor contact lookup and
' the payment schedule lookup. Each field follows one pattern: a value property reads through the
' lookup with a null-conditional access, and a label property lets user code supply the text
' before falling back to the language table. Some fields add a formatted property that maps stored
' codes to display text, and each field has a visibility property. Visibility asks user code
' first; only when user code neither hides nor shows the field does the view mode decide, and some
' fields hide empty values in List mode. The load methods fill the cached schedule lookup that
' every PaymentSchedule_ field reads.
Imports Tortenix.Xperios.Core

Public Partial Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region "Debtor - Mobile1"
    ''' <summary>
    ''' Debtor fields read from Debtor_DebtorLK. When that lookup is Nothing, the ?. access yields
    ''' Nothing, so this property returns Nothing instead of throwing.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            ' In design mode it returns fixed text without touching the lookup, so the designer
            ' shows a value and the List-mode rule below keeps the field visible.
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property
    ''' <summary>
    ''' Every _Label property in the file uses the same two steps. UserGetLabelDsc is asked for a
    ''' label under the property's name and returns True when user code supplies one. Only on False
    ''' is the language string fetched, by key "Mobile1" with "Mobile 1" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Every _Visible property with a ViewMode block decides in two stages. User code answers
    ''' first, and Hide or Show wins outright. Any other answer falls through to the view-mode rule.
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            ' Only List mode has a rule here; every other view mode shows the field.
            Select Case ViewMode
                ' In List mode the field is hidden when empty. VB's string = treats Nothing as
                ' equal to "", so an unloaded debtor lookup also hides it, and any non-empty
                ' number shows it.
                Case TortenixCoreEnums.ViewModeEnum.List : If Debtor_Mobile1 = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region

#Region "Debtor - LandLine1"
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' Mirrors Mobile1: the property is Nothing whenever the debtor lookup is not loaded.
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                ' Same rule as Mobile1: LandLine1 being Nothing or "" hides the field in List
                ' mode.
                Case TortenixCoreEnums.ViewModeEnum.List : If Debtor_LandLine1 = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region

#Region "Debtor - ZendevioContactID"
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The type is a nullable Guid, so an unloaded lookup and a contact with no ID both
            ' surface as Nothing.
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                ' This uses Is Nothing rather than = "" because the value is a Guid?. Any ID
                ' present makes the field visible in List mode.
                Case TortenixCoreEnums.ViewModeEnum.List : If Me.Debtor_ZendevioContactID Is Nothing Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region

#Region "Debtor - BlockAllCommunication"
    ''' <summary>
    ''' Unlike the string fields, this Boolean has no List-mode emptiness rule, so its visibility
    ''' depends only on user code.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                ' The Select holds only Case Else, so once user code has passed, the field is
                ' shown in every view mode.
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region

#Region "Debtor - Archive"

    ''' <summary>
    ''' Archive has only a label and a visibility property here; no value property for it is
    ''' declared in this file.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Debtor_Archive", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless user code returns Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region

#Region "LK PaymentSchedule"
    ''' <summary>
    ''' This parameterless overload reads the invoice's own schedule ID and delegates to the
    ''' overload below. It does nothing when no schedule is set, so callers need not check the ID
    ''' first.
    ''' </summary>
    Public Overloads Async Function EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync() As Task
        If Me.PaymentSchedule_PaymentScheduleID Is Nothing = True Then Exit Function
        ' Awaiting here means this task completes only after the lookup is loaded, reused or its
        ' failure reported.
        Await Me.EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync(Me.PaymentSchedule_PaymentScheduleID)
    End Function
    ''' <summary>
    ''' The schedule the invoice is paid by: its PaymentSchedule.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_PaymentScheduleID As Guid?
        Get
            ' The Guid? return type means an invoice without a schedule gives Nothing, which both
            ' load overloads treat as nothing to load.
            Return Me.PaymentSchedule
        End Get
    End Property
    ''' <summary>
    ''' Loads the schedule lookup for PaymentScheduleID. A cached lookup whose ID matches is
    ''' reused; on failure the previous lookup stays.
    ''' </summary>
    Public Overloads Async Function EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync(PaymentScheduleID As Guid?) As Task
        ' An empty ID exits without clearing the cache, so a previously loaded schedule stays in
        ' m_PaymentSchedule_PaymentScheduleLK.
        If PaymentScheduleID Is Nothing Then Exit Function
        ' On a cache hit no request is sent, so repeated calls with the same ID cost nothing. A
        ' different ID, for example after switching schedules, falls through and reloads.
        If Me.m_PaymentSchedule_PaymentScheduleLK IsNot Nothing AndAlso Me.m_PaymentSchedule_PaymentScheduleLK.ID = PaymentScheduleID.Value Then Exit Function
        ' A new proxy is built on every call, with UseMaster and False. The reply carries Success,
        ' ErrorContext and Model, and the steps below use all three.
        Dim reply = Await New Tortenix.Xperios.DataProxy.PaymentScheduleProxy(UseMaster, False).PaymentScheduleLookupItemAsync(PaymentScheduleID.Value)
        If Not reply.Success Then
            ' On failure the error is shown and the method returns before touching the field. No
            ' change notification fires, so bindings keep showing the old lookup.
            BaseViewModel.DisplayErrorMessage("Lookup PaymentSchedule", reply.ErrorContext, Nothing)
            Exit Function
        End If
        ' The field is replaced before any notification, so handlers of the change event and of
        ' LookupPopulated read the new lookup.
        Me.m_PaymentSchedule_PaymentScheduleLK = New LKPaymentScheduleViewModel With {.LKPaymentScheduleModel = reply.Model}
        ' NameOf keeps the raised name in step with the property if it is renamed. LookupPopulated
        ' is then told which lookup was filled, after the change event.
        RaisePropertyChanged(NameOf(PaymentSchedule_PaymentScheduleLK))
        LookupPopulated(NameOf(PaymentSchedule_PaymentScheduleLK))
    End Function
#End Region
#Region "PaymentSchedule - Debtor"
    ''' <summary>
    ''' Schedule fields read from PaymentSchedule_PaymentScheduleLK, which the load overloads above
    ''' fill.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Debtor")>
    Public ReadOnly Property PaymentSchedule_Debtor As Guid
        Get
            ' In design mode this returns a parsed Guid without touching the schedule lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PaymentSchedule_PaymentScheduleLK?.Debtor
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Debtor_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("PaymentSchedule_Debtor", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Schedule Debtor has no List-mode rule; it is shown in every view mode unless user code hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region
#Region "PaymentSchedule - InvoiceType"
    ''' <summary>
    ''' InvoiceType is a Byte code; its display text comes from
    ''' PaymentSchedule_InvoiceType_Formatted.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "InvoiceType")>
    Public ReadOnly Property PaymentSchedule_InvoiceType As Byte
        Get
            ' Design mode returns code 1, which the formatter below shows as "Yearly Invoice".
            If Bootstrapper.IsDesignMode Then Return 1
            Return PaymentSchedule_PaymentScheduleLK?.InvoiceType
        End Get
    End Property
    ''' <summary>
    ''' Formatting follows the label pattern. UserGetFormattedValue lets user code supply the text,
    ''' and only when it returns False is the built-in code table below used.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InvoiceType_Formatted As String
        Get
            Dim sFormattedValue As String = ""
            If UserGetFormattedValue("PaymentSchedule_InvoiceType", sFormattedValue) = False Then
                ' Select Case matches by value, so the order of the cases does not matter. For
                ' example, code 12 gives "Event" and code 2 gives "Termly Invoice".
                Select Case PaymentSchedule_InvoiceType
                    Case 1 : sFormattedValue = "Yearly Invoice"
                    Case 11 : sFormattedValue = "Audition"
                    Case 12 : sFormattedValue = "Event"
                    Case 13 : sFormattedValue = "Study"
                    Case 15 : sFormattedValue = "Exams Sessions"
                    Case 2 : sFormattedValue = "Termly Invoice"
                    Case 4 : sFormattedValue = "School Invoice"
                    ' Codes 3 and 14 are listed but produce the same empty text as any unlisted
                    ' code, so the field displays blank for them.
                    Case 3 : sFormattedValue = ""
                    Case 14 : sFormattedValue = ""
                    Case Else : sFormattedValue = ""
                End Select
            End If
            Return sFormattedValue
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_InvoiceType_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("PaymentSchedule_InvoiceType", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' There is no List-mode rule here, so a schedule with an unlisted invoice type still shows the
    ''' field, with blank formatted text.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case Else : Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' These per-option properties consult user code only. Any answer other than Hide returns True,
    ''' so they default to visible and ignore the view mode. User code must match the keys exactly
    ''' as written here.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The study option follows the same rule: it is visible unless user code returns Hide for its
    ''' key.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The school option is likewise hidden only by an explicit Hide from user code.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InvoiceType_SchoolInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_SchoolInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region
#Region "PaymentSchedule - InstallmentOption"
    ''' <summary>
    ''' InstallmentOption is a one-character code; the formatter below recognises "M" and "T".
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property PaymentSchedule_InstallmentOption As String
        Get
            ' Design mode returns "M", which the formatter shows as "Payment per Month".
            If Bootstrapper.IsDesignMode Then Return "M"
            Return PaymentSchedule_PaymentScheduleLK?.InstallmentOption
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Formatted As String
        Get
            Dim sFormattedValue As String = ""
            If UserGetFormattedValue("PaymentSchedule_InstallmentOption", sFormattedValue) = False Then
                ' Nothing is checked before the Select, so an unloaded schedule lookup formats to
                ' an empty string.
                If Me.PaymentSchedule_InstallmentOption Is Nothing = True Then
                    sFormattedValue = ""
                Else
                    Select Case Me.PaymentSchedule_InstallmentOption
                        ' For example, "T" becomes "Payment per Term", and any other code falls to
                        ' Case Else and displays blank.
                        Case "M" : sFormattedValue = "Payment per Month"
                        Case "T" : sFormattedValue = "Payment per Term"
                        Case Else : sFormattedValue = ""
                    End Select
                End If
            End If
            Return sFormattedValue
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("PaymentSchedule_InstallmentOption", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                ' List mode hides the field for both "" and Nothing, since VB's string = treats
                ' Nothing as "".
                Case TortenixCoreEnums.ViewModeEnum.List : If Me.PaymentSchedule_InstallmentOption = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Like the invoice-type options, the monthly and termly entries default to visible; only a
    ''' Hide from user code removes them.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region
#Region "PaymentSchedule - Status"
    ''' <summary>
    ''' Status is a single-letter code, turned into text by PaymentSchedule_Status_Formatted.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Status", MaxLength:=1)>
    Public ReadOnly Property PaymentSchedule_Status As String
        Get
            ' Design mode returns "A", which the formatter shows as "Active".
            If Bootstrapper.IsDesignMode Then Return "A"
            Return PaymentSchedule_PaymentScheduleLK?.Status
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Status_Formatted As String
        Get
            Dim sFormattedValue As String = ""
            If UserGetFormattedValue("PaymentSchedule_Status", sFormattedValue) = False Then
                ' The Nothing check comes first, so an unloaded lookup shows blank rather than
                ' reaching the Select.
                If Me.PaymentSchedule_Status Is Nothing = True Then
                    sFormattedValue = ""
                Else
                    ' Seven letters are recognised. For example, "H" gives "Hold" and "N" gives
                    ' "New Schedule"; any other letter shows blank.
                    Select Case Me.PaymentSchedule_Status
                        Case "A" : sFormattedValue = "Active"
                        Case "C" : sFormattedValue = "Cancelled"
                        Case "E" : sFormattedValue = "End of Schedule"
                        Case "H" : sFormattedValue = "Hold"
                        Case "M" : sFormattedValue = "Modified Schedule"
                        Case "N" : sFormattedValue = "New Schedule"
                        Case "P" : sFormattedValue = "Processing"
                        Case Else : sFormattedValue = ""
                    End Select
                End If
            End If
            Return sFormattedValue
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Status_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("PaymentSchedule_Status", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                ' List mode hides the field when Status is Nothing or "", because VB's string =
                ' treats both as equal.
                Case TortenixCoreEnums.ViewModeEnum.List : If Me.PaymentSchedule_Status = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each status entry below has its own user-code key and, with no view-mode rule, is hidden
    ''' only when user code returns Hide.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Status_EndOfSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_EndOfSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Status_Hold_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Hold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Status_ModifiedSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_ModifiedSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Status_NewSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_NewSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_Status_Processing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Processing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region
#Region "PaymentSchedule - AcademicYear"
    ''' <summary>
    ''' AcademicYear is a non-nullable Guid, unlike AcademicYearTerm below. It has no List-mode
    ''' rule, so only user code can hide it.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "AcademicYear")>
    Public ReadOnly Property PaymentSchedule_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PaymentSchedule_PaymentScheduleLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_AcademicYear_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("PaymentSchedule_AcademicYear", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region
#Region "PaymentSchedule - AcademicYearTerm"
    ''' <summary>
    ''' AcademicYearTerm is a Guid?, so a schedule without a term, or an unloaded lookup, yields
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "AcademicYearTerm")>
    Public ReadOnly Property PaymentSchedule_AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PaymentSchedule_PaymentScheduleLK?.AcademicYearTerm
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_AcademicYearTerm_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("PaymentSchedule_AcademicYearTerm", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                ' In List mode the field is hidden when the term is Nothing and shown for any term
                ' ID.
                Case TortenixCoreEnums.ViewModeEnum.List : If Me.PaymentSchedule_AcademicYearTerm Is Nothing Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region
#Region "PaymentSchedule - CardAttached"
    ''' <summary>
    ''' The card flag is read from the schedule lookup. Like the debtor Boolean, it has no List-mode
    ''' emptiness rule.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CardAttached")>
    Public ReadOnly Property PaymentSchedule_CardAttached As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PaymentSchedule_PaymentScheduleLK?.CardAttached
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_CardAttached_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("PaymentSchedule_CardAttached", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("CardAttached", "Card Attached")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible in every view mode unless user code returns Hide for PaymentSchedule_CardAttached.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_CardAttached_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_CardAttached")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Select Case ViewMode
                Case Else : Return True
            End Select
        End Get
    End Property
#End Region

End Class
