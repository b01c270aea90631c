Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports System.Linq

Partial Public Class DLInvoiceViewModel
    Public ReadOnly Property ShowRejected_ToolTip As String
        Get
            Return _ShowRejected_ToolTip
        End Get
    End Property
    Public ReadOnly Property ShowRejected_Label As String
        Get
            Return _ShowRejected_Label
        End Get
    End Property
    Public ReadOnly Property ShowRejected_Visible As Boolean
        Get
            ' The list is copied while holding a lock on VmList, and Any then runs on the copy
            ' rather than on the live list.
            Dim LinkedJA As List(Of IContactLedgerViewModel)
            SyncLock ContactLedgerViewModelCollection.VmList
                LinkedJA = ContactLedgerViewModelCollection.VmList.ToList
            End SyncLock
            Return LinkedJA.Any(Function(x) x.Status = CommonEngineeringEnums.TransStatusCodeEnum.JournalAuditRejected)
        End Get
    End Property
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "AcademicYearTerm"
                ' Only terms in effect on DataProxyBulkQuery.LookupToday are offered. Each
                ' item must be an ILKAcademicYearTermViewModel or the cast fails.
                Return LKList.Where(Function(a) CType(a, ILKAcademicYearTermViewModel).IsEffective(DataProxyBulkQuery.LookupToday)).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function
    Protected Friend Async Function EnsureDebtorLoadedAsync() As Task
        ' The debtor is fetched once, keyed by the parent ledger's Debtor, and reused
        ' afterwards.
        If CurrentDebtor Is Nothing Then
            Dim d As DLDebtors.DLDebtorsModel = Await GetRecord(Of DLDebtors.DLDebtorsModel)(New DLDebtors.DLDebtorsModel With {.Debtor = ParentInvoiceLedger.Debtor})
            Dim svm As IContactViewModel = CType(ViewModelCreator.GetNewInstance(Of DlDebtorsViewModel), IContactViewModel)
            svm.Model = d
            CurrentDebtor = svm
        End If
    End Function
    Private Async Function LoadAssociatedTransactionsAsync() As Task
        ' Receipts and adjustments are matched on InvoiceId, and refunds and event bookings on
        ' AssociatedTransactionId. All four go into the same collection between RegisterWork
        ' and UnRegisterWork.
        ContactLedgerViewModelCollection.RegisterWork(True)
        Await FillComboChildListAsync(ContactLedgerViewModelCollection, "InvoiceId", 44, "DlReceiptModel")
        Await FillComboChildListAsync(ContactLedgerViewModelCollection, "InvoiceId", 44, "DlAdjustmentModel")
        Await FillComboChildListAsync(ContactLedgerViewModelCollection, "AssociatedTransactionId", 44, "DlRefundModel")
        Await FillComboChildListAsync(ContactLedgerViewModelCollection, "AssociatedTransactionId", 47, "DlEventBookingModel")
        ContactLedgerViewModelCollection.UnRegisterWork()
        ' The flag is set only after all four loads, so Payments does not switch to summing a
        ' partly filled list.
        AssociatedTransactionsLoaded = True
    End Function
    Public Async Function LoadChildInvoiceLinesAsync() As Task(Of ServerReplyContext)
        Return Await FillComboChildListAsync(DLInvoiceLineViewModelCollection, "InvoiceId", 44, "DlInvoiceLineModel")
    End Function
    Public Async Function LoadPaymentScheduleAsync() As Task(Of ServerReplyContext)
        Return Await FillComboChildListAsync(PaymentScheduleViewModelCollection, "InvoiceId", 44, "DlPaymentScheduleModel")
    End Function
    Public Async Function LoadPaymentScheduleLinesAsync() As Task(Of ServerReplyContext)
        ' The matching schedule must already be loaded by LoadPaymentScheduleAsync, because
        ' its line collection is read here.
        Return Await FillComboChildListAsync(PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection, "PaymentSchedule", 46, "DlPaymentScheduleLineModel")
    End Function
    Public Async Function LoadCardTransactionsAsync() As Task(Of ServerReplyContext)
        ' The receipt transaction type is passed as the type argument, and rows are matched on
        ' ReceiptId.
        Return Await FillComboChildListAsync(CardTransactionsViewModelCollection, "ReceiptId", DLReceiptViewModel.DLTransType, "DLCardTransactionModel")
    End Function

End Class
