' Forwards this event delegate's pending change to a sync proxy. An added or modified record is
' sent as a full snapshot of its current property values, while a deleted one is sent by its
' EventDelegate value alone. The caller supplies the proxy, and the method only reads the view
' model's state.
Imports Zendevio.ViewModels

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel
#Region "Update look up data - sync case"

    ''' <summary>
    ''' Awaits at most one proxy call, and a record that is neither added/modified nor deleted
    ''' produces no call at all. The parameter shares its type's name, so inside the body that name
    ''' refers to the argument.
    ''' </summary>
    Public Async Function UpdateLKData(EventDelegateProxy As EventDelegateProxy) As Task
        ' The added-or-modified check runs first, so if both flags were set the record would be
        ' sent as an update and the delete branch skipped.
        If ItemModel.WasAddedOrModified Then
            ' Copies each listed property as it stands at this moment. A property added to the
            ' view model but not listed here will not reach the sync call.
            Dim SyncEventDelegate = New syncEventDelegateModel With {
                .EventDelegate = EventDelegate,
                .EventID = EventID,
                .PupilID = PupilID,
                .Debtor = Debtor,
                .Booker = Booker,
                .Status = Status,
                .StartDate = StartDate,
                .FinishDate = FinishDate,
                .LeaveRequestDate = LeaveRequestDate,
                .LeaveRequestInfo = LeaveRequestInfo,
                .LeaveReasonInfo = LeaveReasonInfo,
                .LeaveReason = LeaveReason,
                .ApplicationDateTime = ApplicationDateTime,
                .ApplicationRef = ApplicationRef,
                .LeadDelegateQty = LeadDelegateQty,
                .DelegateQty = DelegateQty,
                .DelegateType1Qty = DelegateType1Qty,
                .DelegateType2Qty = DelegateType2Qty,
                .DelegateType3Qty = DelegateType3Qty,
                .DelegateType4Qty = DelegateType4Qty,
                .DiscountCodeID = DiscountCodeID,
                .Bursary1 = Bursary1,
                .Bursary2 = Bursary2,
                .VATCode = VATCode,
                .VATRate = VATRate,
                .DepositAmt = DepositAmt,
                .DepositDiscountCodeAmt = DepositDiscountCodeAmt,
                .DepositBursary1Amt = DepositBursary1Amt,
                .DepositBursary2Amt = DepositBursary2Amt,
                .DepositGoodsValue = DepositGoodsValue,
                .DepositVATValue = DepositVATValue,
                .DepositInvoiceTransID = DepositInvoiceTransID,
                .Fee = Fee,
                .DiscountCodeAmt = DiscountCodeAmt,
                .Bursary1Amt = Bursary1Amt,
                .Bursary2Amt = Bursary2Amt,
                .GoodsValue = GoodsValue,
                .VATValue = VATValue,
                .InvoiceTransID = InvoiceTransID,
                .InterestSource = InterestSource,
                .AdditionalInformationForm = AdditionalInformationForm,
                .AdditionalInformationXML = AdditionalInformationXML,
                .OfferDate = OfferDate,
                .InviteDate = InviteDate,
                .Experience = Experience,
                .Reason = Reason,
                .ChangeRequestDate = ChangeRequestDate,
                .ChangeRequestInfo = ChangeRequestInfo,
                .Tags = Tags
            }
            ' The delete call below wraps its argument in the same True and False literals, so
            ' keep the two calls consistent when changing either.
            Await EventDelegateProxy.UpdateEventDelegateToSyncAsync(True, SyncEventDelegate, False)
        ElseIf ItemModel.WasDeleted Then
            ' Deletion passes only the EventDelegate value rather than a snapshot, so the other
            ' property values play no part for a deleted record.
            Await EventDelegateProxy.DeleteEventDelegateToSyncAsync(True, EventDelegate, False)
        End If
    End Function

#End Region

End Class
