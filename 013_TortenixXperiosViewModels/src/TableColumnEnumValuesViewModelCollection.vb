' Loads table column enum value records through a data proxy, wraps each record in a view model
' held in VmList, and writes changes back in one ordered pass. Records arrive as full records
' (paged list, by column, single item, dependant merge) or as lookup records (by predicate, by
' column, single item). UpdateListAsync runs user-code hooks around one batch update, refreshes
' the lookup models, sends sync calls for linked lookups, then accepts changes and drops deleted
' items. IncrementUpdateStages adds one stage to the parent when anything changed, and
' UpdateListAsync adds one unit of UpdateProgress when it sends a batch.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Public Class TableColumnEnumValuesViewModelCollection
    Inherits ListBaseViewModelCollection(Of TableColumnEnumValuesViewModel)

#Region "Constructor"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The parent references are assigned before InitialiseViewModel runs, so they are already set
    ''' when it is called. When ParentViewModel is omitted it falls back to
    ''' ParentUpdateableViewModel.
    ''' </summary>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        Me.ParentViewModel = If(ParentViewModel Is Nothing,
                                ParentUpdateableViewModel, ParentViewModel)
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

#End Region

#Region "Increment Update Stages"
    ''' <summary>
    ''' Adds one stage however many items changed. With three modified items the parent's
    ''' UpdateStages still rises by one, and with no parent nothing happens.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentUpdateableViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentUpdateableViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region

#Region "CurrentViewModel Changed"
    ''' <summary>
    ''' Selection affects both whether editing is offered and the toolbar state, so both are
    ''' refreshed on every change of current item.
    ''' </summary>
    Public Overrides Sub CurrentListViewModelChanged(Value As TableColumnEnumValuesViewModel)
        MyBase.RaisePropertyChanged("EditItemVisible")
        RefreshToolBar(False)
    End Sub

#End Region

#Region "Edit Item Visible"
    Public ReadOnly Property EditItemVisible As Boolean
        Get
            ' Editing is offered only when the parent, cast to a TableViewModel, is in edit mode
            ' and an item is selected.
            If DirectCast(Me.ParentUpdateableViewModel, TableViewModel).EditModeVisible = True Then
                If MyBase.CurrentListViewModel IsNot Nothing Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

#End Region

