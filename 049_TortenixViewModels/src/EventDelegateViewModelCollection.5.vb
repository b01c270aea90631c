' Saves the event-delegate booking rows held by this collection to the server through a single
' EventDelegateProxy, in a fixed order of up to three batches. Rows whose lookup view model
' reports modified properties are either copied field by field into sync models or, if marked
' deleted, reduced to their Guid. Those two batches go first, and a failure in either ends the
' save. The added, modified or deleted item models are then sent as one batch. After that, each
' surviving row's lookup details are fetched again one at a time and the parent record card's
' progress counter is advanced.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class EventDelegateViewModelCollection
    Inherits PupilActivityViewModelCollection


    ''' <summary>
    ''' Sends the changed bookings for syncing, then removed bookings for deletion, then the added,
    ''' changed and deleted records. Each step's server reply replaces the last, and a failed sync or delete
    ''' reply is returned at once.
    ''' </summary>
    Public Overrides Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        ' If every list below stays empty, this new reply is returned untouched, so its default
        ' state decides what a caller sees when nothing needed saving.
        Dim result As ServerReplyContext = New ServerReplyContext()
        ' The same proxy instance serves every request in the method: the sync, delete and update
        ' batches and each per-row lookup.
        Dim eventdelegateProxy = New EventDelegateProxy()

        ' Both lists collect only rows that pass the loop filter below, and each list is sent as
        ' one batch.
        Dim syncEventDelegateList As List(Of syncEventDelegateModel) = New List(Of syncEventDelegateModel)()
        Dim deleteEventDelegateList As List(Of Guid) = New List(Of Guid)()

        'UPDATE

        For Each eventSyncDelegateViewModel As EventDelegateViewModel In Me.vmList.Cast(Of EventDelegateViewModel).Where(Function(vm) vm.LKEventDelegateViewModel IsNot Nothing AndAlso vm.LKEventDelegateViewModel.ModifyProperties)

            ' This repeats the loop filter, so the ElseIf branch is reached only by rows that are
            ' deleted and still have a lookup with modified properties. Deleted rows without such
            ' a lookup never enter the delete list.
            If eventSyncDelegateViewModel.LKEventDelegateViewModel IsNot Nothing AndAlso eventSyncDelegateViewModel.LKEventDelegateViewModel.ModifyProperties AndAlso Not eventSyncDelegateViewModel.ItemModelBase.IsDeleted Then

                ' Every booking field is copied into a fresh sync model, including the fee,
                ' discount, bursary, VAT and deposit amounts. The row's EventDelegate Guid
                ' identifies the booking on the server.
                Dim syncEventDelegate = New syncEventDelegateModel()
                With syncEventDelegate
                    .EventDelegate = eventSyncDelegateViewModel.EventDelegate
                    .EventID = eventSyncDelegateViewModel.EventID
                    .PupilID = eventSyncDelegateViewModel.PupilID
                    .Debtor = eventSyncDelegateViewModel.Debtor
                    .Booker = eventSyncDelegateViewModel.Booker
                    .Status = eventSyncDelegateViewModel.Status
                    .StartDate = eventSyncDelegateViewModel.StartDate
                    .FinishDate = eventSyncDelegateViewModel.FinishDate
                    .LeaveRequestDate = eventSyncDelegateViewModel.LeaveRequestDate
                    .LeaveRequestInfo = eventSyncDelegateViewModel.LeaveRequestInfo
                    .LeaveReasonInfo = eventSyncDelegateViewModel.LeaveReasonInfo
                    .LeaveReason = eventSyncDelegateViewModel.LeaveReason
                    .ApplicationDateTime = eventSyncDelegateViewModel.ApplicationDateTime
                    .ApplicationRef = eventSyncDelegateViewModel.ApplicationRef
                    .LeadDelegateQty = eventSyncDelegateViewModel.LeadDelegateQty
                    .DelegateQty = eventSyncDelegateViewModel.DelegateQty
                    .DelegateType1Qty = eventSyncDelegateViewModel.DelegateType1Qty
                    .DelegateType2Qty = eventSyncDelegateViewModel.DelegateType2Qty
                    .DelegateType3Qty = eventSyncDelegateViewModel.DelegateType3Qty
                    .DelegateType4Qty = eventSyncDelegateViewModel.DelegateType4Qty
                    .DiscountCodeID = eventSyncDelegateViewModel.DiscountCodeID
                    .Bursary1 = eventSyncDelegateViewModel.Bursary1
                    .Bursary2 = eventSyncDelegateViewModel.Bursary2
                    .VATCode = eventSyncDelegateViewModel.VATCode
                    .VATRate = eventSyncDelegateViewModel.VATRate
                    .DepositAmt = eventSyncDelegateViewModel.DepositAmt
                    .DepositDiscountCodeAmt = eventSyncDelegateViewModel.DepositDiscountCodeAmt
                    .DepositBursary1Amt = eventSyncDelegateViewModel.DepositBursary1Amt
                    .DepositBursary2Amt = eventSyncDelegateViewModel.DepositBursary2Amt
                    .DepositGoodsValue = eventSyncDelegateViewModel.DepositGoodsValue
                    .DepositVATValue = eventSyncDelegateViewModel.DepositVATValue
                    .DepositInvoiceTransID = eventSyncDelegateViewModel.DepositInvoiceTransID
                    .Fee = eventSyncDelegateViewModel.Fee
                    .DiscountCodeAmt = eventSyncDelegateViewModel.DiscountCodeAmt
                    .Bursary1Amt = eventSyncDelegateViewModel.Bursary1Amt
                    .Bursary2Amt = eventSyncDelegateViewModel.Bursary2Amt
                    .GoodsValue = eventSyncDelegateViewModel.GoodsValue
                    .VATValue = eventSyncDelegateViewModel.VATValue
                    .InvoiceTransID = eventSyncDelegateViewModel.InvoiceTransID
                    .InterestSource = eventSyncDelegateViewModel.InterestSource
                    .AdditionalInformationForm = eventSyncDelegateViewModel.AdditionalInformationForm
                    .AdditionalInformationXML = eventSyncDelegateViewModel.AdditionalInformationXML
                    .OfferDate = eventSyncDelegateViewModel.OfferDate
                    .InviteDate = eventSyncDelegateViewModel.InviteDate
                    .Experience = eventSyncDelegateViewModel.Experience
                    .Reason = eventSyncDelegateViewModel.Reason
                    .ChangeRequestDate = eventSyncDelegateViewModel.ChangeRequestDate
                    .ChangeRequestInfo = eventSyncDelegateViewModel.ChangeRequestInfo
                    .Tags = eventSyncDelegateViewModel.Tags
                End With

                ' Only rows that are not deleted reach this list, so one row never lands in both
                ' batches.
                syncEventDelegateList.Add(syncEventDelegate)

            ElseIf eventSyncDelegateViewModel.ItemModelBase.IsDeleted Then
                ' Deletions are sent by Guid alone, not as models.
                deleteEventDelegateList.Add(eventSyncDelegateViewModel.EventDelegate)
            End If

        Next

        If syncEventDelegateList.Count > 0 Then
            ' Sync runs before delete, so a failed sync stops the method before any record is
            ' removed.
            result = Await eventdelegateProxy.UpdateEventDelegateListToSyncAsync(True, syncEventDelegateList, False)
            If Not result.Success Then Return result
        End If

        'DELETE 
        If deleteEventDelegateList.Count > 0 Then
            ' This reply overwrites the sync reply, so a successful delete is what the next step
            ' or the caller sees.
            result = Await eventdelegateProxy.DeleteEventDelegateListToSyncAsync(True, deleteEventDelegateList, False)
            If Not result.Success Then Return result
        End If

        ' The added, changed and deleted records go to the server as their models, as the other
        ' activity collections send theirs (the local rows above are written as in sync with it).
        Dim elist = Me.vmList.Cast(Of EventDelegateViewModel).Where(Function(vm) vm.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(em) em.ItemModel).ToList()

        ' Reloading details and advancing the progress counter happen only when at least one
        ' record was sent.
        If elist.Count > 0 Then
            ' Unlike the two batches above, a failed reply here does not return early. The
            ' progress counter is still advanced below, and the failed reply is returned at the
            ' end.
            result = Await eventdelegateProxy.UpdateEventDelegateListAsync(elist, False)

            ' Details are reloaded only after a successful update, so a failed update leaves every
            ' lookup model as it was.
            If result.Success Then

                ' LOAD DETAILS **********************************************

                For Each eventDelegateViewModel As EventDelegateViewModel In Me.vmList.Where(Function(vm) Not vm.ItemModelBase.IsDeleted)
                    'Load details
                    Dim evlkReply = Await eventdelegateProxy.EventDelegateLookupItemAsync(eventDelegateViewModel.EventDelegate, False)
                    ' Lookups run as one awaited request per non-deleted row. A failed lookup, or
                    ' a row with no lookup view model, is skipped silently and leaves result
                    ' holding the update reply.
                    If evlkReply.Success AndAlso eventDelegateViewModel.LKEventDelegateViewModel IsNot Nothing Then eventDelegateViewModel.LKEventDelegateViewModel.LKEventDelegateModel = evlkReply.Model
                Next

                ' ***********************************************************

            End If

            ' The counter advances by exactly one per call that sent records, whether or not the
            ' update succeeded.
            If Me.ParentRecordCardViewModel IsNot Nothing Then Me.ParentRecordCardViewModel.UpdateProgress += 1
        End If

        ' This holds the reply of the last step that ran: the update reply when records were sent,
        ' otherwise the delete or sync reply, otherwise the initial one.
        Return result

    End Function

End Class
