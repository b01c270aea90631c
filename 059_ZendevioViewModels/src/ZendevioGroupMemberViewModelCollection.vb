' Keeps a list of group member view models in step with a data proxy, for reading and for writing.
' The read methods fetch models by ID, by page, by group, by ID, or by ID and group, and most of
' them pass the reply to LoadListAsync. LoadListAsync clears VmList on success and constructs a
' view model for each returned model, passing this collection as the first argument.
' UpdateListAsync does the reverse. It sends changed models in one batch, runs per-item
' after-update hooks, then accepts changes and drops deleted entries. IncrementUpdateStages and
' UpdateListAsync report to ParentUpdateableViewModel, which is set only by the parameterised
' constructor.
Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports Zendevio.Models

Public Class ZendevioGroupMemberViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioGroupMemberViewModel)

    ''' <summary>
    ''' Leaves every parent reference as Nothing. In that state, IncrementUpdateStages does nothing
    ''' and UpdateListAsync skips its progress increment; the design-mode property below builds its
    ''' instance this way.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of a view model for a collection of data in a List including the parent view model that this is associated with
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">Sets the Parent UpdateableViewModel that if a change is made this view model will signal to the parent that a change has been made so it can increment the UpdateStages for the master update stage process</param>
    ''' <param name="ParentContainerViewModel">Sets the Parent ContainerViewModel that if a change is made this view model will signal to the parent that a change has been made so it can increment the UpdateStages for the master update stage process</param>
    ''' <param name="ParentViewModel">Sets the topmost ViewModel that contains the current model this view model represents</param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no ParentViewModel is passed, the updateable parent also serves as the topmost
        ' parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Runs only after all parent references and the dependency flag are assigned, so both
        ' calls see their final values.
        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    Public Sub IncrementUpdateStages()

        If ParentUpdateableViewModel IsNot Nothing Then

            ' Items with no ItemModelBase are ignored. For example, with three items and two of
            ' them modified, the count is 2 and UpdateStages still rises by exactly one, not once
            ' per item.
            Dim ListModelsModified As Boolean = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0
            If ListModelsModified Then
                ParentUpdateableViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns a fresh collection holding the single design-mode item, with no parents set.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioGroupMemberViewModelCollection_DesignMode() As ZendevioGroupMemberViewModelCollection
        Get
            Dim ListItem = New ZendevioGroupMemberViewModelCollection()
            ListItem.VmList.Add(ZendevioGroupMemberViewModel.ZendevioGroupMemberViewModel_DesignMode)
            Return ListItem
        End Get
    End Property

