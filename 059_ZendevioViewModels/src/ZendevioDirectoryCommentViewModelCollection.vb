' Loads, holds and saves a list of directory-comment view models through
' ZendevioDirectoryCommentProxy, acting as a child collection of a parent updateable view model.
' The get methods fetch models by ID, by page or by associated directory entry, wrap and
' initialise each one as a view model, then refresh the filtered list and raise change
' notifications. Lookups are loaded only when the collection is not a dependency. UpdateListAsync
' sends changed models in one batch, runs each view model's after-save hooks, then accepts the
' changes and drops deleted items. IncrementUpdateStages and UpdateListAsync report into the
' parent's UpdateStages and UpdateProgress counters.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models

Public Class ZendevioDirectoryCommentViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ZendevioDirectoryCommentViewModel)

    ''' <summary>
    ''' Leaves all parent links unset; the design-mode property uses it to build a sample
    ''' collection.
    ''' </summary>
    Public Sub New()

    End Sub




    ''' <summary>
    ''' ParentViewModel falls back to ParentUpdateableViewModel when omitted, so in the common case
    ''' both refer to the same object. The parent fields are assigned before InitialiseViewModel and
    ''' DefineMenuToolBar, so those calls can already see them.
    ''' </summary>
    Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel

        End If
        MyBase.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub


    ''' <summary>
    ''' Adds one stage to the parent's UpdateStages when at least one item has a pending add, modify
    ''' or delete. With no parent or no pending items nothing changes, so the parent only counts
    ''' collections that have work to save.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentUpdateableViewModel Is Nothing Then Exit Sub
        If Not VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then
            ParentUpdateableViewModel.UpdateStages += 1
        End If
    End Sub

    ''' <summary>
    ''' Each read builds a fresh collection holding one design-mode item, for designer previews.
    ''' </summary>
    Shared ReadOnly Property ZendevioDirectoryCommentViewModelCollection_DesignMode As ZendevioDirectoryCommentViewModelCollection
        Get
            Dim DesignModeCollection As New ZendevioDirectoryCommentViewModelCollection
            DesignModeCollection.VmList.Add(ZendevioDirectoryCommentViewModel.ZendevioDirectoryCommentViewModel_DesignMode)
            Return DesignModeCollection
        End Get
    End Property

#Region "Query Return List"

#Region "Get Item"
    ''' <summary>
    ''' A successful reply with a model replaces the whole list with that single item. On failure or
    ''' a missing model the current list is left untouched, and the reply is still returned for the
    ''' caller to inspect.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelReplyContext(Of ZendevioDirectoryCommentModel)
        Using dataProxy As New ZendevioDirectoryCommentProxy(UseMaster)
            ServerReply = Await dataProxy.GetZendevioDirectoryCommentAsync(ID)
        End Using

        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            Me.VmList.Clear()
            Await (New ZendevioDirectoryCommentViewModel(Me, True, ServerReply.Model, Nothing, True)).InitialiseDataloadAsync()
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RefreshCollectionList()

            RaisePropertyChanged(NameOf(vmList))
            RaisePropertyChanged(NameOf(vmFilteredList))
        End If
        Return ServerReply
    End Function
#End Region

#Region "Items List (full class list)"
    ''' <summary>
    ''' Gets the full records list (no children)
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)


        Using dataProxy As New ZendevioDirectoryCommentProxy(Me.UseMaster)
            Dim ServerReply As ServerModelListReplyContext(Of ZendevioDirectoryCommentModel) = Await dataProxy.GetZendevioDirectoryCommentListAsync(False, Offset, Take)
            ' Only the first page clears the list. Offset 0 replaces the contents, while Offset 50
            ' with Take 50 appends the next page to what is already loaded.
            Await LoadListAsync(ServerReply, Offset = 0)
            Return ServerReply.ToServerReplyContext
        End Using
    End Function
#End Region

