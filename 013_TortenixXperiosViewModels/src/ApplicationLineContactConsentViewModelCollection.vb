' Loads application-line contact consent records through ApplicationLineContactConsentProxy into
' item view models and sends pending changes back to the server in one batch. The load methods
' clear or extend VmList and build an item view model for each model, passing this collection to
' it. When the collection is not a dependency, they also load lookups, then refresh the list and
' raise change notifications for VmList and VmFilteredList. UpdateListAsync posts the changed
' models, runs the per-item hooks, adds one to the parent's UpdateProgress, then accepts the
' changes and drops deleted items. IncrementUpdateStages adds one to the parent's UpdateStages
' under the same pending-change test.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class ApplicationLineContactConsentViewModelCollection
    Inherits ListBaseViewModelCollection(Of ApplicationLineContactConsentViewModel)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' If ParentViewModel is omitted it falls back to ParentUpdateableViewModel.
    ''' IsDependancyViewModel defaults to True, which stops the Get methods from loading lookups.
    ''' All fields are assigned before InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    Public Sub IncrementUpdateStages()
        ' Adds one stage no matter how many items changed, so three modified items still add only
        ' 1.
        If ParentUpdateableViewModel IsNot Nothing AndAlso VmList.Where(Function(x As ApplicationLineContactConsentViewModel) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then ParentUpdateableViewModel.UpdateStages += 1
    End Sub

    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply = Await New ApplicationLineContactConsentProxy(UseMaster).GetApplicationLineContactConsentAsync(ID)
        ' When the call fails or returns no model, the current list is left as it is and the reply
        ' is still returned.
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            VmList.Clear()
            Await New ApplicationLineContactConsentViewModel(Me, True, ServerReply.Model).InitialiseDataloadAsync()
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RefreshCollectionList()
            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))
        End If
        Return ServerReply
    End Function

    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using ServerProxy As New ApplicationLineContactConsentProxy(UseMaster)
            Dim ServerReply = Await ServerProxy.GetApplicationLineContactConsentListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Only Offset 0 clears the list. A later page, such as Offset 50 with Take 50, is
            ' added after the items already loaded.
            Await LoadListAsync(ServerReply, (Offset = 0))
            Return ServerReply.ToServerReplyContext
        End Using
    End Function

    Public Async Function GetItemsByApplicationLineAsync(ApplicationLine As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationLineContactConsentModel))
        Dim ServerReply = Await New ApplicationLineContactConsentProxy(UseMaster).GetApplicationLineContactConsentByApplicationLineAsync(ApplicationLine)
        Await LoadListAsync(ServerReply)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return ServerReply
    End Function

    ''' <summary>
    ''' RefreshCollectionList runs even when the reply failed, so the filtered view always matches
    ''' the current VmList.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ApplicationLineContactConsentModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()
            For Each Model In ServerReply.ModelList
                Await New ApplicationLineContactConsentViewModel(Me, True, Model).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))
        End If
        RefreshCollectionList()
    End Function

    Public Async Function LoadDependantListAsync(ItemList As List(Of ApplicationLineContactConsentModel)) As Task
        For Each Model In ItemList
            ' Finds an existing item by its ApplicationLineContactConsent key and swaps in the new
            ' model, so no duplicate is made. Items missing from ItemList are kept.
            Dim ItemVm = VmList.Where(Function(x) x.ApplicationLineContactConsent = Model.ApplicationLineContactConsent).FirstOrDefault
            If ItemVm Is Nothing Then
                ItemVm = New ApplicationLineContactConsentViewModel(Me, True, Model)
            Else
                ItemVm.ItemModel = Model
            End If
            Await ItemVm.InitialiseDataloadAsync()

            Await ItemVm.GetLinkedTablesAsync()
        Next
        RefreshCollectionList()
    End Function

    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AllActions) As Task(Of ServerReplyContext)
        Dim ServerReplyContext As ServerReplyContext
        ServerReplyContext = New ServerReplyContext
        Dim ServerProxy As New ApplicationLineContactConsentProxy(UseMaster)
        ' Picks only the items whose model needs an update for the given action filter. Items with
        ' no model are skipped.
        Dim ModelList As List(Of ApplicationLineContactConsentModel) = VmList.Where(Function(ApplicationLineContactConsentViewModel) ApplicationLineContactConsentViewModel.ItemModelBase IsNot Nothing AndAlso ApplicationLineContactConsentViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ApplicationLineContactConsentViewModel) ApplicationLineContactConsentViewModel.ItemModel).ToList
        If ModelList.Count > 0 Then
            ServerReplyContext = Await ServerProxy.UpdateApplicationLineContactConsentListAsync(ModelList)
            ' A failed batch returns before any hook runs, and no changes are accepted, so the
            ' same models are sent again on a retry.
            If Not ServerReplyContext.Success Then Return ServerReplyContext
            For Each Model In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReplyContext = Await Model.AfterUpdateUserCodeAsync
                If Not ServerReplyContext.Success Then Return ServerReplyContext
            Next
            If ParentUpdateableViewModel IsNot Nothing Then ParentUpdateableViewModel.UpdateProgress += 1

        End If

        ' These hooks run for every item even when nothing was sent. On the first failure, that
        ' item's Modified flag is cleared and the loop stops.
        For Each Model In VmList
            ServerReplyContext = Await Model.AfterUpdateProcessUserCodeAsync
            If Not ServerReplyContext.Success Then
                Model.Modified = False
                Return ServerReplyContext
            End If
        Next
        ' ToList takes a snapshot first, because the loop removes deleted items from VmList while
        ' walking it.
        For Each Model In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            Model.ItemModel.AcceptAllChanges()
            If Model.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(Model)
            End If
        Next
        ' When nothing needed sending, this returns the last hook's reply, or a new empty
        ' ServerReplyContext if VmList is empty.
        Return ServerReplyContext
    End Function

    ''' <summary>
    ''' There are no lookups to load, so this always reports success.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

End Class
