' Fetches the DLInvoice lookup for InvoiceTransID through DLInvoiceProxy when needed, caches it in
' m_InvoiceTransID_DLInvoiceLK and raises change notifications so bound views refresh.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Async LKModel En-Mass Loading/BG Tasks"

    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        ' Skips the lookup call when the cached model already matches the current InvoiceTransID.
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
            Dim _DLInvoiceProxy As New DLInvoiceProxy(UseMaster, False)
            Dim _Reply = Await _DLInvoiceProxy.DLInvoiceLookupItemAsync(InvoiceTransID.Value)
            ' On failure the error is shown and the previous cached lookup is left unchanged.
            If Not _Reply.Success Then
                BaseViewModel.DisplayErrorMessage("Lookup DLInvoice", _Reply.ErrorContext, Nothing)
                Exit Function
            End If
            m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {
                .LKDLInvoiceModel = _Reply.Model
            }
            ' Both the lookup and the display-name properties are notified once the cache holds
            ' the new model.
            RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
            RaisePropertyChanged("InvoiceTransID_DisplayName")
            LookupPopulated("InvoiceTransID_DLInvoiceLK")
        End If
    End Function

#End Region

End Class
