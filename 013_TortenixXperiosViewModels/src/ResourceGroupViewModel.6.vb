' Saves a resource group through its proxy, then brings the lookup lists and sync data in line
' with the save. SaveDataAsync wraps the proxy update between user-code hooks. Only after a
' successful update does it refresh the console's lookup collection, re-sync each filtered
' resource type, raise a change for LKViewModel and accept the model's changes. Both
' UpdateLKDataAsync overloads choose between a sync update and a sync delete from the model's Was*
' state. The overload that takes a lookup collection also adds, replaces or removes the matching
' lookup entry.
Imports Tortenix.Xperios.Collections
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Interfaces

Partial Public Class ResourceGroupViewModel

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' If this hook does not succeed, nothing is saved and its reply is returned unchanged.
        Dim SRC = Await BeforeUpdateProcessUserCodeAsync() 'here the user can cancel the update
        If SRC.Success = True Then

            Dim ResourceGroupProxy As New ResourceGroupProxy(UseMaster, False)
            ' An unchanged model skips the proxy call, but the final
            ' AfterUpdateProcessUserCodeAsync hook below still runs.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                SRC = Await BeforeUpdateUserCodeAsync()
                ' One stage is counted before the proxy call, and one unit of progress after it,
                ' whether or not the call succeeded.
                UpdateStages += 1
                SRC = Await ResourceGroupProxy.UpdateResourceGroupModelAsync(ItemModel)
                UpdateProgress += 1
                If SRC.Success = True Then
                    SRC = Await AfterUpdateUserCodeAsync()
                    If SRC.Success = True Then
                        Modified = False

                        'update lk
                        Dim LKVM As LKResourceGroupViewModelCollection = Nothing
                        ' LKVM is set only when the console's display container currently holds a
                        ' resource-group lookup collection. Otherwise the sync step below still
                        ' runs, but no lookup list is touched.
                        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKResourceGroupViewModelCollection Then
                            LKVM = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKResourceGroupViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(ResourceGroupProxy, LKVM)
                        If LKVM IsNot Nothing Then
                            LKVM.RefreshLookupList()
                        End If
                        'update related type
                        Dim ResourceTypeProxy As New ResourceTypeProxy(UseMaster, False)
                        ' Each filtered resource type that has a model re-syncs through one shared
                        ' ResourceTypeProxy. The dependant list is refreshed once all of them are
                        ' done.
                        For Each RESV In ResourceTypeViewModelCollection.VmFilteredList
                            If RESV.ItemModel IsNot Nothing Then
                                Await RESV.UpdateLKDataAsync(ResourceTypeProxy)
                            End If
                        Next
                        ResourceTypeViewModelCollection.RefreshDependantList()

                        ' update local lookup
                        RaisePropertyChanged(NameOf(LKViewModel))
                        ' This comes after the lookup and resource-type updates, which read the
                        ' model's Was* state.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If

            If SRC.Success = True Then
                ' This hook runs after a successful save and also when there was nothing to save.
                SRC = Await AfterUpdateProcessUserCodeAsync() 'here the user can cancel the mark that the update was successful
            End If
        End If
        Return SRC
    End Function

    Public Async Function UpdateLKDataAsync(ResourceGroupProxy As ResourceGroupProxy, LKResourceGroupViewModelCollection As LKResourceGroupViewModelCollection) As Task

        ' An added or modified model is pushed to sync as an update. A deleted one is removed from
        ' the lookup list and then pushed to sync as a delete.
        If ItemModel.WasAddedOrModified Then

            ' A fresh model is built from this view model's current field values. Archive is set
            ' separately on the next line.
            Dim OnMod As New ResourceGroupModel With {
                .ResourceGroup = ResourceGroup,
                .ResourceGroupDsc = ResourceGroupDsc,
                .ResourceCategory = ResourceCategory,
                .VATCode = VATCode,
                .LedgerCode = LedgerCode,
                .ActivityRate = ActivityRate,
                .OfferForHire = OfferForHire,
                .OfferForSale = OfferForSale,
                .AdditionalInformationForm = AdditionalInformationForm
            }
            OnMod.Archive = Archive

            Dim SRC = Await ResourceGroupProxy.UpdateResourceGroupToSyncAsync(True, OnMod)

            If LKResourceGroupViewModelCollection IsNot Nothing Then
                ' The lookup item is fetched by the ResourceGroup key. If the call fails or
                ' returns no model, the lookup list is left as it is.
                Dim LKSRC = Await ResourceGroupProxy.ResourceGroupLookupItemAsync(Me.ResourceGroup)
                If LKSRC.Success = True AndAlso LKSRC.Model IsNot Nothing Then 'Nothing simply means that we have an error
                    Dim LKMOD = LKSRC.Model
                    ' A new row is appended and made the current lookup entry. A modified row
                    ' replaces the model of the first entry with the same key. If no entry has
                    ' that key, nothing changes.
                    If Me.ItemModel.WasAdded = True Then
                        If LKResourceGroupViewModelCollection.VMLK IsNot Nothing Then
                            Dim LKMODVM As New LKResourceGroupViewModel With {.LKResourceGroupModel = LKMOD}
                            LKResourceGroupViewModelCollection.VMLK.Add(LKMODVM)
                            Await LKResourceGroupViewModelCollection.SetCurrentLKViewModelAsync(LKMODVM)
                        End If
                    Else
                        If LKResourceGroupViewModelCollection IsNot Nothing Then
                            If LKResourceGroupViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKMODVM = LKResourceGroupViewModelCollection.VMLK.Where(Function(x) x.LKResourceGroupModel.ResourceGroup = Me.ResourceGroup).FirstOrDefault
                                If LKMODVM IsNot Nothing Then
                                    LKMODVM.LKResourceGroupModel = LKMOD
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then

            If LKResourceGroupViewModelCollection IsNot Nothing Then
                Dim LKMODVM As LKResourceGroupViewModel = Nothing
                If LKResourceGroupViewModelCollection IsNot Nothing Then
                    If LKResourceGroupViewModelCollection IsNot Nothing Then
                        ' The entry is matched on the ResourceGroup key, and only the first match
                        ' is used.
                        LKMODVM = LKResourceGroupViewModelCollection.VMLK.Where(Function(x) x.LKResourceGroupModel.ResourceGroup = Me.ResourceGroup).FirstOrDefault
                        'This is the local object in memory
                        If LKMODVM IsNot Nothing Then
                            Dim LKMOD = LKMODVM.LKResourceGroupModel
                        End If
                    End If
                End If
                'Delete this object from memory
                If LKMODVM IsNot Nothing Then
                    ' After the removal, an empty filtered list clears the current entry.
                    ' Otherwise SetSelectedAsync is passed -1.
                    LKResourceGroupViewModelCollection.VMLK.Remove(LKMODVM)
                    If LKResourceGroupViewModelCollection.VMFilteredLK.Count = 0 Then
                        Await LKResourceGroupViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        Await LKResourceGroupViewModelCollection.SetSelectedAsync(-1)
                    End If
                End If
            End If

            ' The sync delete is queued after the in-memory removal, and it also runs when no
            ' lookup collection was given.
            Dim SRC = Await ResourceGroupProxy.DeleteResourceGroupToSyncAsync(True, Me.ResourceGroup)
        End If

    End Function

    ''' <summary>
    ''' This overload does the same sync update or delete as the one above, without touching any
    ''' lookup list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ResourceGroupProxy As ResourceGroupProxy) As Task

        If ItemModel.WasAddedOrModified Then

            Dim OnMod As New ResourceGroupModel With {
                .ResourceGroup = ResourceGroup,
                .ResourceGroupDsc = ResourceGroupDsc,
                .ResourceCategory = ResourceCategory,
                .VATCode = VATCode,
                .LedgerCode = LedgerCode,
                .ActivityRate = ActivityRate,
                .OfferForHire = OfferForHire,
                .OfferForSale = OfferForSale,
                .AdditionalInformationForm = AdditionalInformationForm
            }
            OnMod.Archive = Archive

            Dim SRC = Await ResourceGroupProxy.UpdateResourceGroupToSyncAsync(True, OnMod)
        ElseIf ItemModel.WasDeleted Then


            Dim SRC = Await ResourceGroupProxy.DeleteResourceGroupToSyncAsync(True, Me.ResourceGroup)
        End If

    End Function

End Class
