' Builds debtor-ledger write-offs and adjustment-credit dialogs on top of invoice view models.
' PostDLWriteOffAsync loads the invoice detail and creates a negative invoice line for the unpaid
' balance, split into goods and VAT. It then reschedules any card payment schedule, adds a
' matching ADJ row to the invoice's ledger list and subtracts the line value from the invoice paid
' value. PrepareDLAdjustmentCreditAsync loads the same detail and opens the credit dialog as a
' display panel. It wires save and close actions that post the credit and remove that panel. In
' both methods a failed load step returns its reply at once.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class FinanceManager
#Region "Invoice Payments"

    ''' <summary>
    ''' Returns the first failing reply from the detail load, schedule load, schedule change or
    ''' associated-transaction load. Otherwise it returns a new ServerReplyContext, also when
    ''' CreateInstance declines and nothing is changed.
    ''' </summary>
    Public Async Function PostDLWriteOffAsync(PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)
        'Changes payment schedules to create a write off ADV
        ' Assumptions The Vehicle activity will carry a negative
        ' value that will invoice the customer through a timetableed process
        'Invoice line is then created to generate the fees
        'Then create a DLTrans allocation between the two items
        'Allocation date will be the same as the invocie Date

        If DLAdjustmentViewModelCollection Is Nothing Then
            ' Created only on first use and then reused, so later calls keep the container and
            ' pupil activity given when it was created.
            DLAdjustmentViewModelCollection = New DLInvoiceLineViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, PostTransactionViewModel.PupilActivityViewModel, True)
        End If

        'be sure the collection is loaded
        Dim clsr As ServerReplyContext = Await LoadDLInvoiceDetail(PostTransactionViewModel.DLInvoiceViewModel)

        ' The invoice lines must be loaded before vmFilteredList(0) is read below. A failed load
        ' stops here before any line is created.
        If Not clsr.Success Then Return clsr

        ' The write-off line is attached to the adjustment collection, not to the invoice's own
        ' line list.
        Dim InvLineVM As New DLInvoiceLineViewModel(DLAdjustmentViewModelCollection, True, Nothing, Nothing)
        If InvLineVM.CreateInstance(Of DLInvoiceLineModel) Then
            'we are writing off the remaining balance
            Dim IncTrxValue As Decimal = PostTransactionViewModel.DLInvoiceViewModel.TransValue - PostTransactionViewModel.DLInvoiceViewModel.PaidValue
            Dim ExcTrxValue As Decimal = IncTrxValue '<- set this to the incvalue and adjust for vat next
            Dim VATValue As Decimal = 0
            ' Only the first filtered invoice line's rate decides the split, so the whole balance
            ' is treated at that rate. A zero or negative rate leaves VAT at 0 and the full
            ' balance as goods. Reading item 0 needs the invoice to have at least one filtered
            ' line.
            If PostTransactionViewModel.DLInvoiceViewModel.DLInvoiceLineViewModelCollection.vmFilteredList(0).VATRate <> 0 Then
                If PostTransactionViewModel.DLInvoiceViewModel.DLInvoiceLineViewModelCollection.vmFilteredList(0).VATRate > 0 Then
                    'work out the vat amount
                    ExcTrxValue = Math.Round(IncTrxValue / (100 + Convert.ToDecimal(PostTransactionViewModel.DLInvoiceViewModel.DLInvoiceLineViewModelCollection.vmFilteredList(0).VATRate)) * 100, 2)
                    ' VAT takes the rounding remainder, so net plus VAT always equals the balance.
                    ' For example, 100.00 at rate 17.5 gives 100 / 117.5 * 100 = 85.106, which
                    ' rounds to 85.11 net, leaving 14.89 VAT.
                    VATValue = IncTrxValue - ExcTrxValue
                End If
            End If

            With InvLineVM
                ' Copying the first line's TransID ties the write-off to that transaction. The
                ' ledger row added further down carries the same id.
                .TransID = PostTransactionViewModel.DLInvoiceViewModel.DLInvoiceLineViewModelCollection.vmFilteredList(0).TransID  'Therefore effective immediately - ie - Now
                .Status = "A"
                .VATCode = PostTransactionViewModel.DLInvoiceViewModel.DLInvoiceLineViewModelCollection.vmFilteredList(0).VATCode
                .VATRate = PostTransactionViewModel.DLInvoiceViewModel.DLInvoiceLineViewModelCollection.vmFilteredList(0).VATRate
                .Cost = ExcTrxValue * -1 'this actually gets passed through as the line Income value  
                .Bursary1 = Nothing
                .Bursary2 = Nothing
                .Bursary1Amt = 0
                .Bursary2Amt = 0
                .Remission = Nothing
                .RemissionAmt = 0
                .DiscountCodeID = Nothing
                .DiscountCodeAmt = 0
                .DiscountDsc = ""
                .Discount = 0
                ' Goods and VAT are stored negated, so the line works as a credit against the
                ' balance. A 120 balance at rate 20 gives goods -100 and VAT -20.
                .GoodsValue = ExcTrxValue * -1
                .VATValue = VATValue * -1
                ' This narrative is also reused as Narrative1 on the ledger row built below.
                .Narrative = "Write Off Invoice " & PostTransactionViewModel.DLInvoiceViewModel.TransNo
                .LedgerCode = PostTransactionViewModel.DLInvoiceViewModel.DLInvoiceLineViewModelCollection.vmFilteredList(0).LedgerCode
                .CreatedBy = EnsembleViewModel.CurrentUser.ContactModel.ContactID
                .AuthorisedDate = Nothing  'this is null until the amount is audited
                .AuthorisedBy = Nothing
                '(Below) these properties need to be set before posting the change
                .AdjReason = PostTransactionViewModel.AdjReason
            End With


            'handle Invoice line is then created to generate the fees
            'First check CardSchedules for a debt
            If Not PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel Is Nothing Then


                ' The schedules are reloaded before they are changed, so the change works on
                ' current rows. The check above only uses CurrentListViewModel to see whether a
                ' schedule exists.
                Dim bgbResponse As ServerReplyContext = Await LoadCardSchedule(PostTransactionViewModel.DLInvoiceViewModel)
                If Not bgbResponse.Success Then Return bgbResponse
                'There are Card Schedules


                Dim csResponse As ServerReplyContext = Await ChangePaymentScheduleAsync(PostTransactionViewModel.PupilActivityViewModel,
                                                                                        PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel,
                                                                                        InvLineVM.TransValue,
                                                                                        PostTransactionViewModel.DLInvoiceViewModel.TransValue - PostTransactionViewModel.DLInvoiceViewModel.PaidValue,
                                                                                        CardScheduleAllocationEnum.AllocateFromEndOfList,
                                                                                        PostTransactionViewModel.PupilActivityViewModel.ActivityDebtor_Email,
                                                                                        PostTransactionViewModel.DebtorEmailName)
                ' The schedule change receives both the write-off line value and the raw unpaid
                ' balance, with AllocateFromEndOfList chosen. A failure returns before any ledger
                ' row or paid value is touched.
                If Not csResponse.Success Then Return csResponse
            End If


            'Look for the amount to be allocated.. this can be any amount between the invoices total unpaid value
            'and any advalue in the ledger.  First handle assicated transactions
            Dim assTransError As ServerReplyContext = Await PostTransactionViewModel.DLInvoiceViewModel.LoadAssociatedTransactionsAsync

            ' Associated transactions must load so that Debtor_SelectLedgerViewModelCollection
            ' holds the invoice's ledger rows. On failure the error is displayed and returned, and
            ' the card schedule change already made above stays in place.
            If assTransError.Success Then
                'Find the unallocated advalue, select the ledger item, movework out the 
                Dim adv As Debtor_SelectLedgerViewModel = PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x As Debtor_SelectLedgerViewModel) x.TransType = TransTypeEnum.DebtorLedgerAdjustment AndAlso
                                                           x.TransID = PostTransactionViewModel.DLInvoiceViewModel.TransID).FirstOrDefault
                ' Only an adjustment credit of this invoice's transaction matches. With no match no
                ' ledger row is added, but the invoice paid value is still reduced below.
                If Not adv Is Nothing Then
                    With adv
                        ' The matched adjustment row's paid value moves by the same line value
                        ' that is later subtracted from the invoice paid value.
                        .PaidValue = adv.PaidValue - InvLineVM.TransValue
                    End With
                    'Create a new Transaction
                    Dim l As New Debtor_SelectLedgerModel
                    ' Date, value, narrative and TransID are copied from the write-off line, so
                    ' the row mirrors it. The creator's name is first and last name joined by one
                    ' space.
                    With l
                        .AdjReason = ""
                        .StatusDetail = "Write Off"
                        .TransDate = InvLineVM.TransDate
                        .TransTypeAbbr = "ADJ"
                        .TransValue = InvLineVM.TransValue
                        .CreatedBy = EnsembleViewModel.CurrentUser.ContactModel.ContactID
                        .CreatedByName = EnsembleViewModel.CurrentUser.ContactModel.FirstName & " " & EnsembleViewModel.CurrentUser.ContactModel.LastName
                        .Narrative1 = InvLineVM.Narrative
                        .TransType = TransTypeEnum.DebtorLedgerAdjustment
                        .TransID = InvLineVM.TransID
                    End With
                    ' After the row is added, the selection call, the allocated-transactions flag
                    ' and the vmFilteredList change notice update what is shown.
                    ' RefreshSummaryValues then recalculates the invoice's summary figures.
                    PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.Add(l)
                    PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.SetSelected(-1, True)
                    PostTransactionViewModel.DLInvoiceViewModel.ShowAllocatedTransactions = True
                    PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.RaisePropertyChanged("vmFilteredList")
                    PostTransactionViewModel.DLInvoiceViewModel.RefreshSummaryValues()
                End If
            Else
                BaseViewModel.DisplayErrorMessage("Load Associated Transactions", assTransError.ErrorContext, Nothing)
                Return assTransError
            End If


            'Conclude the allocation
            With PostTransactionViewModel.DLInvoiceViewModel
                ' This runs whether or not an adjustment row matched. If TransValue follows the
                ' negative goods and VAT set above, the subtraction raises the paid value. For
                ' example, a -120 line lifts paid 0 to 120, clearing a 120 balance.
                .PaidValue = .PaidValue - InvLineVM.TransValue
            End With
            ContainingUpdateableViewModel.Modified = True

        End If
        Return New ServerReplyContext
    End Function

#End Region

#Region "Debits and Credits"

    ''' <summary>
    ''' Prepares but does not post an adjustment credit. It returns once the dialog panel is shown,
    ''' and posting happens later in SaveAction through PostDLAdjustmentCreditAsync.
    ''' </summary>
    Public Async Function PrepareDLAdjustmentCreditAsync(PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)

        Dim clsr As ServerReplyContext = Await LoadDLInvoiceDetail(PostTransactionViewModel.DLInvoiceViewModel)

        ' If the invoice detail fails to load, this returns before any dialog or panel is created.
        If Not clsr.Success Then Return clsr

        ' Runs after the detail load, so it works on the loaded invoice lines.
        PostTransactionViewModel.CreateFromDLInvoiceLine()
        ' The dialog view is resolved through the bootstrapper's IViewLoader by the name
        ' ucPostDLCredit and bound to the transaction view model.
        Dim dialogView As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucPostDLCredit", PostTransactionViewModel)
        Dim pnlViewModel As New DisplayPanelViewModel With {
                .View = dialogView,
                .ViewModel = PostTransactionViewModel
            }
        ' Both actions capture pnlViewModel, so each removes exactly the panel this call added.
        ' Panel 0 is selected before removal so the selection does not point at the panel being
        ' removed.
        PostTransactionViewModel.CloseAction = Sub()
                                                   PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
                                                   PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Remove(pnlViewModel)
                                               End Sub

        ' UpdateInProgress blocks a second save while the first post is awaited. It is cleared
        ' after either outcome, and on failure the panel stays open so the user can try again.
        PostTransactionViewModel.SaveAction = Async Sub()
                                                  Debug.Print("Save Credit")
                                                  If Not PostTransactionViewModel.UpdateInProgress Then
                                                      PostTransactionViewModel.UpdateInProgress = True
                                                      Dim brdResponse As ServerReplyContext = Await PostDLAdjustmentCreditAsync(PostTransactionViewModel)
                                                      If brdResponse.Success Then
                                                          'success
                                                          PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
                                                          PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Remove(pnlViewModel)
                                                      Else
                                                          BaseViewModel.DisplayErrorMessage("Post Adjustment", brdResponse.ErrorContext, Nothing)
                                                      End If
                                                      PostTransactionViewModel.UpdateInProgress = False
                                                  End If
                                              End Sub
        PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Add(pnlViewModel)
        ' Add places the new panel last, so index Count - 1 selects it.
        PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Count - 1

        Return New ServerReplyContext
    End Function

#End Region

End Class
