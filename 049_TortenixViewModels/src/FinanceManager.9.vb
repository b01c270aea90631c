' Posts three kinds of debtor-ledger change against an invoice: a pending refund, a returned
' receipt, and the rejection of an adjustment line. Each method creates its FinanceManager
' collection on first use, builds a new or fetched view model, and sets
' ContainingUpdateableViewModel.Modified so the parent container holds unsaved changes. The
' receipt and rejection paths load invoice detail first and, when a card schedule entry is
' selected, reload it and pass a negated value to ChangePaymentScheduleAsync. The refund and
' receipt paths then reload the invoice's associated transactions and append a matching
' Debtor_SelectLedgerModel row, so the ledger list shows the new entry before it is saved. A
' failing reply is returned to the caller, some after DisplayErrorMessage; otherwise a new
' ServerReplyContext is returned.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels


Partial Public Class FinanceManager

#Region "Post Transaction functions"

#Region "Post Credit Functions"

  ''' <summary>
  ''' Builds a pending refund for the invoice in PostTransactionViewModel, taking Debtor and
  ''' InvoiceTransID from the invoice and the date and narrative from the post view model. A zero
  ''' RefundValue does nothing. If CreateInstance returns False, nothing is posted, and the method
  ''' still returns a new ServerReplyContext.
  ''' </summary>
  Private Async Function PostDLRefundAsync(
                           ByVal PostTransactionViewModel As PostTransactionViewModel,
                           ByVal RefundValue As Decimal) _
                      As Task(Of ServerReplyContext)
    '
    ' post DL Refund transaction
    '
    If RefundValue <> Decimal.Zero Then
      ' The collection is created once and reused by later refunds, so it stays tied to the pupil
      ' activity passed on the first call.
      If DLRefundViewModelCollection Is Nothing Then
        DLRefundViewModelCollection = New DLRefundViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, PostTransactionViewModel.PupilActivityViewModel, True)
      End If

      ' The two Nothing arguments are passed as they stand; the refund is filled in field by field
      ' below instead.
      Dim DLRefundViewModel = New DLRefundViewModel(DLRefundViewModelCollection, True, Nothing, Nothing)
      If DLRefundViewModel.CreateInstance(Of DLRefundModel) Then
        With DLRefundViewModel
          ' TransNo is left at 0 for the new refund, while the fresh TransID is reused as the
          ' ledger row's TransID further down to link the two.
          .TransNo = 0
          .Debtor = PostTransactionViewModel.DLInvoiceViewModel.Debtor
          .TransID = System.Guid.NewGuid
          .TransDate = PostTransactionViewModel.TransDate
          .TransValue = RefundValue
          .Narrative = PostTransactionViewModel.Narrative
          .InvoiceTransID = PostTransactionViewModel.DLInvoiceViewModel.TransID
          .CreatedBy = EnsembleViewModel.CurrentUser.ContactModel.ContactID
          ' The status "P" goes with the "Pending" StatusDetail given to the ledger row built for
          ' this refund.
          .Status = "P"
        End With

        ' Set before the reload, so the refund stays flagged as unsaved even when loading
        ' associated transactions fails.
        ContainingUpdateableViewModel.Modified = True

        ' reload associated transactions
        Dim ServerReplyContext = Await PostTransactionViewModel.DLInvoiceViewModel.LoadAssociatedTransactionsAsync
        If ServerReplyContext.Success Then
          '
          ' update associated transactions
          '
          Dim Debtor_SelectLedgerModel = New Debtor_SelectLedgerModel
          With Debtor_SelectLedgerModel
            .AdjReason = "" 'This adjustment reason has no User interface. to adjust Reason enter in Narrative
            ' The refund amount is carried in RequestedValue, while TransValue below stays 0.
            .RequestedValue = DLRefundViewModel.TransValue
            .StatusDetail = "Pending"
            .TransDate = DLRefundViewModel.TransDate
            .TransTypeAbbr = "RFD"
            .TransValue = 0.00  ' this will be some other transaction which updates the Debtor Account balance
            .CreatedBy = EnsembleViewModel.CurrentUser.ContactModel.ContactID
            .CreatedByName = String.Concat(EnsembleViewModel.CurrentUser.ContactModel.FirstName, " ", EnsembleViewModel.CurrentUser.ContactModel.LastName)
            .Narrative1 = DLRefundViewModel.Narrative
            .TransType = TransTypeEnum.DebtorLedgerRefund
            .TransID = DLRefundViewModel.TransID
          End With
          PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.Add(Debtor_SelectLedgerModel)
          ' Called straight after Add, so the selection is refreshed with the new row already in
          ' the list.
          PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.SetSelected(-1, True)
          PostTransactionViewModel.DLInvoiceViewModel.ShowAllocatedTransactions = True  ' force allocated transactions to be displayed
          ' Notifies bound views to re-read the filtered list, which now includes the new row and
          ' the allocated transactions switched on above.
          PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.RaisePropertyChanged("vmFilteredList")

        Else
          BaseViewModel.DisplayErrorMessage("Load Associated Transactions", ServerReplyContext.ErrorContext)
          Return ServerReplyContext
        End If
      End If
    End If

    Return New ServerReplyContext
  End Function


