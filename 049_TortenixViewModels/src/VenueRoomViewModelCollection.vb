' Holds the venue room view models for one parent record card and moves them between the view and
' the VenueRoomProxy server calls. Lists come in from a server reply, a parent's model list or a
' single fetched item, and each path raises change notifications for vmList and vmFilteredList and
' resets the selection. UpdateListAsync sends pending changes in a fixed order of sync upserts,
' sync deletes, a full update and then a lookup refresh. IncrementUpdateStages and UpdateListAsync
' report to the parent record card through UpdateStages and UpdateProgress.
Option Strict On
Option Explicit On
Option Infer On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Public Class VenueRoomViewModelCollection
    Inherits ListBaseViewModelCollection(Of VenueRoomViewModel)

#Region "Constructors"

    ''' <summary>
    ''' Leaves both parent references unset, so IncrementUpdateStages and UpdateListAsync skip their
    ''' parent counters; the design-mode property uses this form.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' With no separate parent given, the record card also acts as the parent view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            ' CType throws InvalidCastException if the supplied view model does not implement
            ' IUpdateableViewModel.
            Me.ParentViewModel = CType(ParentViewModel, IUpdateableViewModel)
        End If
        ' Defaults to True, and while True GetItem does not load lookups.
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "Private Methods"

    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of Models.VenueRoomModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each Model In ServerReply.ModelList
                Dim VM As New VenueRoomViewModel(Me, True) With {.ItemModelBase = Model}
            Next
            RaisePropertyChanged(NameOf(vmList))
            RaisePropertyChanged(NameOf(vmFilteredList))
        End If
        ' This check sits outside the Success block, so a failed reply keeps the old list and
        ' still resets the selection when that list has items.
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

#End Region

#Region "Public Properties"

    Public Sub LoadDependantList(ItemList As List(Of Models.VenueRoomModel))
        ' A new collection instance replaces the old one instead of clearing it, so the
        ' notifications below are what point bindings at the new list.
        vmList = New ObjectModel.ObservableCollection(Of VenueRoomViewModel)
        For Each Model In ItemList
            Dim VM As New VenueRoomViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged(NameOf(vmList))
        RaisePropertyChanged(NameOf(vmFilteredList))
    End Sub

    Public Function Add(VenueRoomModel As Models.VenueRoomModel) As VenueRoomViewModel
        Dim retVM As New VenueRoomViewModel(Me, True) With {.ID = VenueRoomModel.VenueRoom,
                                                      .ItemModelBase = VenueRoomModel}
        Return retVM
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' FirstOrDefault gives Nothing when no item has this ID, and the call on it then throws
        ' NullReferenceException. The notification is raised with an empty property name.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' The stage count goes up by one whatever the number of changed items, so three
            ' pending rooms still add 1.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region

#Region "Shared Property"

    ''' <summary>
    ''' Builds a design-time collection holding one sample room and no parent references.
    ''' </summary>
    Public Shared ReadOnly Property VenueRoomViewModelCollection_DesignMode As VenueRoomViewModelCollection
        Get
            Dim retVM As New VenueRoomViewModelCollection
            retVM.vmList.Add(VenueRoomViewModel.VenueRoomViewModel_DesignMode)
            Return retVM
        End Get
    End Property

#End Region

#Region "Async Functions"
    Public Shadows Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim DP As New VenueRoomProxy
        Dim ServerReply = Await DP.GetVenueRoomAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim VM As New VenueRoomViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                ' Only a standalone collection loads lookups here.
                If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
                SetSelected(-1, True)
                RaisePropertyChanged(NameOf(vmList))
                RaisePropertyChanged(NameOf(vmFilteredList))
            End If
        End If
        ' The reply is returned even when Success is set but Model is Nothing, and in that case
        ' the list is left as it was.
        Return ServerReply
    End Function

    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        Dim DP As New VenueRoomProxy

        Dim syncVenueRoomModelList As New List(Of Models.syncVenueRoomModel)
        Dim deletedVenueRoomList As New List(Of Guid)

        ' A room with lookup properties to modify goes to the sync list, even when it is deleted.
        ' A deleted room without them goes to the delete list. For example, one edited room
        ' flagged ModifyProperties and one plain deleted room give one sync entry and one delete
        ' ID.
        For Each VenueRoom In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If VenueRoom.LKVenueRoomViewModel IsNot Nothing AndAlso VenueRoom.LKVenueRoomViewModel.ModifyProperties Then
                Dim syncVenueRoomModel As New Models.syncVenueRoomModel
                With syncVenueRoomModel
                    .VenueRoom = VenueRoom.VenueRoom
                    .VenueId = VenueRoom.VenueID
                    .RoomDsc = VenueRoom.RoomDsc
                End With
                syncVenueRoomModelList.Add(syncVenueRoomModel)
            Else
                If VenueRoom.ItemModelBase.IsDeleted Then
                    deletedVenueRoomList.Add(VenueRoom.VenueRoom)
                End If
            End If
        Next
        If syncVenueRoomModelList.Count > 0 Then
            ServerReply = Await DP.UpdateVenueRoomListToSyncAsync(True, syncVenueRoomModelList, False)
            ' Each sync stage stops on failure and returns that reply, so later stages run only
            ' after earlier ones succeed.
            If Not ServerReply.Success Then Return ServerReply
        End If

        If deletedVenueRoomList.Count > 0 Then
            ServerReply = Await DP.DeleteVenueRoomListToSyncAsync(True, deletedVenueRoomList, False)
            If Not ServerReply.Success Then Return ServerReply
        End If

        ' This list holds every pending room, including those already sent to the sync calls.
        Dim venueRoomModelList As List(Of Models.VenueRoomModel) = (From x In vmList
                                                                    Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted
                                                                    Select x.ItemModel).ToList

        If venueRoomModelList.Count > 0 Then
            ServerReply = Await DP.UpdateVenueRoomListAsync(venueRoomModelList, False)
            If ServerReply.Success Then
                Dim LookupServerReply As Models.ServerLKModelReplyContext(Of Models.LKVenueRoomModel)
                ' Lookup failures are skipped and do not change the reply that is returned.
                For Each VenueRoom In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    LookupServerReply = Await DP.VenueRoomLookupItemAsync(VenueRoom.VenueRoom, False)
                    If LookupServerReply.Success Then If VenueRoom.LKVenueRoomViewModel IsNot Nothing Then VenueRoom.LKVenueRoomViewModel.LKVenueRoomModel = LookupServerReply.Model
                Next
            End If

            ' Progress goes up after any update attempt, whether or not it succeeded. When nothing
            ' was pending, a fresh ServerReplyContext is returned.
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' No lookups are needed, so this completes at once with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

#End Region


End Class
