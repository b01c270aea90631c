Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices

Partial Public Class GroupMemberViewModel
    Public Shared Async Function UpdateGroupMemberToSyncAsync(ByVal ClientServicesProxy As GroupMemberClientServices.GroupMemberClientServicesProxy, ByVal ItemViewModel As GroupMemberViewModel) As Task

        ' Added or modified wins over deleted because of the ElseIf. An item that is neither sends
        ' nothing to the sync service.
        If (ItemViewModel.ItemModel.WasAddedOrModified) Then

            ' Only the properties copied below reach the sync service. Any other property stays as
            ' a new GroupMemberModel holds it, so a field added to the membership must also be
            ' copied here to be synced.
            Dim UpdateModel As New GroupMemberModel

            UpdateModel.GroupMemberID = ItemViewModel.GroupMemberID
            UpdateModel.GroupID = ItemViewModel.GroupID
            UpdateModel.PupilID = ItemViewModel.PupilID
            UpdateModel.Status = ItemViewModel.Status
            UpdateModel.StartDate = ItemViewModel.StartDate
            UpdateModel.FinishDate = ItemViewModel.FinishDate
            UpdateModel.Subject = ItemViewModel.Subject
            UpdateModel.Part = ItemViewModel.Part
            UpdateModel.PartLevel = ItemViewModel.PartLevel
            UpdateModel.MemberNo = ItemViewModel.MemberNo
            UpdateModel.Notes = ItemViewModel.Notes
            UpdateModel.Booker = ItemViewModel.Booker
            UpdateModel.InterestSource = ItemViewModel.InterestSource
            UpdateModel.LeaveReason = ItemViewModel.LeaveReason
            UpdateModel.ApplicationDateTime = ItemViewModel.ApplicationDateTime
            UpdateModel.ApplicationRef = ItemViewModel.ApplicationRef
            UpdateModel.AdditionalInformationXML = ItemViewModel.AdditionalInformationXML
            UpdateModel.AdditionalInformationForm = ItemViewModel.AdditionalInformationForm
            UpdateModel.Tags = ItemViewModel.Tags




            UpdateModel.Debtor = ItemViewModel.Debtor
            UpdateModel.ActivityRate = ItemViewModel.ActivityRate
            UpdateModel.VATCode = ItemViewModel.VATCode
            UpdateModel.VATRate = ItemViewModel.VATRate
            UpdateModel.Fee = ItemViewModel.Fee
            UpdateModel.Bursary1 = ItemViewModel.Bursary1
            UpdateModel.Bursary1Amt = ItemViewModel.Bursary1Amt
            UpdateModel.Bursary2 = ItemViewModel.Bursary2
            UpdateModel.Bursary2Amt = ItemViewModel.Bursary2Amt
            UpdateModel.Remission = ItemViewModel.Remission
            UpdateModel.RemissionAmt = ItemViewModel.RemissionAmt
            UpdateModel.Subsidy = ItemViewModel.Subsidy
            UpdateModel.SubsidyAmt = ItemViewModel.SubsidyAmt
            UpdateModel.DiscountDsc = ItemViewModel.DiscountDsc
            UpdateModel.Discount = ItemViewModel.Discount
            UpdateModel.MultiDiscountType = ItemViewModel.MultiDiscountType
            UpdateModel.MultiDiscountValue = ItemViewModel.MultiDiscountValue
            UpdateModel.MultiDiscount = ItemViewModel.MultiDiscount
            UpdateModel.SiblingDiscountType = ItemViewModel.SiblingDiscountType
            UpdateModel.SiblingDiscountValue = ItemViewModel.SiblingDiscountValue
            UpdateModel.SiblingDiscount = ItemViewModel.SiblingDiscount
            UpdateModel.GoodsValue = ItemViewModel.GoodsValue
            UpdateModel.VATValue = ItemViewModel.VATValue
            UpdateModel.Narrative = ItemViewModel.Narrative
            UpdateModel.Experience = ItemViewModel.Experience
            UpdateModel.Reason = ItemViewModel.Reason
            UpdateModel.InviteAuditionSent = ItemViewModel.InviteAuditionSent
            UpdateModel.InviteAuditionApplicant = ItemViewModel.InviteAuditionApplicant
            UpdateModel.AuditionApplicant = ItemViewModel.AuditionApplicant
            UpdateModel.AuditionApprovedDate = ItemViewModel.AuditionApprovedDate
            UpdateModel.ShareContactInfo = ItemViewModel.ShareContactInfo
            UpdateModel.LeaveRequestNotificationDate = ItemViewModel.LeaveRequestNotificationDate
            UpdateModel.LeaveRequestDate = ItemViewModel.LeaveRequestDate
            UpdateModel.LeaveRequestInfo = ItemViewModel.LeaveRequestInfo
            UpdateModel.LeaveReasonInfo = ItemViewModel.LeaveReasonInfo
            UpdateModel.AcademicYear = ItemViewModel.AcademicYear
            UpdateModel.OfferDate = ItemViewModel.OfferDate
            UpdateModel.AcceptedDate = ItemViewModel.AcceptedDate
            UpdateModel.ProgressedFrom = ItemViewModel.ProgressedFrom
            UpdateModel.ProgressedNotification = ItemViewModel.ProgressedNotification
            UpdateModel.TransferedFrom = ItemViewModel.TransferedFrom


            ' All six term invoice line IDs are sent, although this class loads lookups only for
            ' terms one to three.
            UpdateModel.Term1InvoiceLineID = ItemViewModel.Term1InvoiceLineID
            UpdateModel.Term2InvoiceLineID = ItemViewModel.Term2InvoiceLineID
            UpdateModel.Term3InvoiceLineID = ItemViewModel.Term3InvoiceLineID
            UpdateModel.Term4InvoiceLineID = ItemViewModel.Term4InvoiceLineID
            UpdateModel.Term5InvoiceLineID = ItemViewModel.Term5InvoiceLineID
            UpdateModel.Term6InvoiceLineID = ItemViewModel.Term6InvoiceLineID


            Await ClientServicesProxy.UpdateGroupMemberToSyncAsync(True, UpdateModel)

        ElseIf (ItemViewModel.ItemModel.WasDeleted) Then

            ' A deletion sends only the GroupMemberID, not the copied field set.
            Await ClientServicesProxy.DeleteGroupMemberToSyncAsync(True, ItemViewModel.GroupMemberID)

        End If

    End Function

End Class
