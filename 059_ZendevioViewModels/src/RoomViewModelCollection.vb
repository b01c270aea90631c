' Loads rooms through the room proxy, wraps each returned model in a RoomViewModel held in VmList,
' and writes changed rooms back in one batch. The query methods either replace or extend VmList,
' refresh the collection to its first record, and raise change notifications for vmList and
' vmFilteredList. UpdateListAsync sends the models that need updating, runs each item's
' after-update hooks, then accepts the changes and drops deleted items, stopping at the first
' failed reply. The parent view models given to the constructor receive the UpdateStages and
' UpdateProgress counts.
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.DataProxy


Public Class RoomViewModelCollection
    Inherits ListBaseViewModelCollection(Of RoomViewModel)

#Region "Constructors"

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel.
    ''' IsDependancyViewModel defaults to True, and in that case the query methods skip loading
    ''' lookups.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()

        '8 JUNE 2023
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel


        ' The parent references and the dependency flag are assigned before these calls, so they
        ' are already set when initialisation and menu setup run.
        InitialiseViewModel()

        'Defines the menu and toolbar items avaialable for the ViewModel
        DefineMenuToolBar()

    End Sub

#End Region

#Region " Process Updates  "

    ''' <summary>
    ''' Adds at most one stage per call, however many rooms changed. For example, three modified
    ''' rooms still add 1, and no parent adds nothing.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentUpdateableViewModel Is Nothing Then Exit Sub

        If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then ParentUpdateableViewModel.UpdateStages += 1

    End Sub

#End Region


#Region "Design Mode"

    ''' <summary>
    ''' Uses the parameterless constructor, so the sample has no parents, skips InitialiseViewModel,
    ''' and holds one design-time room.
    ''' </summary>
    Public Shared ReadOnly Property RoomViewModelCollection_DesignMode() As RoomViewModelCollection
        Get
            Dim NewRoomViewModelCollection As New RoomViewModelCollection

            NewRoomViewModelCollection.VmList.Add(RoomViewModel.RoomViewModel_DesignMode)

            Return NewRoomViewModelCollection

        End Get
    End Property

#End Region

#Region " Query Data Methods "

    ''' <summary>
    ''' Only a successful reply that carries a model replaces the list with that single room.
    ''' Otherwise VmList and the current record are left untouched, and the reply is returned either
    ''' way.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelReplyContext(Of RoomModel)

        Using Proxy As New DataProxy.RoomProxy(UseMaster)
            ServerReply = Await Proxy.GetRoomAsync(ID)

            If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then

                'Load the retrieved list into the ViewModel List
                VmList.Clear()

                ' Me is passed as the owning collection. The created view model is not kept in a
                ' local here.
                Await New RoomViewModel(Me, True, ServerReply.Model, Nothing).InitialiseDataloadAsync

                'Set the current record 
                If IsDependancyViewModel = True Then

                Else
                    'Load the Lookups for this ViewModel
                    Me.LookupsLoaded = Await LoadLookupsAsync()

                End If

                Call RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)


                Call RaisePropertyChanged("vmList")
                Call RaisePropertyChanged("vmFilteredList")


            End If

            Return ServerReply
        End Using
    End Function

    ''' <summary>
    ''' An Offset of 0 clears the list, and any other offset appends. For example, Offset 50 with
    ''' Take 50 keeps the first page and adds the next. No lookups are loaded here.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelListReplyContext(Of RoomModel)

        Using Proxy As New DataProxy.RoomProxy(UseMaster)

            ServerReply = Await Proxy.GetRoomListAsync(False, Offset, Take)

            Await LoadListAsync(ServerReply, (Offset = 0))

            Return ServerReply.ToServerReplyContext
        End Using


    End Function

    ''' <summary>
    ''' Always clears the list. When this is not a dependency view model, lookups load even if the
    ''' reply failed.
    ''' </summary>
    Public Async Function GetItemsByRoomNameAsync(RoomName As String) As Task(Of ServerModelListReplyContext(Of RoomModel))

        Dim ServerReply As ServerModelListReplyContext(Of RoomModel)

        Using Proxy As New DataProxy.RoomProxy(UseMaster)
            ServerReply = Await Proxy.GetRoomByRoomNameAsync(RoomName)

            Await LoadListAsync(ServerReply)

            If IsDependancyViewModel = True Then

            Else
                'Load the Lookups for this ViewModel
                Me.LookupsLoaded = Await LoadLookupsAsync()

            End If

            Return ServerReply
        End Using

    End Function

    ''' <summary>
    ''' Notifications are raised only on success. RefreshCollectionList runs even on failure,
    ''' re-selecting the first record of the unchanged list.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of RoomModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then


            'Load the retrieved list into the ViewModel List
            If ClearList = True Then VmList.Clear()

            For Each Item In ServerReply.ModelList
                Await New RoomViewModel(Me, True, Item, Nothing).InitialiseDataloadAsync
            Next

            Call RaisePropertyChanged("vmList")
            Call RaisePropertyChanged("vmFilteredList")

        End If

        'Set the current record 
        Call RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

    ''' <summary>
    ''' Matches incoming models to existing items by Room. A match gets the new model, and anything
    ''' else gets a new view model. Existing items with no match stay in VmList.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of RoomModel)) As Task
        For Each Item In ItemList

            Dim RoomModel = Item

            Dim CurrentRoomViewModel As RoomViewModel = VmList.Where(Function(x) x.Room = RoomModel.Room).FirstOrDefault

            If CurrentRoomViewModel Is Nothing Then
                CurrentRoomViewModel = New RoomViewModel(Me, True, RoomModel, Nothing)
            Else
                CurrentRoomViewModel.ItemModel = RoomModel
            End If

            Await CurrentRoomViewModel.InitialiseDataloadAsync
            ' Each matched or new item reloads its data and then fetches its linked tables, one
            ' item at a time.
            Await CurrentRoomViewModel.GetLinkedTablesAsync

        Next

        'Set the current record 
        Call RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region

