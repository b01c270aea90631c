' Three async loaders keep cached lookup view models for this payment's card transaction, card
' schedule and invoice in step with their matching ID properties. Each fetches from its server
' proxy only when its cache is empty or holds a different ID. On success it replaces the cache,
' raises change notifications for the lookup and its display name, then calls LookupPopulated. On
' failure it shows an error and leaves the cache untouched.
Imports System.Linq

Imports Tortenix.Models
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels

Imports Zendevio.Models

Partial Public Class StudyPaymentViewModel
  Inherits ListModifyItemBaseViewModel


#Region "Properties"

#Region "CardTransaction_CardTransactionLK"
  Async Function EnsureCardTransaction_CardTransactionLKLoaded() As Task
    ' Reloads only when nothing is cached or the cached ID no longer matches CardTransaction, so
    ' repeated calls for an unchanged ID make no server request.
    If m_CardTransaction_CardTransactionLK Is Nothing OrElse m_CardTransaction_CardTransactionLK.ID <> Me.CardTransaction Then
      Dim proxy As New DataProxy.CardTransactionProxy
      Dim iServerReply As ServerLKModelReplyContext(Of LKCardTransactionModel) = Await proxy.CardTransactionLookupItemAsync(Me.CardTransaction.Value, False)
      If iServerReply.Success = False Then
        ' On failure the earlier cached lookup stays in place, so it may still describe a previous
        ' ID.
        DisplayErrorMessage("Lookup CardTransaction", iServerReply.ErrorContext, Nothing)
      Else
        m_CardTransaction_CardTransactionLK = New LKCardTransactionViewModel() With {.LKCardTransactionModel = iServerReply.Model}
        RaisePropertyChanged("CardTransaction_CardTransactionLK")
        RaisePropertyChanged("CardTransaction_DisplayName")

        LookupPopulated("CardTransaction_CardTransactionLK")
      End If
    End If
  End Function
#End Region

#Region "CardSchedule_CardScheduleLK"
  Async Function EnsureCardSchedule_CardScheduleLKLoaded() As Task
    ' Same reuse check as the card transaction loader, keyed on CardSchedule instead.
    If m_CardSchedule_CardScheduleLK Is Nothing OrElse m_CardSchedule_CardScheduleLK.ID <> Me.CardSchedule Then
      Dim proxy As New DataProxy.CardScheduleProxy
      Dim iServerReply As ServerLKModelReplyContext(Of LKCardScheduleModel) = Await proxy.CardScheduleLookupItemAsync(Me.CardSchedule.Value, False)
      If iServerReply.Success = False Then
        DisplayErrorMessage("Lookup CardSchedule", iServerReply.ErrorContext, Nothing)
      Else
        m_CardSchedule_CardScheduleLK = New LKCardScheduleViewModel() With {.LKCardScheduleModel = iServerReply.Model}
        RaisePropertyChanged("CardSchedule_CardScheduleLK")
        RaisePropertyChanged("CardSchedule_DisplayName")

        LookupPopulated("CardSchedule_CardScheduleLK")
      End If
    End If
  End Function
#End Region

#Region "InvoiceTransID_DLInvoiceLK"
  Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
    If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID Then
      Dim proxy As New DataProxy.DLInvoiceProxy
      Dim iServerReply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await proxy.DLInvoiceLookupItemAsync(Me.InvoiceTransID.Value, False)
      If iServerReply.Success = False Then
        DisplayErrorMessage("Lookup DLInvoice", iServerReply.ErrorContext, Nothing)
      Else
        ' The field is set before any notification, so it already holds the new invoice lookup
        ' when the raised events and LookupPopulated run.
        m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel() With {.LKDLInvoiceModel = iServerReply.Model}
        RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
        RaisePropertyChanged("InvoiceTransID_DisplayName")

        LookupPopulated("InvoiceTransID_DLInvoiceLK")
      End If
    End If
  End Function
#End Region

#End Region

End Class
