' Saves the service request items held in VmList to the server in fixed stages. Validation hooks
' run on every item, then pre-update hooks run on the items that need an update, followed by one
' bulk update through a single shared proxy. After that come the lookup refreshes, offline-sync
' lists of copied models and deleted keys, post-update hooks, and finally change acceptance with
' removal of deleted items. The ObjectStateAction filter decides which items count as needing an
' update. Any failed reply stops the sequence at once and is returned, so later stages never run.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ServiceRequestViewModelCollection


    ''' <summary>
    ''' Returns the last reply obtained. With nothing to update, this is the reply from the final
    ''' after-process hook, or the fresh default context when VmList is empty.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.All) As Task(Of Core.ServerReplyContext)

        Dim ServerReply As New Core.ServerReplyContext
        Dim ServiceRequestProxy As New ServiceRequestProxy(Me.UseMaster, False)
        Dim Models As New List(Of ServiceRequestModel)
        Dim DeletedServiceRequests As New List(Of Guid)

        'Validate each model
        '-------------------
        For Each ServiceRequestViewModel As ServiceRequestViewModel In Me.VmList
            ' Runs on every item, changed or not, so one failing validation blocks the whole save.
            ServerReply = Await ServiceRequestViewModel.BeforeUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next

        'Before Update Code
        '------------------
        For Each ServiceRequestViewModel As ServiceRequestViewModel In Me.VmList.Where(Function(x) x.ItemModel.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await ServiceRequestViewModel.BeforeUpdateUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next

        'Update modified or deleted Items, Include VmItems where model has been deleted
        '------------------------------------------------------------------------------
        Dim ServiceRequestModels As List(Of ServiceRequestModel) = (From ServiceRequestViewModel In Me.VmList Where ServiceRequestViewModel.ItemModel.IsUpdateRequired(ObjectStateAction) Select ServiceRequestViewModel.ItemModel).ToList
        ' With no qualifying models, the server calls, sync lists and progress step are all
        ' skipped. The after-process hooks and the acceptance loop below still run.
        If ServiceRequestModels.Count > 0 Then
            ServerReply = Await ServiceRequestProxy.UpdateServiceRequestModelListAsync(ServiceRequestModels)
            If ServerReply.Success = False Then Return ServerReply

            'Update Lookups
            '--------------
            If ServerReply.Success = True Then
                'Update Lookup Items on ViewModel
                '--------------------------------
                For Each VmItem In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim LookupServerReply As Core.ServerLKModelReplyContext(Of LKServiceRequestModel) = Await ServiceRequestProxy.ServiceRequestLookupItemAsync(VmItem.ServiceRequest)
                    If LookupServerReply.Success AndAlso VmItem.LKServiceRequestViewModel IsNot Nothing AndAlso LookupServerReply.Model IsNot Nothing Then VmItem.LKServiceRequestViewModel.LKServiceRequestModel = LookupServerReply.Model
                Next
            Else
                Return ServerReply
            End If

            'Set Offline Sync'
            '-----------------
            For Each VmItem In Me.VmList.Where(Function(x) x.ItemModel.IsUpdateRequired(ObjectStateAction))
                If VmItem.LKServiceRequestViewModel IsNot Nothing AndAlso VmItem.LKServiceRequestViewModel.ModifyProperties Then
                    If VmItem.ItemModel.IsAddedOrModified Then
                        ' A new model is filled from the view model's properties, so the sync list
                        ' holds copies separate from each ItemModel.
                        Dim Model As New ServiceRequestModel
                        Model.ServiceRequest = VmItem.ServiceRequest
                        With Model
                            .ContactCategory = VmItem.ContactCategory
                            .VenueID = VmItem.VenueID
                            .Debtor = VmItem.Debtor
                            .Booker = VmItem.Booker
                            .ServiceType = VmItem.ServiceType
                            .AcademicYear = VmItem.AcademicYear
                            .RequestDate = VmItem.RequestDate
                            .Status = VmItem.Status
                            .ProspectusItem = VmItem.ProspectusItem
                            .ResourceGroup = VmItem.ResourceGroup
                            .ResourceID = VmItem.ResourceID
                            .ActivityRate = VmItem.ActivityRate
                            .FromDate = VmItem.FromDate
                            .Quantity = VmItem.Quantity
                            .Duration = VmItem.Duration
                            .TermRequired1 = VmItem.TermRequired1
                            .TermRequired2 = VmItem.TermRequired2
                            .TermRequired3 = VmItem.TermRequired3
                            .TermRequired4 = VmItem.TermRequired4
                            .TermRequired5 = VmItem.TermRequired5
                            .TermRequired6 = VmItem.TermRequired6
                            .DateApprovedByTeacher = VmItem.DateApprovedByTeacher
                            .DateProcessed = VmItem.DateProcessed
                            .Notes = VmItem.Notes
                        End With
                        Models.Add(Model)
                    Else
                        If VmItem.ItemModelBase.IsDeleted Then DeletedServiceRequests.Add(VmItem.ServiceRequest)
                    End If
                End If
            Next
            ' Each sync call is made only when its list is non-empty. A failure here returns
            ' before the remaining sync call and the after-update hooks.
            If Models.Count > 0 Then
                ServerReply = Await ServiceRequestProxy.UpdateServiceRequestListToSyncAsync(True, Models)
                If ServerReply.Success = False Then Return ServerReply
            End If
            If DeletedServiceRequests.Count > 0 Then
                ServerReply = Await ServiceRequestProxy.DeleteServiceRequestListToSyncAsync(True, DeletedServiceRequests)
                If ServerReply.Success = False Then Return ServerReply
            End If

            'After Update Code
            '-----------------
            For Each ServiceRequestViewModel As ServiceRequestViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await ServiceRequestViewModel.AfterUpdateUserCodeAsync
                If ServerReply.Success = False Then Return ServerReply
            Next
            ' Adds one per collection that actually sent changes, not one per item.
            If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress = Me.RootViewModel.UpdateProgress + 1.0
        End If

        For Each ServiceRequestViewModel As ServiceRequestViewModel In Me.VmList
            ServerReply = Await ServiceRequestViewModel.AfterUpdateProcessUserCodeAsync
            ' The failing item's Modified flag is cleared before returning, and the acceptance
            ' loop below is then skipped for all items.
            If ServerReply.Success = False Then
                ServiceRequestViewModel.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot because the loop removes items from VmList, which would
        ' otherwise change the sequence being enumerated. Items whose state is still Deleted after
        ' AcceptAllChanges leave the collection.
        For Each ServiceRequestViewModel As ServiceRequestViewModel In Me.VmList.Where(Function(x) x.ItemModel.IsUpdateRequired(ObjectStateAction)).ToList
            ServiceRequestViewModel.ItemModel.AcceptAllChanges()
            If ServiceRequestViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(ServiceRequestViewModel)
            End If
        Next

        ' Reaching this point means every stage that ran reported success.
        Return ServerReply

    End Function

End Class
