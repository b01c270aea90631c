' Holds the query predicate view models for a parent record card and keeps them in step with the
' server through QueryPredicateProxy. GetItem and GetItemsByQueryID fetch models, rebuild the list
' and raise notifications for vmList and vmFilteredList, loading lookups only for collections that
' are not dependencies. LoadDependantList fills the list from models a parent already holds.
' UpdateListAsync pushes changes in a fixed order: sync-table updates, then sync-table deletes,
' then the main update, then a lookup refresh for each item. It and IncrementUpdateStages report
' to the parent record card through its UpdateStages and UpdateProgress counters.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class QueryPredicateViewModelCollection
  Inherits ListBaseViewModelCollection(Of QueryPredicateViewModel)

  Public Sub New()
  End Sub

  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                 Optional ByVal IsDependancyViewModel As Boolean = True)

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' When no separate parent is given, the record card also serves as the general parent.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = DirectCast(ParentRecordCardViewModel, ICommonViewModel)
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    MyBase.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub


  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of QueryPredicateModel))

    If ServerReply.Success Then
      ' A failed reply skips the rebuild, so the existing items stay in place.
      vmList.Clear()

      For Each Model In ServerReply.ModelList
        Dim NewViewModel = New QueryPredicateViewModel(Me, True)
        NewViewModel.ItemModelBase = Model
      Next

      RaisePropertyChanged(NameOf(vmList))
      RaisePropertyChanged(NameOf(vmFilteredList))
    End If

    ' This check runs whether or not the reply succeeded, so an old non-empty list is still
    ' selected after a failure.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub


  Public Sub LoadDependantList(ByVal ItemList As List(Of QueryPredicateModel))

    ' This assigns a new collection instead of clearing the old one, so the property notifications
    ' below are what tell bindings about the switch.
    vmList = New ObservableCollection(Of QueryPredicateViewModel)

    For Each Model In ItemList
      Dim NewViewModel = New QueryPredicateViewModel(Me, True) With {
        .ItemModel = Model
      }
    Next

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    RaisePropertyChanged(NameOf(vmList))
    RaisePropertyChanged(NameOf(vmFilteredList))

  End Sub

  Public Function Add(ByVal QueryPredicateModel As QueryPredicateModel) As QueryPredicateViewModel

    ' ID is copied from the model's QueryPredicateID before the model is attached.
    Dim NewVM As New QueryPredicateViewModel(Me, True) With {
      .ID = QueryPredicateModel.QueryPredicateID
    }
    NewVM.ItemModelBase = QueryPredicateModel

    Add = NewVM

  End Function


  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim Row = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
    Row.RaisePropertyChanged("")
  End Sub


  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      ' Adds one stage for the whole collection however many items changed, and nothing when no
      ' item is added, modified or deleted.
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  Public Shared ReadOnly Property QueryPredicateViewModelCollection_DesignMode As QueryPredicateViewModelCollection
    Get
      ' Each read builds a new collection holding one design-time item.
      Dim NewViewModel = New QueryPredicateViewModelCollection
      NewViewModel.vmList.Add(QueryPredicateViewModel.QueryPredicateViewModel_DesignMode)

      QueryPredicateViewModelCollection_DesignMode = NewViewModel

    End Get
  End Property

#Region "GetItems"
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

    Dim Proxy As New Tortenix.DataProxy.QueryPredicateProxy
    Dim ServerReply = Await Proxy.GetQueryPredicateAsync(ID, False)

    If ServerReply.Success Then
      If ServerReply.Model IsNot Nothing Then
        vmList.Clear()
        Dim vm As New QueryPredicateViewModel(Me, True) With {
            .ItemModelBase = ServerReply.Model}

        ' Dependency collections leave lookups to their parent.
        If Not IsDependancyViewModel Then
          LookupsLoaded = Await LoadLookups()
        End If


        SetSelected(-1, True)
        RaisePropertyChanged(NameOf(vmList))
        RaisePropertyChanged(NameOf(vmFilteredList))

      End If
    End If

    Return ServerReply

  End Function

  Public Async Function GetItemsByQueryID(ByVal QueryID As Guid) As Task(Of ServerModelListReplyContext(Of QueryPredicateModel))

    Dim Proxy As New QueryPredicateProxy
    Dim ServerReply = Await Proxy.GetQueryPredicateByQueryIDAsync(QueryID, False)

    LoadList(ServerReply)

    ' Runs after LoadList whether or not the reply succeeded. The reply is returned as is so the
    ' caller can check Success.
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return ServerReply

  End Function
