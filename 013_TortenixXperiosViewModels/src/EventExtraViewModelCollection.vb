Imports Tortenix.Xperios.Core
Imports System.Threading.Tasks
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core.DataEnums
Imports System.Collections.ObjectModel

''' <summary>
''' Collection of event extra view models; it holds the ledger and VAT code lookups itself only
''' when it is not a dependency of a parent view model.
''' </summary>
Public Class EventExtraViewModelCollection
  Inherits ListBaseViewModelCollection(Of EventExtraViewModel)


  Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  ''' <summary>
  ''' IsDependancyViewModel defaults to True, so unless told otherwise the lookup lists are taken
  ''' from ParentViewModel.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel

    ' Complex ViewModels contain other ViewModels that which need to be loaded
    ' aswell as the list itself. If this is not a complex VM ensure that ComplexViewModel
    ' is set to false

    Me.ComplexViewModel = False


    Me.InitialiseViewModel()

  End Sub

#Region "Labels"
  ''' <summary>
  ''' A user-defined label wins; otherwise the language string is used, with the second argument
  ''' as fallback text.
  ''' </summary>
  Public ReadOnly Property Capacity_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("Capacity", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
      End If

      Return Result
    End Get
  End Property	'Capacity_ColLabel
  Public ReadOnly Property EventExtra_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("EventExtra", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("EventExtra", "Event Extra")
      End If

      Return Result
    End Get
  End Property	'EventExtra_ColLabel
  Public ReadOnly Property EventExtraDsc_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("EventExtraDsc", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("EventExtraDsc", "Event Extra")
      End If

      Return Result
    End Get
  End Property	'EventExtraDsc_ColLabel
  Public ReadOnly Property EventExtraFee_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("EventExtraFee", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("EventExtraFee", "Event Extra Fee")
      End If

      Return Result
    End Get
  End Property	'EventExtraFee_ColLabel
  Public ReadOnly Property EventExtraInfo_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("EventExtraInfo", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("EventExtraInfo", "Event Extra Info")
      End If

      Return Result
    End Get
  End Property	'EventExtraInfo_ColLabel
  Public ReadOnly Property EventExtraTags_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("EventExtraTags", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("EventExtraTags", "Event Extra Tags")
      End If

      Return Result
    End Get
  End Property	'EventExtraTags_ColLabel
  Public ReadOnly Property EventID_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("EventID", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("EventID", "Event ID")
      End If

      Return Result
    End Get
  End Property	'EventID_ColLabel
  Public ReadOnly Property LedgerCode_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("LedgerCode", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      End If

      Return Result
    End Get
  End Property	'LedgerCode_ColLabel
  Public ReadOnly Property Position_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("Position", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("Position", "Position")
      End If

      Return Result
    End Get
  End Property	'Position_ColLabel
  Public ReadOnly Property SelectionGroup_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("SelectionGroup", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("SelectionGroup", "Selection Group")
      End If

      Return Result
    End Get
  End Property	'SelectionGroup_ColLabel
  Public ReadOnly Property VATCode_ColLabel As String
    Get
      Dim Result As String = ""

      If UserGetLabelDsc("VATCode", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      End If

      Return Result
    End Get
  End Property	'VATCode_ColLabel
#End Region

#Region "Progress Calc"
  ''' <summary>
  ''' Adds at most one stage no matter how many items changed, so three modified extras still add
  ''' one; nothing is added without a root view model.
  ''' </summary>
  Public Overloads Sub IncrementUpdateStages()
    If Me.RootViewModel IsNot Nothing Then

      If (From x In VmList
             Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
        Me.RootViewModel.UpdateStages += 1
      End If
    End If

  End Sub
#End Region
  Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Get
      ' In dependency mode the getter reads the parent's LedgerCodeLK property by name, while
      ' the setter always writes the local field, so a value set here is not returned.
      If IsDependancyViewModel = True Then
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
      ' In dependency mode the parent supplies the filtered list; otherwise it is filtered from
      ' the local LedgerCodeLK.
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("AvailableLedgerCodeLK")
      Else
        Return FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", Me.LedgerCodeLK)
      End If
    End Get
  End Property

  Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Get
      ' Same parent-or-local rule as LedgerCodeLK: the setter always writes the local field.
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
      Else
        Return m_VATCodeLK
      End If
    End Get
    Set(value As List(Of LKVATCodeViewModel))
      m_VATCodeLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
      Else
        Return FilterLookup(Of LKVATCodeViewModel)("VATCode", Me.VATCodeLK)
      End If
    End Get
  End Property


#Region "View Visibility"
  Public ReadOnly Property EditItemVisible As Boolean
    Get
      ' Requires the root view model to be an EventViewModel.
      Dim Viewmodel As EventViewModel = Me.RootViewModel

      If Viewmodel.EditModeVisible = True AndAlso Me.CurrentListViewModel IsNot Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property


#End Region

#Region "Informational Text"
  Public ReadOnly Property SGExplainer_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("SGExplainer_Label", "The selection group allows you to assign a Group identifier to two or more items to indicate that only one from that group can be selected.")
    End Get
  End Property
  Public ReadOnly Property PositionExplainer_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("PositionExplainer_Label", "A number that defines which order the items are displayed.")
    End Get
  End Property

#End Region

#Region "MenuToolBar"

  ''' <summary>
  ''' Items are appended to ToolBarItems and the same list is returned, so each call adds two more
  ''' entries. Each button's visibility is asked of the parent by key whenever it is evaluated,
  ''' not fixed here.
  ''' </summary>
  Public Function DefineEventExtraMenuToolBar(ParentShowToolBarTool As Func(Of String, Boolean?)) As List(Of ToolBarItem)

    ' Always return the top level list of toolbar items. 
    ' This will get called whenever any child ViewModel has issued a
    ' toolbar refresh change.


    '### Root Toolbar Items ###


    Me.ToolBarItems.Add(New ToolBarItem() With
                            {
                            .ToolBarItemKey = "AddExtra",
                            .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddExtra_ToolTip", "Add Extra"),
                            .ButtonPath = "ItemAdd",
                            .ToolBarItemVisibleAction = Function() ParentShowToolBarTool("AddExtra")
                            })

    Me.ToolBarItems.Add(New ToolBarItem() With
                            {
                            .ToolBarItemKey = "DeleteExtra",
                            .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteExtra_ToolTip", "Delete Extra"),
                            .ButtonPath = "ItemDelete",
                            .ToolBarItemVisibleAction = Function() ParentShowToolBarTool("DeleteExtra")
                            })


    Return Me.ToolBarItems

  End Function