#Region "Update Listt"
    ''' <summary>
    ''' Any step whose reply fails returns that reply at once, leaving the later steps undone.
    ''' ObjectStateAction decides, through IsUpdateRequired, which items take part.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AllChanges) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim DC As New TableColumnEnumValuesProxy(UseMaster, False)
        ' These two lists collect the upserts and the deletes for the linked sync calls.
        Dim TableColumnEnumValuesModelList As New List(Of TableColumnEnumValuesModel)
        Dim LinkedTableColumnEnumValuesDeleteIDList As New List(Of Guid)

        'Do before update process to pick up any pre changes made by the user code
        For Each VM In VmList
            ' Runs for every item, changed or not, before the update filter is applied, so user
            ' code here can change which items qualify.
            Reply = Await VM.BeforeUpdateProcessUserCodeAsync
            If Reply.Success = False Then Return Reply
        Next


        'Do before update to pick up any pre changes made by the user code
        For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' Unlike the process hook above, this runs only for items that need updating under
            ' ObjectStateAction.
            Reply = Await VM.BeforeUpdateUserCodeAsync
            If Reply.Success = False Then Return Reply
        Next

        'Update Main Table Models
        'Do the list updates
        Dim UpdatingItems = From TableColumnEnumValuesViewModel In VmList
                            Where TableColumnEnumValuesViewModel.ItemModelBase IsNot Nothing AndAlso TableColumnEnumValuesViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                            Select TableColumnEnumValuesViewModel.ItemModel

        ' The query is materialised once for the batch call; the later loops query VmList again.
        Dim UpdateList = UpdatingItems.ToList
        If UpdateList.Count > 0 Then
            ' All qualifying models go to the server in a single call.
            Reply = Await DC.UpdateTableColumnEnumValuesListAsync(UpdateList)
            If Not Reply.Success Then
                Return Reply
            End If

            'Update ID Linked Items
            For Each TableColumnEnumValuesViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified) 'Only get them that where adde dor modified as new ones will not exist
                ' Re-reads each added or modified item's lookup record by its TableColumnEnumID. A
                ' failed lookup, a missing lookup view model or a Nothing model leaves the old
                ' lookup model in place.
                Dim LKReply = Await DC.TableColumnEnumValuesLookupItemAsync(TableColumnEnumValuesViewModel.TableColumnEnumID)
                If LKReply.Success = True Then
                    If TableColumnEnumValuesViewModel.LKTableColumnEnumValuesViewModel IsNot Nothing AndAlso LKReply.Model IsNot Nothing Then
                        TableColumnEnumValuesViewModel.LKTableColumnEnumValuesViewModel.LKTableColumnEnumValuesModel = LKReply.Model
                    End If
                End If
            Next

            'Do Sync Calls
            For Each Vm As TableColumnEnumValuesViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup view model has ModifyProperties set take part in the
                ' sync calls.
                If Vm.LKTableColumnEnumValuesViewModel IsNot Nothing AndAlso
                Vm.LKTableColumnEnumValuesViewModel.ModifyProperties Then
                    ' Added or modified items become a fresh model with five fields copied from
                    ' the view model, and deleted items contribute only their ID.
                    If Vm.ItemModel.IsAddedOrModified Then
                        'Do add or updste
                        Dim UpdateModel As New TableColumnEnumValuesModel
                        UpdateModel.TableColumnEnumID = Vm.TableColumnEnumID
                        UpdateModel.ColumnID = Vm.ColumnID
                        UpdateModel.EnumValue = Vm.EnumValue
                        UpdateModel.EnumDescription = Vm.EnumDescription
                        UpdateModel.Description = Vm.Description
                        TableColumnEnumValuesModelList.Add(UpdateModel)
                    ElseIf Vm.ItemModelBase.IsDeleted Then
                        'Do Delete
                        LinkedTableColumnEnumValuesDeleteIDList.Add(Vm.TableColumnEnumID)
                    End If
                End If
            Next

            'Do Sync Calls
            If TableColumnEnumValuesModelList.Count > 0 Then
                ' Sync calls run only when the lists are non-empty, updates before deletes.
                Reply = Await DC.UpdateTableColumnEnumValuesListToSyncAsync(True, TableColumnEnumValuesModelList)
                'Exit if error 
                If Reply.Success = False Then
                    Return Reply
                End If
            End If

            If LinkedTableColumnEnumValuesDeleteIDList.Count > 0 Then
                Reply = Await DC.DeleteTableColumnEnumValuesListToSyncAsync(True, LinkedTableColumnEnumValuesDeleteIDList)
                'Exit if error 
                If Reply.Success = False Then
                    Return Reply
                End If
            End If

            'Do the process after update - allowing user to get new data or process
            For Each VM As TableColumnEnumValuesViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ' Runs after the sync calls, only for items that the update actually added,
                ' modified or deleted.
                Reply = Await VM.AfterUpdateUserCodeAsync
                If Reply.Success = False Then Return Reply
            Next


            'Incrieas eupdate progress monitro
            If ParentUpdateableViewModel IsNot Nothing Then
                ' One unit of progress per batch sent, matching the single stage added by
                ' IncrementUpdateStages.
                ParentUpdateableViewModel.UpdateProgress += 1
            End If
        End If

        'Do after update process to pick up any post changes made by the user code
        For Each VM In VmList
            ' Runs for every item even when no batch was sent. On failure the failing item's
            ' Modified flag is cleared before the reply is returned.
            Reply = Await VM.AfterUpdateProcessUserCodeAsync
            If Reply.Success = False Then
                VM.Modified = False
                Return Reply
            End If
        Next

        ' ToList copies the items first because deleted ones are removed from VmList inside the
        ' loop, and changing a list while enumerating it throws.
        For Each TableColumnEnumValuesViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            TableColumnEnumValuesViewModel.ItemModel.AcceptAllChanges()
            ' Items whose state is still Deleted after AcceptAllChanges are dropped from the
            ' collection.
            If TableColumnEnumValuesViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(TableColumnEnumValuesViewModel)
            End If
        Next

        ' Returns the last reply assigned. If no step ran, this is the new ServerReplyContext
        ' created at the start.
        Return Reply
    End Function

#End Region

#Region "Load Lookups"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This collection has no lookups of its own to load, so it reports success at once.
        Return Await Task.FromResult(True)
    End Function

#End Region

#Region "Get Lookup ITem"
    ''' <summary>
    ''' On a failed lookup the error context is copied into the reply and nothing becomes current.
    ''' On success the lookup record is wrapped, initialised and made the current item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of TableColumnEnumValuesViewModel))
        Dim Reply As New ServerObjectReplyContext(Of TableColumnEnumValuesViewModel)
        Using DC As New TableColumnEnumValuesProxy(UseMaster, False)
            Dim LKReply = Await DC.TableColumnEnumValuesLookupItemAsync(ID)
            If LKReply.Success = False Then
                Reply.SetError(LKReply.ErrorContext, "")
                Return Reply
            End If
            Dim VM = New TableColumnEnumValuesViewModel(Me, True, Nothing, New LKTableColumnEnumValuesViewModel With {.LKTableColumnEnumValuesModel = LKReply.Model}, True)
            Await VM.InitialiseDataloadAsync
            Reply.ReplyObject = VM
            Me.CurrentListViewModel = VM
        End Using
        Return Reply
    End Function

#End Region

