' Holds the form item view models of one parent record card, fills them from server replies or a
' supplied model list, and exposes a filtered list without deleted items, ordered by sequence
' number. Loading runs through the proxy get methods into LoadList, or straight through
' LoadDependantList, and then calls SetSelected(-1, True) and raises change notices for vmList and
' vmFilteredList. Saving runs through UpdateListAsync, which sends property syncs, then deletions,
' then full models, and stops at the first failed reply. IncrementUpdateStages and UpdateListAsync
' test changed items the same way, so the parent's UpdateStages and UpdateProgress counters rise
' together.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Tortenix.Core.DataEnums

Public Class TortenixFormItemViewModelCollection
  Inherits ListBaseViewModelCollection(Of TortenixFormItemViewModel)

#Region " Constructors "

  Public Sub New()

  End Sub

  ''' <summary>
  ''' When no ParentViewModel is passed, the record card also serves as the parent view model.
  ''' IsDependancyViewModel defaults to True, which makes the get methods skip LoadLookups.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
    MyBase.New()
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = Me.ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
#End Region

  ''' <summary>
  ''' The list is cleared only on a successful reply, so a failed reply leaves the earlier items in
  ''' place.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of TortenixFormItemModel))
    If ServerReply.Success Then
      vmList.Clear()
      For Each Item In ServerReply.ModelList
        Dim vm = New TortenixFormItemViewModel(Me, True) With {.ItemModelBase = Item}
      Next
      Me.RaisePropertyChanged("vmList")
      Me.RaisePropertyChanged("vmFilteredList")
    End If
    ' This check runs whether or not the reply succeeded, so a failed reload over a non-empty list
    ' still resets the selection.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
  End Sub

  Public Sub LoadDependantList(ItemList As List(Of TortenixFormItemModel))
    ' Replaces the collection instance instead of clearing it, so the "vmList" notice below lets
    ' bindings pick up the new instance.
    vmList = New ObjectModel.ObservableCollection(Of TortenixFormItemViewModel)
    For Each Item In ItemList
      Dim vm = New TortenixFormItemViewModel(Me, True) With {.ItemModel = Item}
    Next
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
    Me.RaisePropertyChanged("vmList")
    Me.RaisePropertyChanged("vmFilteredList")
  End Sub

  ''' <summary>
  ''' Takes the ID from the model's TortenixFormItem key. The view model is also returned so the
  ''' caller can work with it.
  ''' </summary>
  Public Function Add(TortenixFormItemModel As TortenixFormItemModel) As TortenixFormItemViewModel
    Dim vm = New TortenixFormItemViewModel(Me, True) With {.ID = TortenixFormItemModel.TortenixFormItem, .ItemModelBase = TortenixFormItemModel}
    Return vm
  End Function

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
  End Sub

  ''' <summary>
  ''' Adds at most one stage, however many items changed. It uses the same filter as the final save
  ''' step in UpdateListAsync, which adds one to UpdateProgress.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel Is Nothing = False Then
      If vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  Public Shared ReadOnly Property TortenixFormItemViewModelCollection_DesignMode As TortenixFormItemViewModelCollection
    Get
      Dim item = New TortenixFormItemViewModelCollection()
      item.vmList.Add(TortenixFormItemViewModel.TortenixFormItemViewModel_DesignMode)
      Return item
    End Get
  End Property

  ''' <summary>
  ''' Deleted items stay in vmList so UpdateListAsync can still send them. They are only hidden
  ''' here: items with SequenceNo 3, 1 (Deleted) and 2 come out as 2, 3.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of TortenixFormItemViewModel)
    Return vmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted).OrderBy(Function(x) x.SequenceNo)
  End Function

  Public Overrides Sub CurrentListViewModelChanged()
    If CurrentListViewModel IsNot Nothing Then
      CurrentListViewModel.RefreshVisibilities()
    End If
    Me.RaisePropertyChanged("EditItemVisible")
    ' The parent record card must be a TortenixFormViewModel, or this call throws.
    CType(ParentRecordCardViewModel, TortenixFormViewModel).RefreshToolBar()
  End Sub

  ''' <summary>
  ''' True only when the parent form shows edit mode and an item is current; it is raised again from
  ''' CurrentListViewModelChanged.
  ''' </summary>
  Public ReadOnly Property EditItemVisible As Boolean
    Get
      If CType(ParentRecordCardViewModel, TortenixFormViewModel).EditModeVisible AndAlso CurrentListViewModel IsNot Nothing Then
        Return True
      End If
      Return False
    End Get
  End Property

