' Loads two lookup view models on demand: an invoice lookup keyed by InvoiceTransID and a debtor
' lookup keyed by Debtor. Each is fetched through its proxy only when nothing is cached or the
' cached ID no longer matches the current key. A successful fetch replaces the cached field,
' raises change notifications for the lookup and its display name, then calls LookupPopulated. A
' failed fetch shows an error and leaves the cache as it was.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class OnlinePaymentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "InvoiceTransID_DLInvoiceLK (LKProperty)"

    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
        ' If InvoiceTransID has no value while a lookup is cached, the comparison yields Nothing,
        ' which If treats as false, so no reload happens.
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then

            Dim proxy = New DLInvoiceProxy()
            Dim replyContext = Await proxy.DLInvoiceLookupItemAsync(InvoiceTransID.Value, False)

            ' Exiting here keeps the stale cache, so the ID mismatch persists and the next call
            ' retries the fetch.
            If Not replyContext.Success Then
                BaseViewModel.DisplayErrorMessage("Lookup DLInvoice", replyContext.ErrorContext, Nothing)
                Exit Function
            End If

            m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel() With {
                .LKDLInvoiceModel = replyContext.Model
            }

            Me.RaisePropertyChanged(NameOf(InvoiceTransID_DLInvoiceLK))
            Me.RaisePropertyChanged(NameOf(InvoiceTransID_DisplayName))

            LookupPopulated(NameOf(InvoiceTransID_DLInvoiceLK))
        Else
            Return
        End If

        Return
    End Function

#End Region

#Region "Debtor_DebtorLK (LKProperty)"

    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        ' Debtor is compared directly, so every key change triggers a reload.
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then

            Dim proxy = New DebtorProxy()
            Dim replyContext = Await proxy.DebtorLookupItemAsync(Debtor, False)

            If Not replyContext.Success Then
                BaseViewModel.DisplayErrorMessage("Lookup Debtor", replyContext.ErrorContext, Nothing)
                Exit Function
            End If

            m_Debtor_DebtorLK = New LKDebtorViewModel() With {
                .LKDebtorModel = replyContext.Model
            }

            Me.RaisePropertyChanged(NameOf(Debtor_DebtorLK))
            Me.RaisePropertyChanged(NameOf(Debtor_DisplayName))

            LookupPopulated(NameOf(Debtor_DebtorLK))
        Else
            Return
        End If

        Return
    End Function

#End Region

#Region "Needed Partial"

    ''' <summary>
    ''' Awaits the loader unchanged.
    ''' </summary>
    Public Async Function EnsureInvoiceTransID_DLInvoiceLK() As Task
        Await EnsureInvoiceTransID_DLInvoiceLKLoaded()
    End Function


    Public Async Function EnsureDebtor_DebtorLK() As Task
        Await EnsureDebtor_DebtorLKLoaded()
    End Function


#End Region

End Class
