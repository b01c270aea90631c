Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class StudyItemViewModelCollection
  Inherits ListBaseViewModelCollection(Of StudyItemViewModel)

#Region "Constructors"


  ''' <summary>
  ''' IsDependancyViewModel defaults to True, which makes lookups come from the parent view model.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

    MyBase.New()

    ' The root and parent are set before InitialiseViewModel runs, so initialisation can use
    ' them.
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    ComplexViewModel = False

    Call InitialiseViewModel()

  End Sub

#End Region


#Region "Declarations"

  Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)

#End Region


#Region "Column Label Handling"

  Public ReadOnly Property Cost_ColLabel As String
    Get

      Dim Value As String = ""
      ' A user-defined label takes priority. The language string, with its English default, is
      ' used only when there is none.
      If UserGetLabelDsc("Cost", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("Cost", "Cost")
      End If

      Return Value

    End Get
  End Property


  Public ReadOnly Property LedgerCode_ColLabel As String
    Get

      Dim Value As String = ""
      If UserGetLabelDsc("LedgerCode", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      End If

      Return Value

    End Get
  End Property


  Public ReadOnly Property Study_ColLabel As String
    Get

      Dim Value As String = ""
      If UserGetLabelDsc("Study", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("Study", "Study")
      End If

      Return Value

    End Get
  End Property


  Public ReadOnly Property StudyItem_ColLabel As String
    Get

      Dim Value As String = ""
      If UserGetLabelDsc("StudyItem", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("StudyItem", "Study Item")
      End If

      Return Value

    End Get
  End Property


  Public ReadOnly Property StudyItemDsc_ColLabel As String
    Get

      Dim Value As String = ""
      If UserGetLabelDsc("StudyItemDsc", Value) = False Then
        ' Uses the same English default as StudyItem_ColLabel, so the two columns share a
        ' heading unless one is relabelled.
        Value = XperiosLanguage.GetLanguageString("StudyItemDsc", "Study Item")
      End If

      Return Value

    End Get
  End Property


  Public ReadOnly Property StudyItemType_ColLabel As String
    Get

      Dim Value As String = ""
      If UserGetLabelDsc("StudyItemType", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("StudyItemType", "Study Item Type")
      End If

      Return Value

    End Get
  End Property


#End Region

#Region "Update Stages"

  ''' <summary>
  ''' Adds one stage for the whole collection when at least one item is added, modified or
  ''' deleted, and adds nothing when there is no root view model.
  ''' </summary>
  Public Sub IncrementUpdateStages()

    If RootViewModel IsNot Nothing Then

      'Increment update stages if any items will be added or updated otherwise just dont bother
      If (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        RootViewModel.UpdateStages += 1
      End If

    End If

  End Sub

#End Region

#Region "Lookup Lists"

  Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Get

      ' A dependency collection reads the parent's "LedgerCodeLK" value by name. The setter only
      ' writes the local field, so setting it on a dependency collection does not change what
      ' the getter returns.
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("LedgerCodeLK")
      Else
        Return m_LedgerCodeLK
      End If

    End Get
    Set(value As List(Of LKLedgerCodeViewModel))
      m_LedgerCodeLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Get

      'Filter by parent view model
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("AvailableLedgerCodeLK")
      Else
        Return FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", LedgerCodeLK)
      End If

    End Get
  End Property


#End Region

#Region "Translations"

  Public ReadOnly Property EditDetails_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("EditDetails_Label", "Edit details for")
    End Get
  End Property
  Public ReadOnly Property DragItem_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DragItem_Label", "Drag any Items off this grid to remove the Item from the members list of Study Items")
    End Get
  End Property
  Public ReadOnly Property DragItem_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("DragItem_ToolTip", "Drag any Items from here over to the list of this members study items")
    End Get
  End Property
  Public ReadOnly Property StudyType_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("StudyType_ColLabel", "Study Type")
    End Get
  End Property
  Public ReadOnly Property Type_ColLabel As String
    Get
      ' The lookup key is not the property name. The key must match the translation entries
      ' exactly, so renaming it would lose any existing translations.
      Return XperiosLanguage.GetLanguageString("Type_Label", "Type")
    End Get
  End Property
  Public ReadOnly Property LedgerCodeDesc_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("LedgerCodeDesc_ColLabel", "Ledger Code Desc")
    End Get
  End Property
  Public ReadOnly Property Fee_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Fee", "Fee")
    End Get
  End Property
  Public ReadOnly Property Narrative_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
    End Get
  End Property
  Public ReadOnly Property Burs1_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("Burs1_Label", "Burs 1")
    End Get
  End Property
  Public ReadOnly Property Burs2_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Burs2_ColLabel", "Burs 2")
    End Get
  End Property
  Public ReadOnly Property OtherDisc_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("OtherDisc_ColLabel", "Other Disc")
    End Get
  End Property
  Public ReadOnly Property DOther_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("DOther_ColLabel", "D'Other")
    End Get
  End Property
  Public ReadOnly Property DTotal_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("DTotal_ColLabel", "D'Total")
    End Get
  End Property
  Public ReadOnly Property SubTotal_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Sub_Label", "Sub Total")
    End Get
  End Property
  Public ReadOnly Property Vat_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Vat_Label", "Vat")
    End Get
  End Property
  Public ReadOnly Property Total_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Total_ColLabel", "Total")
    End Get
  End Property

#End Region

#Region "Current List ViewModel Methods (Depends on the current list view model)"

#Region "CurrentListViewModelChangedAsync"

  Public Overrides Async Function CurrentListViewModelChangedAsync(Value As StudyItemViewModel) As Task(Of Boolean)

    ' Without a root view model there is no toolbar to refresh, but the base handling still
    ' runs.
    If RootViewModel IsNot Nothing Then
      Me.ToolbarCoordinator.RefreshToolbarOnce()
    End If

    Return Await MyBase.CurrentListViewModelChangedAsync(Value)

  End Function

#End Region


#Region "Get Lookup Items"

  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of StudyItemViewModel))

    Dim ServerReplyObject As New ServerObjectReplyContext(Of StudyItemViewModel)

    Using Proxy As New StudyItemProxy(UseMaster, False)

      'Perform api lookup
      Dim LookupReply As ServerLKModelReplyContext(Of LKStudyItemModel) = Await Proxy.StudyItemLookupItemAsync(ID)

      'Check lookup was a success
      If LookupReply.Success = False Then
        ' The error is passed on with an empty message, and nothing is added or made current.
        ServerReplyObject.SetError(LookupReply.ErrorContext, "")
        Return ServerReplyObject
      End If

      'Create viewmodel
      Dim StudyItemViewModel As New StudyItemViewModel(Me, True, Nothing, New LKStudyItemViewModel With {.LKStudyItemModel = LookupReply.Model}, False)

      'Initialise
      Await StudyItemViewModel.InitialiseDataloadAsync

      'Add to view model list
      ServerReplyObject.ReplyObject = StudyItemViewModel

      'Set as current list item
      Await SetCurrentListItemAsync(StudyItemViewModel)

    End Using

    Return ServerReplyObject

  End Function

  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    'Clear the list before loading
    If ClearList Then
      VmList.Clear()
    End If

    'Create a proxy object to perform the load against
    Using Proxy As New StudyItemProxy(UseMaster, False)

      'Request the data and load the list if the request was a success
      Dim ServerReply = Await Proxy.StudyItemLookupAsync(Predicate)
      If ServerReply.Success Then

        For Each Model In ServerReply.ModelList

          Await New StudyItemViewModel(Me, True, Nothing, New LKStudyItemViewModel With {.LKStudyItemModel = Model}, False).InitialiseDataloadAsync

        Next

      Else

        Return ServerReply.ToServerReplyContext

      End If

    End Using

    'Update any lists with this view model
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)

    Return New ServerReplyContext

  End Function


  Public Async Function GetLookupByLedgerCodeAsync(LedgerCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    'Clear the list before loading
    If ClearList Then
      VmList.Clear()
    End If

    'Create a proxy object to perform the load against
    Using Proxy As New StudyItemProxy(UseMaster, False)

      'Request the data and load the list if the request was a success
      Dim ServerReply = Await Proxy.StudyItemLookupByLedgerCodeAsync(LedgerCode)
      If ServerReply.Success Then

        For Each Model In ServerReply.ModelList

          'Check if model already exists - if the list is cleared before should not exist
          If ClearList = False AndAlso VmList.Any(Function(x) x.StudyItem = Model.StudyItem) Then
            Continue For
          End If

          Await New StudyItemViewModel(Me, True, Nothing, New LKStudyItemViewModel With {.LKStudyItemModel = Model}, False).InitialiseDataloadAsync

        Next

      Else

        Return ServerReply.ToServerReplyContext

      End If

    End Using

    Return New ServerReplyContext

  End Function

  Public Async Function GetLookupByStudyAsync(Study As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    'Clear the list before loading
    If ClearList Then
      VmList.Clear()
    End If

    'Create a proxy object to perform the load against
    Using Proxy As New StudyItemProxy(UseMaster, False)

      'Request the data and load the list if the request was a success
      Dim ServerReply = Await Proxy.StudyItemLookupByStudyAsync(Study)
      If ServerReply.Success Then

        For Each Model In ServerReply.ModelList

          'Check if model already exists - if the list is cleared before should not exist
          If ClearList = False AndAlso VmList.Any(Function(x) x.StudyItem = Model.StudyItem) Then
            Continue For
          End If

          Await New StudyItemViewModel(Me, True, Nothing, New LKStudyItemViewModel With {.LKStudyItemModel = Model}, False).InitialiseDataloadAsync

        Next

      Else

        Return ServerReply.ToServerReplyContext

      End If

    End Using

    Return New ServerReplyContext

  End Function

#End Region

#Region "Get Model Item"

  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    'Request the data and load the list if the request was a success
    Dim ServerReplyObject As ServerModelReplyContext(Of StudyItemModel) = Await New StudyItemProxy(UseMaster, False).GetStudyItemModelAsync(ID)

    ' The list is cleared only when the server returns a model. Otherwise the current entries
    ' stay, and the reply is returned either way.
    If ServerReplyObject.Success AndAlso ServerReplyObject.Model IsNot Nothing Then

      'Clear list
      VmList.Clear()

      'Create new view model and intialise - this therefore adds to the list
      Await New StudyItemViewModel(Me, True, ServerReplyObject.Model, Nothing, False).InitialiseDataloadAsync

      If IsDependancyViewModel = False Then

        'Load up any lookups
        LookupsLoaded = Await LoadLookupsAsync()

      End If

      'Raise property on the list view model - so that if the grid was setup with this empty list and then this entry is loaded
      'then the grid is notified and the properties are refreshed.
      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")

    End If

    Return ServerReplyObject

  End Function

  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    'Create a proxy object to perform the load against
    Using Proxy As New StudyItemProxy(UseMaster, False)

      'Request the data and load the list if the request was a success
      Dim ServerReply As ServerModelListReplyContext(Of StudyItemModel) = Await Proxy.GetStudyItemModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      ' An offset of 0 replaces the list and any other offset appends to it. For example, (0,
      ' 50) loads a fresh first page and (50, 50) adds the second page.
      Await LoadListAsync(ServerReply, (Offset = 0))
      Return ServerReply.ToServerReplyContext

    End Using

  End Function

  'Gets the Models list and calls the load list method
  Public Async Function GetItemsByLedgerCodeAsync(LedgerCode As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyItemModel))

    'Request the data and load the list if the request was a success
    Dim ServerReply = Await New StudyItemProxy(UseMaster, False).GetStudyItemModelListByLedgerCodeAsync(LedgerCode)
    Await LoadListAsync(ServerReply, ClearList)

    ' Lookups are loaded even when the item request failed.
    If IsDependancyViewModel = False Then

      'Load up any lookups
      LookupsLoaded = Await LoadLookupsAsync()

    End If

    Return ServerReply

  End Function

  'Gets the Models list and calls the load list method
  Public Async Function GetItemsByStudyAsync(Study As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyItemModel))

    'Request the data and load the list if the request was a success
    Dim ServerReply = Await New StudyItemProxy(UseMaster, False).GetStudyItemModelListByStudyAsync(Study)
    Await LoadListAsync(ServerReply, ClearList)

    If IsDependancyViewModel = False Then

      'Load up any lookups
      LookupsLoaded = Await LoadLookupsAsync()

    End If

    Return ServerReply

  End Function

  'Loads the list of view models from the model list
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of StudyItemModel), Optional ClearList As Boolean = True) As Task

    ' On failure the list is left untouched, not cleared. Entries are appended without any
    ' duplicate check.
    If ServerReply.Success Then

      'Clear current list before loading
      If ClearList Then
        VmList.Clear()
      End If

      For Each Model In ServerReply.ModelList
        Await New StudyItemViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync
      Next

      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")

    End If

  End Function

  ''' <summary>
  ''' Entries that match on StudyItem are reused and get the new model. Entries in VmList that are
  ''' missing from ItemList are left in place.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of StudyItemModel)) As Task

    Dim StudyItemViewModel As StudyItemViewModel

    For Each Model In ItemList

      'Use existing list entry if already present
      StudyItemViewModel = (From x In VmList Where x.StudyItem = Model.StudyItem).FirstOrDefault

      'Otherwise load a new Line Item View Model
      If StudyItemViewModel Is Nothing Then
        StudyItemViewModel = New StudyItemViewModel(Me, True, Model, Nothing, False)
      Else
        StudyItemViewModel.ItemModel = Model
      End If

      Await StudyItemViewModel.InitialiseDataloadAsync
      Await StudyItemViewModel.GetLinkedTablesAsync

    Next

  End Function

#End Region


#Region "Update Lists"

  ''' <summary>
  ''' Saves in a fixed order: pre-process every item, run before-update code, send changed models,
  ''' refresh their lookup rows, sync or delete lookup rows, run after-update code, then
  ''' after-process every item. The first failed step returns its reply, and later steps do not
  ''' run.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    Dim UpdateReplyContext As New ServerReplyContext

    Dim Proxy As New StudyItemProxy(UseMaster, False)

    'Data to update
    Dim UpdateList As New List(Of StudyItemModel)
    Dim ArchiveList As New List(Of Guid)

    '1. Pre Process list
    For Each StudyItemViewModel In VmList

      'Run any pre process code or fill any db udf data
      UpdateReplyContext = Await StudyItemViewModel.BeforeUpdateProcessUserCodeAsync

      'Check update was a success
      If UpdateReplyContext.Success = False Then
        Return UpdateReplyContext
      End If

    Next

    '2: Run any pre update queries.
    For Each StudyItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

      'Run any pre process code or fill any db udf data
      UpdateReplyContext = Await StudyItemViewModel.BeforeUpdateUserCodeAsync

      'Check update was a success
      If UpdateReplyContext.Success = False Then
        Return UpdateReplyContext
      End If

    Next

    '2: Send parent table updates
    Dim Models = (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                  Select x.ItemModel).ToList
    ' When no item needs an update, the send, sync, after-update and progress steps are all
    ' skipped, but the after-process step below still runs for every item.
    If Models.Count > 0 Then

      UpdateReplyContext = Await Proxy.UpdateStudyItemModelListAsync(Models)

      'Check update was a success
      If UpdateReplyContext.Success = False Then
        Return UpdateReplyContext
      End If

      '2.5: Send linked table updates
      For Each StudyItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
        Dim LK = Await Proxy.StudyItemLookupItemAsync(StudyItemViewModel.StudyItem)
        If LK.Success Then
          If StudyItemViewModel.LKStudyItemViewModel IsNot Nothing AndAlso LK.Model IsNot Nothing Then
            StudyItemViewModel.LKStudyItemViewModel.LKStudyItemModel = LK.Model
          End If
        End If
      Next

      '3: Send other table updates - such as correction/account lines and identifier/alt values
      For Each StudyItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        ' Only items whose lookup view model has ModifyProperties set are synced. Added or
        ' changed items are sent as a new model built from their current values, and deleted
        ' items are sent by their StudyItem id.
        If StudyItemViewModel.LKStudyItemViewModel IsNot Nothing AndAlso StudyItemViewModel.LKStudyItemViewModel.ModifyProperties Then
          If StudyItemViewModel.ItemModel.IsAddedOrModified Then

            'Check if need to add/update
            Dim RowModel As New StudyItemModel
            RowModel.StudyItem = StudyItemViewModel.StudyItem
            RowModel.StudyItemDsc = StudyItemViewModel.StudyItemDsc
            RowModel.Study = StudyItemViewModel.Study
            RowModel.Cost = StudyItemViewModel.Cost
            RowModel.StudyItemType = StudyItemViewModel.StudyItemType
            RowModel.LedgerCode = StudyItemViewModel.LedgerCode
            UpdateList.Add(RowModel)

          ElseIf StudyItemViewModel.ItemModelBase.IsDeleted Then

            'Check if need to delete
            ArchiveList.Add(StudyItemViewModel.StudyItem)

          End If
        End If

      Next

      'Run as sproc that accepts other idents
      If UpdateList.Count > 0 Then
        UpdateReplyContext = Await Proxy.UpdateStudyItemListToSyncAsync(True, UpdateList)

        'Check update was a success
        If UpdateReplyContext.Success = False Then
          Return UpdateReplyContext
        End If
      End If

      If ArchiveList.Count > 0 Then
        UpdateReplyContext = Await Proxy.DeleteStudyItemListToSyncAsync(True, ArchiveList)

        'Check update was a success
        If UpdateReplyContext.Success = False Then
          Return UpdateReplyContext
        End If
      End If

      'Run any post view model updates
      For Each StudyItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())

        'Run any post process code or fill any db udf data
        UpdateReplyContext = Await StudyItemViewModel.AfterUpdateUserCodeAsync

        'Check update was a success
        If UpdateReplyContext.Success = False Then
          Return UpdateReplyContext
        End If

      Next

      'Increment progress
      If RootViewModel IsNot Nothing Then
        RootViewModel.UpdateProgress += 1
      End If

    End If

    For Each StudyItemViewModel In VmList

      UpdateReplyContext = Await StudyItemViewModel.AfterUpdateProcessUserCodeAsync
      If UpdateReplyContext.Success = False Then
        StudyItemViewModel.Modified = False
        Return UpdateReplyContext
      End If

    Next

    'Return the complete list as list is consistant in state
    'Remove any new entries which were deleted from list before save
    For Each Item In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      Item.ItemModel.AcceptAllChanges()
      If Item.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        VmList.Remove(Item)
      End If
    Next

    Return UpdateReplyContext

  End Function

#End Region

#Region "Load Lookup Lists"

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' Runs once: after LookupsLoaded is True, later calls return straight away. A dependency
    ' collection loads nothing but is still marked as loaded.
    If LookupsLoaded = False Then

      If IsDependancyViewModel = False Then

        'Load Missing LK Ledgercode
        Dim ServerReplyContext = Await New LedgerCodeProxy(UseMaster, False).LedgerCodeLookupAsync("")
        Dim LKViewModelList As New List(Of LKLedgerCodeViewModel)

        If ServerReplyContext.Success Then
          For Each LKmodel In ServerReplyContext.ModelList
            LKViewModelList.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = LKmodel})
          Next
          LedgerCodeLK = LKViewModelList
        Else
          'Not setting any here for Ledgecodes LK
          LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
        End If

        RaisePropertyChanged("AvailableLedgerCodeLK")
        RaisePropertyChanged("LedgerCode_DisplayName")

      End If

      LookupsLoaded = True

    End If

    Return True

  End Function

#End Region

#End Region

End Class