#End Region

#Region "Post Returned Receipt"

  ''' <summary>
  ''' Posts a receipt that reverses the ledger row currently selected on the invoice, copying its
  ''' debtor and value. LoadDLInvoiceDetail must succeed first; its failing reply is returned
  ''' without a message. The card schedule is changed only when a schedule entry is selected, and
  ''' the ledger row and PaidValue are updated only after the associated transactions reload.
  ''' </summary>
  Public Async Function PostDelegateReturnedReceiptAsync(
                      ByVal PostTransactionViewModel As PostTransactionViewModel) _
                 As Task(Of ServerReplyContext)
    '
    ' post DL Receipt transaction
    '
    If DLReceiptViewModelCollection Is Nothing Then
      DLReceiptViewModelCollection = New DLReceiptViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, PostTransactionViewModel.PupilActivityViewModel, True)
    End If
    '
    ' get delegate receipt
    '
    Dim ServerReplyContext = Await LoadDLInvoiceDetail(PostTransactionViewModel.DLInvoiceViewModel)
    If ServerReplyContext.Success = False Then Return ServerReplyContext

    ' tr is the selected ledger row; its Debtor, TransValue and TransNo feed the new receipt.
    ' TransValue is read through .Value.
    Dim tr = PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.CurrentListViewModel

    '
    ' create invoice model
    '
    Dim DLReceiptViewModel = New DLReceiptViewModel(DLReceiptViewModelCollection, True)
    If DLReceiptViewModel.CreateInstance(Of DLReceiptModel) Then

      With DLReceiptViewModel
        .TransNo = 0
        .Debtor = tr.Debtor
        .TransID = System.Guid.NewGuid
        ' Dated with the current time, unlike the refund, which takes
        ' PostTransactionViewModel.TransDate.
        .TransDate = System.DateTime.Now
        .TransValue = tr.TransValue.Value
        .ReceiptType = 8 'Indicating receipt posted manually for user experience
        ' For a selected row with TransNo 1234 the narrative reads "Returned Receipt 1234".
        .Narrative = "Returned Receipt " & tr.TransNo
        .InvoiceTransID = PostTransactionViewModel.DLInvoiceViewModel.TransID
        .CardTransaction = Nothing
        .PaySlipNo = ""
        .PaySlipDate = Nothing
      End With

      ' Without a selected schedule entry, the schedule step is skipped and the method goes
      ' straight to reloading the ledger.
      If Not PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel Is Nothing Then
        '
        ' update card schedule
        '
        Dim ServerReplyContext2 = Await LoadCardSchedule(PostTransactionViewModel.DLInvoiceViewModel)
        If ServerReplyContext2.Success = False Then Return ServerReplyContext2

        ' Runs before PaidValue is changed below, so the outstanding value passed is TransValue
        ' less PaidValue before this receipt. A returned receipt of 50 changes the schedule by -50,
        ' allocated from the start of the list.
        ServerReplyContext2 = Await ChangePaymentScheduleAsync(
                                 PostTransactionViewModel.PupilActivityViewModel,
                                 PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel,
                                 -tr.TransValue.Value,
                                 PostTransactionViewModel.DLInvoiceViewModel.TransValue - PostTransactionViewModel.DLInvoiceViewModel.PaidValue,
                                 FinanceManager.CardScheduleAllocationEnum.AllocateFromStartOfList,
                                 PostTransactionViewModel.PupilActivityViewModel.ActivityDebtor_Email,
                                 PostTransactionViewModel.DebtorEmailName)
        If ServerReplyContext2.Success = False Then
          BaseViewModel.DisplayErrorMessage("Card Schedule Update post Returned Receipt", ServerReplyContext2.ErrorContext)
          Return ServerReplyContext2
        End If
      End If
      '
      ' re-load associated transactions
      '
      ServerReplyContext = Await PostTransactionViewModel.DLInvoiceViewModel.LoadAssociatedTransactionsAsync
      If ServerReplyContext.Success = True Then

        Dim Debtor_SelectLedgerModel = New Debtor_SelectLedgerModel
        With Debtor_SelectLedgerModel
          .AdjReason = "" 'This adjustment reason has no User interface. to adjust Reason enter in Narrative
          .StatusDetail = "Returned"
          .TransDate = DLReceiptViewModel.TransDate
          .TransTypeAbbr = "PSL"
          ' The ledger row shows the receipt negated, so a returned receipt of 50 appears as -50
          ' with StatusDetail "Returned".
          .TransValue = -DLReceiptViewModel.TransValue
          .CreatedBy = EnsembleViewModel.CurrentUser.ContactModel.ContactID
          .CreatedByName = String.Concat(EnsembleViewModel.CurrentUser.ContactModel.FirstName, " ", EnsembleViewModel.CurrentUser.ContactModel.LastName)
          .Narrative1 = DLReceiptViewModel.Narrative
          .TransType = TransTypeEnum.DebtorLedgerReceipt
          .TransID = DLReceiptViewModel.TransID
        End With
        PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.Add(Debtor_SelectLedgerModel)
        PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.SetSelected(-1, True)
        PostTransactionViewModel.DLInvoiceViewModel.ShowAllocatedTransactions = True  ' force allocated transactions to be displayed
        PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.RaisePropertyChanged("vmFilteredList")
        '
        ' update class properties
        '
        PostTransactionViewModel.DLInvoiceViewModel.PaidValue += DLReceiptViewModel.TransValue
        ' Reached only when the reload succeeds; on a failed reload the receipt view model exists
        ' but the container is not flagged as modified.
        ContainingUpdateableViewModel.Modified = True

      Else
        BaseViewModel.DisplayErrorMessage("Load Associated Transactions", ServerReplyContext.ErrorContext)
        Return ServerReplyContext

      End If
    End If

    ' Also reached when CreateInstance returns False, in which case nothing was posted.
    Return New ServerReplyContext
  End Function

