' Handles changes to how a contact ledger's postings are allocated to invoices: deleting an
' adjustment from the selected invoice, moving a posting to another invoice, clearing the
' allocations of one item or of the whole ledger, and rebalancing an invoice's payment schedule.
' All methods work on the shared VmList and CurrentListViewModel, and most end by raising change
' notifications for FilteredLedgerList and the ledger totals. Every async step returns a
' ServerReplyContext, and the first failed reply is returned at once. Deleting an adjustment or
' clearing allocations on an invoice with a schedule ends in CreateOrAddToPaymentScheduleAsync.
' That method finds or creates the schedule and then hands it to AmendPaymentScheduleAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy.FeatureTogglesDataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.DebtorViewModelCollection
Imports System.Runtime.CompilerServices

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection, IExcelViewModel

#Region "...Modular Code..."
#Region "Allocation Code"


#Region "Change Allocations"
    ''' <summary>
    ''' Removes the selected invoice's current related transaction and reverses its effect on the
    ''' invoice's paid value and the debtor's outstanding balance. Nothing is saved here; the root
    ''' is only marked modified. A failed invoice load or schedule rebalance returns that reply
    ''' before the root is flagged.
    ''' </summary>
    Public Async Function DeleteAdjustmentAsync() As Task(Of ServerReplyContext)
        ' The selected item must also be a DLInvoiceViewModel, or the DirectCast below throws
        ' InvalidCastException.
        If Me.CurrentListViewModel Is Nothing Then Throw New InvalidOperationException("No selected item.")

        Dim toInvoice As DLInvoiceViewModel = DirectCast(Me.CurrentListViewModel, DLInvoiceViewModel)
        Dim contact As DebtorViewModel = Me.DebtorViewModel
        ' The invoice is loaded before its schedule and related transactions are read; a failed
        ' load returns with nothing changed.
        Dim lSR As ServerReplyContext = Await toInvoice.EnsureItemLoadedAsync
        If Not lSR.Success Then Return lSR
        If toInvoice.PaymentSchedule IsNot Nothing Then
            Await toInvoice.LoadPaymentScheduleAsync
            Dim ps = Me.PaymentScheduleViewModelCollection.VmList.Where(Function(e) e.ID = toInvoice.PaymentSchedule).FirstOrDefault
            Await toInvoice.LoadPaymentScheduleLinesAsync
        End If


        ' The adjustment is whichever related transaction is current on the invoice; DirectCast
        ' throws if that is another type.
        Dim lDL As DLAdjustmentViewModel = DirectCast(toInvoice.CurrentRelatedTransaction, DLAdjustmentViewModel)

        '... Ensure it is loaded ...
        Await lDL.EnsureItemLoadedAsync()
        ' The model is marked deleted rather than taken out of any list.
        lDL.ItemModel.MarkAsDeleted
        ' Worked example: PaidValue 100 and adjustment TransValue -20 gives 80, and a debtor
        ' OutstandingBalance of 50 becomes 70 below, so the two figures move by the adjustment
        ' value in opposite directions.
        toInvoice.PaidValue = toInvoice.PaidValue + lDL.TransValue

        ' With no debtor, only the invoice's figures change.
        If contact IsNot Nothing Then
            Await contact.EnsureItemLoadedAsync()
            contact.OutstandingBalance = contact.OutstandingBalance - lDL.TransValue
        End If

        If toInvoice.PaymentSchedule Is Nothing = False Then
            ' The schedule is evened out across its list now that the paid value has changed;
            ' whether an email is sent comes from the current configuration.
            Dim lSRSR As ServerReplyContext = Await CreateOrAddToPaymentScheduleAsync(toInvoice, DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateAcrossList, XperiosViewModel.CurrentConfiguration.SendPaymentScheduleChangedEmail, DLInvoiceViewModelCollection.ScheduleActionEnum.EvenOutPaymentSchedule)
            If Not lSRSR.Success Then Return lSRSR
        End If
        ' Flags unsaved changes, then refreshes the invoice's related transaction list, its
        ' summary and the debtor totals.
        RootViewModel.Modified = True
        toInvoice.RaisePropertyChanged("RelatedTransactions")
        toInvoice.RefreshInvoiceSummaryValues()
        RefreshDebtorSummaryValues()

        Return New ServerReplyContext()
    End Function

