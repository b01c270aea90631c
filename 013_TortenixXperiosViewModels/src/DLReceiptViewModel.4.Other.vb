Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLReceiptViewModel
    ''' <summary>
    ''' Ensure the DebtorLK is loaded for the Receipt's ContactLedger
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As System.Threading.Tasks.Task
        ' This check must come before the load, because the load is called on the contact
        ' ledger itself.
        If Me.ContactLedgerLK Is Nothing Then Throw New dlException("contact ledger is not set.")
        Await Me.ContactLedgerLK.EnsureDebtorLKLoadedAsync

        ' The load can finish without a debtor being linked. So the link is checked again
        ' afterwards and reported as a separate error from a missing ledger.
        If Me.ContactLedgerLK.DebtorLK Is Nothing Then Throw New dlException("debtor is not linked to contact ledger.")

    End Function

End Class