#Region " Get Methods "

  ''' <summary>
  ''' Replaces the whole list with the single fetched item, and only when the reply succeeds and
  ''' carries a model. The reply is returned either way.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim ServerReply = Await New TortenixFormItemProxy().GetTortenixFormItemAsync(ID, False)
    If ServerReply.Success Then
      If ServerReply.Model IsNot Nothing Then
        vmList.Clear()
        Dim vm = New TortenixFormItemViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
        ' LoadLookups runs before the selection and notices, so lookups are ready when bindings
        ' refresh.
        If Not IsDependancyViewModel Then
          LookupsLoaded = Await LoadLookups()
        End If
        SetSelected(-1, True)
        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")
      End If
    End If
    Return ServerReply
  End Function

  Public Async Function GetItemsByTortenixForm(TortenixForm As Guid) As Task(Of ServerModelListReplyContext(Of TortenixFormItemModel))
    Dim ServerReply = Await New TortenixFormItemProxy().GetTortenixFormItemByTortenixFormAsync(TortenixForm, False)
    LoadList(ServerReply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return ServerReply
  End Function

#End Region


#Region " UpdateList "

  ''' <summary>
  ''' Three steps run in a fixed order: property syncs, then deletions by key, then full models. A
  ''' failed sync or delete reply returns at once. If nothing changed, the freshly built reply is
  ''' returned as is.
  ''' </summary>
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext()
    Dim TortenixFormItemProxy = New TortenixFormItemProxy()

    Dim SyncModelList = New List(Of syncTortenixFormItemModel)
    Dim DeleteList = New List(Of Guid)

    For Each TortenixFormItemViewModel In vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
      ' An item whose lookup view model has ModifyProperties set goes to the sync list, even when
      ' it is deleted. Otherwise only deleted items are collected, by key. Example: A
      ' (ModifyProperties True) is synced, B (deleted, no lookup view model) is deleted, and C
      ' (modified, ModifyProperties False) joins neither list, but all three are still sent in
      ' ModelList below.
      If TortenixFormItemViewModel.LKTortenixFormItemViewModel IsNot Nothing AndAlso TortenixFormItemViewModel.LKTortenixFormItemViewModel.ModifyProperties = True Then
        Dim syncModel = New syncTortenixFormItemModel
        With syncModel
          .TortenixFormItem = TortenixFormItemViewModel.TortenixFormItem
          .TortenixForm = TortenixFormItemViewModel.TortenixForm
          ' Reading .Value requires TortenixFormItemType to be set, or this throws.
          .TortenixFormItemType = TortenixFormItemViewModel.TortenixFormItemType.Value
          .SequenceNo = TortenixFormItemViewModel.SequenceNo
          .Label = TortenixFormItemViewModel.Label
          .SubLabel = TortenixFormItemViewModel.SubLabel
          .MinValue = TortenixFormItemViewModel.MinValue
          .MaxValue = TortenixFormItemViewModel.MaxValue
          .ValidRegex = TortenixFormItemViewModel.ValidRegex
          .ValidFormula = TortenixFormItemViewModel.ValidFormula
          .MaxChar = TortenixFormItemViewModel.MaxChar
          .MinChar = TortenixFormItemViewModel.MinChar
        End With
        SyncModelList.Add(syncModel)
      Else
        If TortenixFormItemViewModel.ItemModelBase.IsDeleted Then
          DeleteList.Add(TortenixFormItemViewModel.TortenixFormItem)
        End If
      End If
    Next

    If SyncModelList.Count > 0 Then
      ServerReply = Await TortenixFormItemProxy.UpdateTortenixFormItemListToSyncAsync(True, SyncModelList, False)
      If ServerReply.Success = False Then Return ServerReply
    End If

    If DeleteList.Count > 0 Then
      ServerReply = Await TortenixFormItemProxy.DeleteTortenixFormItemListToSyncAsync(True, DeleteList, False)
      If ServerReply.Success = False Then Return ServerReply
    End If


    ' Changed items are gathered again here, after the sync and delete calls.
    Dim ModelList = (From TortenixFormItemViewModel In vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
                     Select TortenixFormItemViewModel.ItemModel).ToList

    If ModelList.Count > 0 Then
      ServerReply = Await TortenixFormItemProxy.UpdateTortenixFormItemListAsync(ModelList, False)

      If ServerReply.Success Then
        ' After a successful save, the lookup model is fetched again for each added or modified
        ' item. Failed lookup replies are ignored and do not change the returned ServerReply.
        For Each TortenixFormItemViewModel In vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.WasAddedOrModified)
          Dim LKServerReply = Await TortenixFormItemProxy.TortenixFormItemLookupItemAsync(TortenixFormItemViewModel.TortenixFormItem, False)
          If LKServerReply.Success AndAlso TortenixFormItemViewModel.LKTortenixFormItemViewModel IsNot Nothing Then
            TortenixFormItemViewModel.LKTortenixFormItemViewModel.LKTortenixFormItemModel = LKServerReply.Model
          End If
        Next
      End If

      ' Progress rises once per save that had changed models, whether or not the update succeeded.
      If ParentRecordCardViewModel Is Nothing = False Then
        ParentRecordCardViewModel.UpdateProgress += 1
      End If
    End If

    Return ServerReply
  End Function


#End Region


#Region " LookUps "

  ''' <summary>
  ''' No lookups are loaded here, so LookupsLoaded is always set to True.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
