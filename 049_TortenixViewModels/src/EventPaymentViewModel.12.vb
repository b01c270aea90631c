' Loads and caches the lookup view model behind each of this payment's four foreign keys, so bound
' display-name properties can show the related record. Each Ensure method follows the same path:
' compare the cached lookup's ID with the current key, fetch through the matching proxy only when
' they differ, wrap the returned model in a new lookup view model, then raise change notifications
' and call LookupPopulated. The cached m_ fields are shared with the properties that expose them.
' On a failed fetch the error is shown and the old cache stays in place.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels


Partial Public Class EventPaymentViewModel
    Inherits Core.ViewModels.ListModifyItemBaseViewModel

#Region "View Properties"
#End Region

#Region "Child Models"
#End Region

#Region "Constructors"
#End Region

#Region "Custom Add"
#End Region

#Region "Ensure Lookup Models Loaded"
    ''' <summary>
    ''' Can be awaited repeatedly, because a cache that already matches the key returns at once
    ''' without a proxy call.
    ''' </summary>
    Public Async Function EnsureEventDelegate_EventDelegateLKLoaded() As Task
        ' A reload happens when nothing is cached or the key has changed; for example, a cached ID
        ' of 5 against an EventDelegate of 7 triggers a fetch.
        If m_EventDelegate_EventDelegateLK Is Nothing OrElse m_EventDelegate_EventDelegateLK.ID <> Me.EventDelegate Then
            Dim proxy As New EventDelegateProxy
            Dim item = Await proxy.EventDelegateLookupItemAsync(Me.EventDelegate, False)
            ' Returning here leaves the previous lookup and its display name unchanged, and no
            ' notifications are raised.
            If Not item.Success Then
                DisplayErrorMessage("Lookup EventDelegate", item.ErrorContext, Nothing)
                Return
            End If
            ' A new view model is created instead of updating the cached one, so any binding
            ' holding the old instance keeps it.
            m_EventDelegate_EventDelegateLK = New LKEventDelegateViewModel
            m_EventDelegate_EventDelegateLK.LKEventDelegateModel = item.Model
            ' The display-name property is raised as well because it is read through this lookup.
            RaisePropertyChanged(NameOf(EventDelegate_EventDelegateLK))
            RaisePropertyChanged(NameOf(EventDelegate_DisplayName))
            ' LookupPopulated runs last, after the field and notifications already reflect the new
            ' lookup.
            LookupPopulated(NameOf(EventDelegate_EventDelegateLK))
        End If

    End Function
    Public Async Function EnsureCardTransaction_CardTransactionLKLoaded() As Task
        If m_CardTransaction_CardTransactionLK Is Nothing OrElse m_CardTransaction_CardTransactionLK.ID <> Me.CardTransaction Then
            Dim proxy As New CardTransactionProxy
            ' Unlike the EventDelegate key, this key is read through .Value.
            Dim item = Await proxy.CardTransactionLookupItemAsync(Me.CardTransaction.Value, False)
            If Not item.Success Then
                DisplayErrorMessage("Lookup CardTransaction", item.ErrorContext, Nothing)
                Return
            End If
            m_CardTransaction_CardTransactionLK = New LKCardTransactionViewModel
            m_CardTransaction_CardTransactionLK.LKCardTransactionModel = item.Model
            RaisePropertyChanged(NameOf(CardTransaction_CardTransactionLK))
            RaisePropertyChanged(NameOf(CardTransaction_DisplayName))
            LookupPopulated(NameOf(CardTransaction_CardTransactionLK))
        End If

    End Function
    ''' <summary>
    ''' Uses the same cache check, fetch and notify sequence for the CardSchedule key.
    ''' </summary>
    Public Async Function EnsureCardSchedule_CardScheduleLKLoaded() As Task
        If m_CardSchedule_CardScheduleLK Is Nothing OrElse m_CardSchedule_CardScheduleLK.ID <> Me.CardSchedule Then
            Dim proxy As New CardScheduleProxy
            Dim item = Await proxy.CardScheduleLookupItemAsync(Me.CardSchedule.Value, False)
            If Not item.Success Then
                DisplayErrorMessage("Lookup CardSchedule", item.ErrorContext, Nothing)
                Return
            End If
            m_CardSchedule_CardScheduleLK = New LKCardScheduleViewModel
            m_CardSchedule_CardScheduleLK.LKCardScheduleModel = item.Model
            RaisePropertyChanged(NameOf(CardSchedule_CardScheduleLK))
            RaisePropertyChanged(NameOf(CardSchedule_DisplayName))
            LookupPopulated(NameOf(CardSchedule_CardScheduleLK))
        End If

    End Function
    ''' <summary>
    ''' InvoiceTransID is resolved through the DLInvoice proxy and lookup type.
    ''' </summary>
    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID Then
            Dim proxy As New DLInvoiceProxy
            Dim item = Await proxy.DLInvoiceLookupItemAsync(Me.InvoiceTransID.Value, False)
            If Not item.Success Then
                DisplayErrorMessage("Lookup DLInvoice", item.ErrorContext, Nothing)
                Return
            End If
            m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel
            m_InvoiceTransID_DLInvoiceLK.LKDLInvoiceModel = item.Model
            RaisePropertyChanged(NameOf(InvoiceTransID_DLInvoiceLK))
            RaisePropertyChanged(NameOf(InvoiceTransID_DisplayName))
            LookupPopulated(NameOf(InvoiceTransID_DLInvoiceLK))
        End If

    End Function
#End Region

#Region "RefreshLookups"
#End Region

#Region "CopyFrom"
#End Region


End Class