#Region "Get Items By Associated ZendevioDirectoryEntry"
    Public Async Function GetItemsByZendevioDirectoryEntryAsync(ZendevioDirectoryEntry As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioDirectoryCommentModel))

        Dim ServerReply As ServerModelListReplyContext(Of ZendevioDirectoryCommentModel)
        Using dataProxy As New ZendevioDirectoryCommentProxy(UseMaster)
            ServerReply = Await dataProxy.GetZendevioDirectoryCommentByZendevioDirectoryEntryAsync(ZendevioDirectoryEntry)
        End Using

        ' ClearList defaults to True here, so a successful reply replaces the comments of any
        ' entry loaded earlier.
        Await LoadListAsync(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function


#End Region

#End Region


#Region "Load List Async (by returning type)"

    ''' <summary>
    ''' A failed reply leaves VmList unchanged, but RefreshCollectionList still runs afterwards.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioDirectoryCommentModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()
            For Each ItemModel As ZendevioDirectoryCommentModel In ServerReply.ModelList
                Await (New ZendevioDirectoryCommentViewModel(Me, True, ItemModel, Nothing, True)).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged(NameOf(vmList))
            RaisePropertyChanged(NameOf(vmFilteredList))
        End If

        RefreshCollectionList()

    End Function


    ''' <summary>
    ''' Unlike LoadListAsync, this merges into the existing list instead of clearing it, and it also
    ''' loads each item's linked tables after initialising it.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of ZendevioDirectoryCommentModel)) As Task

        For Each ItemModel As ZendevioDirectoryCommentModel In ItemList

            ' Items are matched on ZendevioDirectoryComment. A match keeps its view model and swaps
            ' in the new model, and items missing from ItemList stay in VmList.
            Dim vm As ZendevioDirectoryCommentViewModel = VmList.Where(Function(x) x.ZendevioDirectoryComment = ItemModel.ZendevioDirectoryComment).FirstOrDefault
            If vm Is Nothing Then
                vm = New ZendevioDirectoryCommentViewModel(Me, True, ItemModel, Nothing, True)
            Else
                vm.ItemModel = ItemModel
            End If

            Await vm.InitialiseDataloadAsync()
            Await vm.GetLinkedTablesAsync
        Next

        RefreshCollectionList()

    End Function
#End Region

    ''' <summary>
    ''' Stops at the first failing reply and returns it, so the steps after it do not run.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.DefaultEnum) As Task(Of ServerReplyContext)

        Dim ReplyContext As ServerReplyContext
        'Update database here
        If True Then
            ReplyContext = New ServerReplyContext
            Using dataProxy As New ZendevioDirectoryCommentProxy(Me.UseMaster)
            ' ObjectStateAction is passed to each model's IsUpdateRequired, which decides whether
            ' that item is included in this save.
            Dim ModelList As List(Of ZendevioDirectoryCommentModel) = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ZendevioDirectoryCommentViewModel) ZendevioDirectoryCommentViewModel.ItemModel).ToList

            If ModelList.Count > 0 Then
                ' All changed models go to the proxy in one call. If it fails, no after-save hooks
                ' run and no changes are accepted locally.
                ReplyContext = Await dataProxy.UpdateZendevioDirectoryCommentListAsync(ModelList)
                If Not ReplyContext.Success Then Return ReplyContext

                'Run user after save code in children view models
                For Each vm As ZendevioDirectoryCommentViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                    ReplyContext = Await vm.AfterUpdateUserCodeAsync()
                    If Not ReplyContext.Success Then Return ReplyContext
                Next

                ' Progress rises by one for each saved batch, not for each item.
                If ParentUpdateableViewModel IsNot Nothing Then ParentUpdateableViewModel.UpdateProgress += 1
            End If
            End Using
        End If



        ' These hooks run for every item, changed or not, and only after the database step has
        ' succeeded.
        For Each vm As ZendevioDirectoryCommentViewModel In VmList

            ReplyContext = Await vm.AfterUpdateProcessUserCodeAsync
            If Not ReplyContext.Success Then
                vm.Modified = False
                Return ReplyContext

            End If
        Next

        ' ToList takes a snapshot, so deleted items can be removed from VmList inside the loop
        ' without changing the sequence being enumerated. After AcceptAllChanges, items still
        ' marked as deleted are dropped from the list.
        For Each vm As ZendevioDirectoryCommentViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

            vm.ItemModel.AcceptAllChanges()

            If vm.ItemModel.ObjectState = ObjectStateEnum.DeletedEnum Then
                VmList.Remove(vm)
            End If
        Next

        ' On success this is the last reply obtained. It comes from the final after-process hook
        ' when VmList has items; otherwise it is the proxy reply or the fresh ServerReplyContext.
        Return ReplyContext
    End Function

    ''' <summary>
    ''' No lookups are loaded, and the method always reports success, so callers set LookupsLoaded
    ''' to True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        'load any lookups here for all child viewmodels. 

        Return Await Task.FromResult(True)
    End Function

End Class
