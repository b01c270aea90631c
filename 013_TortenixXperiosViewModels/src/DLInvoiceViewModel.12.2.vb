' Gathers every card transaction linked to an invoice into its shared card-transaction collection,
' at most once per successful load. Card transactions are looked up from related receipts, then
' from refund lines of related refunds, then by the invoice's own TransID. Any failed reply is
' shown and returned at once. On full success the loaded flag is set, the collection is refreshed
' and a visibility change is raised. A second helper fetches the item model only when none is
' held.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel


    Public Overloads Async Function LoadCardTransactionSchedulesAsync() As Task(Of ServerReplyContext)
        If Not Me.CardTransactionsLoaded Then

            ' Related transactions are picked by their TransType code and then cast to the receipt
            ' type, so the cast relies on that code matching the class.
            For Each itm In Me.RelatedTransactions.Where(Function(x) x.TransType = DLReceiptViewModel.DLTransType)
                Dim DLReceipt As DLReceiptViewModel = itm
                If DLReceipt.CardTransaction IsNot Nothing Then
                    Dim CardReply As ServerObjectReplyContext(Of CardTransactionViewModel) = Await Me.CardTransactionViewModelCollection.GetLookupItemAsync(DLReceipt.CardTransaction)
                    If Not CardReply.Success Then
                        DisplayErrorMessage("LoadAsync Card Schedule", CardReply.ErrorContext)
                        Return CardReply
                    End If
                End If
            Next


            For Each itm In Me.RelatedTransactions.Where(Function(x) x.TransType = DLRefundViewModel.DLTransType)
                Dim RefundModel As DLRefundViewModel = itm
                ' Refund lines already loaded are reused; otherwise they must be fetched before
                ' their card transactions can be looked up.
                If Not RefundModel.DLRefundLinesLoaded Then

                    Dim LoadRefundLinesReply As ServerReplyContext = Await RefundModel.DLRefundLineViewModelCollection.GetLookupByTransIDAsync(RefundModel.TransID, True)

                    If Not LoadRefundLinesReply.Success Then
                        DisplayErrorMessage("Load Card Schedule - Get Refund Lines", LoadRefundLinesReply.ErrorContext)
                        Return LoadRefundLinesReply
                    End If

                End If

                For Each RefundLine In RefundModel.DLRefundLineViewModelCollection.VmList
                    Dim RefundLineModel As DLRefundLineViewModel = RefundLine
                    If RefundLineModel.CardTransaction IsNot Nothing Then
                        Dim CardReply As ServerObjectReplyContext(Of CardTransactionViewModel) = Await CardTransactionViewModelCollection.GetLookupItemAsync(RefundLineModel.CardTransaction)
                        If Not CardReply.Success Then
                            DisplayErrorMessage("Load Card Schedule", CardReply.ErrorContext)
                            Return CardReply
                        End If
                    End If
                Next
            Next

            ' Card transactions tied directly to this invoice are added after those reached
            ' through receipts and refunds.
            Dim CardTransactionInvoices As ServerReplyContext = Await Me.CardTransactionViewModelCollection.GetLookupItemsByInvoiceTransIDAsync(Me.TransID)

            If Not CardTransactionInvoices.Success Then
                DisplayErrorMessage("LoadAsync Card Schedule", CardTransactionInvoices.ErrorContext)
                Return CardTransactionInvoices
            End If

            ' The flag is set only after all lookups succeed, so an early return leaves it false
            ' and the next call repeats the whole load.
            Me.CardTransactionsLoaded = True
            Me.CardTransactionViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetToFirstItem)
            ' CardTransactionsVisible is computed, not stored, so its change must be announced by
            ' hand.
            RaisePropertyChanged(NameOf(Me.CardTransactionsVisible))
        End If

        ' Reached both when the schedules were already loaded and after a full successful load.
        Return New ServerReplyContext
    End Function

    Public ReadOnly Property CardTransactionsVisible As Boolean
        Get
            ' False when the collection is missing or holds no items.
            Return CardTransactionViewModelCollection IsNot Nothing AndAlso CardTransactionViewModelCollection.VmList.Count > 0
        End Get
    End Property

    Public Async Function LoadItemIfRequiredAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' Fetches only when no model is held (by the TransID of the lookup row the entry was built
            ' from); otherwise returns an empty success reply.
            Return Await Me.GetItemAsync(Me.TransID, 0)
        End If

        Return New ServerReplyContext
    End Function


End Class
