Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

    ''' <summary>
    ''' Each term has its own invoice line lookup model; the six methods differ only in which
    ''' model they load.
    ''' </summary>
    Public Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        Await EnsureLKModelLoadedAsync(Of LKDLInvoiceLineModel)(DLInvoiceLine_Term1Model)
    End Function

    Public Async Function EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        Await EnsureLKModelLoadedAsync(Of LKDLInvoiceLineModel)(DLInvoiceLine_Term2Model)
    End Function

    Public Async Function EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        Await EnsureLKModelLoadedAsync(Of LKDLInvoiceLineModel)(DLInvoiceLine_Term3Model)
    End Function

    Public Async Function EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        Await EnsureLKModelLoadedAsync(Of LKDLInvoiceLineModel)(DLInvoiceLine_Term4Model)
    End Function

    Public Async Function EnsureTerm5InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        Await EnsureLKModelLoadedAsync(Of LKDLInvoiceLineModel)(DLInvoiceLine_Term5Model)
    End Function

    Public Async Function EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        Await EnsureLKModelLoadedAsync(Of LKDLInvoiceLineModel)(DLInvoiceLine_Term6Model)
    End Function

    ''' <summary>
    ''' Loads the pupil lookup behind the pupil fields.
    ''' </summary>
    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        Await EnsureLKModelLoadedAsync(Of LKPupilModel)(Pupil_PupilModel)
    End Function

End Class
