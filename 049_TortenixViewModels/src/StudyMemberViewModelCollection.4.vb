' Sends edited study member records from this collection's view models to the server in stages.
' Items whose lookup view model reports modified properties are copied field by field into sync
' models and sent as one batch update, and items flagged deleted are sent as a batch of keys.
' Every item model that is added, modified or deleted is then saved through a second update call.
' On success, each added or modified item's lookup model is refreshed from the server. A failed
' sync call returns its reply at once and skips the later stages.
Option Explicit On
Option Strict On


Imports Tortenix.Core
Imports Tortenix.Core.Collections
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class StudyMemberViewModelCollection
    Inherits PupilActivityViewModelCollection


#Region "Methods"

    
    ''' <summary>
    ''' The result is the reply of the last proxy call whose outcome decides the return; if no call
    ''' is made, the empty reply created below is returned.
    ''' </summary>
    Async Overrides Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim result = New ServerReplyContext

        Dim oProxy = New StudyMemberProxy

        Dim studyMemberList As List(Of syncStudyMemberModel) = New List(Of syncStudyMemberModel)
        Dim studyMemberDeletedList As New List(Of System.Guid)

        For Each studyMemberViewModel As StudyMemberViewModel In Me.vmList
            ' An item whose lookup view model has modified properties goes to the sync batch even
            ' if it is also flagged deleted, because the ElseIf is then never checked.
            If studyMemberViewModel.LKStudyMemberViewModel IsNot Nothing AndAlso studyMemberViewModel.LKStudyMemberViewModel.ModifyProperties Then
                Dim studyMember = New syncStudyMemberModel
                With studyMember
                    .StudyMember = studyMemberViewModel.StudyMember
                    .Study = studyMemberViewModel.Study
                    .PupilID = studyMemberViewModel.PupilID
                    .Debtor = studyMemberViewModel.Debtor
                    .ApplicationRef = studyMemberViewModel.ApplicationRef
                    .Status = studyMemberViewModel.Status
                    .AuditionApplicant = studyMemberViewModel.AuditionApplicant
                    .Notes = studyMemberViewModel.Notes
                    .LeaveRequestDate = studyMemberViewModel.LeaveRequestDate
                    .LeaveRequestInfo = studyMemberViewModel.LeaveRequestInfo
                    .LeaveReason = studyMemberViewModel.LeaveReason
                    .LeaveReasonInfo = studyMemberViewModel.LeaveReasonInfo
                    .FinishDate = studyMemberViewModel.FinishDate
                    .InvoiceTransID = studyMemberViewModel.InvoiceTransID
                    .Bursary1 = studyMemberViewModel.Bursary1
                    .Bursary2 = studyMemberViewModel.Bursary2
                    .VATCode = studyMemberViewModel.VATCode
                    .VATRate = studyMemberViewModel.VATRate
                    .OfferDate = studyMemberViewModel.OfferDate
                    .InviteDate = studyMemberViewModel.InviteDate
                    .AcceptDate = studyMemberViewModel.AcceptDate
                    .OfferInfo = studyMemberViewModel.OfferInfo
                    .ChangeRequestDate = studyMemberViewModel.ChangeRequestDate
                    .ChangeRequestInfo = studyMemberViewModel.ChangeRequestInfo
                    .PreviousStudyMember = studyMemberViewModel.PreviousStudyMember
                    .Tags = studyMemberViewModel.Tags
                End With
                studyMemberList.Add(studyMember)
            ElseIf studyMemberViewModel.ItemModelBase.IsDeleted Then
                ' Only the item's key is needed for deletion, so no sync model is built here.
                studyMemberDeletedList.Add(studyMemberViewModel.StudyMember)
            End If
        Next

        ' An empty batch skips the call and leaves result unchanged.
        If studyMemberList.Count > 0 Then
            result = Await oProxy.UpdateStudyMemberListToSyncAsync(True, studyMemberList, False)
            ' A failed sync update returns before the deletion batch and the model save run.
            If Not result.Success Then
                Return result
            End If
        End If

        If studyMemberDeletedList.Count > 0 Then
            result = Await oProxy.DeleteStudyMemberListToSyncAsync(True, studyMemberDeletedList, False)
            If Not result.Success Then
                Return result
            End If
        End If

        '  deal with the unsynced

        Dim modelList As List(Of StudyMemberModel) = (From vm In vmList Where vm.ItemModelBase IsNot Nothing AndAlso vm.ItemModelBase.IsAddedOrModifiedOrDeleted Select CType(vm.ItemModelBase, StudyMemberModel)).ToList

        ' Every selected item base is cast to StudyMemberModel above, so an item base of another
        ' type would throw there before this check.
        If modelList.Count > 0 Then
            result = Await oProxy.UpdateStudyMemberListAsync(modelList, False)

            If result.Success Then

                ' Each lookup is awaited in turn, one round trip per item. A failed lookup is
                ' ignored and leaves that item's previous lookup model in place.
                For Each vm As StudyMemberViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim replyContext = Await oProxy.StudyMemberLookupItemAsync(vm.StudyMember, False)

                    If replyContext.Success Then
                        If vm.LKStudyMemberViewModel IsNot Nothing Then
                            vm.LKStudyMemberViewModel.LKStudyMemberModel = replyContext.Model
                        End If
                    End If

                Next

            End If

            ' The progress counter rises once per save attempt, whether or not the save succeeded.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        ' When the save ran, this is its reply; lookup failures never change it.
        Return result
    End Function

#End Region

End Class
