' Saves every pending change in the collection through VisionAssignmentProxy in a fixed order.
' First it runs each item's pre-process hook, then the per-item pre-update hook, and then sends
' one batch update. After that it refreshes lookups and pushes sync lists of changed and deleted
' assignments. Post-update and post-process hooks come next, and accepting changes comes last. Any
' failing ServerReplyContext stops the sequence at once and is returned as is, so later steps
' never run after a failure.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)

    ''' <summary>
    ''' The ObjectStateAction argument is passed to IsUpdateRequired and so decides which items
    ''' count as pending throughout the method.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.UodateAndAccept) As Task(Of ServerReplyContext)
        Dim l_ServerReply As New ServerReplyContext
        Dim l_DataProxy As New VisionAssignmentProxy(UseMaster, False)
        Dim l_allmeetingserver As New List(Of VisionAssignmentModel)
        Dim l_allmeetingdeleted As New List(Of Guid)

        ' This hook runs on every item, changed or not, and nothing has reached the server yet if
        ' it fails.
        For Each itm In VmList
            l_ServerReply = Await itm.BeforeUpdateProcessUserCodeAsync
            If Not l_ServerReply.Success Then Return l_ServerReply
        Next

        ' Items whose ItemModelBase is Nothing are skipped here and in every later filter.
        For Each nitm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            l_ServerReply = Await nitm.BeforeUpdateUserCodeAsync
            If Not l_ServerReply.Success Then Return l_ServerReply
        Next

        ' All pending models go out in one call. When none are pending, the whole server block is
        ' skipped, but the post-process hooks and acceptance below still run.
        Dim l_VisionAssignments = (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select x.ItemModel).ToList
        If l_VisionAssignments.Count > 0 Then
            l_ServerReply = Await l_DataProxy.UpdateVisionAssignmentModelListAsync(l_VisionAssignments)
            If Not l_ServerReply.Success Then Return l_ServerReply

            If l_ServerReply.Success Then
                ' A lookup that fails or returns no model is ignored and leaves the existing
                ' lookup model in place.
                For Each itm In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim l_lkVisionAssignmentLookupItem = Await l_DataProxy.VisionAssignmentLookupItemAsync(itm.VisionAssignment)
                    If l_lkVisionAssignmentLookupItem.Success AndAlso itm.LKVisionAssignmentViewModel IsNot Nothing AndAlso l_lkVisionAssignmentLookupItem.Model IsNot Nothing Then
                        itm.LKVisionAssignmentViewModel.LKVisionAssignmentModel = l_lkVisionAssignmentLookupItem.Model
                    End If
                Next
            Else
                Return l_ServerReply
            End If

            ' Only items whose lookup view model has ModifyProperties set join the sync lists.
            ' Added or modified items are copied field by field into a new model, and deleted ones
            ' contribute only their VisionAssignment key.
            For Each vm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If vm.LKVisionAssignmentViewModel IsNot Nothing AndAlso vm.LKVisionAssignmentViewModel.ModifyProperties Then
                    If vm.ItemModel.IsAddedOrModified Then
                        Dim l_assignment = New VisionAssignmentModel

                        l_assignment.VisionAssignment = vm.VisionAssignment
                        l_assignment.VisionPeriod = vm.VisionPeriod
                        l_assignment.VisionWorkflow = vm.VisionWorkflow
                        l_assignment.TeacherID = vm.TeacherID
                        l_assignment.Partner = vm.Partner
                        l_assignment.PartnerRequested = vm.PartnerRequested
                        l_assignment.PartnerResponseDate = vm.PartnerResponseDate
                        l_assignment.PartnerResponse = vm.PartnerResponse
                        l_assignment.PartnerResponseNote = vm.PartnerResponseNote
                        l_assignment.Moderator = vm.Moderator
                        l_assignment.ModeratorRequested = vm.ModeratorRequested
                        l_assignment.ModeratorResponseDate = vm.ModeratorResponseDate
                        l_assignment.ModeratorResponse = vm.ModeratorResponse
                        l_assignment.ModeratorResponseNote = vm.ModeratorResponseNote

                        l_allmeetingserver.Add(l_assignment)
                    ElseIf vm.ItemModelBase.IsDeleted Then
                        l_allmeetingdeleted.Add(vm.VisionAssignment)
                    End If
                End If
            Next

            If l_allmeetingserver.Count > 0 Then
                ' Updates are synced before deletes, and each call is skipped when its list is
                ' empty.
                l_ServerReply = Await l_DataProxy.UpdateVisionAssignmentListToSyncAsync(True, l_allmeetingserver)
                If Not l_ServerReply.Success Then Return l_ServerReply
            End If

            If l_allmeetingdeleted.Count > 0 Then
                l_ServerReply = Await l_DataProxy.DeleteVisionAssignmentListToSyncAsync(True, l_allmeetingdeleted)
                If Not l_ServerReply.Success Then Return l_ServerReply
            End If

            ' WasAddedOrModifiedOrDeleted picks which items get the post-update hook.
            For Each itm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                l_ServerReply = Await itm.AfterUpdateUserCodeAsync
                If Not l_ServerReply.Success Then Return l_ServerReply
            Next

            ' The progress counter rises by one per call that saved something, not once per item.
            If RootViewModel IsNot Nothing Then
                RootViewModel.UpdateProgress += 1
            End If
        End If

        ' On the first failure, only that item's Modified flag is cleared before returning, and
        ' items after it get no hook.
        For Each itm In VmList
            l_ServerReply = Await itm.AfterUpdateProcessUserCodeAsync
            If Not l_ServerReply.Success Then
                itm.Modified = False
                Return l_ServerReply
            End If
        Next

        ' ToList takes a snapshot so that VmList.Remove does not change the sequence being
        ' enumerated. Items still marked Deleted after AcceptAllChanges are dropped from the list.
        For Each itm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            itm.ItemModel.AcceptAllChanges()
            If itm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(itm)
            End If
        Next

        ' With an empty VmList, this is the new ServerReplyContext created at the start.
        Return l_ServerReply
    End Function
End Class
