Imports Tortenix.Xperios.Core

Partial Public Class DLJournalViewModel
    ''' The load runs only while the lookup is Nothing, so repeated calls reuse the loaded invoice.
    ''' If the load itself yields Nothing, the next call tries again. Until it completes, every
    ''' InvoiceTransID_ getter falls back to its empty value.
    ''' </summary>
    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        If InvoiceTransID_DLInvoiceLK Is Nothing Then
            Me.InvoiceTransID_DLInvoiceLK = Await Me.EnsureLookupDetailLoadedAsync(Of LKDLInvoiceViewModel)(NameOf(InvoiceTransID_DLInvoiceLK))
        End If

End Class
