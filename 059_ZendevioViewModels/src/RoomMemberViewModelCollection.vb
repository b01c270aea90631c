' Holds room member view models and connects them to RoomMemberProxy for loading and saving. The
' query methods fetch a server reply by ID, room, member, inviter or connection, and LoadListAsync
' turns each returned model into a RoomMemberViewModel built with this collection as parent,
' initialises it and selects the first record. UpdateListAsync sends every changed model in one
' batch, runs each view model's after-update hooks, then accepts changes and drops deleted
' entries. The parents set in the constructor decide where update stages and progress are
' reported.
Imports System.ComponentModel
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models


Public Class RoomMemberViewModelCollection
    Inherits ListBaseViewModelCollection(Of RoomMemberViewModel)

#Region "   CONSTRUCTORS"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' When no separate ParentViewModel is passed, the updateable parent serves as both parents.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' All parent fields are assigned before initialisation and toolbar setup, so both steps
        ' run with the parents already known.
        Call InitialiseViewModel()

        Call DefineMenuToolBar()

    End Sub

#End Region

#Region "   ENTITY EVENTS"

    ''' <summary>
    ''' Adds at most one stage to the updateable parent, however many items changed: with three
    ''' items of which two are modified, UpdateStages rises by 1. With no changed items, or no
    ''' parent, nothing changes.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If ParentUpdateableViewModel Is Nothing Then Return

        If (From x In vmList
            Where x.ItemModelBase IsNot Nothing AndAlso
                  x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then

            ParentUpdateableViewModel.UpdateStages += 1
        End If

    End Sub

#End Region

#Region "   METHODS"

    ''' <summary>
    ''' Built with the parameterless constructor, so no parents are set and InitialiseViewModel
    ''' never runs; it holds only the design-mode item.
    ''' </summary>
    Public Shared ReadOnly Property RoomMemberViewModelCollection_DesignMode() As RoomMemberViewModelCollection
        Get
            Dim mCollection As New RoomMemberViewModelCollection()
            mCollection.vmList.Add(RoomMemberViewModel.RoomMemberViewModel_DesignMode)
            Return mCollection
        End Get
    End Property

    ''' <summary>
    ''' Merges by RoomMember value: a matching view model gets the new model, and otherwise a new
    ''' one is built. Items already in vmList with no match in ItemList are kept.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of RoomMemberModel)) As Task

        For Each Item In ItemList

            Dim mItem = (From x In vmList Where x.RoomMember = Item.RoomMember).FirstOrDefault
            If mItem Is Nothing Then
                mItem = New RoomMemberViewModel(Me, True, Item, Nothing, True)
            Else
                mItem.ItemModel = Item  'switch to Current Database Entity
            End If

            ' Each item, new or reused, finishes its data load before its linked tables are
            ' fetched, one item at a time.
            Await mItem.InitialiseDataloadAsync.ConfigureAwait(False)

            Await mItem.GetLinkedTablesAsync.ConfigureAwait(False)

        Next

        ' The first record is selected only after the whole list has been merged.
        RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)

    End Function

    Public Overloads Async Function UpdateListAsync(
                                    Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AllActions) _
                                    As Task(Of ServerReplyContext)

        Dim result As ServerReplyContext

        ' If no items exist, this empty reply is what gets returned.
        result = New ServerReplyContext

        Using _DataProxy = New RoomMemberProxy(UseMaster)

            'UPDATE
            Dim mUpdateItemList = (From c In vmList
                                   Where c.ItemModelBase IsNot Nothing AndAlso c.ItemModelBase.IsUpdateRequired(ObjectStateAction)).
                                  Select(Function(RoomMemberViewModel) RoomMemberViewModel.ItemModel).ToList
            ' The whole batch goes to the proxy in one call. If it fails, the method returns
            ' before any hook or AcceptAllChanges, so every item keeps its pending state.
            If mUpdateItemList.Count > 0 Then
                Dim mReply = Await _DataProxy.UpdateRoomMemberListAsync(mUpdateItemList).ConfigureAwait(False)
                result = mReply
                If Not result.Success Then Return result

                ' Only items whose state shows they were just saved get this hook, and the first
                ' failing hook stops the method.
                For Each Entity In (From x In vmList
                                    Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())

                    result = Await Entity.AfterUpdateUserCodeAsync.ConfigureAwait(False)
                    If Not result.Success Then Return result

                Next

                ' Progress rises once per saved batch, not once per item.
                If ParentUpdateableViewModel IsNot Nothing Then
                    ParentUpdateableViewModel.UpdateProgress += 1
                End If

            End If

        End Using

        ' Runs for every item, saved or not, and overwrites result each time, so the value
        ' returned is the reply from the last hook. A failure clears Modified on that item and
        ' skips the deletion cleanup below.
        For Each Entity In vmList

            result = Await Entity.AfterUpdateProcessUserCodeAsync.ConfigureAwait(False)
            If Not result.Success Then Entity.Modified = False : Return result

        Next

        'FINALLY REMOVE ALL DELETED OBJECTS
        For Each Item In (From c In vmList
                          Where c.ItemModelBase IsNot Nothing AndAlso c.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The query is materialised with ToList, so removing deleted items from vmList inside
            ' this loop does not disturb the sequence being enumerated.
            Item.ItemModel.AcceptAllChanges()
            If Item.ItemModel.ObjectState = ObjectStateEnum.Deleted Then vmList.Remove(Item)
        Next

        Return result

    End Function

    ''' <summary>
    ''' There are no lookups to load, so this always succeeds and LookupsLoaded becomes True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Return Await Task.FromResult(True)

    End Function

    ''' <summary>
    ''' The list is replaced by the single item only when the call succeeds and returns a model; a
    ''' success with no model leaves the list untouched. The reply is returned in every case.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim result As ServerModelReplyContext(Of RoomMemberModel)

        Using _DataProxy As New RoomMemberProxy(UseMaster)
            result = Await _DataProxy.GetRoomMemberAsync(ID).ConfigureAwait(False)
        End Using

        If result.Success Then

            If result.Model IsNot Nothing Then

                vmList.Clear()

                ' No Add follows; the view model is built with Me as its parent.
                Await New RoomMemberViewModel(Me, True, result.Model, Nothing, True).InitialiseDataloadAsync.ConfigureAwait(False)

                ' Lookups are loaded only when this collection is not a dependency of another view
                ' model.
                If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync().ConfigureAwait(False)

                RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)
                RaisePropertyChanged(NameOf(vmList))
                RaisePropertyChanged(NameOf(vmFilteredList))

            End If

        End If

        Return result

    End Function

    ''' <summary>
    ''' Offset 0 clears the list and any other offset appends, so Offset 0, Take 20 loads the first
    ''' page and Offset 20 adds the next. Unlike the other getters, it loads the list while the
    ''' proxy is still open, and it never loads lookups.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Dim result As ServerModelListReplyContext(Of RoomMemberModel)

        Using _DataProxy As New RoomMemberProxy(UseMaster)
            result = Await _DataProxy.GetRoomMemberListAsync(False, Offset, Take).ConfigureAwait(False)

            Await LoadListAsync(result, Offset = 0).ConfigureAwait(False)

            Return result.ToServerReplyContext
        End Using

    End Function

    ''' <summary>
    ''' Every key-based getter follows the same order: fetch, dispose the proxy, replace the list,
    ''' then load lookups for a standalone collection. The typed reply is returned even when it
    ''' reports failure.
    ''' </summary>
    Public Async Function GetItemsByRoomAsync(Room As Guid) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))

        Dim result As ServerModelListReplyContext(Of RoomMemberModel)

        Using _DataProxy As New RoomMemberProxy(UseMaster)
            result = Await _DataProxy.GetRoomMemberByRoomAsync(Room).ConfigureAwait(False)
        End Using

        Await LoadListAsync(result).ConfigureAwait(False)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync().ConfigureAwait(False)

        Return result

    End Function

    Public Async Function GetItemsByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))

        Dim result As ServerModelListReplyContext(Of RoomMemberModel)

        Using _DataProxy As New RoomMemberProxy(UseMaster)
            result = Await _DataProxy.GetRoomMemberByZendevioIDAsync(ZendevioID).ConfigureAwait(False)
        End Using

        Await LoadListAsync(result).ConfigureAwait(False)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync().ConfigureAwait(False)

        Return result

    End Function

    Public Async Function GetItemsByInvitedByZendevioIDAsync(InvitedByZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))

        Dim result As ServerModelListReplyContext(Of RoomMemberModel)

        Using _DataProxy As New RoomMemberProxy(UseMaster)
            result = Await _DataProxy.GetRoomMemberByInvitedByZendevioIDAsync(InvitedByZendevioID).ConfigureAwait(False)
        End Using

        Await LoadListAsync(result).ConfigureAwait(False)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync().ConfigureAwait(False)

        Return result

    End Function

    Public Async Function GetItemsByConnectionIDAsync(ConnectionID As String) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))

        Dim result As ServerModelListReplyContext(Of RoomMemberModel)

        Using _DataProxy As New RoomMemberProxy(UseMaster)
            result = Await _DataProxy.GetRoomMemberByConnectionIDAsync(ConnectionID).ConfigureAwait(False)
        End Using

        Await LoadListAsync(result).ConfigureAwait(False)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync().ConfigureAwait(False)

        Return result

    End Function

    Public Async Function GetItemsByInvitedByZendevioIDZendevioIDAsync(InvitedByZendevioID As Guid, ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))

        Dim result As ServerModelListReplyContext(Of RoomMemberModel)

        Using _DataProxy As New RoomMemberProxy(UseMaster)
            result = Await _DataProxy.GetRoomMemberByInvitedByZendevioIDZendevioIDAsync(InvitedByZendevioID, ZendevioID).ConfigureAwait(False)
        End Using

        Await LoadListAsync(result).ConfigureAwait(False)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync().ConfigureAwait(False)

        Return result

    End Function

    ''' <summary>
    ''' If the reply failed, the list stays as it was and no change is raised, but
    ''' RefreshCollectionList still runs.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of RoomMemberModel),
                                         Optional ClearList As Boolean = True) As Task

        If ServerReply.Success Then

            If ClearList Then vmList.Clear()

            For Each Item In ServerReply.ModelList

                ' Nothing is added to vmList explicitly; each view model receives Me as its parent
                ' and is initialised before the next one is built.
                Dim mItem As New RoomMemberViewModel(Me, True, Item, Nothing, True)
                Await mItem.InitialiseDataloadAsync.ConfigureAwait(False)

            Next

            RaisePropertyChanged(NameOf(vmList))
            RaisePropertyChanged(NameOf(vmFilteredList))

        End If

        RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)

    End Function

#End Region

End Class
