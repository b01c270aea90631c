Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.Collections.ObjectModel

Partial Public Class DLInvoiceViewModel
    Public ReadOnly Property RelatedTransactions As IEnumerable(Of IContactLedgerViewModel)
        Get
            ' Returns a lazy query, so each enumeration reads VmList again and picks up lines
            ' added or removed since. It keeps every line sharing this line's TransactionNo,
            ' sorted by TxnDate and then by LineNo. For example, three lines dated the same
            ' day with LineNo 3, 1, 2 come out as 1, 2, 3.
            Dim vmList = ContactLedgerViewModelCollection.VmList.Where(Function(a) a.ContactLedger.TransactionNo = ContactLedger.TransactionNo).OrderBy(Function(a) a.ContactLedger.TxnDate).ThenBy(Function(b) b.ContactLedger.LineNo)
            Return vmList
        End Get
    End Property

End Class