#End Region

#Region "Update List to server"
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

    ' If nothing is pending, this empty context is what the method returns.
    Dim Update As New ServerReplyContext
    Dim Proxy As New QueryPredicateProxy

    '***Send Adds and Modified to Sync Table
    Dim AddedUpdatedDeleted As New List(Of syncQueryPredicateModel)
    Dim AddedUpdatedDeletedGUID As New List(Of Guid)
    For Each viewModel As QueryPredicateViewModel In (From VM In vmList Where VM.ItemModelBase IsNot Nothing AndAlso VM.ItemModelBase.IsAddedOrModifiedOrDeleted)
      ' Items go to the sync update list only when their lookup view model has ModifyProperties
      ' set. The ElseIf means a deleted item with that flag is sent as an update, not a delete.
      ' For example, with three changed items (one flagged, one deleted and unflagged, one
      ' modified and unflagged), the first goes to AddedUpdatedDeleted, the second to
      ' AddedUpdatedDeletedGUID and the third to neither.
      If viewModel.LKQueryPredicateViewModel IsNot Nothing AndAlso viewModel.LKQueryPredicateViewModel.ModifyProperties Then
        Dim syncModel As New syncQueryPredicateModel
        With syncModel
          .QueryPredicateID = viewModel.QueryPredicateID
          .QueryPredicateDsc = viewModel.QueryPredicateDsc
          .QueryPredicate = viewModel.QueryPredicate
          .QueryID = viewModel.QueryID
        End With
        AddedUpdatedDeleted.Add(syncModel)
      ElseIf viewModel.ItemModelBase.IsDeleted Then
        AddedUpdatedDeletedGUID.Add(viewModel.QueryPredicateID)
      End If
    Next

    ' Each sync call returns at once on failure, so later stages never run after an earlier one
    ' fails.
    If AddedUpdatedDeleted.Count > 0 Then
      Update = Await Proxy.UpdateQueryPredicateListToSyncAsync(True, AddedUpdatedDeleted, False)
      If Not Update.Success Then
        Return Update
      End If
    End If
    If AddedUpdatedDeletedGUID.Count > 0 Then
      Update = Await Proxy.DeleteQueryPredicateListToSyncAsync(True, AddedUpdatedDeletedGUID, False)
      If Not Update.Success Then
        Return Update
      End If
    End If

    '*** Just send the Added and Updated
    Dim AddedUpdated As List(Of QueryPredicateModel) = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(QueryPredicateViewModel) QueryPredicateViewModel.ItemModel).ToList
    If AddedUpdated.Count > 0 Then
      Update = Await Proxy.UpdateQueryPredicateListAsync(AddedUpdated, False)
      If Update.Success Then

        '*** Collecting the Lookup ID
        For Each vm As QueryPredicateViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          ' One awaited server call is made per item, in list order.
          Dim VMProxyResponse As ServerLKModelReplyContext(Of LKQueryPredicateModel) = Await Proxy.QueryPredicateLookupItemAsync(vm.QueryPredicateID, False)
          If VMProxyResponse.Success Then
            If vm.LKQueryPredicateViewModel IsNot Nothing Then
              vm.LKQueryPredicateViewModel.LKQueryPredicateModel = VMProxyResponse.Model
            End If
          End If
        Next
      End If

      ' Progress is counted once per call that had items to send, whether or not the update
      ' succeeded.
      If ParentRecordCardViewModel IsNot Nothing Then
        ParentRecordCardViewModel.UpdateProgress += 1
      End If
    End If

    Return Update

  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Completes at once with True, so LookupsLoaded becomes True whenever it is called.
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
