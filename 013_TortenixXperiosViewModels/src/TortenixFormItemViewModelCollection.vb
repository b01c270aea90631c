' Keeps a list of form item view models in the inherited VmList, fills it from a
' TortenixFormItemProxy and saves its changes back to the server. Loaders either build full view
' models from TortenixFormItemModel or lookup-only ones from LKTortenixFormItemModel, and some of
' them clear the list first. GetFilteredList gives the view its rows. UpdateListAsync runs the
' per-item user hooks in a fixed order around the server save, then a sync push, then accepts
' changes. Column captions prefer user-defined labels and fall back to language strings.
Imports Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TortenixFormItemModel)
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy


Public Class TortenixFormItemViewModelCollection
  Inherits ListBaseViewModelCollection(Of TortenixFormItemViewModel)

#Region "Constructor"

  ''' <summary>
  ''' InitialiseViewModel runs last, so root, parent, the dependency flag and ComplexViewModel are
  ''' already set when it runs. When IsDependancyViewModel stays True, GetItemAsync and
  ''' GetItemsByTortenixFormAsync skip LoadLookupsAsync.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False
    Me.InitialiseViewModel()
  End Sub

#End Region

#Region "Member Properties"

  ''' <summary>
  ''' Each _ColLabel property works the same way. UserGetLabelDsc may fill str with a user label,
  ''' and only if it does not return True is the language string used, with the English text as the
  ''' default.
  ''' </summary>
  Public ReadOnly Property ColumnName_ColLabel As String
    Get
      Dim str As String = ""
      ' Comparing to True means any result other than True, including False, sends the caption to
      ' the language fallback.
      If Not UserGetLabelDsc("ColumnName", str) = True Then
        str = XperiosLanguage.GetLanguageString("ColumnName", "Column Name")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property Label_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("Label", str) = True Then
        str = XperiosLanguage.GetLanguageString("Label", "Label")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property MaxChar_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("MaxChar", str) = True Then
        str = XperiosLanguage.GetLanguageString("MaxChar", "Max Char")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property MaxValue_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("MaxValue", str) = True Then
        str = XperiosLanguage.GetLanguageString("MaxValue", "Max Value")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property MinChar_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("MinChar", str) = True Then
        str = XperiosLanguage.GetLanguageString("MinChar", "Min Char")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property MinValue_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("MinValue", str) = True Then
        str = XperiosLanguage.GetLanguageString("MinValue", "Min Value")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property TortenixForm_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("TortenixForm", str) = True Then
        str = XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property TortenixFormItem_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("TortenixFormItem", str) = True Then
        str = XperiosLanguage.GetLanguageString("TortenixFormItem", "Tortenix Form Item")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property TortenixFormItemType_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("TortenixFormItemType", str) = True Then
        str = XperiosLanguage.GetLanguageString("TortenixFormItemType", "Tortenix Form Item Type")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property SequenceNo_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("SequenceNo", str) = True Then
        str = XperiosLanguage.GetLanguageString("SequenceNo", "Sequence No")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property SubLabel_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("SubLabel", str) = True Then
        str = XperiosLanguage.GetLanguageString("SubLabel", "Sub Label")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property ValidFormula_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("ValidFormula", str) = True Then
        str = XperiosLanguage.GetLanguageString("ValidFormula", "Valid Formula")
      End If
      Return str
    End Get
  End Property

  Public ReadOnly Property ValidRegex_ColLabel As String
    Get
      Dim str As String = ""
      If Not UserGetLabelDsc("ValidRegex", str) = True Then
        str = XperiosLanguage.GetLanguageString("ValidRegex", "Valid Regex")
      End If
      Return str
    End Get
  End Property

  ''' <summary>
  ''' Adds exactly one stage per call, however many items changed; for example, three modified items
  ''' still add 1. With no root, or with no item that has a model and is added, modified or deleted,
  ''' nothing changes. UpdateListAsync adds 1 to UpdateProgress only when it actually sent models.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If Not Me.RootViewModel Is Nothing AndAlso Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
      Me.RootViewModel.UpdateStages += 1
    End If
  End Sub

#End Region

#Region "Overidden Overides"

  ''' <summary>
  ''' Deleted items stay in VmList until UpdateListAsync saves and removes them, so they are hidden
  ''' here instead. For example, SequenceNo 3, 1, 2 with the 2 marked deleted shows 1 then 3.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of TortenixFormItemViewModel)
    Return Me.VmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted).OrderBy(Function(x) x.SequenceNo)
  End Function
#End Region


