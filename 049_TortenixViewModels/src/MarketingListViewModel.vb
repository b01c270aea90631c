' A record-card view model for one marketing list. It exposes the list's ID, description and query
' to bound UI, reading from the loaded item model when there is one and otherwise from the lookup
' view model. Each field has companion label, visibility and tooltip properties that first ask
' user-code hooks and then fall back to defaults. GetItem fetches the full model through the proxy
' and then fills the dependant item collection. Save sends changes through the proxy, runs the
' user-code hooks, then pushes sync data and refreshes lookup entries, including those of each
' dependant item.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' ItemModel, LKViewModel, Modified and the user-code hooks used throughout are not declared here
''' and come from the generic base, typed to MarketingListModel.
''' </summary>
Public Class MarketingListViewModel
  Inherits RecordCardBaseViewModel(Of MarketingListModel)

  ''' <summary>
  ''' The getter tries three sources in order: a fixed design-time value, the loaded ItemModel, then
  ''' the "ID" field of the lookup view model. With neither model present it returns the default
  ''' Guid.
  ''' </summary>
  <VSEditor("tblMarketingList", "MarketingList")>
  Public Property MarketingList As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If IsNothing(ItemModel) = False Then Return ItemModel.MarketingList
      If IsNothing(LKMarketingListViewModel) = False Then Return LKMarketingListViewModel.GetValue(Of Guid)("ID")
      Return Nothing
    End Get
    Set(value As Guid)
      ' The setter dereferences ItemModel without a check, so it needs a loaded item. The old
      ' value is captured before the change so PropertyModified receives the prior value, and it
      ' is called even when ChangePropertyValue reports no change.
      Dim _oldValue = ItemModel.MarketingList
      If ChangePropertyValue(ItemModel.MarketingList, value, NameOf(MarketingList)) Then
        RaisePropertyChanged(NameOf(MarketingList))
      End If
      PropertyModified(Of Guid)(NameOf(MarketingList), _oldValue, True)
    End Set
  End Property

  Public ReadOnly Property MarketingList_Label As String
    Get
      Dim _label As String = ""
      ' UserGetLabelDsc fills _label by reference and returns True when user code supplies a
      ' label; otherwise the text-string lookup supplies one, with the literal as its default.
      If UserGetLabelDsc(NameOf(MarketingList), _label) = False Then
        _label = EnsembleViewModel.GetTextString(NameOf(MarketingList), "Marketing List")
      End If
      Return _label
    End Get
  End Property
  Public ReadOnly Property MarketingList_Visible As Boolean
    Get
      ' User code decides first; only the NotCalled result falls through to the default rule, and
      ' any unrecognised result goes to HideFieldCodeError, which yields False.
      Select Case UserCodeCheckVisibility(NameOf(MarketingList))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotCalled  '  Default Visibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            Return True
          End If
          Return True
        Case Else
          Return HideFieldCodeError(NameOf(MarketingList))
      End Select
    End Get
  End Property
  Public ReadOnly Property MarketingList_ToolTip As String
    Get
      ' An empty user-defined tooltip is treated as none, so the fixed prompt is used.
      Dim _ToolTip = UserDefinedToolTip(NameOf(MarketingList))
      If _ToolTip = "" Then _ToolTip = "Enter MarketingList"
      Return _ToolTip
    End Get
  End Property

  <VSEditor("tblMarketingList", "MarketingListDsc", MaxLength:=100)>
  Public Property MarketingListDsc As String
    Get
      ' Design mode returns placeholder text before ItemModel is touched, so the designer works
      ' without a loaded record.
      If Bootstrapper.isDesignMode Then Return "(MarketingListDsc Value)"  'Dont return nothing for strings. (nulls mess with binding)
      If IsNothing(ItemModel) = False Then Return ItemModel.MarketingListDsc
      If IsNothing(LKMarketingListViewModel) = False Then Return LKMarketingListViewModel.GetValue(Of String)("MarketingListDsc")
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored, so binding cannot clear the description to Nothing; the
      ' previous text stays.
      If IsNothing(value) Then Return
      Dim _oldValue = ItemModel.MarketingListDsc
      If ChangePropertyValue(ItemModel.MarketingListDsc, value, NameOf(MarketingListDsc)) Then
        RaisePropertyChanged(NameOf(MarketingListDsc))
      End If
      PropertyModified(Of String)(NameOf(MarketingListDsc), _oldValue, True)
    End Set
  End Property

  Public ReadOnly Property MarketingListDsc_Label As String
    Get
      Dim _label As String = ""
      If UserGetLabelDsc(NameOf(MarketingListDsc), _label) = False Then
        _label = EnsembleViewModel.GetTextString(NameOf(MarketingListDsc), "Marketing List")
      End If
      Return _label
    End Get
  End Property
  Public ReadOnly Property MarketingListDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(MarketingListDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotCalled  '  Default Visibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' In view-only mode an empty description hides the field; in any other mode the field
            ' shows even when empty.
            If MarketingListDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return HideFieldCodeError(NameOf(MarketingListDsc))
      End Select
    End Get
  End Property
  Public ReadOnly Property MarketingListDsc_ToolTip As String
    Get
      Dim _ToolTip = UserDefinedToolTip(NameOf(MarketingListDsc))
      If _ToolTip = "" Then _ToolTip = "Enter MarketingListDsc"
      Return _ToolTip
    End Get
  End Property

  <VSEditor("tblMarketingList", "Query", MaxLength:=10000)>
  Public Property Query As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Query Value)"  'Dont return nothing for strings. (nulls mess with binding)
      ' The query is loaded lazily from the server on first read, but only for records not in the
      ' Added state, because a new record has nothing stored yet. The getter does not wait: it
      ' returns whatever ItemModel.Query holds now, and ReadQuery raises PropertyChanged once the
      ' reply arrives.
      If IsNothing(ItemModel) = False Then
        If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added Then
          ' The two flags stop repeat requests: Reading blocks a second call while one is in
          ' flight, and Read blocks calls after a successful load.
          If ItemModel.Query_Read = False AndAlso ItemModel.Query_Reading = False Then
            ReadQuery()
          End If
        End If
        Return ItemModel.Query
      End If
      If IsNothing(LKMarketingListViewModel) = False Then Return LKMarketingListViewModel.GetValue(Of String)("Query")
      Return Nothing
    End Get
    Set(value As String)
      If IsNothing(value) Then Return
      Dim _oldValue = ItemModel.Query
      If ChangePropertyValue(ItemModel.Query, value, NameOf(Query)) Then
        RaisePropertyChanged(NameOf(Query))
      End If
      ' Query_Modified is set on every non-Nothing assignment, even one that leaves the text
      ' unchanged.
      ItemModel.Query_Modified = True
      PropertyModified(Of String)(NameOf(Query), _oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' An Async Sub, so the getter that starts it cannot await it. For example, the first get finds
  ''' both flags False and starts the read; a second get during the await sees Reading True and
  ''' skips. On success Read becomes True; on failure only Reading is cleared, so the next get tries
  ''' again.
  ''' </summary>
  Private Async Sub ReadQuery()
    ItemModel.Query_Reading = True
    Dim _ItemProxy As New Tortenix.DataProxy.MarketingListProxy
    ' The request is keyed by the MarketingList property, which reads ItemModel.MarketingList when
    ' an item is loaded.
    Dim _reply As ServerObjectReplyContext(Of String) = Await _ItemProxy.GetMarketingListQueryAsync(MarketingList, False)
    If _reply.Success Then
      ItemModel.Query_Read = True
      ItemModel.Query = _reply.ReplyObject
      RaisePropertyChanged(NameOf(Query))
      ' Query_Visible depends on whether Query is empty in view-only mode, so it must be re-raised
      ' once the text arrives.
      RaisePropertyChanged(NameOf(Query_Visible))
      ' Unlike the setters, this call passes an empty old value and False as the last argument.
      PropertyModified(Of String)(NameOf(Query), "", False)
    Else
      DisplayErrorMessage("Get MarketingList Query", _reply.ErrorContext, Nothing)
    End If
    ItemModel.Query_Reading = False
  End Sub
  Public ReadOnly Property Query_Label As String
    Get
      Dim _label As String = ""
      If UserGetLabelDsc(NameOf(Query), _label) = False Then
        _label = EnsembleViewModel.GetTextString(NameOf(Query), "Query")
      End If
      Return _label
    End Get
  End Property
  Public ReadOnly Property Query_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Query))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotCalled  '  Default Visibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            ' Reading Query here can itself start ReadQuery, so a visibility check may trigger the
            ' lazy load.
            If Query = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return HideFieldCodeError(NameOf(Query))
      End Select
    End Get
  End Property
  Public ReadOnly Property Query_ToolTip As String
    Get
      Dim _ToolTip = UserDefinedToolTip(NameOf(Query))
      If _ToolTip = "" Then _ToolTip = "Enter Query"
      Return _ToolTip
    End Get
  End Property

  ''' <summary>Default DisplayName for LookupModel is a Short Description (Abbreviation)</summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "AB"
      ' Order of preference: GetAbbrv's result, then the lookup view model's abbreviation, or one
      ' derived from DisplayName when no lookup view model exists.
      Dim _AbbrvDsc = GetAbbrv()
      If _AbbrvDsc = "" Then
        If IsNothing(LKViewModel) Then
          _AbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          _AbbrvDsc = LKViewModel.AbbrvDsc
        End If
      End If
      Return _AbbrvDsc
    End Get
  End Property

  Public ReadOnly Property DisplayName As String
    Get
      Dim _DisplayName = GetDisplayName()
      If _DisplayName = "" Then
        If IsNothing(LKViewModel) Then
          ' Without a lookup view model the description is used. For example, a newly added record
          ' whose description is still Nothing gets "" and then "Adding New Record".
          _DisplayName = CoreFunctions.IIf(IsNothing(MarketingListDsc), "", MarketingListDsc)
          If _DisplayName = "" AndAlso IsNothing(ItemModel) = False AndAlso ItemModel.IsAdded Then _DisplayName = "Adding New Record"
        Else
          _DisplayName = LKViewModel.DisplayName
        End If
      End If
      Return _DisplayName
    End Get
  End Property

