' Saves the collection's pending item changes through ProspectusItemProxy and runs each view
' model's user-code hooks around the save. The steps run in a fixed order: before-process hooks,
' before-update hooks, one batch update, lookup refresh, a sync of copied models, a delete sync,
' after-update hooks, a progress tick, after-process hooks, and finally accepting changes and
' dropping deleted view models. The first step that returns an unsuccessful ServerReplyContext is
' returned straight away, and no later step runs. RetVal always holds the reply from the most
' recent step.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp


Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

#Region "Instance Methods - Public"

    ''' <summary>
    ''' ObjectStateAction chooses which items take part. AddModifyDelete takes added, modified and
    ''' deleted items. AddModify takes only added or modified items. Delete takes only deleted
    ''' items. The same filter is repeated in four queries below, so a change to one must be made to
    ''' all four.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AddModifyDelete) As Task(Of ServerReplyContext)
        Dim RetVal As New ServerReplyContext
        Dim proxy As New ProspectusItemProxy(Me.UseMaster, False)
        ' ModelList gathers fresh model copies for the sync call, and lstDeletes gathers the
        ' ProspectusItem keys of deleted items for the delete sync.
        Dim ModelList As New List(Of ProspectusItemModel)
        Dim lstDeletes As New List(Of Guid)

        ' BeforeProcess
        For Each vm In Me.VmList
            ' Runs on every view model, whatever its state or the chosen action, so a failing hook
            ' here stops the save before anything reaches the server.
            RetVal = Await vm.BeforeUpdateProcessUserCodeAsync
            If Not RetVal.Success Then
                Return RetVal
            End If
        Next

        ' BeforeUpdate
        For Each vm In Me.VmList.Where(Function(x) x.ItemModel.WasAddedOrModified AndAlso (ObjectStateAction = ObjectStateActionEnum.AddModifyDelete OrElse ObjectStateAction = ObjectStateActionEnum.AddModify) _
                                         OrElse x.ItemModel.IsDeleted AndAlso (ObjectStateAction = ObjectStateActionEnum.AddModifyDelete OrElse ObjectStateAction = ObjectStateActionEnum.Delete))
            ' In the filter, AndAlso binds tighter than OrElse. With Delete, for example, a
            ' modified but undeleted item fails both halves and is skipped.
            RetVal = Await vm.BeforeUpdateUserCodeAsync
            If Not RetVal.Success Then
                Return RetVal
            End If
        Next

        ' Now perform inserts/updates
        ' Deleted items go to the server with the inserts and updates; the proxy sends their
        ' Deleted state, so the server removes them.
        Dim lstInsertUpdate As List(Of ProspectusItemModel) = Me.VmList.Where(Function(x) x.ItemModel.WasAddedOrModified AndAlso (ObjectStateAction = ObjectStateActionEnum.AddModifyDelete OrElse ObjectStateAction = ObjectStateActionEnum.AddModify) _
                                                                                  OrElse x.ItemModel.IsDeleted AndAlso (ObjectStateAction = ObjectStateActionEnum.AddModifyDelete OrElse ObjectStateAction = ObjectStateActionEnum.Delete)).Select(Function(y) y.ItemModel).ToList
        ' The lookup refresh, sync, delete, after-update and progress steps all sit inside
        ' this branch. They run only when at least one item is to be inserted, updated or deleted.
        If lstInsertUpdate.Count > 0 Then
            ' The whole filtered list goes to the server in a single call.
            RetVal = Await proxy.UpdateProspectusItemModelListAsync(lstInsertUpdate)
            If Not RetVal.Success Then
                Return RetVal
            End If

            If RetVal.Success Then
                ' Copy any edited lookups?
                For Each vm In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' This refresh selects on ItemModelBase.WasAddedOrModified, not on
                    ' ObjectStateAction, so modified items are refreshed even when only deletes
                    ' were requested. A failed lookup is ignored and leaves the existing lookup
                    ' model in place.
                    Dim lkRetVal = Await proxy.ProspectusItemLookupItemAsync(vm.ProspectusItem)
                    If lkRetVal.Success AndAlso Not vm.LKProspectusItemViewModel Is Nothing AndAlso Not lkRetVal.Model Is Nothing Then
                        vm.LKProspectusItemViewModel.LKProspectusItemModel = lkRetVal.Model
                    End If
                Next
            Else
                Return RetVal
            End If

            ' Also need to save any lookup field modifications
            For Each vm In Me.VmList.Where(Function(x) x.ItemModel.WasAddedOrModified AndAlso (ObjectStateAction = ObjectStateActionEnum.AddModifyDelete OrElse ObjectStateAction = ObjectStateActionEnum.AddModify) _
                                             OrElse x.ItemModel.IsDeleted AndAlso (ObjectStateAction = ObjectStateActionEnum.AddModifyDelete OrElse ObjectStateAction = ObjectStateActionEnum.Delete))
                ' Only items whose lookup view model exists and reports ModifyProperties add to
                ' the sync or delete lists.
                If Not vm.LKProspectusItemViewModel Is Nothing AndAlso vm.LKProspectusItemViewModel.ModifyProperties Then
                    If vm.ItemModel.IsAddedOrModified Then
                        ' A new model is filled from the view model's current property values
                        ' instead of reusing vm.ItemModel.
                        Dim lkmodel As New ProspectusItemModel With {
                           .ProspectusItem = vm.ProspectusItem,
                           .Prospectus = vm.Prospectus,
                           .VenueID = vm.VenueID,
                           .ServiceType = vm.ServiceType,
                           .HireAvailable = vm.HireAvailable,
                           .AdditionalInformationForm = vm.AdditionalInformationForm,
                           .HireInformationForm = vm.HireInformationForm,
                           .RequestCurrentLevel = vm.RequestCurrentLevel,
                           .AgeFrom = vm.AgeFrom,
                           .AgeTo = vm.AgeTo,
                           .FromSchoolYear = vm.FromSchoolYear,
                           .ToSchoolYear = vm.ToSchoolYear,
                           .TeacherID = vm.TeacherID,
                           .Activity = vm.Activity,
                           .ResourceGroup = vm.ResourceGroup,
                           .ActivityRate1 = vm.ActivityRate1,
                           .ActivityRate2 = vm.ActivityRate2,
                           .ActivityRate3 = vm.ActivityRate3,
                           .ActivityRate4 = vm.ActivityRate4,
                           .VATCode = vm.VATCode,
                           .Frequency = vm.Frequency.Value,
                           .MinimumFrequencyUnit = vm.MinimumFrequencyUnit,
                           .MaximumFrequencyUnit = vm.MaximumFrequencyUnit,
                           .ActivityPlan = vm.ActivityPlan,
                           .TeacherApprovalRequired = vm.TeacherApprovalRequired,
                           .LinkedToTerms = vm.LinkedToTerms,
                           .Term1Sessions = vm.Term1Sessions,
                           .Term2Sessions = vm.Term2Sessions,
                           .Term3Sessions = vm.Term3Sessions,
                           .Term4Sessions = vm.Term4Sessions,
                           .Term5Sessions = vm.Term5Sessions,
                           .Term6Sessions = vm.Term6Sessions,
                           .MoreInfoURL = vm.MoreInfoURL,
                           .PurchaseNotes = vm.PurchaseNotes,
                           .RequiresQuantity = vm.RequiresQuantity,
                           .Archive = vm.Archive
                        }
                        ModelList.Add(lkmodel)
                    ElseIf vm.ItemModelBase.IsDeleted Then
                        ' A deleted item contributes only its ProspectusItem key, not a model.
                        lstDeletes.Add(vm.ProspectusItem)
                    End If
                End If
            Next

            ' Now do a SYNC
            If ModelList.Count > 0 Then
                ' Skipped when no item produced a copy, so no empty sync request is sent.
                RetVal = Await proxy.UpdateProspectusItemListToSyncAsync(True, ModelList)
                If Not RetVal.Success Then
                    Return RetVal
                End If
            End If

            ' Now do deletes in PROSPECTUSITEM
            If lstDeletes.Count > 0 Then
                ' Runs after the update sync, so a failure in that sync prevents any deletes from
                ' being sent.
                RetVal = Await proxy.DeleteProspectusItemListToSyncAsync(True, lstDeletes)
                If Not RetVal.Success Then
                    Return RetVal
                End If
            End If

            ' AfterUpdate
            For Each vm In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ' This selection also ignores ObjectStateAction and takes every added, modified or
                ' deleted item.
                RetVal = Await vm.AfterUpdateUserCodeAsync
                If Not RetVal.Success Then
                    Return RetVal
                End If
            Next

            ' Inc progress
            If Not Me.RootViewModel Is Nothing Then
                ' Progress goes up by one per call that sent something, not once per item.
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        ' AfterProcess
        For Each vm In Me.VmList
            ' Runs on every view model even when nothing was sent. On a failure, only the failing
            ' view model has Modified cleared before the reply is returned.
            RetVal = Await vm.AfterUpdateProcessUserCodeAsync
            If Not RetVal.Success Then
                vm.Modified = False
                Return RetVal
            End If
        Next

        ' Remove any deleted
        For Each vm In Me.VmList.Where(Function(x) x.ItemModel.WasAddedOrModified AndAlso (ObjectStateAction = ObjectStateActionEnum.AddModifyDelete OrElse ObjectStateAction = ObjectStateActionEnum.AddModify) _
                                         OrElse x.ItemModel.IsDeleted AndAlso (ObjectStateAction = ObjectStateActionEnum.AddModifyDelete OrElse ObjectStateAction = ObjectStateActionEnum.Delete)).ToList
            ' The selection is copied with ToList before the loop, because removing items from
            ' VmList while enumerating that same list would fail. After AcceptAllChanges, a view
            ' model is removed only if its model still reports the Deleted state.
            vm.ItemModel.AcceptAllChanges()
            If vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(vm)
            End If
        Next

        ' When no server call was made, this is the reply from the last after-process hook, or the
        ' new ServerReplyContext if VmList is empty.
        Return RetVal

    End Function

#End Region

End Class