#Region "Overidden Property Changed"

  ''' <summary>
  ''' True only when the root form is in edit mode and a row is selected; clearing the selection
  ''' hides item editing.
  ''' </summary>
  Public ReadOnly Property EditItemVisible As Boolean
    Get
      ' RootViewModel must be a TortenixFormViewModel. Any other type makes DirectCast throw.
      If DirectCast(Me.RootViewModel, TortenixFormViewModel).EditModeVisible = True AndAlso Not Me.CurrentListViewModel Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  ''' <summary>
  ''' A Nothing value, meaning the selection was cleared, skips the visibility refresh but still
  ''' raises EditItemVisible, because that property depends on CurrentListViewModel. The base
  ''' method's result is returned unchanged.
  ''' </summary>
  Public Overrides Async Function CurrentListViewModelChangedAsync(Value As TortenixFormItemViewModel) As Task(Of Boolean)
    If Not Value Is Nothing Then
      Value.RefreshVisibilities()
    End If
    Me.RaisePropertyChanged("EditItemVisible")
    ToolbarCoordinator.RefreshToolbarOnce()
    Return Await MyBase.CurrentListViewModelChangedAsync(Value)
  End Function

#End Region

#Region "View Display Lables"
  ''' <summary>
  ''' These view captions read only the language strings and have no user-label override, unlike the
  ''' column labels above.
  ''' </summary>
  Public ReadOnly Property ItemLabel_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ItemLabel_Label", "Item Label")
    End Get
  End Property

  Public ReadOnly Property ItemSubLabel_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ItemSubLabel_Label", "Item Sub Label")
    End Get
  End Property

  Public ReadOnly Property ItemType_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ItemType_Label", "Item Type")
    End Get
  End Property

#End Region


#Region "Overides Load of List Data"

  ''' <summary>
  ''' Builds a lookup-only view model with no full model, initialises it and makes it the current
  ''' item. On failure the reply carries the error and no ReplyObject, and the selection is left
  ''' alone.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of TortenixFormItemViewModel))
    Dim Reply As ServerObjectReplyContext(Of TortenixFormItemViewModel) = New ServerObjectReplyContext(Of TortenixFormItemViewModel)()
    Using proxy As TortenixFormItemProxy = New TortenixFormItemProxy(Me.UseMaster, False)
      Dim LKReply As ServerLKModelReplyContext(Of LKTortenixFormItemModel) = Await proxy.TortenixFormItemLookupItemAsync(ID)
      If LKReply.Success = False Then
        Reply.SetError(DirectCast(LKReply.ErrorContext, IErrorContext), String.Empty)
        Return Reply
      End If

      Dim vm As TortenixFormItemViewModel = New TortenixFormItemViewModel(Me, True, Nothing, New LKTortenixFormItemViewModel() With {.LKTortenixFormItemModel = LKReply.Model}, False)

      Await vm.InitialiseDataloadAsync
      Reply.ReplyObject = vm
      Await SetCurrentListItemAsync(vm)
    End Using
    Return Reply

  End Function

  ''' <summary>
  ''' The list is cleared before the server call, so with ClearList True a failed call leaves it
  ''' empty. The predicate string is passed to the proxy unchanged, and an empty string is sent as
  ''' is.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList = True Then
      Me.VmList.Clear()
    End If
    Using proxy As TortenixFormItemProxy = New TortenixFormItemProxy(Me.UseMaster, False)
      Dim Reply As ServerLKModelListReplyContext(Of LKTortenixFormItemModel) = Await proxy.TortenixFormItemLookupAsync(Predicate)
      If Reply.Success = False Then
        Return Reply.ToServerReplyContext
      End If

      For Each FormItem As LKTortenixFormItemModel In Reply.ModelList
        Await New TortenixFormItemViewModel(Me, True, Nothing, New LKTortenixFormItemViewModel() With {.LKTortenixFormItemModel = FormItem}, False).InitialiseDataloadAsync
      Next
    End Using
    ' Selects the first record once all items are loaded; GetLookupByTortenixFormAsync makes no
    ' such call and leaves the selection as it is.
    Me.RefreshCollectionList(SetCurrentRecordEnum.First)
    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' ClearList defaults to True, so a plain call replaces the list with the items of one form.
  ''' </summary>
  Public Async Function GetLookupByTortenixFormAsync(TortenixForm As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList = True Then
      Me.VmList.Clear()
    End If
    Using proxy As TortenixFormItemProxy = New TortenixFormItemProxy(Me.UseMaster, False)
      Dim Reply As ServerLKModelListReplyContext(Of LKTortenixFormItemModel) = Await proxy.TortenixFormItemLookupByTortenixFormAsync(TortenixForm)
      If Reply.Success = False Then
        Return Reply.ToServerReplyContext
      End If

      For Each FormItem As LKTortenixFormItemModel In Reply.ModelList
        ' When appending, items whose TortenixFormItem is already in the list are skipped to
        ' avoid duplicates.
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.TortenixFormItem = FormItem.TortenixFormItem) Then
          Continue For
        End If
        Await New TortenixFormItemViewModel(Me, True, Nothing, New LKTortenixFormItemViewModel() With {.LKTortenixFormItemModel = FormItem}, False).InitialiseDataloadAsync
      Next
    End Using
    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' The list is cleared only after a successful reply that carries a model, so a failed or empty
  ''' fetch keeps the current items.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
    Dim Reply As ServerModelReplyContext(Of TortenixFormItemModel) = Await New TortenixFormItemProxy(Me.UseMaster, False).GetTortenixFormItemModelAsync(ID)
    If Reply.Success = True AndAlso Not Reply.Model Is Nothing Then
      Me.VmList.Clear()
      Await New TortenixFormItemViewModel(Me, True, Reply.Model, Nothing, False).InitialiseDataloadAsync
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync
      End If
      ' Both names are raised because the loop adds items without the RefreshCollectionList call
      ' that GetLookupListAsync uses.
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Paging is keyed on Offset. Offset 0 clears and loads the first page, while Offset 50 with Take
  ''' 50 appends the next page to what is already loaded. Archived records are included according to
  ''' XperiosViewModel.IncludeArchive.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    Using proxy As TortenixFormItemProxy = New TortenixFormItemProxy(Me.UseMaster, False)
      Dim Reply As ServerModelListReplyContext(Of TortenixFormItemModel) = Await proxy.GetTortenixFormItemModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      Await LoadListAsync(Reply, Offset = 0)
      Return Reply.ToServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' ClearList defaults to False here, so items are appended. LoadListAsync does no duplicate
  ''' check, so calling this twice for one form loads its items twice.
  ''' </summary>
  Public Async Function GetItemsByTortenixFormAsync(TortenixForm As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TortenixFormItemModel))
    Dim Reply As ServerModelListReplyContext(Of TortenixFormItemModel)

    Reply = Await New TortenixFormItemProxy(Me.UseMaster, False).GetTortenixFormItemModelListByTortenixFormAsync(TortenixForm)
    Await LoadListAsync(Reply, ClearList)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' A failed reply does nothing at all: no clear and no change notifications, so the caller must
  ''' inspect the reply itself.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TortenixFormItemModel), Optional ClearList As Boolean = True) As Task
    If ServerReply.Success = True Then

      If ClearList = True Then
        Me.VmList.Clear()
      End If

      For Each Model In ServerReply.ModelList
        Await New TortenixFormItemViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync
      Next
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If
  End Function

  ''' <summary>
  ''' Nothing is cleared, so view models whose items are missing from ItemList stay in the list.
  ''' Linked tables are fetched only after each item's data load finishes.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of TortenixFormItemModel)) As Task
    For Each I In ItemList
      ' Merges by TortenixFormItem: an existing view model takes the new model, otherwise a new
      ' one is made. Either way, data and linked tables are reloaded.
      Dim vm = Me.VmList.Where(Function(x) x.TortenixFormItem = I.TortenixFormItem).FirstOrDefault
      If vm Is Nothing Then
        vm = New TortenixFormItemViewModel(Me, True, I, Nothing, False)
      Else
        vm.ItemModel = I
      End If
      Await vm.InitialiseDataloadAsync()
      Await vm.GetLinkedTablesAsync()
    Next
  End Function

#End Region

#Region "Update Data to Server"

  ''' <summary>
  ''' The order is: every item's process hook, then the change hooks, then the server save, a lookup
  ''' refresh, the sync push, the after-update hooks, every item's after-process hook, and finally
  ''' accepting changes. The first failing reply is returned at once, and later steps do not run.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.Prepare) As Task(Of ServerReplyContext)
    Dim replyMessage As ServerReplyContext = New ServerReplyContext()
    Dim proxy As TortenixFormItemProxy = New TortenixFormItemProxy(Me.UseMaster, False)
    Dim SyncUpdateList As List(Of TortenixFormItemModel) = New List(Of TortenixFormItemModel)()
    Dim SyncDeleteList As List(Of Guid) = New List(Of Guid)()

    ' Every item is checked, changed or not, and any failure stops the save before anything
    ' reaches the server.
    For Each VM As TortenixFormItemViewModel In Me.VmList
      replyMessage = Await VM.BeforeUpdateProcessUserCodeAsync
      If replyMessage.Success = False Then
        Return replyMessage
      End If
    Next

    ' Only items whose model needs an update for the given ObjectStateAction run this hook; items
    ' with no model are skipped.
    For Each VM As TortenixFormItemViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      replyMessage = Await VM.BeforeUpdateUserCodeAsync()
      If replyMessage.Success = False Then
        Return replyMessage
      End If
    Next

    Dim UpdateList As List(Of TortenixFormItemModel) = Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(TortenixFormItemViewModel)
                                                                                                                                                                                        Return TortenixFormItemViewModel.ItemModel
                                                                                                                                                                                      End Function).ToList()

    ' With nothing to send, the server save, lookup refresh, sync, after-update hooks and progress
    ' step are all skipped. The after-process hooks and AcceptAllChanges below still run.
    If UpdateList.Count > 0 Then
      replyMessage = Await proxy.UpdateTortenixFormItemModelListAsync(UpdateList)
      If replyMessage.Success = False Then
        Return replyMessage
      End If

      ' Refreshes the lookup model of each saved added or modified item from the server. A failed
      ' lookup, or an item with no lookup view model, is skipped without affecting the reply.
      For Each VM As TortenixFormItemViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
        Dim LKReply As ServerLKModelReplyContext(Of LKTortenixFormItemModel) = Await proxy.TortenixFormItemLookupItemAsync(VM.TortenixFormItem)
        If LKReply.Success = True AndAlso Not VM.LKTortenixFormItemViewModel Is Nothing AndAlso Not LKReply.Model Is Nothing Then
          VM.LKTortenixFormItemViewModel.LKTortenixFormItemModel = LKReply.Model
        End If
      Next

      ' Only items whose lookup view model has ModifyProperties True are mirrored to the sync
      ' lists. Added or modified ones are copied field by field, and deleted ones are sent by ID
      ' only.
      For Each VM As TortenixFormItemViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        If Not VM.LKTortenixFormItemViewModel Is Nothing AndAlso VM.LKTortenixFormItemViewModel.ModifyProperties = True Then
          If VM.ItemModel.IsAddedOrModified Then
            Dim SyncModel As TortenixFormItemModel = New TortenixFormItemModel()
            SyncModel.TortenixFormItem = VM.TortenixFormItem
            SyncModel.TortenixForm = VM.TortenixForm
            With SyncModel
              .TortenixFormItemType = VM.TortenixFormItemType.Value
              .SequenceNo = VM.SequenceNo
              .Label = VM.Label
              .SubLabel = VM.SubLabel
              .MinValue = VM.MinValue
              .MaxValue = VM.MaxValue
              .ValidRegex = VM.ValidRegex
              .ValidFormula = VM.ValidFormula
              .MaxChar = VM.MaxChar
              .MinChar = VM.MinChar
              .ColumnName = VM.ColumnName
            End With
            SyncUpdateList.Add(SyncModel)
          ElseIf VM.ItemModelBase.IsDeleted Then
            SyncDeleteList.Add(VM.TortenixFormItem)
          End If
        End If
      Next

      ' Updates are pushed before deletes, and a failed update push returns before any delete is
      ' sent.
      If SyncUpdateList.Count > 0 Then
        replyMessage = Await proxy.UpdateTortenixFormItemListToSyncAsync(True, SyncUpdateList)
        If replyMessage.Success = False Then
          Return replyMessage
        End If
      End If

      If SyncDeleteList.Count > 0 Then
        replyMessage = Await proxy.DeleteTortenixFormItemListToSyncAsync(True, SyncDeleteList)
        If replyMessage.Success = False Then
          Return replyMessage
        End If
      End If

      ' These hooks run after the server save and sync succeed, for each item flagged
      ' WasAddedOrModifiedOrDeleted.
      For Each VM As TortenixFormItemViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        replyMessage = Await VM.AfterUpdateUserCodeAsync
        If replyMessage.Success = False Then
          Return replyMessage
        End If
      Next

      If Not Me.RootViewModel Is Nothing Then
        Me.RootViewModel.UpdateProgress += 1
      End If
    End If

    ' This runs for every item, even when nothing was sent. On failure, that item's Modified is
    ' reset before returning, and AcceptAllChanges is never reached.
    For Each VM As TortenixFormItemViewModel In Me.VmList
      replyMessage = Await VM.AfterUpdateProcessUserCodeAsync
      If replyMessage.Success = False Then
        VM.Modified = False
        Return replyMessage
      End If
    Next


    ' The query is materialised with ToList because the loop removes items from VmList.
    ' Enumerating the live Where query while removing would throw.
    Dim validVmList As List(Of TortenixFormItemViewModel) = Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
    For Each VM As TortenixFormItemViewModel In validVmList

      ' Deleted models are removed from the list once their changes are accepted, so
      ' GetFilteredList no longer needs to hide them.
      VM.ItemModel.AcceptAllChanges()
      If VM.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
        Me.VmList.Remove(VM)
      End If

    Next

    ' This is the last reply received, normally from the final after-process hook. For an empty
    ' list it is the new successful context created at the start.
    Return replyMessage
  End Function


#End Region

#Region "Single Item Changes"

  ''' <summary>
  ''' No lookups belong to this list, so the call always reports True and sets LookupsLoaded to True
  ''' wherever it is used.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
