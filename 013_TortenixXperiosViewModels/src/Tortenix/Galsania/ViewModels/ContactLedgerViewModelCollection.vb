' Loads a debtor's ledger into this collection in stages: invoices first, then (unless only
' invoices are wanted) card payments per invoice, adjustments, receipts, refunds and journals, and
' finally each invoice's child lines. Two flags, DebtorInvoicesLoaded and
' AllTransactionsForDebtorLoaded, let repeated calls skip stages already finished. A lookup that
' fails returns its reply at once, leaving its flag unset so that a later call tries the same
' stage again.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.DataProxy

Namespace Global.Tortenix.Xperios.ViewModels

    Partial Public Class ContactLedgerViewModelCollection
        Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
        Implements IContactLedgerViewModelCollection
        Implements IExcelViewModel

#Region "Methods"
        ''' <summary>
        ''' Returns an empty ServerReplyContext when the work succeeds or is skipped, or the failing
        ''' reply of the first lookup that fails.
        ''' </summary>
        Public Async Function GetLookupTransactionsByDebtorAsync(Debtor As Guid, InvoiceOnly As Boolean) As Task(Of ServerReplyContext)
            If Not DebtorInvoicesLoaded Then
                ''----------------------
                'Load up all invoices for a debtor
                ''---------------------
                Using Proxy As New DLInvoiceProxy()
                    Dim SvrReply = Await Proxy.DLInvoiceLookupByDebtorAsync(Debtor)
                    If SvrReply.Success Then
                        For Each lKModel In SvrReply.ModelList
                            ' Models whose ID is already in VmList are skipped, so running this
                            ' again after a partial load adds no duplicates.
                            If Not VmList.Any(Function(x) x.ID = lKModel.ID) Then
                                Dim vm As New DLInvoiceViewModel(Me, True, Nothing, New LKDLInvoiceViewModel() With {.LKDLInvoiceModel = lKModel}, False)
                                vm.ShowDebtor = False
                            End If
                        Next
                    Else
                        ' Returns before DebtorInvoicesLoaded is set, so the next call repeats the
                        ' invoice lookup.
                        Return SvrReply.ToServerReplyContext()
                    End If
                End Using

                'Flag that DebtorInvoices are loaded
                Me.RaisePropertyChanged("ShowAllInvoices_Visible")
                Me.RaisePropertyChanged("FilteredInvoiceList")
                Me.DebtorInvoicesLoaded = True
                ' The summary is refreshed only after the flag is set, once the new invoices are
                ' in place.
                RefreshDebtorSummaryValues()

            End If

            'Referral case
            If InvoiceOnly Then
                ' When only invoices are wanted, the method stops here and leaves
                ' AllTransactionsForDebtorLoaded untouched, so a later full call still loads the
                ' other transactions.
                Return New ServerReplyContext()
            End If
            '------------------------------
            ' Check if we have already loaded all the transactions for the debtor
            '------------------------------
            If AllTransactionsForDebtorLoaded Then
                Return New ServerReplyContext()
            End If


            '-----------------------------
            'Load up all Associated transactions 
            '-----------------------------
            'CARD PAYMENTS
            For Each invModelVm In Me.InvoiceList
                ' One card lookup per invoice, keyed by the invoice's TransID. Invoices loaded
                ' earlier are included as well as new ones.
                Dim cardTransResp = Await Me.CardTransactionViewModelCollection.GetLookupItemsByInvoiceTransIDAsync(invModelVm.TransID)
                If Not cardTransResp.Success Then
                    DisplayErrorMessage("LoadAsync Card Transactions", cardTransResp.ErrorContext, True, Nothing)
                    ' The first failure shows an error and aborts. Card loads already done for
                    ' earlier invoices stay, and the flag stays unset, so every invoice is looked
                    ' up again next time.
                    Return cardTransResp
                End If
            Next

            'ADJUSTMENTS
            Using Proxy As New DLAdjustmentProxy()
                Dim SvrReply = Await Proxy.DLAdjustmentLookupByDebtorAsync(Debtor)
                If SvrReply.Success Then
                    For Each lKModel In SvrReply.ModelList
                        ' Same duplicate check as for invoices; these view models differ only in
                        ' type from the invoice ones.
                        If Not VmList.Any(Function(x) x.ID = lKModel.ID) Then
                            Dim vm As New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel() With {.LKDLAdjustmentModel = lKModel}, False)
                        End If
                    Next
                Else
                    ' A failure here also leaves the flag unset, so the next call reloads card
                    ' payments and adjustments from the start.
                    Return SvrReply.ToServerReplyContext()
                End If
            End Using


            'RECEIPTS
            Using Proxy As New DLReceiptProxy()
                Dim SvrReply = Await Proxy.DLReceiptLookupByDebtorAsync(Debtor)
                If SvrReply.Success Then
                    For Each lKModel In SvrReply.ModelList
                        If Not VmList.Any(Function(x) x.ID = lKModel.ID) Then
                            Dim vm As New DLReceiptViewModel(Me, True, Nothing, New LKDLReceiptViewModel() With {.LKDLReceiptModel = lKModel}, False)
                        End If
                    Next
                Else
                    Return SvrReply.ToServerReplyContext()
                End If
            End Using
            'REFUNDS
            Using Proxy As New DLRefundProxy()
                Dim SvrReply = Await Proxy.DLRefundLookupByDebtorAsync(Debtor)
                If SvrReply.Success Then
                    For Each lKModel In SvrReply.ModelList
                        If Not VmList.Any(Function(x) x.ID = lKModel.ID) Then
                            Dim vm As New DLRefundViewModel(Me, True, Nothing, New LKDLRefundViewModel() With {.LKDLRefundModel = lKModel}, False)
                        End If
                    Next
                Else
                    Return SvrReply.ToServerReplyContext()
                End If
            End Using
            'JOURNALS
            Using Proxy As New DLJournalProxy()
                Dim SvrReply = Await Proxy.DLJournalLookupByDebtorAsync(Debtor)
                If SvrReply.Success Then
                    For Each lKModel In SvrReply.ModelList
                        If Not VmList.Any(Function(x) x.ID = lKModel.ID) Then
                            Dim vm As New DLJournalViewModel(Me, True, Nothing, New LKDLJournalViewModel() With {.LKDLJournalModel = lKModel}, False)
                        End If
                    Next
                Else
                    Return SvrReply.ToServerReplyContext()
                End If
            End Using

            'SET LOADING FLAG
            AllTransactionsForDebtorLoaded = True

            '--------------------------
            'Load up all the child invoices.  These will have their own adjustment, refund and payment transactions
            '--------------------------
            Dim invVm As DLInvoiceViewModel
            ' Runs only after all five lookups have succeeded, so child lines are loaded against a
            ' complete set of transactions.
            For Each invModelVm In Me.InvoiceList
                invVm = CType(invModelVm, DLInvoiceViewModel)

                ' The flag is set back to false but the loop keeps going. The next call therefore
                ' reruns every lookup above for all invoices, relying on the ID checks to skip
                ' what already exists.
                Dim childResp = Await invVm.LoadChildInvoiceLinesAsync
                ' A failed line load is tried again on the next call.
                If Not childResp.Success Then AllTransactionsForDebtorLoaded = False
                ' Flag that the assoc transactions have been loaded. (This is to stop the event based recalc)
                invVm.AssociatedTransactionsLoaded = True
            Next

            ' Success is reported even when some child line loads failed. The only trace of those
            ' failures is the cleared flag.
            Return New ServerReplyContext()
        End Function
#End Region

    End Class

End Namespace
