Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' A line's delete, insert and update (DLInvoiceLineViewModelCollection.UpdateListAsync): each
''' sends the line to the server's line update, which applies it by the line's object state.
''' </summary>
Partial Public Class DLInvoiceLineProxy

    Public Function DLInvoiceLineDeleteAsync(DLInvoiceLine As DLInvoiceLineModel) As Task(Of ServerReplyContext)
        Return UpdateDLInvoiceLineModelAsync(DLInvoiceLine)
    End Function

    Public Function DLInvoiceLineInsertAsync(DLInvoiceLine As DLInvoiceLineModel) As Task(Of ServerReplyContext)
        Return UpdateDLInvoiceLineModelAsync(DLInvoiceLine)
    End Function

    Public Function DLInvoiceLineUpdateAsync(DLInvoiceLine As DLInvoiceLineModel) As Task(Of ServerReplyContext)
        Return UpdateDLInvoiceLineModelAsync(DLInvoiceLine)
    End Function

End Class