#End Region


#Region "Loading Routines"

  ''' <summary>
  ''' Loads a new view model and sets it as the current item based on the supplied value
  ''' This routine is used if an existing entry is not found in the list.
  ''' </summary>
  ''' <param name="ID"></param>
  ''' <returns></returns>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of EventExtraViewModel))
    Dim Reply As New ServerObjectReplyContext(Of EventExtraViewModel)

    Using proxy As New Tortenix.Xperios.DataProxy.EventExtraProxy(UseMaster, False)
      Dim DataReply = Await proxy.EventExtraLookupItemAsync(ID)

      ' On failure the current item is left unchanged and the reply carries the server error.
      If DataReply.Success = False Then
        Reply.SetError(DataReply.ErrorContext, "")

        Return Reply
      End If

      ' Only the lookup model is supplied; the item model is Nothing.
      Dim ViewModel As New EventExtraViewModel(Me, True, Nothing, New LKEventExtraViewModel() With
        {
          .LKEventExtraModel = DataReply.Model
        }, False)

      Dim InitReply = Await ViewModel.InitialiseDataloadAsync()

      Reply.ReplyObject = ViewModel

      Await Me.SetCurrentListItemAsync(ViewModel)
    End Using

    Return Reply
  End Function


  ''' <summary>
  ''' Gets the list of Lookup Items and then loads the list into the collection
  ''' </summary>
  ''' <param name="Predicate">The filter to be passed into the database routine which retrieves the data</param>
  ''' <param name="ClearList">If set to true then the list will be cleared before adding any items.</param>
  ''' <returns></returns>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    Dim Reply As ServerReplyContext

    ' The list is cleared before the server call, so a failed lookup leaves it empty.
    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using proxy As New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)
      Dim DataReply = Await proxy.EventExtraLookupAsync(Predicate)

      If DataReply.Success = False Then
        Return DataReply.ToServerReplyContext()
      End If

      For Each Model In DataReply.ModelList


        Dim InitReply = Await New EventExtraViewModel(Me, True, Nothing, New LKEventExtraViewModel() With
          {
            .LKEventExtraModel = Model
          }, False).InitialiseDataloadAsync()

      Next

    End Using

    ' Only this loader refreshes the collection list, keeping the current record.
    Me.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)

    Return New ServerReplyContext()

  End Function	'GetLookupListAsync

  ''' <summary>
  ''' Gets the list of EventID based on EventID
  ''' </summary>
  ''' <param name="EventID">The filter to be passed into the database routine which retrieves the data</param>
  ''' <param name="ClearList">If set to true then the list will be cleared before adding any items.</param>
  ''' <returns></returns>
  Public Async Function GetLookupByEventIDAsync(EventID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    Dim Reply As ServerReplyContext

    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using proxy As New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)
      Dim DataReply = Await proxy.EventExtraLookupByEventIDAsync(EventID)

      If DataReply.Success = False Then
        Return DataReply.ToServerReplyContext()
      End If

      For Each Model In DataReply.ModelList


        ' When appending, models whose EventExtra key is already in the list are skipped so an
        ' item is not loaded twice.
        If ClearList = False Then
          If Me.VmList.Any(Function(x) x.EventExtra = Model.EventExtra) Then
            Continue For
          End If
        End If

        Dim InitReply = Await New EventExtraViewModel(Me, True, Nothing, New LKEventExtraViewModel() With
          {
            .LKEventExtraModel = Model
          }, False).InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext()

  End Function	'GetLookupByEventIDAsync

  ''' <summary>
  ''' Gets the list of LedgerCode based on LedgerCode
  ''' </summary>
  ''' <param name="LedgerCode">The filter to be passed into the database routine which retrieves the data</param>
  ''' <param name="ClearList">If set to true then the list will be cleared before adding any items.</param>
  ''' <returns></returns>
  Public Async Function GetLookupByLedgerCodeAsync(LedgerCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    Dim Reply As ServerReplyContext

    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using proxy As New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)
      Dim DataReply = Await proxy.EventExtraLookupByLedgerCodeAsync(LedgerCode)

      If DataReply.Success = False Then
        Return DataReply.ToServerReplyContext()
      End If

      For Each Model In DataReply.ModelList


        ' Same duplicate-key skip when appending.
        If ClearList = False Then
          If Me.VmList.Any(Function(x) x.EventExtra = Model.EventExtra) Then
            Continue For
          End If
        End If

        Dim InitReply = Await New EventExtraViewModel(Me, True, Nothing, New LKEventExtraViewModel() With
          {
            .LKEventExtraModel = Model
          }, False).InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext()

  End Function	'GetLookupByLedgerCodeAsync

  ''' <summary>
  ''' Gets the list of VATCode based on VATCode
  ''' </summary>
  ''' <param name="VATCode">The filter to be passed into the database routine which retrieves the data</param>
  ''' <param name="ClearList">If set to true then the list will be cleared before adding any items.</param>
  ''' <returns></returns>
  Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    Dim Reply As ServerReplyContext

    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using proxy As New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)
      Dim DataReply = Await proxy.EventExtraLookupByVATCodeAsync(VATCode)

      If DataReply.Success = False Then
        Return DataReply.ToServerReplyContext()
      End If

      For Each Model In DataReply.ModelList


        ' Same duplicate-key skip when appending.
        If ClearList = False Then
          If Me.VmList.Any(Function(x) x.EventExtra = Model.EventExtra) Then
            Continue For
          End If
        End If

        Dim InitReply = Await New EventExtraViewModel(Me, True, Nothing, New LKEventExtraViewModel() With
          {
            .LKEventExtraModel = Model
          }, False).InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext()

  End Function	'GetLookupByVATCodeAsync


  ''' <summary>
  ''' Loads the item from the database and makes it the only item in the current list
  ''' </summary>
  ''' <param name="ID"></param>
  ''' <returns></returns>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    Dim DataReply = Await (New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)).GetEventExtraModelAsync(ID)

    If DataReply.Success = True AndAlso DataReply.Model IsNot Nothing Then

      ' Unlike the lookup loaders, the list is cleared only after a successful fetch that
      ' returned a model, so a failure keeps the current items.
      Me.VmList.Clear()

      Await (New EventExtraViewModel(Me, True, DataReply.Model, Nothing, False)).InitialiseDataloadAsync()

      ' Lookups are loaded here only for a standalone collection; LoadLookupsAsync itself does
      ' nothing once LookupsLoaded is set.
      If IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()

      End If

      ' Update UI of any static lookups or nested children aswell.
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")

    End If

    Return DataReply

  End Function	'GetItemAsync

  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    Using proxy As New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)

      Dim DataReply = Await proxy.GetEventExtraModelListAsync(IncludeArchive, Offset, Take)

      ' Only the first page clears the list: Offset 0 with Take 50 replaces the items, Offset 50
      ' appends the next 50 to them.
      Await LoadListAsync(DataReply, Offset = 0)
      Return DataReply.ToServerReplyContext()

    End Using

  End Function

  ''' <summary>
  ''' ClearList defaults to False here, so these loaders append unless told otherwise, the
  ''' opposite of the lookup loaders.
  ''' </summary>
  Public Async Function GetItemsByEventIDAsync(EventID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventExtraModel))

    Dim DataReply = Await (New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)).GetEventExtraModelListByEventIDAsync(EventID)

    Await LoadListAsync(DataReply, ClearList)

    If IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()

    End If

    Return DataReply

  End Function

  Public Async Function GetItemsByLedgerCodeAsync(LedgerCode As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventExtraModel))

    Dim DataReply = Await (New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)).GetEventExtraModelListByLedgerCodeAsync(LedgerCode)

    Await LoadListAsync(DataReply, ClearList)

    If IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()

    End If

    Return DataReply

  End Function

  Public Async Function GetItemsByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventExtraModel))

    Dim DataReply = Await (New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)).GetEventExtraModelListByVATCodeAsync(VATCode)

    Await LoadListAsync(DataReply, ClearList)

    If IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()

    End If

    Return DataReply

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventExtraModel), Optional ClearList As Boolean = True) As Task

    ' A failed reply leaves the list untouched.
    If ServerReply.Success Then
      If ClearList Then
        Me.VmList.Clear()
      End If


      For Each Model In ServerReply.ModelList

        ' Load the view model for this model. This View Model script has its own
        ' loadingroutines which will load all tables that are linked to it.
        Await (New EventExtraViewModel(Me, True, Model, Nothing, False)).InitialiseDataloadAsync()

      Next

      ' Update UI of any static lookups or nested children aswell.
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")

    End If

  End Function


  Public Async Function LoadDependantListAsync(ItemList As List(Of Models.EventExtraModel)) As Task

    For Each Model In ItemList
      ' Items are matched by EventExtra key: a match gets the new model, otherwise a view model
      ' is created; items in VmList that are not in ItemList are kept.
      Dim ViewModel = (From VM In VmList Where VM.EventExtra = Model.EventExtra).FirstOrDefault

      If ViewModel Is Nothing Then
        ViewModel = New EventExtraViewModel(Me, True, Model, Nothing, False)
      Else
        ViewModel.ItemModel = Model
      End If

      Await ViewModel.InitialiseDataloadAsync()
      Await ViewModel.GetLinkedTablesAsync()

    Next

  End Function


#Region "Update Routines"

  ''' <summary>
  ''' <para>
  ''' The aim of this code is to ensure that only the relevant Objectstate actions are carried out
  ''' depending on the required action (saving current changes, or setting up list for editing)
  ''' </para>
  ''' <para>
  ''' These checks are done before records are sent to the database save routine
  ''' </para>
  ''' <para>
  ''' The update routine will also save the model records by gathering a list of Xperios.Models
  ''' to send to the database.
  ''' </para>
  ''' <para>
  ''' The end result is an updated list of ViewModels that match what is stored in the database.
  ''' </para>
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    ' Carry out record update routine
    ' Passing in the action to take does two things. It obviously tell the system what action
    ' to carry out, but secondly it returns only the objects that will be affected by the
    ' change. This is important when we are deciding how to move methods.

    Dim ServerReply As New ServerReplyContext

    Dim proxy As New Tortenix.Xperios.DataProxy.EventExtraProxy(Me.UseMaster, False)

    Dim UpdatedItemList As New List(Of Tortenix.Xperios.Models.EventExtraModel)
    Dim UpdatedItemKeyList As New List(Of Guid)


    ' Carry out Processes before update
    For Each vm In Me.VmList
      ServerReply = Await vm.BeforeUpdateProcessUserCodeAsync()

      If ServerReply.Success = False Then
        Return ServerReply
      End If
    Next

    ' Only items that need an update under ObjectStateAction run this hook.
    For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      ServerReply = Await vm.BeforeUpdateUserCodeAsync()

      If ServerReply.Success = False Then
        Return ServerReply
      End If
    Next


    ' Gather together all new and modified records
    Dim UpdatedItems = (From item In Me.VmList
                        Where item.ItemModelBase IsNot Nothing AndAlso item.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                        Select item.ItemModel).ToList()

    ' When nothing needs saving, the server save, lookup refresh, sync calls, after-update hooks
    ' and the progress step are all skipped, but the before and after process hooks still run
    ' for every item.
    If UpdatedItems.Count > 0 Then
      ServerReply = Await proxy.UpdateEventExtraModelListAsync(UpdatedItems)
      If ServerReply.Success = False Then
        Return ServerReply
      End If

      If ServerReply.Success = True Then

        ' Refresh the lookup details of the records that were added or modified.
        For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
          Dim LKReply = Await proxy.EventExtraLookupItemAsync(vm.EventExtra)

          If LKReply.Success = True AndAlso vm.LKEventExtraViewModel IsNot Nothing AndAlso LKReply.Model IsNot Nothing Then
            vm.LKEventExtraViewModel.LKEventExtraModel = LKReply.Model
          End If
        Next
      Else

        Return ServerReply
      End If


      ' The next step here is to scan back through the list of ViewModels that we just worked on
      ' and gather the records whose properties need to be synchronised.

      For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))


        ' Only items with a lookup view model whose ModifyProperties is set take part in
        ' syncing; added or modified items send a fresh model with the eleven listed fields,
        ' deleted items send only their key.
        If vm.LKEventExtraViewModel IsNot Nothing Then
          If vm.LKEventExtraViewModel.ModifyProperties = True Then
            If vm.ItemModel.IsAddedOrModified Then
              Dim Model = New Tortenix.Xperios.Models.EventExtraModel()
              Model.EventExtra = vm.EventExtra
              Model.EventExtraDsc = vm.EventExtraDsc
              Model.EventExtraInfo = vm.EventExtraInfo
              Model.EventID = vm.EventID
              Model.EventExtraTags = vm.EventExtraTags
              Model.EventExtraFee = vm.EventExtraFee
              Model.LedgerCode = vm.LedgerCode
              Model.VATCode = vm.VATCode
              Model.SelectionGroup = vm.SelectionGroup
              Model.Capacity = vm.Capacity
              Model.Position = vm.Position

              UpdatedItemList.Add(Model)
            ElseIf vm.ItemModelBase.IsDeleted Then

              UpdatedItemKeyList.Add(vm.EventExtra)
            End If
          End If


        End If

      Next


      ' Update all records that have been collected from the loop or are related where
      ' a parent record has been modified.
      If UpdatedItemList.Count > 0 Then
        ' Sync updates are sent before sync deletes, and a failed update returns before any
        ' delete is sent.
        ServerReply = Await proxy.UpdateEventExtraListToSyncAsync(True, UpdatedItemList)
        If ServerReply.Success = False Then
          Return ServerReply
        End If
      End If

      ' Remove any items found in Deleted List
      If UpdatedItemKeyList.Count > 0 Then
        ServerReply = Await proxy.DeleteEventExtraListToSyncAsync(True, UpdatedItemKeyList)

        If ServerReply.Success = False Then
          Return ServerReply
        End If
      End If

      ' Carry out Processes after update
      For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())

        ServerReply = Await vm.AfterUpdateUserCodeAsync()

        If ServerReply.Success = False Then
          Return ServerReply
        End If

      Next

      ' Flag that the base system that we have moved on a step.
      If RootViewModel IsNot Nothing Then
        ' Progress moves by one per call however many items were saved, matching the single
        ' stage added by IncrementUpdateStages.
        Me.RootViewModel.UpdateProgress += 1
      End If
    End If

    For Each vm In Me.VmList
      ServerReply = Await vm.AfterUpdateProcessUserCodeAsync()

      If ServerReply.Success = False Then
        ' A failure here returns before changes are accepted, so records already saved on the
        ' server keep their pending state locally; only this item's Modified flag is cleared.
        vm.Modified = False
        Return ServerReply
      End If
    Next


    ' Accept the current items into the default state
    For Each ViewModel In (From Row In Me.VmList Where Row.ItemModelBase IsNot Nothing AndAlso Row.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

      ' AcceptAllChanges must stay after the sync loops above, because those loops read each
      ' item's pending object state to decide what to send; accepting first would change what
      ' they see.
      ViewModel.ItemModel.AcceptAllChanges()

      If ViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
        Me.VmList.Remove(ViewModel)
      End If

    Next

    ' Returns the reply of the last hook or server call that ran, or the initial reply when the
    ' list is empty.
    Return ServerReply


  End Function

#End Region


#End Region

#Region "Overridable Instructions"

  ''' <summary>
  ''' Loads the Lookup Table items that are required by the programmer. If the default code has been changed
  ''' to include additional tables, or you wish to disable a table from being loaded then alter this routine.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' Loads at most once per collection; failed lookup calls still set LookupsLoaded and leave
    ' empty lists, so they are not retried, and the result is always True.
    If Me.LookupsLoaded = False Then

      ' A dependency collection reads its lookups from the parent, so only the flag is set.
      If Me.IsDependancyViewModel = False Then
        Dim LedgerCodeReply = Await (New Tortenix.Xperios.DataProxy.LedgerCodeProxy(Me.UseMaster, False)).LedgerCodeLookupAsync("")

        Dim LedgerCodeList As New List(Of LKLedgerCodeViewModel)

        If LedgerCodeReply.Success = True Then
          For Each Model In LedgerCodeReply.ModelList
            LedgerCodeList.Add(New LKLedgerCodeViewModel() With {.LKLedgerCodeModel = Model})
          Next


          Me.LedgerCodeLK = LedgerCodeList
        Else
          Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
        End If

        ' Raised so bound lookup lists and display names refresh once the list is replaced.
        Me.RaisePropertyChanged("AvailableLedgerCodeLK")
        Me.RaisePropertyChanged("LedgerCode_DisplayName")


        Dim VATCodeReply = Await (New Tortenix.Xperios.DataProxy.VATCodeProxy(Me.UseMaster, False)).VATCodeLookupAsync("")

        Dim VATCodeList As New List(Of LKVATCodeViewModel)

        If VATCodeReply.Success = True Then
          For Each Model In VATCodeReply.ModelList
            VATCodeList.Add(New LKVATCodeViewModel() With {.LKVATCodeModel = Model})
          Next


          Me.VATCodeLK = VATCodeList
        Else
          Me.VATCodeLK = New List(Of LKVATCodeViewModel)
        End If

        ' Raised so bound lookup lists and display names refresh once the list is replaced.
        Me.RaisePropertyChanged("AvailableVATCodeLK")
        Me.RaisePropertyChanged("VATCode_DisplayName")


      End If

      Me.LookupsLoaded = True

    End If

    Return True
  End Function


  ''' <summary>
  ''' This routine assumes that a view in the form of a --View is present.
  ''' If this does not exist then you should customise this method to ensure that the correct child records are loaded
  ''' </summary>
  Public Overrides Async Function CurrentListViewModelChangedAsync(Value As EventExtraViewModel) As Task(Of Boolean)

    ' EditItemVisible depends on CurrentListViewModel, so it is raised on every change of
    ' current item.
    Me.RaisePropertyChanged("EditItemVisible")

    ' Update toolbar if set to
    Me.ToolbarCoordinator.RefreshToolbarOnce()

    Return Await MyBase.CurrentListViewModelChangedAsync(Value)

  End Function
#End Region


#Region "Custom Methods"

  Public Async Function ProcessEventExtraCommandAsync(Param As String) As Task(Of Boolean)

  End Function

#End Region


End Class
