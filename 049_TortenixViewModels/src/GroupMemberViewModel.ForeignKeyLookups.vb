Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>Foreign-key lookups of the record, resolved from the key columns.</summary>
Partial Public Class GroupMemberViewModel

    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            If InvoiceTransID IsNot Nothing AndAlso (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then
                ' Loaded in the background; the record for a new key shows on a later read.
                Task.Run(Async Function() As Task
                             Await EnsureInvoiceTransID_DLInvoiceLKLoaded()
                         End Function)
            End If
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            m_InvoiceTransID_DLInvoiceLK = value
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso (InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID OrElse InvoiceTransID Is Nothing) Then
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
            Dim proxy As New DLInvoiceProxy
            Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await proxy.DLInvoiceLookupItemAsync(InvoiceTransID.Value, False)
            If reply.Success = False Then
                DisplayErrorMessage("Lookup DLInvoice", reply.ErrorContext, Nothing)
            Else
                m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = reply.Model}
                RaisePropertyChanged(NameOf(InvoiceTransID_DLInvoiceLK))
                LookupPopulated(NameOf(InvoiceTransID_DLInvoiceLK))
            End If
        End If
    End Function

End Class
