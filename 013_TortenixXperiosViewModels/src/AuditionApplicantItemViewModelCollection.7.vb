' Saves the pending adds, edits and deletes of a collection of audition applicant item view models
' to the server in ordered stages, with user-code hooks around each stage. An
' ObjectStateActionEnum bit mask picks which item states take part. The stages are: process-wide
' before hooks, per-item before hooks, one batch update, a lookup refresh, a sync update and a
' sync delete, per-item after hooks, process-wide after hooks, and then local acceptance of
' changes. The first failing reply stops the method and is returned, so later stages and local
' acceptance never run.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.Utility
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.ViewModels.Collections


Partial Public Class AuditionApplicantItemViewModelCollection


    ''' <summary>
    ''' Returns the last reply assigned; callers check Success to know whether every stage
    ''' completed.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim cwl As ServerReplyContext
        Dim cwm As AuditionApplicantItemProxy
        Dim msg1 As List(Of AuditionApplicantItemModel)
        Dim cwn As List(Of Guid)
        Dim vmmc As AuditionApplicantItemViewModel

        cwl = New ServerReplyContext
        ' One proxy, built from the collection's UseMaster setting, serves every server call
        ' below.
        cwm = New AuditionApplicantItemProxy(Me.UseMaster, False)

        msg1 = New List(Of AuditionApplicantItemModel)
        cwn = New List(Of Guid)

        ' This hook runs for every item, whatever its state, and must succeed for all of them
        ' before any item is sent.
        For Each vm In Me.VmList
            cwl = Await vm.BeforeUpdateProcessUserCodeAsync
            If cwl.Success = False Then Return cwl
        Next

        ' An item passes when its state's bit is set in the mask. For example, passing
        ' ObjectStateActionEnum.Deleted selects only items in the Deleted state, so added and
        ' modified items skip their per-item hook.
        For Each vm In Me.VmList.Where(Function(x) (CBool((CInt(ObjectStateAction) And CInt(ObjectStateActionEnum.Added)) <> 0) AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.Added) OrElse
                                                (CBool((CInt(ObjectStateAction) And CInt(ObjectStateActionEnum.Modified)) <> 0) AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.Modified) OrElse
                                                (CBool((CInt(ObjectStateAction) And CInt(ObjectStateActionEnum.Deleted)) <> 0) AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.Deleted))

            cwl = Await vm.BeforeUpdateUserCodeAsync
            If cwl.Success = False Then Return cwl
        Next

        ' Added, modified and deleted items selected by the action mask go into this batch,
        ' so the whole server block below runs only if at least one such item exists.
        Dim msg = Me.VmList.Where(Function(x) x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
        ).Select(Function(AuditionApplicantItemViewModel) AuditionApplicantItemViewModel.ItemModel).ToList

        If msg.Count > 0 Then
            cwl = Await cwm.UpdateAuditionApplicantItemModelListAsync(msg)
            If cwl.Success = False Then Return cwl

            If cwl.Success = True Then
                ' This filter does not use the mask. Each added or modified item has its lookup
                ' reloaded by key after the batch has been saved.
                For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim cwo As ServerLKModelReplyContext(Of LKAuditionApplicantItemModel) =
                            Await cwm.AuditionApplicantItemLookupItemAsync(vm.AuditionApplicantItem)

                    ' The lookup model is replaced only when the call succeeded and both objects
                    ' exist. A failed lookup does not stop the update.
                    If cwo.Success AndAlso vm.LKAuditionApplicantItemViewModel IsNot Nothing AndAlso cwo.Model IsNot Nothing Then
                        vm.LKAuditionApplicantItemViewModel.LKAuditionApplicantItemModel = cwo.Model
                    End If
                Next
            Else
                Return cwl
            End If

            For Each vm In Me.VmList.Where(Function(x) (CBool((CInt(ObjectStateAction) And CInt(ObjectStateActionEnum.Added)) <> 0) AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.Added) OrElse
                                                    (CBool((CInt(ObjectStateAction) And CInt(ObjectStateActionEnum.Modified)) <> 0) AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.Modified) OrElse
                                                    (CBool((CInt(ObjectStateAction) And CInt(ObjectStateActionEnum.Deleted)) <> 0) AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.Deleted))

                ' Only items whose lookup view model has ModifyProperties set are queued for the
                ' sync calls. Added or modified items are sent as copied field-by-field models,
                ' and deleted items are sent as their keys.
                If vm.LKAuditionApplicantItemViewModel IsNot Nothing AndAlso vm.LKAuditionApplicantItemViewModel.ModifyProperties Then
                    If vm.ItemModel.IsAddedOrModified() Then
                        Dim cwq As New AuditionApplicantItemModel
                        cwq.AuditionApplicantItem = vm.AuditionApplicantItem
                        cwq.AuditionApplicant = vm.AuditionApplicant
                        cwq.AuditionItem = vm.AuditionItem
                        cwq.Genre = vm.Genre
                        cwq.Subject = vm.Subject
                        cwq.ExamBoard = vm.ExamBoard
                        cwq.ExamBoardGrade = vm.ExamBoardGrade
                        cwq.ExamBoardGradeCurrentEstimate = vm.ExamBoardGradeCurrentEstimate
                        cwq.ExamYear = vm.ExamYear
                        cwq.LearningDuration = vm.LearningDuration
                        cwq.CurrentlyLearningAt = vm.CurrentlyLearningAt
                        cwq.CurrentTeacherName = vm.CurrentTeacherName
                        msg1.Add(cwq)
                    ElseIf vm.ItemModelBase.IsDeleted() Then
                        cwn.Add(vm.AuditionApplicantItem)
                    End If
                End If
            Next

            ' Sync updates run before sync deletes. Each runs only when its list is non-empty.
            If msg1.Count > 0 Then
                cwl = Await cwm.UpdateAuditionApplicantItemListToSyncAsync(True, msg1)

                If cwl.Success = False Then
                    Return cwl
                End If
            End If

            If cwn.Count > 0 Then
                cwl = Await cwm.DeleteAuditionApplicantItemListToSyncAsync(True, cwn)
                If cwl.Success = False Then
                    Return cwl
                End If

            End If

            ' The after hooks run for items that the batch left marked as added, modified or
            ' deleted.
            For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())

                cwl = Await vm.AfterUpdateUserCodeAsync
                If cwl.Success = False Then Return cwl
            Next

            If Me.RootViewModel IsNot Nothing Then
                ' This adds one per call that saved a batch, not one per item.
                Me.RootViewModel.UpdateProgress = Me.RootViewModel.UpdateProgress + 1
            End If
        End If

        ' These hooks run for every item even when no batch was sent.
        For Each vmmc In Me.VmList
            cwl = Await vmmc.AfterUpdateProcessUserCodeAsync
            If cwl.Success = False Then
                ' The failing item's Modified flag is cleared before returning, and items after it
                ' do not run their hook.
                vmmc.Modified = False
                Return cwl
            End If
        Next

        ' ToList takes a snapshot, so removing deleted items inside the loop does not change the
        ' sequence being enumerated.
        For Each vm In (From x In Me.VmList Where (CBool((CInt(ObjectStateAction) And CInt(ObjectStateActionEnum.Added)) <> 0) AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.Added) OrElse
                                                      (CBool((CInt(ObjectStateAction) And CInt(ObjectStateActionEnum.Modified)) <> 0) AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.Modified) OrElse
                                                      (CBool((CInt(ObjectStateAction) And CInt(ObjectStateActionEnum.Deleted)) <> 0) AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.Deleted)).ToList

            vm.ItemModel.AcceptAllChanges()

            ' An item is dropped from the list only if it still reads Deleted after
            ' AcceptAllChanges.
            If vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(vm)
            End If
        Next

        Return cwl
    End Function

End Class