#Region "Data calls"

    ''' <summary>
    ''' Runs in a fixed order: batch save, per-item AfterUpdateUserCodeAsync, progress increment,
    ''' AfterUpdateProcessUserCodeAsync for every item, then accept changes. Any failed reply
    ''' returns at once, so the later steps, including AcceptAllChanges, do not run.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ReturnValue As ServerReplyContext

        ReturnValue = New ServerReplyContext
        Using ZendevioGroupMemberProxy As New DataProxy.ZendevioGroupMemberProxy(UseMaster)
        ' Despite the variable name, this holds every model whose state matches ObjectStateAction,
        ' whether added, modified or deleted. The default All passes all such states to
        ' IsUpdateRequired.
        Dim AllItemsToAdd = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ZendevioGroupMemberViewModel) ZendevioGroupMemberViewModel.ItemModel).ToList
        ' With nothing to send, the server call, the first hooks and the progress increment are
        ' skipped. ReturnValue stays the freshly created reply.
        If AllItemsToAdd.Count > 0 Then
            ReturnValue = Await ZendevioGroupMemberProxy.UpdateZendevioGroupMemberListAsync(AllItemsToAdd)
            If Not ReturnValue.Success Then
                Return ReturnValue
            End If

            ' Uses WasAddedOrModifiedOrDeleted, read after the save, to choose which items get
            ' AfterUpdateUserCodeAsync.
            For Each u In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ReturnValue = Await u.AfterUpdateUserCodeAsync
                If Not ReturnValue.Success Then
                    Return ReturnValue
                End If
            Next

            ' UpdateProgress grows by one per batch, not per item.
            If ParentUpdateableViewModel IsNot Nothing Then
                ParentUpdateableViewModel.UpdateProgress += 1
            End If
        End If

        ' This loop covers every item, including unchanged ones, and runs even when no batch was
        ' sent. A failing item has Modified set to False before the reply is returned.
        For Each l In VmList
            ReturnValue = Await l.AfterUpdateProcessUserCodeAsync
            If Not ReturnValue.Success Then
                l.Modified = False
                Return ReturnValue
            End If
        Next

        ' The list is materialised with ToList because VmList.Remove inside the loop would
        ' otherwise change the sequence being enumerated.
        Dim DeleteList = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
        For Each d In DeleteList
            d.ItemModel.AcceptAllChanges()
            ' Only entries still marked Deleted after AcceptAllChanges leave VmList; the others
            ' stay with their changes accepted.
            If d.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(d)
            End If
        Next
        End Using

        ' This is the reply from the last step that ran. With a non-empty VmList, that is the last
        ' AfterUpdateProcessUserCodeAsync reply.
        Return ReturnValue
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim ReturnValue As Boolean
        ' Always yields True, so LookupsLoaded becomes True wherever this is awaited.
        ReturnValue = Await Task.FromResult(True)

        Return ReturnValue
    End Function

    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ReturnValue As ServerModelReplyContext(Of ZendevioGroupMemberModel)

        'Create the new ZendevioGroupMemberViewModel using the server reply
        Using ZendevioGroupMemberProxy As New DataProxy.ZendevioGroupMemberProxy(UseMaster)
            ReturnValue = Await ZendevioGroupMemberProxy.GetZendevioGroupMemberAsync(ID)
        End Using
        ' VmList is cleared only on success with a non-null model. A failed or empty reply leaves
        ' the list untouched.
        If ReturnValue.Success Then
            If ReturnValue.Model IsNot Nothing Then
                VmList.Clear()
                Dim NewListItem = New ZendevioGroupMemberViewModel(Me, True, ReturnValue.Model)
                Await NewListItem.InitialiseDataloadAsync
                ' Lookups load only for a collection that is not a dependency view model; the same
                ' rule applies in the GetItemsBy methods.
                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookupsAsync()
                End If
                RefreshCollectionList()
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' An Offset of 0 replaces the list, and any other offset appends. For example, Offset 0 with
    ''' Take 20 loads a first page, and Offset 20 with Take 20 adds the next one.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim ReturnValue As ServerModelListReplyContext(Of ZendevioGroupMemberModel)

        Using ZendevioGroupMemberProxy As New DataProxy.ZendevioGroupMemberProxy(UseMaster)
            'Fetch the data from the server
            ReturnValue = Await ZendevioGroupMemberProxy.GetZendevioGroupMemberListAsync(False, Offset, Take)
            ' Called inside the Using block, so the proxy stays open while the items initialise.
            ' This method does not load lookups.
            Await LoadListAsync(ReturnValue, Offset = 0)
        End Using

        Return ReturnValue.ToServerReplyContext
    End Function


    ''' <summary>
    ''' Loads every member of one group through LoadListAsync, replacing the current list.
    ''' </summary>
    Public Overridable Async Function GetItemsByZendevioGroupAsync(ByVal ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMemberModel))
        Dim ReturnValue As ServerModelListReplyContext(Of ZendevioGroupMemberModel)

        Using ZendevioGroupMemberProxy As New DataProxy.ZendevioGroupMemberProxy(UseMaster)
            ReturnValue = Await ZendevioGroupMemberProxy.GetZendevioGroupMemberByZendevioGroupAsync(ZendevioGroup)
        End Using

        Await LoadListAsync(ReturnValue)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same flow as the group query, filtered on ZendevioID instead.
    ''' </summary>
    Public Overridable Async Function GetItemsByZendevioIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMemberModel))
        Dim ReturnValue As ServerModelListReplyContext(Of ZendevioGroupMemberModel)

        Using ZendevioGroupMemberProxy As New DataProxy.ZendevioGroupMemberProxy(UseMaster)
            ReturnValue = Await ZendevioGroupMemberProxy.GetZendevioGroupMemberByZendevioIDAsync(ZendevioID)
        End Using

        Await LoadListAsync(ReturnValue)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same flow again, filtered on both ZendevioID and group.
    ''' </summary>
    Public Overridable Async Function GetItemsByZendevioIDZendevioGroupAsync(ByVal ZendevioID As Guid, ByVal ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMemberModel))
        Dim ReturnValue As ServerModelListReplyContext(Of ZendevioGroupMemberModel)

        Using ZendevioGroupMemberProxy As New DataProxy.ZendevioGroupMemberProxy(UseMaster)
            ReturnValue = Await ZendevioGroupMemberProxy.GetZendevioGroupMemberByZendevioIDZendevioGroupAsync(ZendevioID, ZendevioGroup)
        End Using

        Await LoadListAsync(ReturnValue)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' On failure VmList keeps its old contents and no change notifications fire, yet
    ''' RefreshCollectionList still runs and selects the first record.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ZendevioGroupMemberModel), Optional ByVal ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()
            For Each ZendevioGroupMemberModel In ServerReply.ModelList
                Dim NewListItem = New ZendevioGroupMemberViewModel(Me, True, ZendevioGroupMemberModel)
                Await NewListItem.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

    ''' <summary>
    ''' Merges the models into the existing collection rather than replacing it. It never clears
    ''' VmList and never loads lookups.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ZendevioGroupMemberModel)) As Task
        'First find the item in the view model
        For Each ZendevioGroupMemberModel In ItemList
            ' Entries are matched on ZendevioGroupMember. A match gets the new model, and
            ' entries missing from ItemList are left in the collection.
            Dim ExistingItem = Me.VmList.Where(Function(x) x.ZendevioGroupMember = ZendevioGroupMemberModel.ZendevioGroupMember).FirstOrDefault
            If ExistingItem Is Nothing Then
                ExistingItem = New ZendevioGroupMemberViewModel(Me, True, ZendevioGroupMemberModel)
            Else
                ExistingItem.ItemModel = ZendevioGroupMemberModel
            End If
            ' New and matched entries alike re-run data initialisation and then fetch their linked
            ' tables, one item at a time.
            Await ExistingItem.InitialiseDataloadAsync
            Await ExistingItem.GetLinkedTablesAsync
        Next
        ' Unlike LoadListAsync, this refresh passes no current-record option and raises no vmList
        ' or vmFilteredList change notifications.
        RefreshCollectionList()

    End Function
#End Region

End Class
