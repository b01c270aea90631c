Imports Tortenix.Core
Imports Tortenix.Core.BaseModelInterfaces
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.AuditionTimeSlotViewModel
Imports Tortenix.Xperios.ViewModels.ContactViewModel
Imports Tortenix.Xperios.ViewModels.DebtorViewModel
Imports Tortenix.Xperios.ViewModels.DocumentTemplateViewModel
Imports Tortenix.Xperios.ViewModels.InvoiceViewModel

Partial Public Class AuditionApplicantViewModel
#Region " AuditionApplicantBase Partial Methods "

    ''' <summary>
    ''' Added or modified items push a full copy to the sync store, deleted items push a delete
    ''' by key, and unchanged items push nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ClientProxy As AuditionApplicantProxy) As Task

        If Me.ItemModel.WasAddedOrModified() = True Then

            ' Built from the view-model properties, not from ItemModel. A field left out here
            ' never reaches the sync store.
            Dim Model As New AuditionApplicantModel() With {
                    .AuditionApplicant = Me.AuditionApplicant,
                    .Audition = Me.Audition,
                    .PupilID = Me.PupilID,
                    .Debtor = Me.Debtor,
                    .Booker = Me.Booker,
                    .InvoiceTransID = Me.InvoiceTransID,
                    .Status = Me.Status,
                    .Experience = Me.Experience,
                    .Reason = Me.Reason,
                    .ApplicationDateTime = Me.ApplicationDateTime,
                    .ApplicationRef = Me.ApplicationRef,
                    .Fee = Me.Fee,
                    .DiscountCodeID = Me.DiscountCodeID,
                    .DiscountCodeAmt = Me.DiscountCodeAmt,
                    .Bursary1 = Me.Bursary1,
                    .Bursary2 = Me.Bursary2,
                    .Bursary1Amt = Me.Bursary1Amt,
                    .Bursary2Amt = Me.Bursary2Amt,
                    .VATCode = Me.VATCode,
                    .VATRate = Me.VATRate,
                    .GoodsValue = Me.GoodsValue,
                    .VATValue = Me.VATValue,
                    .InterestSource = Me.InterestSource,
                    .AdditionalInformationForm = Me.AdditionalInformationForm,
                    .AdditionalInformationXML = Me.AdditionalInformationXML,
                    .AuditionResultXML = Me.AuditionResultXML,
                    .LeaveRequestDate = Me.LeaveRequestDate,
                    .LeaveRequestInfo = Me.LeaveRequestInfo,
                    .LeaveReason = Me.LeaveReason,
                    .LeaveReasonInfo = Me.LeaveReasonInfo,
                    .FinishDate = Me.FinishDate,
                    .ChangeRequestDate = Me.ChangeRequestDate,
                    .ChangeRequestInfo = Me.ChangeRequestInfo,
                    .Tags = Me.Tags,
                    .AuditionTimeSlot = Me.AuditionTimeSlot,
                    .Remission = Me.Remission,
                    .RemissionAmt = Me.RemissionAmt,
                    .Subsidy = Me.Subsidy,
                    .SubsidyAmt = Me.SubsidyAmt,
                    .DiscountDsc = Me.DiscountDsc,
                    .Discount = Me.Discount,
                    .MultiDiscountType = Me.MultiDiscountType,
                    .MultiDiscountValue = Me.MultiDiscountValue,
                    .MultiDiscount = Me.MultiDiscount,
                    .SiblingDiscountType = Me.SiblingDiscountType,
                    .SiblingDiscountValue = Me.SiblingDiscountValue,
                    .SiblingDiscount = Me.SiblingDiscount,
                    .Narrative = Me.Narrative
                }

            Await ClientProxy.UpdateAuditionApplicantToSyncAsync(True, Model)

        ElseIf Me.ItemModel.WasDeleted() = True Then

            ' The delete is identified only by the AuditionApplicant key.
            Await ClientProxy.DeleteAuditionApplicantToSyncAsync(True, Me.AuditionApplicant)

        End If ' If Me.ItemModel.WasAddedOrModified = True Then

    End Function

#End Region 'AuditionApplicantBase Partial Methods


#Region " LK - AuditionTimeSlot_AuditionTimeSlotLK : LowerKeyAuditionTimeSlot "

    Protected Overridable Async Function EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync() As Task
        ' Fetches only when nothing is cached or the cached ID no longer matches
        ' AuditionTimeSlot. Changing the slot forces a reload, and the same slot reuses the
        ' cache.
        If Me.m_AuditionTimeSlot_AuditionTimeSlotLK Is Nothing OrElse Me.m_AuditionTimeSlot_AuditionTimeSlotLK.ID <> Me.AuditionTimeSlot Then
            Dim ClientProxy As New Tortenix.Xperios.DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False)
            Dim ReplyModel As ServerLKModelReplyContext(Of LKAuditionTimeSlotModel) = Await ClientProxy.AuditionTimeSlotLookupItemAsync(CType(Me.AuditionTimeSlot, Guid))
            ' On failure the old cached lookup is kept and an error is shown. The ID still
            ' mismatches, so the next call tries again.
            If Not ReplyModel.Success Then
                DisplayErrorMessage("Lookup AuditionTimeSlot", ReplyModel.ErrorContext, Nothing)
            Else
                Me.m_AuditionTimeSlot_AuditionTimeSlotLK = New AuditionTimeSlotViewModel.LKAuditionTimeSlotViewModel() With {.LKAuditionTimeSlotModel = ReplyModel.Model}
                ' Both names are raised so bindings on the lookup and on the display name
                ' refresh together.
                Me.RaisePropertyChanged("AuditionTimeSlot_AuditionTimeSlotLK")
                Me.RaisePropertyChanged("AuditionTimeSlot_DisplayName")
                Me.LookupPopulated("AuditionTimeSlot_AuditionTimeSlotLK")
            End If
        End If

    End Function

#End Region ' LKSource - AuditionTimeSlot: LowerKeyAuditionTimeSlot

End Class