#Region "Laz Load Lookup List"
    ''' <summary>
    ''' Predicate is passed unchanged to the proxy. With ClearList False, records are appended
    ''' without checking for IDs already in the list.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "",
                                             Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()
        Using DC As New TableColumnEnumValuesProxy(UseMaster, False)
            Dim LKReply = Await DC.TableColumnEnumValuesLookupAsync(Predicate)
            ' A failed lookup returns before RefreshCollectionList, so the cleared or partly
            ' filled list is not refreshed.
            If LKReply.Success = False Then Return LKReply.ToServerReplyContext
            For Each Model In LKReply.ModelList
                Dim VM = New TableColumnEnumValuesViewModel(Me, True, Nothing, New LKTableColumnEnumValuesViewModel With {.LKTableColumnEnumValuesModel = Model}, True)
                Await VM.InitialiseDataloadAsync
            Next
        End Using
        RefreshCollectionList()
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByColumnIDAsync(ByVal ColumnID As Guid,
                                            Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()
        Using DC As New TableColumnEnumValuesProxy(UseMaster, False)
            Dim LKReply = Await DC.TableColumnEnumValuesLookupByColumnIDAsync(ColumnID)
            If LKReply.Success = False Then Return LKReply.ToServerReplyContext
            For Each Model In LKReply.ModelList
                ' When appending, IDs already in the list are skipped. If X is present and the
                ' server returns X and Y, only Y is wrapped.
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.TableColumnEnumID = Model.TableColumnEnumID) Then Continue For
                Dim VM = New TableColumnEnumValuesViewModel(Me, True, Nothing, New LKTableColumnEnumValuesViewModel With {.LKTableColumnEnumValuesModel = Model}, True)
                Await VM.InitialiseDataloadAsync
            Next
        End Using
        RefreshCollectionList()
        Return New ServerReplyContext
    End Function

#End Region

#Region "Get Single User"
    ''' <summary>
    ''' The list is cleared only when a model comes back. A failure or a Nothing model leaves VmList
    ''' untouched and returns the reply as it is.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        'Get single User from the DB
        Dim DC As New DataProxy.TableColumnEnumValuesProxy(Me.UseMaster, False)
        Dim Reply = Await DC.GetTableColumnEnumValuesAsync(ID)
        If Reply.Success AndAlso Reply.Model IsNot Nothing Then
            Me.VmList.Clear()
            'Create a new VM and load from the retrive dmodel
            Dim VM = Await New TableColumnEnumValuesViewModel(Me, True, Reply.Model, Nothing, True).InitialiseDataloadAsync
            'Make sure the lookup vms are loaded if the lists were not loaded by containers of containers
            If MyBase.IsDependancyViewModel = False Then
                Dim LookupLoadedFlag = CBool(Await Me.LoadLookupsAsync())
                Me.LookupsLoaded = LookupLoadedFlag
            End If
            MyBase.RefreshCollectionList()
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return Reply
    End Function

#End Region

#Region "Make and Load Viewmodels"
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        'Get list from the DB and use it to make view models
        Using DC As New TableColumnEnumValuesProxy(UseMaster, False)
            ' Offset = 0 clears the list for a first page. Any other offset, such as 50, appends
            ' to the items already loaded.
            Dim Reply = Await DC.GetTableColumnEnumValuesListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(Reply, Offset = 0)
            Return Reply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Always replaces the list. The full reply, including its model list, is returned to the
    ''' caller.
    ''' </summary>
    Public Async Function GetItemsByColumnIDAsync(ColumnID As Guid) As Task(Of ServerModelListReplyContext(Of TableColumnEnumValuesModel))
        'Get list from the DB and use it to make view models
        Dim DC As New TableColumnEnumValuesProxy(UseMaster, False)
        Dim Reply = Await DC.GetTableColumnEnumValuesByColumnIDAsync(ColumnID)
        Await LoadListAsync(Reply)
        'Make sure the lookup vms are loaded if the lists were not loaded by containers of containers
        If MyBase.IsDependancyViewModel = False Then
            Dim LookupLoadedFlag = CBool(Await Me.LoadLookupsAsync())
            Me.LookupsLoaded = LookupLoadedFlag
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' A failed reply leaves the existing items in place, but RefreshCollectionList still runs.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TableColumnEnumValuesModel),
                                         Optional ByVal ClearList As Boolean = True) As Task
        'Get list from the DB and use it to make view models
        If ServerReply.Success Then
            'Clear this list if it is not incremental fetch
            If ClearList = True Then Me.VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Each model is wrapped in a view model built with this collection as its parent
                ' and then initialised.
                Dim VM = Await New TableColumnEnumValuesViewModel(Me, True, Model, Nothing, True).InitialiseDataloadAsync
            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        RefreshCollectionList()
    End Function


#End Region

#Region "Load Dependant Vms"
    ''' <summary>
    ''' Merges by TableColumnEnumID. A matching view model gets the new model, a missing one is
    ''' created, and each is then initialised and has its linked tables loaded. Items already in
    ''' VmList but absent from ItemList are kept.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of TableColumnEnumValuesModel)) As Task
        For Each Item In ItemList
            Dim VM = VmList.Where(Function(x) x.TableColumnEnumID = Item.TableColumnEnumID).FirstOrDefault()
            If VM Is Nothing Then
                VM = New TableColumnEnumValuesViewModel(Me, True, Item, Nothing, True)
            Else
                VM.ItemModel = Item
            End If
            Await VM.InitialiseDataloadAsync
            Await VM.GetLinkedTablesAsync
        Next
        RefreshCollectionList()
    End Function

#End Region


End Class
