Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DepositViewModel
    ''' <summary>
    ''' Make sure the RefundCardTransaction lookup is loaded
    ''' </summary>
    Private Async Function LoadRefundCardTransactionLookupAsync() As Task

        ' The refund card transaction lookup draws on the card transaction LK list through its
        ' own ensure call. This keeps it loading separately from the CardTransaction lookup,
        ' so preloading one never fills the other.
        Await EnsureRefundCardTransaction_CardTransactionLKLoadedAsync()

    End Function

    ''' <summary>
    ''' Make sure the CardTransaction lookup is loaded
    ''' </summary>
    Private Async Function LoadCardTransactionLookupAsync() As Task

        ' This is the ensure call for the CardTransaction field's lookup, separate from the
        ' refund one above. Both must be loaded before their card transaction lookups are
        ' shown.
        Await EnsureCardTransaction_CardTransactionLKLoadedAsync()

    End Function


End Class