#Region "Dependant ViewModels"

  Public Property MarketingListItemViewModelCollection As MarketingListItemViewModelCollection

  '''<summary>Define Current DependantViewModel (x-ref to collection)</summary>
  Private m_CurrentMarketingListItemViewModel As MarketingListItemViewModel
  ''' <summary>
  ''' Holds the selected dependant item, which is expected to be one of the items in
  ''' MarketingListItemViewModelCollection.
  ''' </summary>
  Public Property CurrentMarketingListItemViewModel As MarketingListItemViewModel
    Get
      Return m_CurrentMarketingListItemViewModel
    End Get
    Set(value As MarketingListItemViewModel)
      ' An empty property name is passed to ChangePropertyValue, and the change notification is
      ' raised here by name instead.
      If ChangePropertyValue(m_CurrentMarketingListItemViewModel, value, "") Then RaisePropertyChanged(NameOf(CurrentMarketingListItemViewModel))
    End Set
  End Property

#End Region

  ' Default Form Height & Width.
  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive user-defined width overrides the default; for example, a hook returning 0 gives
      ' 800. The hook is called twice when it returns a positive value.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth: a positive user-defined height wins; otherwise the height is 320.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 320
    End Get
  End Property

  Private Property vmLK As ObservableCollection(Of ILKMarketingListViewModel)

  Public ReadOnly Property LKMarketingListViewModel As LKMarketingListViewModel
    Get
      Return LKViewModel
    End Get
  End Property
  Public Sub New()
  End Sub
  ''' <summary>
  ''' When the optional view model is omitted, the parent record card also serves as
  ''' ParentViewModel.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If IsNothing(ViewModel) Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub

