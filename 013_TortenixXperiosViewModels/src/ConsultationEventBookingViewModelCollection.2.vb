Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventBookingViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventBookingViewModel)

#Region "Load model Section"

    Public Overloads Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' The list is replaced only when the server returns a model. Otherwise the current items
        ' stay, and the failed reply is still returned.
        Dim srp = Await (New ConsultationEventBookingProxy(UseMaster, False).GetConsultationEventBookingModelAsync(ID))
        If srp.Success AndAlso srp.Model IsNot Nothing Then
            VmList.Clear()
            Await New ConsultationEventBookingViewModel(Me, True, srp.Model, Nothing, False).InitialiseDataloadAsync()
            ' Only a standalone collection loads its own lookups; a dependency collection reads
            ' its parent's.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return srp
    End Function
#End Region


#Region "Load ModelList Section"

    ''' <summary>
    ''' Reteives a model list from server, and re-populates collection
    ''' </summary>
    ''' <returns>ServerReplyContext object, with Success flag set</returns>
    Public Overloads Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using proxy As New ConsultationEventBookingProxy(UseMaster, False)
            Dim srp = Await proxy.GetConsultationEventBookingModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset 0 starts a fresh list, and later pages append. For example, Offset 0 with
            ' Take 50 replaces the list, then Offset 50 with Take 50 adds the next 50.
            Await LoadListAsync(srp, Offset = 0)
            Return srp.ToServerReplyContext()
        End Using
    End Function

    ''' <summary>
    ''' DPGETLIST
    ''' </summary>
    ''' <param name="ConsultationEventSession">Consultation Event Session</param>
    ''' <param name="ClearList">Clear List before populating list</param>
    ''' <returns>ServerReplyContext object, with Success flag set</returns>
    Public Async Function GetItemsByConsultationEventSessionAsync(ByVal ConsultationEventSession As Guid, _
                                                  Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventBookingModel))
        ' ClearList defaults to False here, unlike the lookup loaders. LoadListAsync does not
        ' match rows against items already in the list.
        Dim srp = Await (New ConsultationEventBookingProxy(UseMaster, False).GetConsultationEventBookingModelListByConsultationEventSessionAsync(ConsultationEventSession))
        Await LoadListAsync(srp, ClearList)
        If Not IsDependancyViewModel Then
            ' Lookups are loaded after the list, whether or not the list request succeeded.
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return srp
    End Function

    ''' <summary>
    ''' DPGETLIST
    ''' </summary>
    ''' <param name="ContactID">Contact ID</param>
    ''' <param name="ClearList">Clear List before populating list</param>
    ''' <returns>ServerReplyContext object, with Success flag set</returns>
    Public Async Function GetItemsByContactIDAsync(ByVal ContactID As Guid, _
                                                  Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventBookingModel))
        Dim srp = Await (New ConsultationEventBookingProxy(UseMaster, False).GetConsultationEventBookingModelListByContactIDAsync(ContactID))
        Await LoadListAsync(srp, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return srp
    End Function

    ''' <summary>
    ''' DPGETLIST
    ''' </summary>
    ''' <param name="TuitionApplicant">Tuition Applicant</param>
    ''' <param name="ClearList">Clear List before populating list</param>
    ''' <returns>ServerReplyContext object, with Success flag set</returns>
    Public Async Function GetItemsByTuitionApplicantAsync(ByVal TuitionApplicant As Guid, _
                                                  Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventBookingModel))
        Dim srp = Await (New ConsultationEventBookingProxy(UseMaster, False).GetConsultationEventBookingModelListByTuitionApplicantAsync(TuitionApplicant))
        Await LoadListAsync(srp, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return srp
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ConsultationEventBookingModel), _
                                          Optional ByVal ClearList As Boolean = True) As Task
        'Falg to check if first time loading
        If ServerReply.Success Then
            ' Only a successful reply touches the list. A failed one leaves it as it was, even
            ' when ClearList is True.
            If ClearList Then
                VmList.Clear()
            End If
            'Process each item
            For Each modelItem In ServerReply.ModelList
                'Add to collection
                Await (New ConsultationEventBookingViewModel(Me, True, modelItem, Nothing, False)).InitialiseDataloadAsync
            Next
            'Tell The root object, the current object ha new data in it
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Re-populate list from list passed
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ConsultationEventBookingModel)) As Task
        Dim vmItem As ConsultationEventBookingViewModel
        For Each tmpModel In ItemList
            ' Existing items are matched by booking ID and given the new model. Items missing from
            ' ItemList are left in place, and an empty ItemList changes nothing.
            vmItem = VmList.Where(Function(x) x.ConsultationEventBooking = tmpModel.ConsultationEventBooking).FirstOrDefault
            If vmItem Is Nothing Then
                vmItem = New ConsultationEventBookingViewModel(Me, True, tmpModel, Nothing, False)
            Else
                vmItem.ItemModel = tmpModel
            End If
            Await vmItem.InitialiseDataloadAsync
            ' Linked tables are fetched after the data load, for every item, whether new or
            ' reused.
            Await vmItem.GetLinkedTablesAsync
        Next
    End Function

