' Saves pending audition applicant edits to the server in a fixed order. Modified rows with a
' lookup view model whose ModifyProperties is set are sent as sync models, deleted rows go through
' the sync delete call, and the remaining modified rows are sent as their full item models. Each
' step returns at once on the first failed reply. Lookup details are then reloaded, and the parent
' record card's progress counter is advanced.
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class AuditionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region " Methods "

    Public Overrides Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        ' Starts as a fresh reply, so a call that has nothing to send returns this unchanged
        ' object.
        Dim mReply As New ServerReplyContext
        Dim svc As New AuditionApplicantProxy

        Dim updateList As New List(Of syncAuditionApplicantModel)
        Dim deleteList As New List(Of Guid)
        Dim syncModel As syncAuditionApplicantModel
        ' Only rows flagged IsModified are considered, which means unmodified rows are never sent
        ' or deleted.
        For Each vm As AuditionApplicantViewModel In Me.vmList.Where(Function(m) m.IsModified)
            ' Rows with no lookup view model, or with ModifyProperties off, fall to the Else
            ' branch. There they are only checked for deletion.
            If vm.LKAuditionApplicantViewModel IsNot Nothing AndAlso vm.LKAuditionApplicantViewModel.ModifyProperties Then
                syncModel = New syncAuditionApplicantModel
                With syncModel
                    ' Every property is copied field by field, so any field added to the sync
                    ' model must also be mapped here or it will not be sent.
                    .AuditionApplicant = vm.AuditionApplicant
                    .Audition = vm.Audition
                    .PupilID = vm.PupilID
                    .Debtor = vm.Debtor
                    .Booker = vm.Booker
                    .InvoiceTransID = vm.InvoiceTransID
                    .Status = vm.Status
                    .Experience = vm.Experience
                    .Reason = vm.Reason
                    .ApplicationDateTime = vm.ApplicationDateTime
                    .ApplicationRef = vm.ApplicationRef
                    .Fee = vm.Fee
                    .DiscountCodeID = vm.DiscountCodeID
                    .DiscountCodeAmt = vm.DiscountCodeAmt
                    .Bursary1 = vm.Bursary1
                    .Bursary2 = vm.Bursary2
                    .Bursary1Amt = vm.Bursary1Amt
                    .Bursary2Amt = vm.Bursary2Amt
                    .VATCode = vm.VATCode
                    .VATRate = vm.VATRate
                    .GoodsValue = vm.GoodsValue
                    .VATValue = vm.VATValue
                    .InterestSource = vm.InterestSource
                    .AdditionalInformationForm = vm.AdditionalInformationForm
                    .AdditionalInformationXML = vm.AdditionalInformationXML
                    .AuditionResultXML = vm.AuditionResultXML
                    .LeaveRequestDate = vm.LeaveRequestDate
                    .LeaveRequestInfo = vm.LeaveRequestInfo
                    .LeaveReason = vm.LeaveReason
                    .LeaveReasonInfo = vm.LeaveReasonInfo
                    .FinishDate = vm.FinishDate
                    .ChangeRequestDate = vm.ChangeRequestDate
                    .ChangeRequestInfo = vm.ChangeRequestInfo
                    .Tags = vm.Tags
                End With
                updateList.Add(syncModel)
            Else
                ' A deleted row that qualifies for the sync path above is sent as an update and
                ' not deleted here.
                If vm.ItemModelBase.IsDeleted() Then
                    deleteList.Add(vm.AuditionApplicant)
                End If
            End If
        Next
        ' Updates are sent before deletes. A failed update returns before any delete is attempted.
        If updateList.Count > 0 Then
            mReply = Await svc.UpdateAuditionApplicantListToSyncAsync(True, updateList, False)
            If Not mReply.Success Then
                Return mReply
            End If
        End If
        If deleteList.Count > 0 Then
            mReply = Await svc.DeleteAuditionApplicantListToSyncAsync(True, deleteList, False)
            If Not mReply.Success Then
                Return mReply
            End If
        End If

        ' This filter is the same condition as the Else branch above, so rows queued for deletion
        ' are also included in this list.
        Dim updateModelList As List(Of AuditionApplicantModel) = Me.vmList.Cast(Of AuditionApplicantViewModel).Where(Function(m) m.IsModified AndAlso (m.LKAuditionApplicantViewModel Is Nothing OrElse CBool(Not m.LKAuditionApplicantViewModel.ModifyProperties))).Select(Of AuditionApplicantModel)(Function(n) n.ItemModelBase).ToList
        If updateModelList.Count > 0 Then
            mReply = Await svc.UpdateAuditionApplicantListAsync(updateModelList, False)
            If Not mReply.Success Then
                Return mReply
            End If
        End If

        ' we now need to update the LK details
        For Each vm As AuditionApplicantViewModel In Me.vmList.Cast(Of AuditionApplicantViewModel).Where(Function(m) m.LKAuditionApplicantViewModel IsNot Nothing)
            ' The lookup is fetched for every row that has a lookup view model, modified or not. A
            ' failed lookup is skipped silently rather than failing the save.
            Dim lkReply As ServerLKModelReplyContext(Of LKAuditionApplicantModel) = Await svc.AuditionApplicantLookupItemAsync(vm.AuditionApplicant, False)
            ' The null check is repeated because the await gives other code a chance to clear the
            ' lookup view model.
            If lkReply.Success AndAlso vm.LKAuditionApplicantViewModel IsNot Nothing Then
                vm.LKAuditionApplicantViewModel.LKAuditionApplicantModel = lkReply.Model
            End If
        Next

        ' now increment task
        If Me.ParentRecordCardViewModel IsNot Nothing Then
            ' The counter advances once per call, and only when every save step succeeded.
            Me.ParentRecordCardViewModel.UpdateProgress += 1
        End If

        ' Returns the reply from the last save call made, or the initial reply if none was made.
        Return mReply

    End Function

#End Region

End Class
