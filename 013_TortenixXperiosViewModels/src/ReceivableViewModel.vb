Imports Tortenix.Xperios.DataProxy

''' <summary>
''' A ledger entry owed by a debtor other than the ledger's own (the due debtor), whose lookup the
''' invoice post loads before it prepares the ledger's documents
''' (ContactLedgerViewModelCollection.PreparePostInvoiceAsync).
''' </summary>
Public Class ReceivableViewModel

    Public Property DueDebtor As Guid
    Public Property DueDebtorLK As LKDebtorViewModel

    ''' <summary>
    ''' Loads the due debtor's lookup once; with no due debtor, or on a failed read, it stays
    ''' unloaded.
    ''' </summary>
    Public Async Function EnsureDueDebtorLoadedAsync() As Task
        If DueDebtorLK IsNot Nothing OrElse DueDebtor = Guid.Empty Then Return
        Using Proxy As New DebtorProxy
            Dim Reply = Await Proxy.DebtorLookupItemAsync(DueDebtor)
            If Reply.Success Then DueDebtorLK = New LKDebtorViewModel With {.LKDebtorModel = Reply.Model}
        End Using
    End Function

End Class