#End Region

#Region "Post Transaction Adjustment Reversal"

  ''' <summary>
  ''' Marks the adjustment line with TransLineID as rejected. It first searches the lines already
  ''' held in DLAdjustmentViewModelCollection; if none match, it fetches the line and adds it to
  ''' that collection. Only a line with Status "A" carries its value into the reversal; any other
  ''' line gets value zero and the card schedule is left untouched. RefreshSummaryValues and
  ''' Modified run on every path that does not return early.
  ''' </summary>
  Public Async Function PostDLAdjustmentRejectAsync(ByVal PupilActivityViewModel As IPupilActivityViewModel, ByVal DLInvoiceViewModel As DLInvoiceViewModel, ByVal TransLineID As System.Guid) As Task(Of ServerReplyContext)
    '
    ' update invoice as rejected
    '
    Dim TransValue As Decimal
    ' Records whether the line was found in the loaded collection; it stays False when the
    ' collection is Nothing, which forces the fetch below.
    Dim TrueFlag As Boolean
    Dim DLInvoiceLineViewModelCollection As DLInvoiceLineViewModelCollection = Nothing

    If DLAdjustmentViewModelCollection IsNot Nothing Then
      For Each DLInvoiceLineViewModel In DLAdjustmentViewModelCollection.vmList
        If DLInvoiceLineViewModel.TransLineID = TransLineID Then
          '
          ' update invoice line as rejected
          '
          If DLInvoiceLineViewModel.Status = "A" Then ' = "Adjusted" 'Approved 
            TransValue = DLInvoiceLineViewModel.TransValue
            DLInvoiceLineViewModel.Status = "R" '= "Rejected"
            DLInvoiceLineViewModel.ObjectState = ObjectStateEnum.Amended
          Else
            TransValue = Decimal.Zero
            DLInvoiceLineViewModel.Status = "R" '= "Rejected"
            ' Any other status gives a zero value and the Deleted state, so no schedule change
            ' follows.
            DLInvoiceLineViewModel.ObjectState = ObjectStateEnum.Deleted
          End If

          TrueFlag = True

          ' Only the first line with this TransLineID is changed.
          Exit For
        End If
      Next

    End If
    '
    ' get model values, copy values to invoice line
    '
    If TrueFlag = False Then
      '
      ' add record
      '
      If DLAdjustmentViewModelCollection Is Nothing Then
        DLAdjustmentViewModelCollection = New DLInvoiceLineViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, PupilActivityViewModel, True)
      End If
      '
      ' use the invoice view model to get the database model
      '
      Dim DLInvoiceLineViewModel = New DLInvoiceLineViewModel(DLAdjustmentViewModelCollection, True, Nothing, Nothing)
      ' GetItem fills this new view model from the server using TransLineID and 0; the Status
      ' check below applies the same rules as the loop above.
      Dim ServerReplyContext As ServerReplyContext = Await DLInvoiceLineViewModel.GetItem(TransLineID, 0)

      If DLInvoiceLineViewModel.Status = "A" Then ' = "Adjusted" 'Approved 
        TransValue = DLInvoiceLineViewModel.TransValue
        DLInvoiceLineViewModel.Status = "R" '= "Rejected"
        DLInvoiceLineViewModel.ObjectState = ObjectStateEnum.Amended

      Else
        TransValue = Decimal.Zero
        DLInvoiceLineViewModel.Status = "R" '= "Rejected"
        DLInvoiceLineViewModel.ObjectState = ObjectStateEnum.Deleted

      End If

      ' Adding the fetched line means a later call with the same TransLineID finds it in the loop
      ' instead of fetching it again.
      DLAdjustmentViewModelCollection.vmList.Add(DLInvoiceLineViewModel)

    End If
    '
    ' Reverse the adjustment value on the invoice and card schedule
    '
    If TransValue <> Decimal.Zero Then
      '
      ' load card schedule, if needed
      '
      Dim ServerReplyContext = Await LoadDLInvoiceDetail(DLInvoiceViewModel)
      '
      ' update card schedule
      '
      If DLInvoiceViewModel.CardScheduleViewModelCollection IsNot Nothing Then
        ' Changes the schedule only when the collection exists and has a current entry. An
        ' approved adjustment of 30 passes -30, spread across the list rather than from its start
        ' as a returned receipt is, with outstanding value TransValue less PaidValue, e.g. 500 -
        ' 200 = 300.
        If DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel IsNot Nothing Then
          Dim _ServerReplyContext = Await LoadCardSchedule(DLInvoiceViewModel)
          If _ServerReplyContext.Success = False Then Return _ServerReplyContext
          '
          ' reverse card schedule adjustment value
          ' 
          _ServerReplyContext = Await ChangePaymentScheduleAsync(
                              PupilActivityViewModel,
                              DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel,
                             -TransValue,
                              DLInvoiceViewModel.TransValue - DLInvoiceViewModel.PaidValue,
                              FinanceManager.CardScheduleAllocationEnum.AllocateAcrossList,
                              DLInvoiceViewModel.Debtor_Email,
                              DLInvoiceViewModel.Debtor_DisplayName)

          If _ServerReplyContext.Success = False Then
            BaseViewModel.DisplayErrorMessage("Card Schedule Update post Credit Reversal", _ServerReplyContext.ErrorContext)
            Return _ServerReplyContext
          End If
        End If
      End If
    End If

    ' Runs for zero-value rejections too, so the invoice summary is refreshed even when nothing
    ' was reversed.
    DLInvoiceViewModel.RefreshSummaryValues()
    '
    ' update modified status of parent container
    '
    ContainingUpdateableViewModel.Modified = True

    Return New ServerReplyContext

  End Function
#End Region

#End Region

End Class
