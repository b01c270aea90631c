Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel
    Public Overrides Async Function UpdateToSyncAsync() As Task(Of ServerReplyContext)

        ' This empty reply is what the caller gets when the item was neither added, modified nor
        ' deleted.
        Dim oSRC As ServerReplyContext = Await Task.FromResult(New ServerReplyContext())

        If (Me.ItemModel.WasAddedOrModified) Then

            oSRC = Await Me.BeforeUpdateUserCodeAsync()
            If (Not (oSRC.Success)) Then
                Return oSRC
            End If

            ' Every field is copied by hand, so a new booking property must be added here or the
            ' sync will not send it.
            Dim oEventDelegateModel As New EventDelegateModel With {
                .EventDelegate = Me.EventDelegate
            }
            oEventDelegateModel.EventID = Me.EventID
            oEventDelegateModel.PupilID = Me.PupilID
            oEventDelegateModel.Debtor = Me.Debtor
            oEventDelegateModel.Booker = Me.Booker
            oEventDelegateModel.Status = Me.Status
            oEventDelegateModel.StartDate = Me.StartDate
            oEventDelegateModel.FinishDate = Me.FinishDate
            oEventDelegateModel.LeaveRequestDate = Me.LeaveRequestDate
            oEventDelegateModel.LeaveRequestInfo = Me.LeaveRequestInfo
            oEventDelegateModel.LeaveReasonInfo = Me.LeaveReasonInfo
            oEventDelegateModel.LeaveReason = Me.LeaveReason
            oEventDelegateModel.ApplicationDateTime = Me.ApplicationDateTime
            oEventDelegateModel.ApplicationRef = Me.ApplicationRef
            oEventDelegateModel.LeadDelegateQty = Me.LeadDelegateQty
            oEventDelegateModel.DelegateQty = Me.DelegateQty
            oEventDelegateModel.DelegateType1Qty = Me.DelegateType1Qty
            oEventDelegateModel.DelegateType2Qty = Me.DelegateType2Qty
            oEventDelegateModel.DelegateType3Qty = Me.DelegateType3Qty
            oEventDelegateModel.DelegateType4Qty = Me.DelegateType4Qty
            oEventDelegateModel.DiscountCodeID = Me.DiscountCodeID
            oEventDelegateModel.Bursary1 = Me.Bursary1
            oEventDelegateModel.Bursary2 = Me.Bursary2
            oEventDelegateModel.VATCode = Me.VATCode
            oEventDelegateModel.VATRate = Me.VATRate
            oEventDelegateModel.DepositAmt = Me.DepositAmt
            oEventDelegateModel.DepositDiscountCodeAmt = Me.DepositDiscountCodeAmt
            oEventDelegateModel.DepositBursary1Amt = Me.DepositBursary1Amt
            oEventDelegateModel.DepositBursary2Amt = Me.DepositBursary2Amt
            oEventDelegateModel.DepositGoodsValue = Me.DepositGoodsValue
            oEventDelegateModel.DepositVATValue = Me.DepositVATValue
            oEventDelegateModel.DepositInvoiceTransID = Me.DepositInvoiceTransID
            oEventDelegateModel.Fee = Me.Fee
            oEventDelegateModel.DiscountCodeAmt = Me.DiscountCodeAmt
            oEventDelegateModel.Bursary1Amt = Me.Bursary1Amt
            oEventDelegateModel.Bursary2Amt = Me.Bursary2Amt
            oEventDelegateModel.GoodsValue = Me.GoodsValue
            oEventDelegateModel.VATValue = Me.VATValue
            oEventDelegateModel.InvoiceTransID = Me.InvoiceTransID
            oEventDelegateModel.InterestSource = Me.InterestSource
            oEventDelegateModel.AdditionalInformationForm = Me.AdditionalInformationForm
            oEventDelegateModel.AdditionalInformationXML = Me.AdditionalInformationXML
            oEventDelegateModel.OfferDate = Me.OfferDate
            oEventDelegateModel.InviteDate = Me.InviteDate
            oEventDelegateModel.Experience = Me.Experience
            oEventDelegateModel.Reason = Me.Reason
            oEventDelegateModel.ChangeRequestDate = Me.ChangeRequestDate
            oEventDelegateModel.ChangeRequestInfo = Me.ChangeRequestInfo
            oEventDelegateModel.Tags = Me.Tags
            oEventDelegateModel.Remission = Me.Remission
            oEventDelegateModel.RemissionAmt = Me.RemissionAmt
            oEventDelegateModel.Subsidy = Me.Subsidy
            oEventDelegateModel.SubsidyAmt = Me.SubsidyAmt
            oEventDelegateModel.DiscountDsc = Me.DiscountDsc
            oEventDelegateModel.Discount = Me.Discount
            oEventDelegateModel.MultiDiscountType = Me.MultiDiscountType
            oEventDelegateModel.MultiDiscountValue = Me.MultiDiscountValue
            oEventDelegateModel.MultiDiscount = Me.MultiDiscount
            oEventDelegateModel.SiblingDiscountType = Me.SiblingDiscountType
            oEventDelegateModel.SiblingDiscountValue = Me.SiblingDiscountValue
            oEventDelegateModel.SiblingDiscount = Me.SiblingDiscount
            oEventDelegateModel.Narrative = Me.Narrative

            ' This always passes UseMaster:=True, unlike UpdateAsync, which uses Me.UseMaster.
            oSRC = Await Me.UpdateEventDelegateToSyncAsync(UseMaster:=True, _
                                                           oEventDelegateModel)

        ElseIf (Me.ItemModel.WasDeleted) Then

            ' A delete skips BeforeUpdateUserCodeAsync and sends only the EventDelegate key.
            oSRC = Await Me.DeleteEventDelegateToSyncAsync(UseMaster:=True, _
                                                           Me.EventDelegate)

        End If

        Return oSRC

    End Function

    ''' <summary>
    ''' Steps run in this order: before-update checks, save, after-update checks, clear Modified,
    ''' then refresh lookups. Each check or save failure stops the sequence and returns that reply.
    ''' </summary>
    Public Overrides Async Function UpdateAsync() As Task(Of ServerReplyContext)

        Dim oSRC As ServerReplyContext
        Dim oEventDelegateProxy As EventDelegateProxy

        oSRC = Await Me.BeforeUpdateUserCodeAsync()
        If (Not (oSRC.Success)) Then
            Return oSRC
        End If

        oEventDelegateProxy = New EventDelegateProxy(UseMaster:=Me.UseMaster, False)

        oSRC = Await oEventDelegateProxy.UpdateEventDelegateAsync(Me.ItemModel)

        If (Not (oSRC.Success)) Then
            Return oSRC
        End If

        oSRC = Await Me.AfterUpdateUserCodeAsync()
        If (Not (oSRC.Success)) Then
            Return oSRC
        End If

        ' Modified is cleared only after both the save and the after-update checks succeed. Any
        ' earlier failure returns with Modified still set, even when the after-update checks fail
        ' on a record that was already saved.
        Me.Modified = False

        ' This reuses the proxy that did the save. Its result is not checked, and the reply
        ' returned is the one from the after-update checks.
        Await Me.UpdateLKDataAsync(oEventDelegateProxy)

        Return oSRC

    End Function


End Class
