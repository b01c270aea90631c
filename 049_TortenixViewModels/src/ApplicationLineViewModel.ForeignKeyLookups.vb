Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>Foreign-key lookups of the record, resolved from the key columns.</summary>
Partial Public Class ApplicationLineViewModel

    Public Property InvoiceLineTransID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            If InvoiceLineTransID IsNot Nothing AndAlso (m_InvoiceLineTransID_DLInvoiceLineLK Is Nothing OrElse m_InvoiceLineTransID_DLInvoiceLineLK.ID <> InvoiceLineTransID) Then
                ' Loaded in the background; the record for a new key shows on a later read.
                Task.Run(Async Function() As Task
                             Await EnsureInvoiceLineTransID_DLInvoiceLineLKLoaded()
                         End Function)
            End If
            Return m_InvoiceLineTransID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            m_InvoiceLineTransID_DLInvoiceLineLK = value
            If m_InvoiceLineTransID_DLInvoiceLineLK IsNot Nothing AndAlso (InvoiceLineTransID <> m_InvoiceLineTransID_DLInvoiceLineLK.ID OrElse InvoiceLineTransID Is Nothing) Then
                InvoiceLineTransID = m_InvoiceLineTransID_DLInvoiceLineLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