#Region " Process Updates  "

    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Default) As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext

        Using Proxy As New DataProxy.RoomProxy(UseMaster)

            ' Only models whose IsUpdateRequired(ObjectStateAction) is true are sent. If none
            ' qualify, no server call is made and ServerReply stays the new default context.
            Dim RoomModelList = VmList.Where(Function(RoomViewModel) RoomViewModel.ItemModelBase IsNot Nothing AndAlso RoomViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(RoomViewModel) RoomViewModel.ItemModel).ToList

            If RoomModelList.Count > 0 Then
                ServerReply = Await Proxy.UpdateRoomListAsync(RoomModelList)
                ' A server failure returns before any hooks run or states are accepted, so the
                ' local changes remain pending.
                If ServerReply IsNot Nothing AndAlso ServerReply.Success = False Then Return ServerReply
            End If

        End Using

        If ServerReply IsNot Nothing Then

            Try

                'Iterate through the deleted item list and make sure any DataLoad Model Data Rows are deleted from the deleted collection
                If VmList.Count > 0 Then

                    ' The after-update code runs only for items that were added, modified or
                    ' deleted, and the first failed reply is returned at once.
                    For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                        ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync

                        If ServerReply.Success = False Then
                            Return ServerReply
                        End If
                    Next

                    ' Incremented once per call, and only when VmList is not empty and every hook
                    ' succeeded.
                    If ParentUpdateableViewModel IsNot Nothing Then ParentUpdateableViewModel.UpdateProgress += 1

                End If

                Try
                    'Iterate through the deleted item list and make sure any DataLoad Model Data Rows are deleted from the deleted collection
                    For Each Item As RoomViewModel In VmList
                        ' This pass covers every item, not only changed ones. On failure, that
                        ' item's Modified flag is cleared and state acceptance is skipped.
                        ServerReply = Await Item.AfterUpdateProcessUserCodeAsync

                        If ServerReply.Success = False Then
                            Item.Modified = False
                            Return ServerReply
                        End If

                    Next

                Finally

                End Try

                ' ToList takes a snapshot, so removing items from VmList inside the loop does not
                ' alter the sequence being enumerated.
                Try
                    'If all successfull then process the object state 
                    For Each Item As RoomViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
                        'Accept the change - ie promote object state
                        Item.ItemModel.AcceptAllChanges()

                        'If Deleted then remove from VMList
                        If Item.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                            ' Items whose state is still Deleted after acceptance are dropped from
                            ' the list.
                            VmList.Remove(Item)
                        End If

                    Next
                Finally

                End Try

            Finally

            End Try

        End If

        ' Returns the last reply assigned: the final hook's reply, the server reply, or the
        ' default context when nothing was sent.
        Return ServerReply
    End Function

#End Region


#Region " Lookups List "

    ''' <summary>
    ''' No lookups are defined for rooms, so this always yields True and LookupsLoaded is set to
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        'Return result
        Return Await Task.FromResult(True)

    End Function

#End Region


End Class