#Region "LinkedTables"

#Region "LinkedTable CRUD"

  Public Overrides Sub DefineDependantViewModels()
    ' Should not call unless initialisation of RecordCard is complete.
    MarketingListItemViewModelCollection = New MarketingListItemViewModelCollection(Me, ParentContainerViewModel, Me, True)
    AddHandler MarketingListItemViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
  End Sub
  Protected Overrides Function SetLookupValues() As Boolean
    Dim _isOK As Boolean = True
    ' No lookups need loading here, so this only empties the dependant collection and always
    ' reports True. DefineDependantViewModels must have run first, since there is no null check.
    MarketingListItemViewModelCollection.ClearCollection()
    Return _isOK
  End Function
  Protected Overrides Sub ClearDependencyLists()
    MarketingListItemViewModelCollection.ClearCollection()
  End Sub
  Protected Overrides Sub LoadLinkedTables()
    ' The null check lets an item load before the dependant collection exists, in which case the
    ' items are not wrapped.
    If IsNothing(MarketingListItemViewModelCollection) = False Then MarketingListItemViewModelCollection.LoadDependantList(ItemModel.MarketingListItemModels)
  End Sub
  Public Function AddMarketingListItem() As MarketingListItemViewModel
    ' The model is created on ItemModel first so that the collection wraps the new item, and
    ' Modified marks the card as changed so a save will include it.
    Dim _NewModel As MarketingListItemModel = ItemModel.AddMarketingListItem()
    Dim _NewViewModel As MarketingListItemViewModel = MarketingListItemViewModelCollection.Add(_NewModel)
    Modified = True
    Return _NewViewModel
  End Function

