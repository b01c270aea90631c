' Saves a collection of teacher pay claim view models to the server in one pass and runs per-item
' hook methods around each stage. It first runs the before-update hooks, then sends every item
' model through the proxy and refreshes lookup data for added or modified items. Items whose
' lookup view model has ModifyProperties set are mirrored to separate sync calls. The after-update
' hooks follow, and local change tracking is reset last. The first failed reply at any stage ends
' the method and is returned.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TeacherPayClaimViewModelCollection

#Region "Update"

    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.ProgressAll) As Task(Of ServerReplyContext)

        ' Each stage overwrites msg, so a successful run returns the reply from the last hook or
        ' server call that ran.
        Dim msg As New ServerReplyContext

        ' A single proxy instance serves the main save, the lookup reads and both sync calls.
        Dim update As New DataProxy.TeacherPayClaimProxy(Me.UseMaster, False)
        Dim addedModified As New List(Of TeacherPayClaimModel)
        Dim deleted As New List(Of Guid)

        ' These process-level hooks run for every item, changed or not, and the first failure
        ' stops everything.
        For Each vm In VmList
            msg = Await vm.BeforeUpdateProcessUserCodeAsync()
            If Not msg.Success Then Return msg
        Next

        ' This check runs only for items that need an update under ObjectStateAction. Any failure
        ' returns before anything is sent to the server.
        For Each vm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            msg = Await vm.BeforeUpdateUserCodeAsync()
            If Not msg.Success Then Return msg
        Next

        ' Every item model is sent, whatever its state or ObjectStateAction. The list is empty
        ' only when VmList is empty, and then the server phase and the progress step are skipped.
        Dim list = (From x In VmList).Select(Function(TeacherPayClaimViewModel) TeacherPayClaimViewModel.ItemModel).ToList


        If list.Count > 0 Then
            msg = Await update.UpdateTeacherPayClaimModelListAsync(list)
            If Not msg.Success Then Return msg

            If msg.Success Then
                Dim lookupMsg As ServerLKModelReplyContext(Of LKTeacherPayClaimModel)
                ' Each added or modified item's lookup row is re-read after the save so its lookup
                ' view model holds the server's values. A failed lookup is ignored and keeps the
                ' old model.
                For Each vm In (From x In VmList
                                Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    lookupMsg = Await update.TeacherPayClaimLookupItemAsync(vm.TeacherPayClaim)
                    If lookupMsg.Success AndAlso vm.LKTeacherPayClaimViewModel IsNot Nothing AndAlso lookupMsg.Model IsNot Nothing Then
                        vm.LKTeacherPayClaimViewModel.LKTeacherPayClaimModel = lookupMsg.Model
                    End If
                Next
            Else
                Return msg
            End If

            ' Added or modified items become fresh model copies here. Deleted items contribute
            ' only their key.
            For Each item In (From x In VmList
                              Where x.LKTeacherPayClaimViewModel IsNot Nothing AndAlso
                              x.LKTeacherPayClaimViewModel.ModifyProperties)

                If item.LKTeacherPayClaimViewModel IsNot Nothing AndAlso item.LKTeacherPayClaimViewModel.ModifyProperties Then
                    If item.ItemModel.IsAddedOrModified Then
                        Dim modifiedItem = New TeacherPayClaimModel
                        modifiedItem.TeacherPayClaim = item.TeacherPayClaim
                        With modifiedItem
                            ' SourceType is nullable here, so this line needs it to hold a value;
                            ' reading Value on an empty Nullable throws.
                            .SourceType = item.SourceType.Value
                            .SourceID = item.SourceID
                            .SessionNo = item.SessionNo
                            .Subject = item.Subject
                            .StartDateTime = item.StartDateTime
                            .TaskResult = item.TaskResult
                            .TeacherID = item.TeacherID
                            .PayClaimDate = item.PayClaimDate
                            .PayClaimProcessed = item.PayClaimProcessed
                            .TeacherContract = item.TeacherContract
                            .PaymentType = item.PaymentType
                            .TravelDistance = item.TravelDistance
                            .PayAmount = item.PayAmount
                            .TravelAmount = item.TravelAmount
                            .BackPay = item.BackPay
                            .PayScale = item.PayScale
                            .PayScalePoint = item.PayScalePoint
                            .Duration = item.Duration
                            .ActivityPlanYear = item.ActivityPlanYear
                            .DiaryID = item.DiaryID
                            .Income = item.Income
                        End With
                        addedModified.Add(modifiedItem)
                    ElseIf item.ItemModelBase.IsDeleted Then
                        deleted.Add(item.TeacherPayClaim)
                    End If
                End If
            Next

            ' A sync call is made only for a non-empty list, and added or modified items are
            ' synced before deletions.
            If addedModified.Count > 0 Then
                msg = Await update.UpdateTeacherPayClaimListToSyncAsync(True, addedModified)
                If Not msg.Success Then Return msg
            End If

            If deleted.Count > 0 Then
                msg = Await update.DeleteTeacherPayClaimListToSyncAsync(True, deleted)
                If Not msg.Success Then Return msg
            End If

            ' After-update hooks see only items that were added, modified or deleted.
            For Each vm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                msg = Await vm.AfterUpdateUserCodeAsync()
                If Not msg.Success Then Return msg
            Next

            ' Progress rises by one for each collection saved, not for each item.
            If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
        End If

        For Each vm In VmList
            msg = Await vm.AfterUpdateProcessUserCodeAsync()
            ' Only the failing item has Modified cleared. Earlier items have already passed, and
            ' later items are not run.
            If Not msg.Success Then
                vm.Modified = False
                Return msg
            End If
        Next

        ' ToList takes a snapshot, so removing deleted items from VmList inside the loop does not
        ' disturb the enumeration.
        For Each item In (From x In VmList Where x.LKTeacherPayClaimViewModel IsNot Nothing AndAlso x.LKTeacherPayClaimViewModel.ModifyProperties).ToList

            item.ItemModel.AcceptAllChanges()
            If item.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(item)
            End If
        Next

        Return msg
    End Function

#End Region

End Class
