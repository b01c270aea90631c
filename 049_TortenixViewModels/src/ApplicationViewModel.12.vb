' Keeps three cached lookup view models in step with the key properties they describe. Each Ensure
' method reloads only when its cache is empty or its ID no longer matches the key. It then awaits
' the matching proxy's lookup call and wraps the returned model in a new lookup view model. Bound
' views are notified, and LookupPopulated is told which lookup changed. The three regions follow
' the same steps and share no state with each other.
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Threading.Tasks

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel


#Region "CardTransaction_CardTransactionLK"

    Public Async Function EnsureCardTransaction_CardTransactionLKLoaded() As Task

        ' Reloads only on a missing or stale cache, so repeated calls for an unchanged key cost no
        ' server round trip.
        If (m_CardTransaction_CardTransactionLK Is Nothing) OrElse (m_CardTransaction_CardTransactionLK.ID <> CardTransaction) Then

            Dim proxy As New CardTransactionProxy()
            Dim reply As ServerLKModelReplyContext(Of LKCardTransactionModel) = Await proxy.CardTransactionLookupItemAsync(CardTransaction.Value, False)

            ' On failure the old cached view model is kept as is, so it may still hold the
            ' previous key's data.
            If Not reply.Success Then
                DisplayErrorMessage("Lookup CardTransaction", reply.ErrorContext, Nothing)
            Else
                m_CardTransaction_CardTransactionLK = New LKCardTransactionViewModel With {
                    .LKCardTransactionModel = reply.Model
                }

                ' The display name is raised too, because it depends on the lookup that was just
                ' replaced.
                RaisePropertyChanged("CardTransaction_CardTransactionLK")
                RaisePropertyChanged("CardTransaction_DisplayName")

                ' Runs after the change notifications, so it sees the new lookup in place.
                LookupPopulated("CardTransaction_CardTransactionLK")
            End If

        End If
    End Function


#End Region


#Region "CardSchedule_CardScheduleLK"

    Public Async Function EnsureCardSchedule_CardScheduleLKLoaded() As Task

        ' Follows the same staleness test as the card transaction lookup, keyed on CardSchedule.
        If (m_CardSchedule_CardScheduleLK Is Nothing) OrElse (m_CardSchedule_CardScheduleLK.ID <> CardSchedule) Then

            Dim proxy As New CardScheduleProxy()
            Dim reply As ServerLKModelReplyContext(Of LKCardScheduleModel) = Await proxy.CardScheduleLookupItemAsync(CardSchedule.Value, False)

            If Not reply.Success Then
                DisplayErrorMessage("Lookup CardSchedule", reply.ErrorContext, Nothing)
            Else
                m_CardSchedule_CardScheduleLK = New LKCardScheduleViewModel With {
                    .LKCardScheduleModel = reply.Model
                }

                RaisePropertyChanged("CardSchedule_CardScheduleLK")
                RaisePropertyChanged("CardSchedule_DisplayName")

                LookupPopulated("CardSchedule_CardScheduleLK")
            End If

        End If
    End Function


#End Region


#Region "InvoiceTransID_DLInvoiceLK"

    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task

        ' Here the key is InvoiceTransID, but the proxy and models are the DLInvoice ones.
        If (m_InvoiceTransID_DLInvoiceLK Is Nothing) OrElse (m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then

            Dim proxy As New DLInvoiceProxy()
            Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await proxy.DLInvoiceLookupItemAsync(InvoiceTransID.Value, False)

            If Not reply.Success Then
                DisplayErrorMessage("Lookup DLInvoice", reply.ErrorContext, Nothing)
            Else
                m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {
                    .LKDLInvoiceModel = reply.Model
                }

                RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
                RaisePropertyChanged("InvoiceTransID_DisplayName")

                ' The name passed is the lookup property, not the display name.
                LookupPopulated("InvoiceTransID_DLInvoiceLK")
            End If

        End If
    End Function


#End Region


End Class
