Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel


    Public Overloads Async Function LoadCardTransactionSchedulesAsync() As Task(Of ServerReplyContext)
        If Not Me.CardTransactionsLoaded Then

            For Each itm In Me.RelatedTransactions.Where(Function(x) x.TransType = DataEnums.TransTypeEnum.DLReceipt)
                Dim DLReceipt As DLReceiptViewModel = itm
                If DLReceipt.CardTransaction IsNot Nothing Then
                    Dim CardReply As ServerObjectReplyContext(Of CardTransactionViewModel) = Await Me.CardTransactionViewModelCollection.GetLookupItemAsync(DLReceipt.CardTransaction)
                    If Not CardReply.Success Then
                        DisplayErrorMessage("LoadAsync Card Schedule", CardReply.ErrorContext)
                        Return CardReply
                    End If
                End If
            Next


            For Each itm In Me.RelatedTransactions.Where(Function(x) x.TransType = DataEnums.TransTypeEnum.DLRefund)
                Dim RefundModel As DLRefundViewModel = itm
                ' Refund lines are fetched only if not yet loaded; the loop below runs over the
                ' lines either way.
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

            ' Card transactions tied directly to this invoice are fetched after those reached
            ' through receipts and refunds.
            Dim CardTransactionInvoices As ServerReplyContext = Await Me.CardTransactionViewModelCollection.GetLookupItemsByInvoiceTransIDAsync(Me.TransID)

            If Not CardTransactionInvoices.Success Then
                DisplayErrorMessage("LoadAsync Card Schedule", CardTransactionInvoices.ErrorContext)
                Return CardTransactionInvoices
            End If

            ' Set only after every lookup succeeds; any failure returns early with the flag still
            ' false, so the next call starts over.
            Me.CardTransactionsLoaded = True
            ' The list is refreshed once after all lookups, selecting the first item.
            Me.CardTransactionViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetToFirstItem)
            RaisePropertyChanged(NameOf(Me.CardTransactionsVisible))
        End If

        Return New ServerReplyContext
    End Function

    Public Async Function LoadItemIfRequiredAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' Fetches only when no model is held; otherwise returns an empty success reply.
            Return Await Me.GetItemAsync(0)
        End If

        Return New ServerReplyContext
    End Function

    Public Overrides Async Function RefreshAsync(DependantsMask As Integer) As Task(Of ServerReplyContext)
        ' Re-fetches the current TransID with the given mask.
        Return Await Me.GetItemAsync(Me.TransID, DependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Integer, DependantsMask As Integer) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check and is passed to the server fetch.
        Me.IncludeDependantsMask = DependantsMask

        ' When no update is required, nothing is fetched and an empty success reply is returned.
        If Not Await Me.UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded here only when the view model has no parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Me.BeforeGetItem()
        ' A successful reply with no model is turned into a failure carrying a "not found"
        ' message, so callers only need to check Success.
        Dim ModelReply As ServerModelReplyContext(Of DLInvoiceModel) = Await (New DLInvoiceProxy(Me.UseMaster, False).GetDLInvoiceAsync(ID, Me.IncludeDependantsMask))
        If ModelReply.Success Then
            If ModelReply.Model Is Nothing Then
                ' Result information is cleared so only the error reaches the caller.
                ModelReply.ResultInformation = ""
                ModelReply.Success = False
                ModelReply.ErrorContext = New ErrorContext(String.Format("DLInvoice with ID {0} not found", ID))
                Return ModelReply.ToServerReplyContext
            Else
                Me.ItemModel = ModelReply.Model

                'Add any Asyncronous Loading below this comment


                Await Me.LoadLinkedTablesAsync()
                Await Me.AfterGetItemAsync()

                ' Cleared last, after linked tables and AfterGetItemAsync, so values set while
                ' loading do not leave the item marked as modified.
                Me.Modified = False
            End If
        End If

        Return ModelReply.ToServerReplyContext

    End Function

End Class
