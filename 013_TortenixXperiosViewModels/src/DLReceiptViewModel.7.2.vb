' Loads and caches the card-transaction lookup for a receipt, and pushes the receipt's added,
' modified or deleted state to sync through the receipt proxy. The lookup is fetched only when
' missing or stale, and change notifications then refresh the bound display.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLReceiptViewModel


    Public Async Function GetCardTransaction_CardTransactionLKAsync() As Task
        ' The cached lookup is reused while its ID matches CardTransaction; a fetch happens only
        ' when nothing is cached or the selection changed.
        If Me.m_CardTransaction_CardTransactionLK Is Nothing OrElse Me.m_CardTransaction_CardTransactionLK.ID <> Me.CardTransaction Then
            Dim item = Await (New CardTransactionProxy(UseMaster, False)).CardTransactionLookupItemAsync(Me.CardTransaction.Value)
            If Not item.Success Then
                ' On failure the old cache is kept, so the next call tries again.
                BaseViewModel.DisplayErrorMessage("Lookup CardTransaction", item.ErrorContext, Nothing)
            Else
                m_CardTransaction_CardTransactionLK = New LKCardTransactionViewModel With {
                    .LKCardTransactionModel = item.Model
                }
                ' The display name is raised as well, since it is derived from this lookup.
                RaisePropertyChanged("CardTransaction_CardTransactionLK")
                RaisePropertyChanged("CardTransaction_DisplayName")
                LookupPopulated("CardTransaction_CardTransactionLK")
            End If
        End If
    End Function




    Private Async Function UpdateLKDataAsync(ByVal proxy As DLReceiptProxy) As Task
        ' An added or modified record is sent as a full copy of its fields, a deleted one by
        ' TransID alone; otherwise nothing is synced.
        If ItemModel.WasAddedOrModified() Then

            Dim syncModel = New DLReceiptModel With {
                .TransID = Me.TransID,
                .TransNo = Me.TransNo,
                .TransDate = Me.TransDate,
                .TransValue = Me.TransValue,
                .ReceiptType = Me.ReceiptType.Value,
                .Status = Me.Status,
                .Narrative = Me.Narrative,
                .ChequeNo = Me.ChequeNo,
                .Debtor = Me.Debtor,
                .InvoiceTransID = Me.InvoiceTransID,
                .CardTransaction = Me.CardTransaction,
                .PaySlipNo = Me.PaySlipNo,
                .PaySlipDate = Me.PaySlipDate,
                .AcademicYear = Me.AcademicYear
            }

            Await proxy.UpdateDLReceiptToSyncAsync(True, syncModel)

        ElseIf ItemModel.WasDeleted() Then
            Await proxy.DeleteDLReceiptToSyncAsync(True, Me.TransID)
        End If
    End Function

    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' No post-update work; an empty reply context is returned.
        Dim serverReplyContext = Await Task.FromResult(New ServerReplyContext)

        Return serverReplyContext
    End Function


End Class
