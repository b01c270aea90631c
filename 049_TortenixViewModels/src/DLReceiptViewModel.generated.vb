' Lazily loads two lookup view models for a receipt: its invoice and an optional card transaction.
' Each Ensure method compares the cached lookup's ID with the current key and fetches through a
' data proxy only when they differ. Failures go to DisplayErrorMessage; success replaces the
' cache, raises change notifications and calls LookupPopulated. The Refresh methods just await the
' matching Ensure method.
Imports Tortenix.Core
Imports Tortenix.Core.Enums
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DLReceiptViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "InvoiceTransID_DLInvoiceLK And InvoiceTransID"
  Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
    Dim needLoad As Boolean
    ' Reload when nothing is cached or the cached ID no longer matches InvoiceTransID; for
    ' example, cached 7 with the key now 9 triggers a fetch, while a matching ID skips the server
    ' call.
    needLoad = (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID)
    If needLoad Then
      Dim proxy As New Tortenix.DataProxy.DLInvoiceProxy
      Dim contextReply As ServerLKModelReplyContext(Of Tortenix.Models.LKDLInvoiceModel) = Await proxy.DLInvoiceLookupItemAsync(Me.InvoiceTransID, False)
      If contextReply.Success = False Then
        ' On failure the previous cache is kept and no notifications fire, so a lookup for an
        ' older key can remain.
        DisplayErrorMessage("Lookup DLInvoice", contextReply.ErrorContext, Nothing)
      Else
        m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {
          .LKDLInvoiceModel = contextReply.Model
        }
        RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
        RaisePropertyChanged("InvoiceTransID_DisplayName")
        LookupPopulated("InvoiceTransID_DLInvoiceLK")
      End If
    End If
  End Function

  Async Function RefreshInvoiceTransID_DLInvoiceLookupItemAsync() As Task
    Await EnsureInvoiceTransID_DLInvoiceLKLoaded()
  End Function
#End Region 'InvoiceTransID_DLInvoiceLK And InvoiceTransID

#Region "CardTransaction_CardTransactionLK And CardTransaction"
  Public Async Function EnsureCardTransaction_CardTransactionLKLoaded() As Task
    Dim needLoad As Boolean
    Dim m_ID As Guid
    Dim m_ID_new As Guid?
    If Me.m_CardTransaction_CardTransactionLK IsNot Nothing Then
      m_ID = Me.m_CardTransaction_CardTransactionLK.ID
      m_ID_new = Me.CardTransaction
      ' A cached lookup is kept when CardTransaction becomes Nothing; only a different non-null
      ' key causes a reload.
      needLoad = (m_ID_new.HasValue AndAlso m_ID <> m_ID_new.Value)
    Else
      ' With no cache, load only when a key exists, so CardTransaction.Value below always has a
      ' value.
      needLoad = Me.CardTransaction.HasValue
    End If
    If needLoad Then
      Dim proxy As New Tortenix.DataProxy.CardTransactionProxy
      Dim contextReply As ServerLKModelReplyContext(Of Tortenix.Models.LKCardTransactionModel) = Await proxy.CardTransactionLookupItemAsync(Me.CardTransaction.Value, False)
      If contextReply.Success = False Then
        DisplayErrorMessage("Lookup CardTransaction", contextReply.ErrorContext, Nothing)
      Else
        m_CardTransaction_CardTransactionLK = New LKCardTransactionViewModel With {
          .LKCardTransactionModel = contextReply.Model
        }
        RaisePropertyChanged("CardTransaction_CardTransactionLK")
        RaisePropertyChanged("CardTransaction_DisplayName")
        LookupPopulated("CardTransaction_CardTransactionLK")
      End If
    End If
  End Function

  Async Function RefreshCardTransaction_CardTransactionLookupItemAsync() As Task
    Await EnsureCardTransaction_CardTransactionLKLoaded()
  End Function
#End Region 'CardTransaction_CardTransactionLK And CardTransaction

End Class
