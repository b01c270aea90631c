Partial Public Class ExamRecordViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamRecordViewModel)

    'UPDATE LIST
    Public Async Function UpdateListAsync(Optional ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.UpdateList) As Task(Of Core.ServerReplyContext)
        ' If VmList is empty, this default context is what gets returned.
        Dim CTS As New Core.ServerReplyContext
        Dim Proxy As New DataProxy.ExamRecordProxy(Me.UseMaster, False)
        Dim SyncList As New List(Of Models.ExamRecordModel)
        Dim SyncDeleteList As New List(Of System.Guid)

        'BEFORE UPDATE - user
        For Each vm In VmList
            'we want to force model before update changes to be run
            'this will stop us from having to trigger each property change
            CTS = Await vm.BeforeUpdateProcessUserCodeAsync()
            ' The first failing check stops the update before anything reaches the proxy.
            If Not CTS.Success Then Return CTS
        Next


        'BEFORE UPDATE - model
        For Each vm In VmList.Where(Function(x) x.Modified)
            CTS = Await vm.BeforeUpdateUserCodeAsync
            If Not CTS.Success Then Return CTS
        Next

        With Me
            'OK lets get a list of models we need to add, update or delete
            Dim AddOrUpdateList = (From x In Me.VmList Where x.ItemModel.WasAddedOrModified OrElse x.ItemModel.IsDeleted Select x.ItemModel).ToList

            'if we have at least 1 model in the list then we will update
            If AddOrUpdateList.Count > 0 Then
                ' All added, modified or deleted models go in one call. On failure nothing after it runs,
                ' including lookups and syncing.
                CTS = Await Proxy.UpdateExamRecordModelListAsync(AddOrUpdateList)
                If Not CTS.Success Then Return CTS

                'STEP MODEL LOOKUP
                For Each vm In (From x In .VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' A failed lookup is ignored and the save carries on.
                    Dim LKCTS = Await Proxy.ExamRecordLookupItemAsync(vm.ExamRecord)

                    'check lookup
                    If LKCTS.Success Then

                        'we only need to change the fk lookup
                        'becuase the ID and Name is the same
                        'but only if theres actually something to look up
                        If vm.LKExamRecordViewModel IsNot Nothing AndAlso LKCTS.Model IsNot Nothing Then
                            vm.LKExamRecordViewModel.LKExamRecordModel = LKCTS.Model
                            'We loaded a model so nothing else here to do - should be FK autpopulated
                        End If


                    End If

                Next


                'sync changes
                For Each vm In (From x In .VmList Where x.LKExamRecordViewModel IsNot Nothing AndAlso x.LKExamRecordViewModel.ModifyProperties)
                    If vm.LKExamRecordViewModel IsNot Nothing AndAlso vm.LKExamRecordViewModel.ModifyProperties Then
                        ' The sync copy is a fresh model built from the view model's current
                        ' values, not the tracked ItemModel.
                        If vm.ItemModel.IsAddedOrModified Then
                            Dim itm As New Models.ExamRecordModel
                            itm.ExamRecord = vm.ExamRecord
                            itm.PupilID = vm.PupilID
                            itm.ExamCode = vm.ExamCode
                            itm.DatePassed = vm.DatePassed
                            itm.TuitionApplicant = vm.TuitionApplicant
                            itm.GroupMemberID = vm.GroupMemberID
                            itm.ExamSessionApplicant = vm.ExamSessionApplicant
                            itm.ExamBoard = vm.ExamBoard
                            itm.ExamBoardGrade = vm.ExamBoardGrade
                            itm.ExamBoardSubject = vm.ExamBoardSubject
                            itm.LevelAchieved = vm.LevelAchieved
                            itm.TeacherID = vm.TeacherID
                            itm.Activity = vm.Activity
                            itm.Subject = vm.Subject
                            itm.Notes = vm.Notes
                            SyncList.Add(itm)
                        ElseIf vm.ItemModelBase.IsDeleted Then
                            ' Deleted records are sent for syncing by their ExamRecord Guid only.
                            SyncDeleteList.Add(vm.ExamRecord)
                        End If
                    End If
                Next

                If SyncList.Count > 0 Then
                    CTS = Await Proxy.UpdateExamRecordListToSyncAsync(True, SyncList)
                    If Not CTS.Success Then Return CTS
                End If

                ' This sits inside the update block, so it and the after-update model code
                ' run only when a record was added, modified or deleted.
                If SyncDeleteList.Count > 0 Then
                    CTS = Await Proxy.DeleteExamRecordListToSyncAsync(True, SyncDeleteList)
                    If Not CTS.Success Then Return CTS
                End If


                'AFTER UPDATE - model
                For Each vm In (From x In .VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                    CTS = Await vm.AfterUpdateUserCodeAsync
                    If Not CTS.Success Then Return CTS
                Next

                ' Progress goes up by one per list, and only when something was added, updated or deleted.
                If .RootViewModel IsNot Nothing Then .RootViewModel.UpdateProgress += 1
            End If
        End With

        'After UPDATE User code
        For Each vm In VmList
            CTS = Await vm.AfterUpdateProcessUserCodeAsync
            If Not CTS.Success Then
                ' On failure, this record's Modified flag is cleared, later records are skipped
                ' and no changes are accepted.
                vm.Modified = False
                Return CTS
            End If
        Next

        'accept
        For Each vm In (From x In VmList Where x.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.Deleted).ToList
            vm.ItemModel.AcceptAllChanges()
            ' The loop walks a copy made by ToList, so VmList can be changed inside it. Only
            ' records still Deleted after AcceptAllChanges are dropped.
            If vm.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.Deleted Then Me.VmList.Remove(vm)
        Next

        Return CTS
    End Function

End Class