#End Region
#End Region

  ''' <summary>
  ''' Set the Record ID of the ViewModel. (used during delete)
  ''' Right side of Master/Detail should not be able to change IDs
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    ' Goes through the MarketingList setter, so it needs a loaded ItemModel and records the change
    ' like a user edit.
    Me.MarketingList = ID
  End Sub

  Public Shared ReadOnly Property MarketingListViewModel_DesignMode As MarketingListViewModel
    Get
      ' Builds a design-time instance from empty models, so that bindings resolve without a server
      ' call.
      Dim _ViewModel = New MarketingListViewModel
      Dim _ItemModel = New MarketingListModel
      _ViewModel.ItemModel = _ItemModel

      Dim _LKModel As New LKMarketingListModel
      Dim _LKViewModel = New LKMarketingListViewModel
      _LKViewModel.LKMarketingListModel = _LKModel
      _ViewModel.LKViewModel = _LKViewModel
      Return _ViewModel
    End Get
  End Property

  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The ID is set before delegating because the parameterless overload reads Me.ID for the proxy
    ' call.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequired reports no need, a fresh reply is returned without contacting the
    ' server.
    If UpdateRequired() = False Then Return New ServerReplyContext
    LookupsLoaded = Await LoadLookups()
    BeforeGetItem()
    Dim _ItemProxy As New Tortenix.DataProxy.MarketingListProxy
    Dim _reply As ServerModelReplyContext(Of MarketingListModel) = Await _ItemProxy.GetMarketingListAsync(ID, Me.IncludeDependantsMask, False)
    If _reply.Success Then
      ' A successful call with no model is turned into a failure with a not-found message, so
      ' callers see, for example, "MarketingList with ID … not found" rather than a success with
      ' nothing loaded.
      If IsNothing(_reply.Model) Then
        _reply.ResultInformation = ""
        _reply.Success = False
        _reply.ErrorContext = New ErrorContext($"MarketingList with ID {ID} not found", "", "")
        Return _reply.ToServerReplyContext()
      End If
      ' ItemModel must be assigned before LoadLinkedTables, which reads its item list.
      ' RaisePropertyChanged("") refreshes every binding, and Modified is reset last so the load
      ' itself does not count as an edit.
      ItemModel = _reply.Model
      LoadLinkedTables()
      AfterGetItem()
      RaisePropertyChanged("")
      Modified = False
    End If
    Return _reply.ToServerReplyContext()
  End Function

  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    ' The lookup item is fetched only once; if LKViewModel already exists, a fresh reply is
    ' returned without a server call.
    If IsNothing(LKViewModel) Then
      Using _ItemProxy As New Tortenix.DataProxy.MarketingListProxy
        Dim _reply As ServerLKModelReplyContext(Of LKMarketingListModel) = Await _ItemProxy.MarketingListLookupItemAsync(ID, False)
        If _reply.Success Then
          LKViewModel = New LKMarketingListViewModel With {.LKMarketingListModel = _reply.Model}
          Await LoadLookups()
        End If
        Return _reply
      End Using
    End If
    Return New ServerReplyContext
  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Each stage runs only if the previous reply succeeded. EndScreenUpdate pairs with
    ' StartScreenUpdate whenever OKToSave passes. If the model has no pending changes, no server
    ' update is made and the reply from BeforeUpdateUserCode is returned.
    Dim _reply As ServerReplyContext = OKToSave()
    If _reply.Success Then
      StartScreenUpdate("Updating " & DisplayName, 0)
      _reply = Await BeforeUpdateUserCode()
      If _reply.Success Then
        Dim _ItemProxy As New Tortenix.DataProxy.MarketingListProxy
        If ItemModel.IsAddedOrModifiedOrDeleted() Then
          UpdateStages += 1
          _reply = Await _ItemProxy.UpdateMarketingListAsync(ItemModel, False)
          UpdateProgress += 1
          If _reply.Success Then
            Dim _LKCollection As LKMarketingListViewModelCollection = Nothing
            ' A lookup collection is used only when the console's collection display currently
            ' holds marketing-list lookups; otherwise it stays Nothing and the lookup refresh
            ' steps below are skipped.
            If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKMarketingListViewModelCollection Then _LKCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKMarketingListViewModelCollection)
            _reply = Await AfterUpdateUserCode()
            If _reply.Success Then
              Modified = False
              ' The sync runs before AcceptAllChanges because UpdateLKData branches on
              ' WasAddedOrModified and WasDeleted.
              Await UpdateLKData(_ItemProxy, _LKCollection)
              If IsNothing(_LKCollection) = False Then
                _LKCollection.RefreshLookupList()
                Dim _MarketingListItemProxy As New Tortenix.DataProxy.MarketingListItemProxy
                ' Each visible dependant item that has a model syncs through its own proxy before
                ' the dependant list is refreshed.
                For Each _ItemViewModel As MarketingListItemViewModel In MarketingListItemViewModelCollection.vmFilteredList
                  If IsNothing(_ItemViewModel.ItemModel) = False Then
                    Await _ItemViewModel.UpdateLKData(_MarketingListItemProxy)
                  End If
                Next
                MarketingListItemViewModelCollection.RefreshDependantList()
              End If
              RaisePropertyChanged("LKViewModel")
              ItemModel.AcceptAllChanges()
            End If
          End If
        End If
      End If
      EndScreenUpdate()
    End If
    Return _reply
  End Function

  Public Async Function UpdateLKData(MarketingListProxy As Tortenix.DataProxy.MarketingListProxy, LKMarketingListViewModelCollection As LKMarketingListViewModelCollection) As Task
    ' Added or modified records are synced to the server and their lookup entry is refreshed. An
    ' added record gets a new entry appended, while a modified one has its matching entry's model
    ' replaced.
    If ItemModel.WasAddedOrModified() Then
      Dim _SyncModel As New syncMarketingListModel With {
        .MarketingList = MarketingList,
        .MarketingListDsc = MarketingListDsc,
        .Query = Query,
        .Archive = Archive
      }
      Await MarketingListProxy.UpdateMarketingListToSyncAsync(True, _SyncModel, False)
      If IsNothing(LKMarketingListViewModelCollection) = False Then
        Dim _reply As ServerLKModelReplyContext(Of LKMarketingListModel) = Await MarketingListProxy.MarketingListLookupItemAsync(MarketingList, False)
        If _reply.Success AndAlso IsNothing(_reply.Model) = False Then
          Dim _LKModel As LKMarketingListModel = _reply.Model
          If ItemModel.WasAdded() Then
            If IsNothing(LKMarketingListViewModelCollection.vmLK) = False Then
              LKMarketingListViewModelCollection.vmLK.Add(New LKMarketingListViewModel With {.LKMarketingListModel = _LKModel})
            End If
          Else
            ' If no lookup entry has this ID, the collection is left unchanged.
            Dim _LKViewModel As LKMarketingListViewModel = LKMarketingListViewModelCollection.vmLK.Where(Function(lk) lk.ID = MarketingList).FirstOrDefault()
            If IsNothing(_LKViewModel) = False Then _LKViewModel.LKMarketingListModel = _LKModel
          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted() Then
      Dim _LKViewModel As LKMarketingListViewModel = Nothing
      If IsNothing(LKMarketingListViewModelCollection) = False Then
        ' On delete, the lookup entry is removed locally before the server-side sync delete is
        ' sent.
        _LKViewModel = LKMarketingListViewModelCollection.vmLK.Where(Function(lk) lk.ID = MarketingList).FirstOrDefault()
        Dim _LKModel As LKMarketingListModel = _LKViewModel.LKMarketingListModel
        LKMarketingListViewModelCollection.vmLK.Remove(_LKViewModel)
      End If
      Await MarketingListProxy.DeleteMarketingListToSyncAsync(True, MarketingList, False)
    End If
  End Function

  ''' <summary>
  ''' Used for dependant-free callers that have no lookup collection to maintain: it performs only
  ''' the server sync update or delete.
  ''' </summary>
  Public Async Function UpdateLKData(MarketingListProxy As Tortenix.DataProxy.MarketingListProxy) As Task
    If ItemModel.WasAddedOrModified() Then
      Dim _SyncModel As New syncMarketingListModel With {
        .MarketingList = MarketingList,
        .MarketingListDsc = MarketingListDsc,
        .Query = Query,
        .Archive = Archive
      }
      Await MarketingListProxy.UpdateMarketingListToSyncAsync(True, _SyncModel, False)
    ElseIf ItemModel.WasDeleted() Then
      Await MarketingListProxy.DeleteMarketingListToSyncAsync(True, MarketingList, False)
    End If
  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' There are no lookups to load for this card, so this marks them loaded and returns an already
    ' completed True.
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

  ''' <summary>
  ''' A visibility code the field's Select does not know hides the field, as the other record
  ''' cards' Case Else does.
  ''' </summary>
  Private Function HideFieldCodeError(PropertyName As String) As Boolean
    Return False
  End Function

End Class