#End Region


#Region "Item Update Section"
    ''' <summary>
    ''' Updates any changed records inthe current set to the server
    ''' </summary>
    ''' <param name="objectStateAction">Action to perform</param>
    ''' <returns>ServerReplyContext object, with Success flag set</returns>
    Public Overloads Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.UpdateAll) As Task(Of ServerReplyContext)
        ' Procedure to loop through  vmItems and save changed items
        ''Create the server Item container
        Dim ItemsForSaving As List(Of ConsultationEventBookingModel)
        Dim ItemsForDeleting As List(Of Guid)
        Dim UpdateReturn As New ServerReplyContext
        ' Note, if the full object list has not been downloaded from the data server
        ' this save action will fail, as it will try to update all the unloaded items with blank data.
        Dim proxy As New ConsultationEventBookingProxy(UseMaster, False)
        ItemsForSaving = New List(Of ConsultationEventBookingModel)
        ItemsForDeleting = New List(Of Guid)

        ' Every item runs its pre-process hook before anything is chosen or sent. The first
        ' failure stops the save with nothing sent.
        For Each itm In VmList
            UpdateReturn = Await itm.BeforeUpdateProcessUserCodeAsync
            If Not UpdateReturn.Success Then
                Return UpdateReturn
            End If
        Next

        For Each itm In VmList.Where(Function(ConsultationEventBookingViewModel) ConsultationEventBookingViewModel.ItemModelBase IsNot Nothing AndAlso
                                      ConsultationEventBookingViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' Only items needing a save under ObjectStateAction run BeforeUpdate, and a failure
            ' still stops the whole save.
            UpdateReturn = Await itm.BeforeUpdateUserCodeAsync
            If Not UpdateReturn.Success Then
                Return UpdateReturn
            End If
        Next

        Dim LinkToSyncList = VmList.Where(Function(ConsultationEventBookingViewModel) ConsultationEventBookingViewModel.ItemModelBase IsNot Nothing AndAlso
                                      ConsultationEventBookingViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        ' This batch holds the model of every item needing an update. When it is empty, all server
        ' steps are skipped, and only the after-process hooks and change acceptance run.
        Dim ItemsForUpdating = LinkToSyncList.Select(Function(ConsultationEventBookingViewModel) ConsultationEventBookingViewModel.ItemModel).ToList

        ' Save new and modified objects in the list to the server
        If ItemsForUpdating.Count > 0 Then
            'Send viewmodel list to server
            UpdateReturn = Await proxy.UpdateConsultationEventBookingModelListAsync(ItemsForUpdating)
            If Not UpdateReturn.Success Then
                Return UpdateReturn
            End If

            'Update any lookup Value
            If UpdateReturn.Success Then
                Dim lkReturnObject As ServerLKModelReplyContext(Of LKConsultationEventBookingModel)
                ' After the batch save, each added or modified item has its lookup model fetched
                ' again. A failed fetch leaves the old lookup model in place.
                For Each vmItem In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    lkReturnObject = Await proxy.ConsultationEventBookingLookupItemAsync(vmItem.ConsultationEventBooking)
                    If lkReturnObject.Success AndAlso vmItem.LKConsultationEventBookingViewModel IsNot Nothing AndAlso lkReturnObject.Model IsNot Nothing Then
                        vmItem.LKConsultationEventBookingViewModel.LKConsultationEventBookingModel = lkReturnObject.Model
                    End If
                Next
            Else
                'return the original error from the server
                Return UpdateReturn
            End If

            'create the context for the list sync
            For Each vmListItem In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup view model allows property changes go into the sync
                ' lists. Deleted items are sent by ID alone.
                If vmListItem.LKConsultationEventBookingViewModel IsNot Nothing AndAlso vmListItem.LKConsultationEventBookingViewModel.ModifyProperties Then
                    If vmListItem.ItemModel.IsAddedOrModified Then
                        ' The sync copy is built field by field, so a new booking field must also
                        ' be added here or it will not be synced.
                        Dim listItem As New ConsultationEventBookingModel
                        listItem.ConsultationEventBooking = vmListItem.ConsultationEventBooking
                        listItem.ConsultationEventSession = vmListItem.ConsultationEventSession
                        listItem.ContactID = vmListItem.ContactID
                        listItem.TuitionApplicant = vmListItem.TuitionApplicant
                        listItem.SessionNo = vmListItem.SessionNo
                        listItem.DateBooked = vmListItem.DateBooked
                        listItem.Notes = vmListItem.Notes
                        listItem.ContactJoined = vmListItem.ContactJoined
                        listItem.TeacherPresentAtStart = vmListItem.TeacherPresentAtStart
                        listItem.Rating = vmListItem.Rating
                        listItem.Comment = vmListItem.Comment
                        listItem.NotificationSent = vmListItem.NotificationSent
                        listItem.ReminderSent = vmListItem.ReminderSent
                        ItemsForSaving.Add(listItem)
                    ElseIf vmListItem.ItemModelBase.IsDeleted Then
                        ItemsForDeleting.Add(vmListItem.ConsultationEventBooking)
                    End If
                End If
            Next

            ' sync any changes to server
            If ItemsForSaving.Count > 0 Then
                ' Saves are synced before deletes, and each one stops the method on failure, after
                ' the main update has already been sent.
                UpdateReturn = Await proxy.UpdateConsultationEventBookingListToSyncAsync(True, ItemsForSaving)
                If Not UpdateReturn.Success Then
                    Return UpdateReturn
                End If
            End If
            If ItemsForDeleting.Count > 0 Then
                UpdateReturn = Await proxy.DeleteConsultationEventBookingListToSyncAsync(True, ItemsForDeleting)
                If Not UpdateReturn.Success Then
                    Return UpdateReturn
                End If
            End If

            ' After-update hooks run for every item that was added, modified or deleted, whether
            ' or not the sync step included it.
            For Each itm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                UpdateReturn = Await itm.AfterUpdateUserCodeAsync
                If Not UpdateReturn.Success Then
                    Return UpdateReturn
                End If
            Next

            'Update progress counter
            If RootViewModel IsNot Nothing Then
                RootViewModel.UpdateProgress += 1
            End If
        End If

        For Each itm In VmList
            UpdateReturn = Await itm.AfterUpdateProcessUserCodeAsync
            If Not UpdateReturn.Success Then
                ' A failing after-process hook clears that item's Modified flag and returns, so no
                ' item has its changes accepted below.
                itm.Modified = False
                Return UpdateReturn
            End If
        Next

        ' Process item list, removing items that have flagged themselves for deletion
        For Each itm In VmList.Where(Function(ConsultationEventBookingViewModel) ConsultationEventBookingViewModel.ItemModelBase IsNot Nothing AndAlso
                                     ConsultationEventBookingViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The items are copied with ToList first because this loop removes entries from
            ' VmList. Items added and then deleted before saving are dropped once their changes
            ' are accepted.
            itm.ItemModel.AcceptAllChanges()
            If itm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.DeletedNew Then
                'item was added then deleted before save - remove from edited collection before resaving list
                VmList.Remove(itm)
            End If
        Next

        ' This returns the last reply set. With an empty list and nothing to save, that is the
        ' initial new context.
        Return UpdateReturn
    End Function

#End Region

End Class
