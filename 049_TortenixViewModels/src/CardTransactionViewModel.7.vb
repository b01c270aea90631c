' Loads the display lookups for three key properties of a card transaction: the debtor, the
' invoice transaction and the parent card transaction. Each Ensure method calls the server through
' its proxy only when its cached lookup is absent or its ID differs from the current key. It then
' wraps the reply in a lookup view model, raises change notifications for the lookup and its
' display name, and reports the load through LookupPopulated.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core.Models
Imports Tortenix.DataProxy
Imports System.Runtime.CompilerServices
Partial Public Class CardTransactionViewModel
 Inherits ListModifyItemBaseViewModel

#Region "Lookups"


#Region "Debtor_DebtorLK"
 <DebuggerStepThrough()>
 Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
  ' Repeat calls with an unchanged Debtor make no server request, while a changed Debtor makes the
  ' next call fetch again.
  If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Me.Debtor Then
   Dim proxy As New DebtorProxy()
   Dim reply As ServerLKModelReplyContext(Of LKDebtorModel) = Await proxy.DebtorLookupItemAsync(Me.Debtor, False)
   If reply.Success = False Then
    ' On failure the error is shown and the old cached lookup stays in place, so a later call
    ' tries the fetch again.
    Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup Debtor", reply.ErrorContext, Nothing)
    Return
   End If
   Me.m_Debtor_DebtorLK = New LKDebtorViewModel() With {.LKDebtorModel = reply.Model}
   ' Both the lookup and its display-name property are notified only after the field is set, so
   ' bound readers see the new value.
   Me.RaisePropertyChanged("Debtor_DebtorLK")
   Me.RaisePropertyChanged("Debtor_DisplayName")
   Me.LookupPopulated("Debtor_DebtorLK")
  End If
 End Function
#End Region

#Region "InvoiceTransID_DLInvoiceLK"
 <DebuggerStepThrough()>
 Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
  If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID Then
   Dim proxy As New DLInvoiceProxy()
   Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await proxy.DLInvoiceLookupItemAsync(Me.InvoiceTransID, False)
   If reply.Success = False Then
    Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup DLInvoice", reply.ErrorContext, Nothing)
    Return
   End If
   Me.m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel() With {.LKDLInvoiceModel = reply.Model}
   Me.RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
   Me.RaisePropertyChanged("InvoiceTransID_DisplayName")
   Me.LookupPopulated("InvoiceTransID_DLInvoiceLK")
  End If
 End Function
#End Region

#Region "ParentCardTransaction_CardTransactionLK"
 <DebuggerStepThrough()>
 Public Async Function EnsureParentCardTransaction_CardTransactionLKLoaded() As Task
  ' Unlike the other two keys this one is nullable: with no parent, nothing is fetched and any
  ' earlier cached lookup is left as it was.
  If Me.ParentCardTransaction.HasValue AndAlso (m_ParentCardTransaction_CardTransactionLK Is Nothing OrElse m_ParentCardTransaction_CardTransactionLK.ID <> Me.ParentCardTransaction) Then
   Dim proxy As New CardTransactionProxy()
   ' Value is read only after HasValue was checked in the condition above.
   Dim reply As ServerLKModelReplyContext(Of LKCardTransactionModel) = Await proxy.CardTransactionLookupItemAsync(Me.ParentCardTransaction.Value, False)
   If reply.Success = False Then
    Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup CardTransaction", reply.ErrorContext, Nothing)
    Return
   End If
   Me.m_ParentCardTransaction_CardTransactionLK = New LKCardTransactionViewModel() With {.LKCardTransactionModel = reply.Model}
   Me.RaisePropertyChanged("ParentCardTransaction_CardTransactionLK")
   Me.RaisePropertyChanged("ParentCardTransaction_DisplayName")
   Me.LookupPopulated("ParentCardTransaction_CardTransactionLK")
  End If
 End Function
#End Region

#End Region

End Class
