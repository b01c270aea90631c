Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Partial Public Class GroupMemberViewModel

    Public Async Function EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        ' This loads only when nothing is cached and an ID is set. A cached lookup whose ID
        ' differs from Term6InvoiceLineID is kept as it is by this method.
        If m_Term6InvoiceLineID_DLInvoiceLineLK Is Nothing AndAlso Term6InvoiceLineID IsNot Nothing Then
            Term6InvoiceLineID_DLInvoiceLineLK = Await CoreClientServices.CoreIDataProxy.GetModelAsync(Of LKDLInvoiceLineViewModel)(Term6InvoiceLineID)
        End If
    End Function

End Class
