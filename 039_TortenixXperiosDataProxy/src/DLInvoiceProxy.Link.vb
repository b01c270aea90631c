Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The invoice proxy's link to its lookup rows, as DLInvoiceViewModel.UpdateLKDataAsync hands it to
''' the ledger entry's UpdateLKDataAsync.
''' </summary>
Partial Public Class DLInvoiceProxy

    ''' <summary>
    ''' The read of one invoice's lookup row by its TransID: this proxy's DLInvoiceLookupItemAsync.
    ''' </summary>
    Public ReadOnly Property CLGIPLink As Func(Of Guid, Task(Of ServerLKModelReplyContext(Of LKDLInvoiceModel)))
        Get
            Return AddressOf DLInvoiceLookupItemAsync
        End Get
    End Property

End Class
