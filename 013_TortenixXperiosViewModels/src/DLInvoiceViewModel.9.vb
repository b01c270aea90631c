' Invoice view model for the debtor ledger. It works out outstanding, receipt and refund figures
' from the invoice value and payments, supplies localized labels and tooltips for the invoice
' screen, and loads related data only when asked: associated transactions, invoice lines, payment
' schedule and its lines, card transactions and the debtor. Outstanding drives RefundDue, and
' RefundDue drives its formatted text, tooltip and visibility; RefreshInvoiceSummaryValues raises
' change notifications for these computed values after a status change is saved. Choosing a
' related transaction stores it on the shared ContactLedgerViewModelCollection and may start
' background loads of card transactions or refund lines.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports System.Linq

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel


#Region "Properties"
    ''' <summary>
    ''' Set to True by LoadAssociatedTransactionsAsync before the server request is awaited, so a
    ''' second call made while the first is still running skips the request, and a failed request is
    ''' not repeated by EnsureAssociatedTransactionsLoadedAsync.
    ''' </summary>
    Public Property AssociatedTransactionsLoaded As Boolean = False
    ''' <summary>
    ''' Read by the CurrentRelatedTransaction setter; while True, selecting a receipt that has a
    ''' card transaction starts no background card load.
    ''' </summary>
    Public Property CardTransactionsLoaded As Boolean = False
    Public ReadOnly Property DebtorEmailName As String
        Get
            ' Starts with the full "Title First Last" form and replaces it with the first name
            ' alone when that name is longer than two characters. For example, "Mr", "Jo", "Smith"
            ' gives "Mr Jo Smith", while a first name of "Anna" gives just "Anna".
            Dim emailName As String = Debtor_Title & " " & Debtor_FirstName & " " & Debtor_LastName
            If Debtor_FirstName.Length > 2 Then
                emailName = Debtor_FirstName
            End If
            Return emailName
        End Get
    End Property
    Public ReadOnly Property Outstanding As Decimal
        Get
            ' A positive value is still owed and a negative value means overpaid. For example, an
            ' invoice of 100 with payments of 120 gives -20, which RefundDue turns into 20.
            Return InvoiceTransValue - Payments
        End Get
    End Property
    Public Overrides ReadOnly Property Allocated_Colour As TortenixCoreEnums.StandardColoursEnum
        Get
            ' Unless the base colour is ForegroundContrast4, any nonzero outstanding value,
            ' whether owed or overpaid, switches the colour to ForegroundContrast1; in every other
            ' case the base colour is returned.
            If AllocatedBaseColour <> TortenixCoreEnums.StandardColoursEnum.ForegroundContrast4 Then
                If Outstanding <> 0 Then Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast1
                Return AllocatedBaseColour
            End If
            Return AllocatedBaseColour
        End Get
    End Property
    Public ReadOnly Property Outstanding_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Outstanding_ToolTip", "Outstanding value of this invoice")
        End Get
    End Property
    Public Overrides ReadOnly Property Outstanding_Formatted As String
        Get
            ' Formats as currency using the current culture; InvoiceTransValue_Formatted and the
            ' line totals use the same "c" format.
            Return String.Format("{0:c}", Outstanding)
        End Get
    End Property
    Public ReadOnly Property Outstanding_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Outstanding_Label", "Outstanding")
        End Get
    End Property
    Public ReadOnly Property Payments_Formatted As String
        Get
            Return String.Format("{0:c}", Payments)
        End Get
    End Property
    Public ReadOnly Property Payments_ToolTip As String
        Get
            Return "Sum of Receipts less any Refunds"
        End Get
    End Property
    Public ReadOnly Property Payments_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Payments_Label", "Receipts & Adj's")
        End Get
    End Property
    Public ReadOnly Property Payments_Visible As Boolean
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property RefundDue_Formatted As String
        Get
            ' Shows "n/a" instead of a zero currency amount when nothing is to be refunded.
            If RefundDue = 0 Then Return "n/a"
            Return String.Format("{0:c}", RefundDue)
        End Get
    End Property
    Public ReadOnly Property RefundDue_ToolTip As String
        Get
            ' Picks a message by checking the shared collection for pending ("P") items. A pending
            ' adjustment is checked before a pending refund, so it wins when both exist; with
            ' neither, the generic "refund required" text is used, and with no collection the
            ' result is an empty string.
            If ContactLedgerViewModelCollection Is Nothing Then Return ""
            If ContactLedgerViewModelCollection.VmList.Where(Function(x) x.TransType = DLAdjustmentViewModel.DLTransType And x.Status = "P").FirstOrDefault IsNot Nothing Then Return XperiosLanguage.GetLanguageString("RefundDue_ToolTip", "Refund will be processed when Adjustment is Authorised")
            If ContactLedgerViewModelCollection.VmList.Where(Function(x) x.TransType = DLRefundViewModel.DLTransType And x.Status = "P").FirstOrDefault IsNot Nothing Then Return XperiosLanguage.GetLanguageString("RefundWaiting_ToolTip", "Refund is waiting to be Authorised")
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "A refund is required")
        End Get
    End Property
    Public ReadOnly Property RefundDue As Decimal
        Get
            ' Keeps only the overpaid part, as a positive number. Outstanding of -20 gives 20,
            ' while 0 or 15 gives 0.
            If Outstanding >= 0 Then Return 0
            Return -Outstanding
        End Get
    End Property
    Public ReadOnly Property RefundDue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundDue_Label", "Refund Due")
        End Get
    End Property
    Public ReadOnly Property RefundDue_Visible As Boolean
        Get
            ' True only when the invoice is overpaid, because RefundDue is never negative.
            Return Not RefundDue = 0
        End Get
    End Property
    Public Property CurrentRelatedTransaction As IContactLedgerViewModel
        Get
            ' The selection is stored on the shared collection rather than on this item, so every
            ' view model that reads that collection sees the same current related transaction.
            Return ContactLedgerViewModelCollection.CurrentRelatedTransaction
        End Get
        Set(ByVal value As IContactLedgerViewModel)
            ' The value is stored first, so that the later checks read it back through the getter.
            ContactLedgerViewModelCollection.CurrentRelatedTransaction = value
            RaisePropertyChanged("CurrentRelatedTransaction")
            If CurrentRelatedTransaction IsNot Nothing Then
                If CurrentRelatedTransaction.TransType = DLReceiptViewModel.DLTransType Then
                    ' For a receipt linked to a card transaction, the card data is loaded on a
                    ' thread-pool task that is not awaited. The setter returns at once and the
                    ' load finishes later.
                    If CType(CurrentRelatedTransaction, DLReceiptViewModel).CardTransaction.HasValue AndAlso CardTransactionsLoaded = False Then Task.Run(Async Function()
                                                                                                                                                              Await CType(CurrentRelatedTransaction, DLReceiptViewModel).EnsureCardTransactionLoadedAsync()
                                                                                                                                                          End Function)
                End If
                If CurrentRelatedTransaction.TransType = DLRefundViewModel.DLTransType Then
                    ' A refund whose lines are not yet loaded has them fetched by its TransID in
                    ' the background, also without being awaited.
                    If CType(CurrentRelatedTransaction, DLRefundViewModel).DLRefundLinesLoaded = False Then Task.Run(Async Function() Await CType(CurrentRelatedTransaction, DLRefundViewModel).DLRefundLineViewModelCollection.GetLookupByTransIDAsync(CurrentRelatedTransaction.TransID, True))
                End If
            End If
        End Set
    End Property
    Public Property ShowRejected As Boolean
        Get
            Return m_ShowRejected
        End Get
        Set(ByVal value As Boolean)
            ' ChangePropertyValue returns False when the value is unchanged, so no notifications
            ' are raised. A real change also raises RelatedTransactions so that bindings to that
            ' list are refreshed.
            If Not ChangePropertyValue(m_ShowRejected, value, "") Then Exit Property
            RaisePropertyChanged("ShowRejected")
            RaisePropertyChanged("RelatedTransactions")
        End Set
    End Property
    Public ReadOnly Property InvoiceTransValue_Formatted As String
        Get
            Return InvoiceTransValue.ToString("c")
        End Get
    End Property
    Public ReadOnly Property LastCardPaymentStatus_ToolTip As String
        Get
            Return "Last Card Payment Status"
        End Get
    End Property
    Public ReadOnly Property LastCardPaymentStatus_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
        End Get
    End Property
    Public ReadOnly Property AssociatedInvoice_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AssociatedInvoice_Label", "Associated Invoice")
        End Get
    End Property
    Public ReadOnly Property Line_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Line_Label", "Line")
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LedgerCodeDesc_ColLabel", "Ledger Code desc")
        End Get
    End Property
    Public ReadOnly Property Code_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Code_Label", "Code")
        End Get
    End Property
    Public ReadOnly Property Fee_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Fee", "Fee")
        End Get
    End Property
    Public ReadOnly Property Sub_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Sub_Label", "Sub Total")
        End Get
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("VATCode", "VAT Code")
        End Get
    End Property
    Public ReadOnly Property VAT_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("VAT_Label", "VAT")
        End Get
    End Property
    Public ReadOnly Property Total_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Total_Label", "Total")
        End Get
    End Property
    Public ReadOnly Property Discount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    Public ReadOnly Property Debtor_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property
    Public ReadOnly Property InvoiceDetail_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceDetail_Header", "Invoice Detail")
        End Get
    End Property
    Public ReadOnly Property RelatedTransactions_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("RelatedTransactions_Header", "Allocated Transactions")
        End Get
    End Property
    Public ReadOnly Property Ledger_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Ledger_Label", "No transactions have been posted against this invoice")
        End Get
    End Property
    Public ReadOnly Property Payment_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Payment_Header", "Allocated to Payment Schedule")
        End Get
    End Property
    Public ReadOnly Property Payment_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Payment_Label", "A Payment Schedule has not been defined")
        End Get
    End Property
    Public ReadOnly Property Card_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("CardTransactions_Label", "Card Transactions")
        End Get
    End Property
    Public ReadOnly Property Card_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Card_Label", "No card transactions have been made against this invoice")
        End Get
    End Property
    Public ReadOnly Property Name_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property
    Public ReadOnly Property LineGoodsTotal As Decimal
        Get
            ' Adds up GoodsValue over every invoice line loaded so far, working in Double and
            ' returning the result as Decimal. The total is 0 until LoadChildInvoiceLinesAsync has
            ' filled the collection; for example, lines of 10.00 and 25.50 give 35.50.
            Dim t As Double = 0
            For Each line As DLInvoiceLineViewModel In DLInvoiceLineViewModelCollection.VmList
                t += Convert.ToDouble(line.GoodsValue)
            Next
            Return t
        End Get
    End Property
    Public ReadOnly Property LineGoodsTotal_Formatted As String
        Get
            Return LineGoodsTotal.ToString("c")
        End Get
    End Property
    Public ReadOnly Property LineVATTotal As Decimal
        Get
            ' Adds up VATValue across the loaded invoice lines in the same way as LineGoodsTotal,
            ' and is 0 when no lines are loaded.
            Dim t As Double = 0
            For Each line As DLInvoiceLineViewModel In DLInvoiceLineViewModelCollection.VmList
                t += Convert.ToDouble(line.VATValue)
            Next
            Return t
        End Get
    End Property
    Public ReadOnly Property LineVATTotal_Formatted As String
        Get
            Return LineVATTotal.ToString("c")
        End Get
    End Property
    Public ReadOnly Property LineTransValueTotal_Formatted As String
        Get
            ' Adds the two line totals and formats the sum as currency. For example, goods of
            ' 35.50 and VAT of 7.10 give 42.60.
            Return (LineGoodsTotal + LineVATTotal).ToString("c")
        End Get
    End Property
    Public ReadOnly Property Debit_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Debit_Label", "Debit")
        End Get
    End Property
    Public ReadOnly Property Credit_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Credit_Label", "Credit")
        End Get
    End Property
#End Region

#Region "Functions"
    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Passes the work to the base class load, which fetches the item only when required, and
        ' returns that load's reply.
        Return Await LoadItemIfRequiredAsync()
    End Function
    Public Overrides Sub ViewModeChanged()
        ' Passes the new view mode on to the payment schedule collection, when it exists, before
        ' the base handling runs.
        If PaymentScheduleViewModelCollection IsNot Nothing Then PaymentScheduleViewModelCollection.ViewMode = ViewMode
        MyBase.ViewModeChanged()
    End Sub
    Public Overrides Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
        ' Only "TransValue" gets its own label, "Invoiced". Returning False leaves FormattedValue
        ' untouched so that the caller uses its default label.
        Select Case PropertyName
            Case "TransValue"
                FormattedValue = XperiosLanguage.GetLanguageString("Invoiced", "Invoiced")
                Return True
            Case Else
                Return False
        End Select
    End Function
    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String
        Select Case PropertyName
            ' An empty string means no custom tooltip for that property.
            Case "TransValue"
                Return "Nett Invoice Value"
            Case Else
                Return ""
        End Select
    End Function
    Protected Overrides Sub BubbleUpMessage(ByVal ViewModelMessage As Integer, ByVal ViewModel As IBaseViewModel)
        ' Messages go straight to the view model that owns the parent collection, skipping the
        ' base class handling.
        ParentCollection.ParentViewModel.BubbleUpMessage(ViewModelMessage, ViewModel)
    End Sub
    Public Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        ' AcademicYearTerm is shown only for termly invoices. Each invoice-type option is shown
        ' only if at least one service type in the parent collection's AvailableServiceTypeLK
        ' matches it, by invoice frequency "Y" or "T" or by service type category. Any other
        ' property falls back to the base rules.
        Select Case PropertyName
            Case "AcademicYearTerm"
                Return If(InvoiceType = DLInvoiceModel.InvoiceTypeEnum.TermlyInvoice, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Collapsed)
            Case "InvoiceType_YearlyInvoice"
                Return If(ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.InvoiceFrequency = "Y"), TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Collapsed)
            Case "InvoiceType_TermlyInvoice"
                Return If(ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.InvoiceFrequency = "T"), TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Collapsed)
            Case "InvoiceType_AuditionInvoice"
                Return If(ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Auditions), TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Collapsed)
            Case "InvoiceType_EventInvoice"
                Return If(ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Events), TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Collapsed)
            Case "InvoiceType_StudyInvoice"
                Return If(ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Study), TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Collapsed)
            Case "InvoiceType_ExamSessionInvoice"
                Return If(ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ExamsSessions), TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Collapsed)
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "AcademicYearTerm"
                ' Keeps only terms that are effective on DataProxyBulkQuery.LookupToday. The CType
                ' requires every item in the list to implement ILKAcademicYearTermViewModel,
                ' otherwise it throws InvalidCastException.
                Return LKList.Where(Function(a) CType(a, ILKAcademicYearTermViewModel).IsEffective(DataProxyBulkQuery.LookupToday)).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function
    Protected Friend Async Function EnsureDebtorLoadedAsync() As Task
        ' Fetches only when no debtor is cached. It looks up the record by
        ' ParentInvoiceLedger.Debtor and wraps it in a new DlDebtorsViewModel, so later calls
        ' reuse that instance.
        If CurrentDebtor Is Nothing Then
            Dim d As DLDebtors.DLDebtorsModel = Await GetRecord(Of DLDebtors.DLDebtorsModel)(New DLDebtors.DLDebtorsModel With {.Debtor = ParentInvoiceLedger.Debtor})
            Dim svm As IContactViewModel = CType(ViewModelCreator.GetNewInstance(Of DlDebtorsViewModel), IContactViewModel)
            svm.Model = d
            CurrentDebtor = svm
        End If
    End Function
    Public Async Function ToggleInvoiceStatusAsync() As Task
        ' Saves only when ToggleStatus returns True. Only a successful save refreshes the summary
        ' figures and raises Transitioned; a failed save changes no notifications.
        If CurrentInvoice.ToggleStatus Then
            Dim response = Await CurrentInvoice.SaveRecordAsync
            If response.Success Then
                RefreshInvoiceSummaryValues()
                RaisePropertyChanged("Transitioned")
            End If
        End If
    End Function
    Public Async Function EnsureAssociatedTransactionsLoadedAsync() As Task
        ' Skips the load when the flag is already set; LoadAssociatedTransactionsAsync checks the
        ' same flag again itself.
        If Not AssociatedTransactionsLoaded Then
            Await LoadAssociatedTransactionsAsync()
        End If
    End Function
	Private Async Function LoadAssociatedTransactionsAsync() As Task

		If AssociatedTransactionsLoaded = False Then

			' The flag is set before the await, so it stays True even when the request below
			' fails.
			AssociatedTransactionsLoaded = True

			Dim server_reply_context = Await ParentCollection.LoadLookupAssociatedTransactionsAsync(Debtor, TransID)

			' On failure the error is shown and the method returns before loading the invoice
			' lines.
			If server_reply_context.Success = False Then

				DisplayErrorMessage("Load Ledger Transactions", server_reply_context.ErrorContext, Nothing)

				Return

			End If

		End If

		' Reached both after a successful first load and when the associated transactions were
		' already loaded, so the invoice lines are requested again on each such call.
		Dim reply_context = Await LoadChildInvoiceLinesAsync()

		If reply_context.Success = False Then

			DisplayErrorMessage("Load Ledger Transactions", reply_context.ErrorContext, Nothing)

		End If


	End Function
    Public Async Function LoadChildInvoiceLinesAsync() As Task(Of ServerReplyContext)
        ' Fills the invoice line collection, keyed by "InvoiceId", through the base
        ' FillComboChildListAsync helper; LineGoodsTotal and LineVATTotal read from this
        ' collection.
        Return Await FillComboChildListAsync(DLInvoiceLineViewModelCollection, "InvoiceId", 44, "DlInvoiceLineModel")
    End Function
    Public Async Function LoadPaymentScheduleAsync() As Task(Of ServerReplyContext)
        ' Fills the payment schedule collection with the same helper and key that
        ' LoadChildInvoiceLinesAsync uses; PaymentScheduleViewModel searches this collection.
        Return Await FillComboChildListAsync(PaymentScheduleViewModelCollection, "InvoiceId", 44, "DlPaymentScheduleModel")
    End Function
    Public ReadOnly Property PaymentScheduleViewModel As PaymentScheduleViewModel
        Get
            ' Returns Nothing when the invoice has no schedule id. Otherwise it returns the first
            ' loaded schedule with a matching id, or Nothing when LoadPaymentScheduleAsync has not
            ' yet brought that schedule in.
            If PaymentSchedule.HasValue = False Then Return Nothing
            Return PaymentScheduleViewModelCollection.VmList.Where(Function(x) x.PaymentSchedule = PaymentSchedule).FirstOrDefault
        End Get
    End Property
    Public Async Function LoadPaymentScheduleLinesAsync() As Task(Of ServerReplyContext)
        ' Needs PaymentScheduleViewModel to be non-null, which means a schedule id must be set and
        ' LoadPaymentScheduleAsync must have run. The lines are loaded only while the schedule's
        ' line collection is Nothing.
        If PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection Is Nothing Then
            Dim reply = Await PaymentScheduleViewModel.LoadLookupPaymentScheduleLinesAsync()
            If reply.Success = False Then
                DisplayErrorMessage("LoadAsync Card Schedule Lines", reply.ErrorContext, True, Nothing)
                ' On failure the error is shown and the converted reply goes back to the caller.
                Return reply.ToServerReplyContext()
            End If

            ' Raised on the schedule view model itself so that bindings pick up the newly created
            ' line collection.
            PaymentScheduleViewModel.RaisePropertyChanged("PaymentScheduleLineViewModelCollection")
        End If

        ' A new ServerReplyContext is returned both after a fresh load and when the lines were
        ' already present.
        Return New ServerReplyContext()
    End Function
    Public Async Function LoadCardTransactionsAsync() As Task(Of ServerReplyContext)
        ' Fills the card transaction collection keyed by "ReceiptId", passing
        ' DLReceiptViewModel.DLTransType where the invoice loaders pass 44.
        Return Await FillComboChildListAsync(CardTransactionViewModelCollection, "ReceiptId", DLReceiptViewModel.DLTransType, "DLCardTransactionModel")
    End Function
    Public Sub RefreshInvoiceSummaryValues()
        ' Computed properties raise no change events of their own, so these names are raised here
        ' after the invoice changes; ToggleInvoiceStatusAsync calls this after a successful save.
        RaisePropertyChanged("TransValue_Formatted")
        RaisePropertyChanged("Payments_Formatted")
        RaisePropertyChanged("RefundDue_Formatted")
        RaisePropertyChanged("RefundDue_ToolTip")
        RaisePropertyChanged("RefundDue_Visible")
        RaisePropertyChanged("Outstanding_Formatted")
        RaisePropertyChanged("InvoicedValue_Formatted")
        RaisePropertyChanged("RelatedTransactions")
        RaisePropertyChanged("PaymentScheduleViewModel")
        RaisePropertyChanged("InvoiceTransValue_Formatted")
    End Sub
#End Region

End Class
