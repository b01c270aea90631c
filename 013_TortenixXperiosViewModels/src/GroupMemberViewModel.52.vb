' Wraps several lookup loads for a group member in awaitable calls: each Has method only awaits a
' matching Ensure method, and the remaining methods load invoice or group-evidence lookups or a
' journal. The reply contexts returned by the lookup loads are never inspected.
Imports Tortenix.Core.Models
Imports Tortenix.Core.DataProxy
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

Partial Class GroupMemberViewModel


#Region "FromTerm4InvoiceLineID"

    Public Async Function HasFromTerm4InvoiceLineID_DLInvoiceLineLKLoaded() As Task
        Await EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync()
    End Function

#End Region

#Region "Term5InvoiceLineID"

    Public Async Function HasTerm5InvoiceLineID_DLInvoiceLineLKLoaded() As Task
        Await EnsureTerm5InvoiceLineID_DLInvoiceLineLKLoadedAsync()
    End Function

#End Region

#Region "Term6InvoiceLineID"

    Public Async Function HasTerm6InvoiceLineID_DLInvoiceLineLKLoaded() As Task
        Await EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync()
    End Function

#End Region

#Region "ProgressedFromMemberID"

    Public Async Function HasProgressedFromMemberID_GroupMemberLKLoaded() As Task
        Await EnsureProgressedFrom_GroupMemberLKLoadedAsync()
    End Function

#End Region

#Region "DefaultPupilID"

    Public Async Function HasDefaultPupilID_PupilLKLoaded() As Task
        Await EnsurePupilID_PupilLKLoadedAsync()
    End Function

#End Region

#Region "PupilActivity"


    Public Async Function LoadLookupDLInvoice() As Task
        Dim result As ServerReplyContext = Await LoadLookupDLInvoiceAsync()
        ' Runs only after the invoice lookup has finished loading, so the ledger collection's
        ' current item becomes the first related invoice, or Nothing when none were loaded.
        Me.ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel = Me.RelatedInvoices.FirstOrDefault()
    End Function

    Public Async Function LoadLookupGroupEvidence() As Task
        Dim result As ServerReplyContext = Await LoadLookupGroupEvidenceAsync()
    End Function

#End Region

#Region "Models"

    Public Async Function CreateJournalEntryViewModelForBookerAsync() As Task
        ' Picks Booker, else Debtor, else PupilID, whichever is first not Nothing; if all three
        ' are Nothing, reading Value fails before any journal load starts.
        Await ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)
    End Function

#End Region

End Class
