' Saves the collection's pupil report rows to the server in one pass, wrapped in per-item hooks.
' Every item runs its process-level hooks before and after the save. Only items whose object state
' shares a bit with the requested action take part in the per-item hooks, the batch update, the
' sync lists and the final change acceptance. After a successful batch, added or modified items
' get their lookup model refreshed, and items whose lookup view model asks for it are mirrored
' into separate sync update and delete calls. Any failing reply stops the run and is returned as
' is.
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportPupilViewModel)

    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.UpdateAll) As Task(Of ServerReplyContext)
        Dim mSrvCtx As New ServerReplyContext()
        ' One proxy serves every server call made by this method.
        Dim mDP As New DataProxy.ReportPupilProxy(Me.UseMaster, False)

        ' Sync payloads hold copies of added or modified rows and keys of deleted rows, gathered
        ' only for matching items whose lookup view model has ModifyProperties set.
        Dim md1 As New List(Of Models.ReportPupilModel)
        Dim md2 As New List(Of Guid)
        With Me

            ' Process hooks run on every item, matching or not, and the first failure aborts
            ' before anything is sent.
            For Each mItmVM In Me.VmList
                mSrvCtx = Await mItmVM.BeforeUpdateProcessUserCodeAsync()
                If Not mSrvCtx.Success Then
                    Return mSrvCtx
                End If
            Next

            ' The mask test keeps an item when its ObjectState and ObjectStateAction share at
            ' least one bit; a state with no bit in common gives 0 and is skipped. Items without
            ' an ItemModelBase never match.
            For Each mItmVM In .VmList.Where(
                Function(hVM) hVM.ItemModelBase IsNot Nothing AndAlso (CInt(hVM.ItemModelBase.ObjectState) And CInt(ObjectStateAction)) <> 0)
                mSrvCtx = Await mItmVM.BeforeUpdateUserCodeAsync()
                If Not mSrvCtx.Success Then
                    Return mSrvCtx
                End If
            Next

            Dim mMdlLst = .VmList.Where(
                Function(hVM) hVM.ItemModelBase IsNot Nothing AndAlso (CInt(hVM.ItemModelBase.ObjectState) And CInt(ObjectStateAction)) <> 0).Select(
                Function(hVM As ReportPupilViewModel) hVM.ItemModel).ToList()

            ' With nothing matching, the server calls, lookups, sync, AfterUpdateUserCodeAsync
            ' hooks and progress step are all skipped, but the after-process hooks and change
            ' acceptance below still run.
            If mMdlLst.Count > 0 Then
                mSrvCtx = Await mDP.UpdateReportPupilModelListAsync(mMdlLst)
                If Not mSrvCtx.Success Then
                    Return mSrvCtx
                End If

                If mSrvCtx.Success Then
                    '---ITEM---'
                    For Each mItmVM In .VmList.Where(
                        Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                        ' Lookup selection uses WasAddedOrModified rather than the action mask,
                        ' and a failed lookup is ignored, leaving the old lookup model in place.
                        Dim mLKSrvCtx = Await mDP.ReportPupilLookupItemAsync(mItmVM.ReportPupil)
                        If mLKSrvCtx.Success AndAlso mItmVM.LKReportPupilViewModel IsNot Nothing AndAlso mLKSrvCtx.Model IsNot Nothing Then
                            mItmVM.LKReportPupilViewModel.LKReportPupilModel = mLKSrvCtx.Model
                        End If
                    Next
                Else
                    Return mSrvCtx
                End If

                For Each mReportPupil As ReportPupilViewModel In .VmList.Where(
                    Function(hVM As ReportPupilViewModel) As Boolean
                        Return hVM.ItemModelBase IsNot Nothing AndAlso (CInt(hVM.ItemModelBase.ObjectState) And CInt(ObjectStateAction)) <> 0
                    End Function)

                    If mReportPupil.LKReportPupilViewModel IsNot Nothing AndAlso mReportPupil.LKReportPupilViewModel.ModifyProperties Then
                        ' A deleted row contributes only its ReportPupil key to the delete call;
                        ' rows neither added, modified nor deleted are not synced.
                        If mReportPupil.ItemModel.IsAddedOrModified Then
                            Dim mMdlLkItem As New Models.ReportPupilModel
                            With mMdlLkItem
                                .ReportPupil = mReportPupil.ReportPupil
                                .ReportPeriod = mReportPupil.ReportPeriod
                                ' SourceType is nullable, so .Value requires it to be set for
                                ' every synced added or modified row.
                                .SourceType = mReportPupil.SourceType.Value
                                .SourceID = mReportPupil.SourceID
                                .ReportTeacherComment = mReportPupil.ReportTeacherComment
                                .ReportManagerAnnotation = mReportPupil.ReportManagerAnnotation
                                .ReportManagerComment = mReportPupil.ReportManagerComment
                                .ReportAuthorisedBy = mReportPupil.ReportAuthorisedBy
                                .ReportStatus = mReportPupil.ReportStatus
                                .ReportTeacherID = mReportPupil.ReportTeacherID
                                .NotificationSent = mReportPupil.NotificationSent
                                .TuitionApplicant = mReportPupil.TuitionApplicant
                                .AuditionApplicant = mReportPupil.AuditionApplicant
                                .EventDelegate = mReportPupil.EventDelegate
                                .StudyMember = mReportPupil.StudyMember
                                .GroupMemberID = mReportPupil.GroupMemberID
                            End With
                            md1.Add(mMdlLkItem)
                        ElseIf mReportPupil.ItemModelBase.IsDeleted Then
                            md2.Add(mReportPupil.ReportPupil)
                        End If
                    End If

                Next

                If md1.Count > 0 Then
                    ' Updates are sent before deletes, so a failed update call means the delete
                    ' call is never made.
                    mSrvCtx = Await mDP.UpdateReportPupilListToSyncAsync(True, md1)
                    If Not mSrvCtx.Success Then
                        Return mSrvCtx
                    End If
                End If

                If md2.Count > 0 Then
                    mSrvCtx = Await mDP.DeleteReportPupilListToSyncAsync(True, md2)
                    If Not mSrvCtx.Success Then
                        Return mSrvCtx
                    End If
                End If


                For Each mItmVM In .VmList.Where(
                    Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                    mSrvCtx = Await mItmVM.AfterUpdateUserCodeAsync()
                    If Not mSrvCtx.Success Then
                        Return mSrvCtx
                    End If
                Next

                If Me.RootViewModel IsNot Nothing Then
                    ' Progress advances by one per call, not per item.
                    Me.RootViewModel.UpdateProgress += 1
                End If
            End If


        End With
        For Each mItmVM In Me.VmList

            ' A failing after-process hook clears Modified on that item and returns before the
            ' change acceptance below, so no item's changes are accepted and deleted items stay in
            ' the list.
            mSrvCtx = Await mItmVM.AfterUpdateProcessUserCodeAsync()
            If mSrvCtx.Success Then
            Else
                mItmVM.Modified = False
                Return mSrvCtx
            End If
        Next

        With Me

            ' ToList snapshots the matches so deleted items can be removed from VmList inside the
            ' loop without breaking the enumeration.
            For Each mItmVM In .VmList.Where(
                  Function(hvm) hvm.ItemModelBase IsNot Nothing AndAlso (CInt(hvm.ItemModelBase.ObjectState) And CInt(ObjectStateAction)) <> 0).ToList
                With mItmVM
                    .ItemModel.AcceptAllChanges()
                    If .ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                        Me.VmList.Remove(mItmVM)
                    End If
                End With
            Next

        End With

        ' The reply of the final after-process hook is returned, or the context created at the
        ' start when VmList is empty.
        Return mSrvCtx
    End Function

End Class