#Region "Priority Reallocation"

    ''' <summary>
    ''' Posts the re-allocate dialog: with ReallocateAll the whole posting moves to the chosen invoice;
    ''' otherwise the amount the chosen option names (as its label shows it) moves by a pair of
    ''' allocation journals, one taking it off the posting's invoice and one putting it on the chosen
    ''' one. The ledger is then saved through UpdateListAsync and its totals refreshed.
    ''' </summary>
    Private Async Function PostReallocationAsync(PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)
        ' Throws ArgumentNullException with no parameter name.
        If PostTransactionViewModel Is Nothing Then Throw New ArgumentNullException

        ' Awaited before the posting is read, so any invoice missing from the ledger is looked up
        ' first; a failed lookup returns before anything changes.
        Dim lEx = CheckForBreakAsync()

        Dim lSR As ServerReplyContext = Await lEx
        If Not lSR.Success Then Return lSR

        Dim lFrom As IContactLedgerViewModel = PostTransactionViewModel.AllocateFromContactLedgerViewModel
        Dim lTo As DLInvoiceViewModel = PostTransactionViewModel.AllocateToDLInvoiceViewModel
        ' lFrom must be a ContactLedgerViewModel or CType throws. Its linked invoice is read
        ' before InvoiceTransID changes, so the old invoice can still be refreshed after the save.
        Dim lFromInvoice As DLInvoiceViewModel = CType(lFrom, ContactLedgerViewModel).LinkedDLInvoiceViewModel
        ' The posting is loaded before its allocation changes; a failed load returns with nothing
        ' changed.
        lSR = Await lFrom.EnsureLedgerItemLoadedAsync
        If Not lSR.Success Then Return lSR

        If PostTransactionViewModel.ReallocateAll Then
            ' Repoints the whole posting at the chosen invoice; no journals are made in this case.
            lFrom.InvoiceTransID = lTo.TransID
        Else
            Dim lAmount As Decimal
            ' Worked example of the sign: a ReallocateNewBalanceAmt of 30 on a payment gives +30,
            ' on a refund with positive TransValue gives -30, and ReallocateOrgBalance with
            ' ReallocateOrgBalanceAmt 30 gives -30.
            If PostTransactionViewModel.ReallocateOrgBalance Then
                lAmount = -PostTransactionViewModel.ReallocateOrgBalanceAmt
            ElseIf lFrom.TransType <> XperiosEnums.TransTypeEnum.Refund OrElse lFrom.TransValue < 0 Then
                lAmount = PostTransactionViewModel.ReallocateNewBalanceAmt
            Else
                lAmount = -PostTransactionViewModel.ReallocateNewBalanceAmt
            End If
            ' A journal counts against its invoice's payments as minus its value.
            For Each lJournal In {New DLJournalModel With {.InvoiceTransID = lFrom.InvoiceTransID, .TransValue = lAmount},
                                  New DLJournalModel With {.InvoiceTransID = lTo.TransID, .TransValue = -lAmount}}
                ' Each journal gets its own new TransID, and both take debtor, year and term from
                ' the destination invoice. With lAmount 30, the old invoice's journal is +30 and
                ' the new one's -30. By the rule above, 30 of payments moves from the old invoice
                ' to the new, and the pair sums to zero.
                lJournal.TransID = Guid.NewGuid
                lJournal.TransType = TransTypes.Allocation
                lJournal.TransDate = Date.Now
                lJournal.Status = "A"
                lJournal.Narrative = PostTransactionViewModel.Narrative
                lJournal.Debtor = lTo.Debtor
                lJournal.AcademicYear = lTo.AcademicYear
                lJournal.AcademicYearTerm = lTo.AcademicYearTerm
                Dim lJournalViewModel As New DLJournalViewModel(Me, True, lJournal)
            Next
        End If

        ' Everything changed above reaches the server only through this save; on failure its reply
        ' is returned and no refresh runs.
        lSR = Await UpdateListAsync()
        If Not lSR.Success Then Return lSR

        lTo.RaisePropertyChanged("RelatedTransactions")
        lTo.RefreshInvoiceSummaryValues()
        ' The old invoice is refreshed only when the posting was linked to one in the ledger.
        If lFromInvoice IsNot Nothing Then
            lFromInvoice.RaisePropertyChanged("RelatedTransactions")
            lFromInvoice.RefreshInvoiceSummaryValues()
        End If
        RefreshDebtorSummaryValues()
        RaisePropertyChanged("FilteredLedgerList")
        RaisePropertyChanged("UnallocatedAmount_Formatted")
        RaisePropertyChanged("OutstandingAmount_Formatted")
        ' Returns the save's reply.
        Return lSR
    End Function

    ''' <summary>
    ''' Looks for a break in the ledger's allocations: a posting allocated to an invoice the ledger
    ''' does not hold. Each such invoice is looked up by its TransID, so both invoices a reallocation
    ''' changes stand in the ledger; the first failed lookup is returned.
    ''' </summary>
    Private Async Function CheckForBreakAsync() As Task(Of ServerReplyContext)
        ' Only non-invoice postings that carry an allocation but have no linked invoice are looked
        ' up. ToList takes the set before any await runs.
        For Each lPosting In VmList.OfType(Of ContactLedgerViewModel).Where(Function(x) x.TransType <> TransTypes.Invoice AndAlso x.InvoiceTransID <> Guid.Empty AndAlso x.LinkedDLInvoiceViewModel Is Nothing).ToList
            ' Stops at the first failed lookup, and later postings are not looked up.
            Dim lSR = Await GetLookupInvoiceByTransIDAsync(lPosting.InvoiceTransID)
            If Not lSR.Success Then Return lSR
        Next
        Return New ServerReplyContext
    End Function

#End Region

#End Region

#End Region

#Region "...Ledger..."



    Private Async Function ResetItemAsync() As Task(Of ServerReplyContext)
        ' The Using block disposes the toolbar scope on every return, including the early failure
        ' returns.
        Using lScope = ToolbarCoordinator.BeginScope()

            ' With no selection, only the notifications at the end run.
            If CurrentListViewModel Is Nothing = False Then
                If CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.TransInvoice Then
                    Dim toInvoice As DLInvoiceViewModel = DirectCast(CurrentListViewModel, DLInvoiceViewModel)

                    CurrentListViewModel.AllocatedBaseColour = StandardColoursEnum.ForegroundSTD
                    ' Clears every ledger item allocated to this invoice: its InvoiceTransID is the
                    ' invoice's TransID, which the loop does not clear.
                    For Each lCLVM In Me.VmList.Where(Function(e As IContactLedgerViewModel) e.InvoiceTransID = toInvoice.TransID)
                        ' Each allocated item is loaded before being cleared; a failed load
                        ' returns with the earlier items already cleared.
                        Dim lSR As ServerReplyContext = Await lCLVM.EnsureLedgerItemLoadedAsync
                        If Not lSR.Success Then Return lSR
                        lCLVM.InvoiceTransID = Nothing
                        lCLVM.AllocatedBaseColour = StandardColoursEnum.ForegroundSTD
                        lCLVM.RaisePropertyChanged("Allocated_Colour")
                    Next

                    CurrentListViewModel.RaisePropertyChanged("Outstanding_Formatted")
                    CurrentListViewModel.RaisePropertyChanged("Allocated_Colour")

                    ' The invoice's schedule is evened out after its allocations are cleared.
                    If toInvoice.PaymentSchedule Is Nothing = False Then
                        Dim lSRSR As ServerReplyContext = Await CreateOrAddToPaymentScheduleAsync(toInvoice, DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateAcrossList, XperiosViewModel.CurrentConfiguration.SendPaymentScheduleChangedEmail, DLInvoiceViewModelCollection.ScheduleActionEnum.EvenOutPaymentSchedule)
                        If Not lSRSR.Success Then Return lSRSR
                    End If


                Else
                    Dim toTrans As ContactLedgerViewModel = DirectCast(CurrentListViewModel, ContactLedgerViewModel)
                    ' Captured first, because clearing the posting's allocation below removes the
                    ' value the loop at the end matches on.
                    Dim lInvoiceID As Guid = toTrans.InvoiceTransID
                    Dim lSR As ServerReplyContext = Await CurrentListViewModel.EnsureLedgerItemLoadedAsync
                    If Not lSR.Success Then Return lSR
                    toTrans.InvoiceTransID = Nothing
                    toTrans.AllocatedBaseColour = StandardColoursEnum.ForegroundSTD
                    toTrans.RaisePropertyChanged("Outstanding_Formatted")
                    toTrans.RaisePropertyChanged("Allocated_Colour")

                    ' Items that still carry the old invoice ID are recoloured but keep their
                    ' allocation; any invoice among them that has a schedule is rebalanced.
                    For Each lCLVM In Me.VmList.Where(Function(e As IContactLedgerViewModel) e.InvoiceTransID = lInvoiceID)
                        lCLVM.AllocatedBaseColour = StandardColoursEnum.ForegroundSTD
                        lCLVM.RaisePropertyChanged("Outstanding_Formatted")
                        lCLVM.RaisePropertyChanged("Allocated_Colour")

                        If lCLVM.TransType = XperiosEnums.TransTypeEnum.TransInvoice Then
                            Dim toInvoice As DLInvoiceViewModel = DirectCast(lCLVM, DLInvoiceViewModel)
                            If toInvoice.PaymentSchedule Is Nothing = False Then
                                Dim lSRSR As ServerReplyContext = Await CreateOrAddToPaymentScheduleAsync(toInvoice, DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateAcrossList, XperiosViewModel.CurrentConfiguration.SendPaymentScheduleChangedEmail, DLInvoiceViewModelCollection.ScheduleActionEnum.EvenOutPaymentSchedule)
                                If Not lSRSR.Success Then Return lSRSR
                            End If
                        End If
                    Next
                End If

            End If

            ' These run in both branches and when nothing is selected.
            RaisePropertyChanged("FilteredLedgerList")
            RaisePropertyChanged("UnallocatedAmount_Formatted")
            RaisePropertyChanged("OutstandingAmount_Formatted")
            ToolbarCoordinator.RequestToolbarRefresh()

            Return New ServerReplyContext()
        End Using
    End Function

    Private Async Function ResetLedgerAsync() As Task(Of ServerReplyContext)


        ' First pass clears the allocation and colour of every invoice.
        For Each lVM In Me.VmList.Where(Function(e As IContactLedgerViewModel) e.TransType = XperiosEnums.TransTypeEnum.TransInvoice).ToList
            lVM.InvoiceTransID = Nothing
            lVM.AllocatedBaseColour = StandardColoursEnum.ForegroundSTD
            lVM.RaisePropertyChanged("Outstanding_Formatted")
            lVM.RaisePropertyChanged("Allocated_Colour")
        Next

        ' Second pass takes a snapshot of the non-invoice postings, while the inner Where reads
        ' InvoiceTransID as it stands after earlier clears.
        For Each lVM In Me.VmList.Where(Function(e As IContactLedgerViewModel) e.TransType <> XperiosEnums.TransTypeEnum.TransInvoice).ToList
            ' Read before clearing, since the inner loop matches on it.
            Dim lID As Guid = lVM.InvoiceTransID
            lVM.InvoiceTransID = Nothing
            ' Every item sharing the posting's old ID is cleared, and invoices with a schedule are
            ' rebalanced; the first failure returns with earlier changes kept.
            For Each lInvoice In Me.VmList.Where(Function(e As IContactLedgerViewModel) e.InvoiceTransID = lID).ToList
                lInvoice.InvoiceTransID = Nothing
                lInvoice.AllocatedBaseColour = StandardColoursEnum.ForegroundSTD
                lInvoice.RaisePropertyChanged("Outstanding_Formatted")
                lInvoice.RaisePropertyChanged("Allocated_Colour")
                If lInvoice.TransType = XperiosEnums.TransTypeEnum.TransInvoice Then
                    Dim lInvoiceVM As DLInvoiceViewModel = DirectCast(lInvoice, DLInvoiceViewModel)
                    If lInvoiceVM.PaymentSchedule Is Nothing = False Then
                        Dim lSRSR As ServerReplyContext = Await CreateOrAddToPaymentScheduleAsync(lInvoiceVM, DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateAcrossList, XperiosViewModel.CurrentConfiguration.SendPaymentScheduleChangedEmail, DLInvoiceViewModelCollection.ScheduleActionEnum.EvenOutPaymentSchedule)
                        If Not lSRSR.Success Then Return lSRSR
                    End If
                End If
            Next
            lVM.RaisePropertyChanged("Outstanding_Formatted")
            lVM.RaisePropertyChanged("Allocated_Colour")
        Next

        RaisePropertyChanged("FilteredLedgerList")
        RaisePropertyChanged("UnallocatedAmount_Formatted")
        RaisePropertyChanged("OutstandingAmount_Formatted")
        ToolbarCoordinator.RequestToolbarRefresh()

        Return New ServerReplyContext()
    End Function

#End Region

#Region "...Best Allocate..."
    ''' <summary>
    ''' For each invoice, clears the allocation of items matching it; this method makes no new
    ''' allocations.
    ''' </summary>
    Private Async Function BestAllocateAsync() As Task(Of ServerReplyContext)

        For Each lVM In Me.VmList.Where(Function(e As IContactLedgerViewModel) e.TransType = XperiosEnums.TransTypeEnum.TransInvoice).ToList
            Dim toInvoice As DLInvoiceViewModel = DirectCast(lVM, DLInvoiceViewModel)
            ' Matches on the invoice's InvoiceTransID, not its TransID.
            For Each lInvoice In Me.VmList.Where(Function(e As IContactLedgerViewModel) e.InvoiceTransID = toInvoice.InvoiceTransID).ToList
                ' Loads the outer invoice, not the matched item, once per match; a failed load
                ' returns that reply.
                Dim lSR As ServerReplyContext = Await lVM.EnsureLedgerItemLoadedAsync
                If Not lSR.Success Then Return lSR
                lInvoice.InvoiceTransID = Nothing
                lInvoice.AllocatedBaseColour = StandardColoursEnum.ForegroundSTD
                lInvoice.RaisePropertyChanged("Outstanding_Formatted")
                lInvoice.RaisePropertyChanged("Allocated_Colour")
            Next
        Next

    End Function

#End Region

#End Region

#Region "Payment Schedule"
    ''' <summary>
    ''' Finds the invoice's payment schedule (in the collection, else from the server), creates one for the
    ''' invoice's debtor and term when it has none, and then rebalances it through AmendPaymentScheduleAsync.
    ''' </summary>
    Public Async Function CreateOrAddToPaymentScheduleAsync(DLInvoiceViewModel As DLInvoiceViewModel, PaymentScheduleAllocation As DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum, SendEmail As Boolean, ScheduleAction As DLInvoiceViewModelCollection.ScheduleActionEnum) As Task(Of ServerReplyContext)
        ' The collection is searched first, and the server only when the schedule is not found
        ' there.
        Dim lPS As PaymentScheduleViewModel = Nothing
        If DLInvoiceViewModel.PaymentSchedule.HasValue Then
            lPS = PaymentScheduleViewModelCollection.VmList.Where(Function(x) x.PaymentSchedule = DLInvoiceViewModel.PaymentSchedule.Value).FirstOrDefault
            If lPS Is Nothing Then
                ' A failed server reply is returned as is.
                Dim lReply = Await New DataProxy.PaymentScheduleProxy(UseMaster).GetPaymentScheduleModelAsync(DLInvoiceViewModel.PaymentSchedule.Value)
                If Not lReply.Success Then Return lReply
                ' If the server returns no model, lPS stays Nothing and a new schedule is created
                ' below, replacing the invoice's schedule ID.
                If lReply.Model IsNot Nothing Then lPS = New PaymentScheduleViewModel(PaymentScheduleViewModelCollection, True, lReply.Model)
            End If
        End If
        If lPS Is Nothing Then
            ' The new schedule copies debtor, year and term from the invoice; InvoiceType falls
            ' back to 1 when the invoice has none.
            lPS = New PaymentScheduleViewModel(PaymentScheduleViewModelCollection, True, New PaymentScheduleModel With {
                .Debtor = DLInvoiceViewModel.Debtor,
                .InvoiceType = If(DLInvoiceViewModel.InvoiceType, CByte(1)),
                .AcademicYear = DLInvoiceViewModel.AcademicYear,
                .AcademicYearTerm = DLInvoiceViewModel.AcademicYearTerm})
            ' Links the invoice to the newly created schedule.
            DLInvoiceViewModel.PaymentSchedule = lPS.PaymentSchedule
        End If
        ' Reached on every path that has not already returned a failed reply.
        Return Await AmendPaymentScheduleAsync(lPS, PaymentScheduleAllocation, SendEmail, ScheduleAction)
    End Function
#End Region

End Class
