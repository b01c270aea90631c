Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLReceiptViewModel


    Public Async Function GetCardTransaction_CardTransactionLKAsync() As Task
        ' Refetches only when nothing is cached or the cached ID differs from the current
        ' CardTransaction.
        If Me.m_CardTransaction_CardTransactionLK Is Nothing OrElse Me.m_CardTransaction_CardTransactionLK.ID <> Me.CardTransaction Then
            Dim item = Await (New CardTransactionProxy(UseMaster, False)).CardTransactionLookupItemAsync(Me.CardTransaction.Value)
            If Not item.Success Then
                ' On failure the cached lookup stays unchanged, so the next call tries again.
                BaseViewModel.DisplayErrorMessage("Lookup CardTransaction", item.ErrorContext, Nothing)
            Else
                m_CardTransaction_CardTransactionLK = New LKCardTransactionViewModel With {
                    .LKCardTransactionModel = item.Model
                }
                ' Both names are raised because the display name comes from the same lookup.
                RaisePropertyChanged("CardTransaction_CardTransactionLK")
                RaisePropertyChanged("CardTransaction_DisplayName")
                LookupPopulated("CardTransaction_CardTransactionLK")
            End If
        End If
    End Function




    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Dim serverReplyContext = Await Task.FromResult(New ServerReplyContext)

        Return serverReplyContext
    End Function


End Class
