' Holds a list of report pupil level view models, fills it from a ReportPupilLevelProxy either as
' lightweight lookup rows or as full models, and saves edits back in batches. Report level and
' report technique lookup lists belong to this collection only when it is not a dependency view
' model; otherwise they are read by property name from the parent view model. Each load path
' builds one ReportPupilLevelViewModel per returned model with this collection as its parent,
' awaits its data load, and then raises change notifications for VmList and VmFilteredList.
' UpdateListAsync runs the items' user hooks around a single list update call, refreshes lookup
' rows, sends sync additions and deletions, then accepts changes and drops deleted items. When a
' RootViewModel is set, it receives UpdateStages and UpdateProgress counts from this collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ReportPupilLevelViewModelCollection
  Inherits ListBaseViewModelCollection(Of ReportPupilLevelViewModel)

  ''' <summary>
  ''' The root, parent and dependency flag are all set before InitialiseViewModel runs, so
  ''' initialisation already sees them. IsDependancyViewModel defaults to True, which makes the
  ''' lookup properties read from ParentViewModel unless a caller passes False.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    MyBase.New()
    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    MyBase.ComplexViewModel = False
    Me.InitialiseViewModel()
  End Sub

#Region " Column Labels "

  ''' <summary>
  ''' Each column label first asks UserGetLabelDsc, which fills retVal by reference and returns True
  ''' when a user-defined label exists. Otherwise the language string for the same key is used, with
  ''' the English text as its default.
  ''' </summary>
  Public ReadOnly Property ReportLevel_ColLabel As String
    Get
      Dim retVal As String = ""
      If Not Me.UserGetLabelDsc("ReportLevel", retVal) Then
        retVal = XperiosLanguage.GetLanguageString("ReportLevel", "Report Level")
      End If
      Return retVal
    End Get
  End Property

  Public ReadOnly Property ReportPupil_ColLabel As String
    Get
      Dim retVal As String = ""
      If Not Me.UserGetLabelDsc("ReportPupil", retVal) Then
        retVal = XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
      End If
      Return retVal
    End Get
  End Property

  Public ReadOnly Property ReportPupilLevel_ColLabel As String
    Get
      Dim retVal As String = ""
      If Not Me.UserGetLabelDsc("ReportPupilLevel", retVal) Then
        retVal = XperiosLanguage.GetLanguageString("ReportPupilLevel", "Report Pupil Level")
      End If
      Return retVal
    End Get
  End Property

  Public ReadOnly Property ReportTechnique_ColLabel As String
    Get
      Dim retVal As String = ""
      If Not Me.UserGetLabelDsc("ReportTechnique", retVal) Then
        retVal = XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")
      End If
      Return retVal
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Increments the Root View Model's update stages based upon the children's updates
  ''' </summary>
  Public Sub IncrementUpdateStages()
    ' Adds at most one stage for the whole collection, however many children changed: three
    ' modified items still add 1, and none add 0. Items without an ItemModelBase are ignored, and
    ' nothing happens when there is no root.
    If Me.RootViewModel Is Nothing Then Return
    If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0 Then
      Me.RootViewModel.UpdateStages += 1
    End If
  End Sub


#Region " Collection Lookups Properties "

#Region " ReportLevel "

  ''' <summary>
  ''' A dependency view model reads the list from its parent by the name "ReportLevelLK". The setter
  ''' always writes the local field, but that field is returned only when this collection is the
  ''' master.
  ''' </summary>
  Public Property ReportLevelLK As List(Of LKReportLevelViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKReportLevelViewModel))("ReportLevelLK")
      Else
        Return Me.m_ReportLevelLK
      End If
    End Get
    Set(value As List(Of LKReportLevelViewModel))
      Me.m_ReportLevelLK = value
    End Set
  End Property
  Private m_ReportLevelLK As List(Of LKReportLevelViewModel)
  ''' <summary>
  ''' The master filters its own full lookup list through FilterLookup using the column name
  ''' "ReportLevel". A dependency view model returns whatever the parent exposes under the same
  ''' property name.
  ''' </summary>
  Public ReadOnly Property AvailableReportLevelLK As List(Of LKReportLevelViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKReportLevelViewModel))("AvailableReportLevelLK")
      Else
        Return Me.FilterLookup(Of LKReportLevelViewModel)("ReportLevel", Me.ReportLevelLK)
      End If
    End Get
  End Property

#End Region

#Region " ReportTechnique "

  ''' <summary>
  ''' Same split as ReportLevelLK: the parent's list for a dependency, the local field only for the
  ''' master.
  ''' </summary>
  Public Property ReportTechniqueLK As List(Of LKReportTechniqueViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKReportTechniqueViewModel))("ReportTechniqueLK")
      Else
        Return Me.m_ReportTechniqueLK
      End If
    End Get
    Set(value As List(Of LKReportTechniqueViewModel))
      Me.m_ReportTechniqueLK = value
    End Set
  End Property
  Private m_ReportTechniqueLK As List(Of LKReportTechniqueViewModel)
  ''' <summary>
  ''' The master filters its own technique list with the column name "ReportTechnique"; a dependency
  ''' defers to the parent.
  ''' </summary>
  Public ReadOnly Property AvailableReportTechniqueLK As List(Of LKReportTechniqueViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKReportTechniqueViewModel))("AvailableReportTechniqueLK")
      Else
        Return Me.FilterLookup(Of LKReportTechniqueViewModel)("ReportTechnique", Me.ReportTechniqueLK)
      End If
    End Get
  End Property

#End Region

#End Region

  ''' <summary>
  ''' Get all entries from the ReportPupilLevelProxy that match the predicates supplied into the ViewModelList
  ''' </summary>
  ''' <param name="Predicate"></param>
  ''' <param name="ClearList"></param>
  ''' <returns></returns>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is emptied before the fetch, so a failed reply leaves it empty when ClearList is
    ' True.
    If ClearList Then
      Me.VmList.Clear()
    End If
    ' The Using block disposes the proxy after the loop, including on the early return for a
    ' failed reply.
    Using DAC As New ReportPupilLevelProxy(Me.UseMaster, False)
      Dim ServerGetReply As ServerLKModelListReplyContext(Of LKReportPupilLevelModel) = Await DAC.ReportPupilLevelLookupAsync(Predicate)
      If Not ServerGetReply.Success Then Return ServerGetReply.ToServerReplyContext
      ' Add any items returned to the viewmodel list
      For Each LKReportPupilLevelModel As LKReportPupilLevelModel In ServerGetReply.ModelList
        ' Lookup rows pass Nothing for the full model and fill only the LK view model. Nothing in
        ' this method adds the item to VmList; it is given this collection as its parent and its
        ' data load is awaited.
        Await New ReportPupilLevelViewModel(Me, True, Nothing, New LKReportPupilLevelViewModel() With {.LKReportPupilLevelModel = LKReportPupilLevelModel}, False).InitialiseDataloadAsync
      Next
    End Using
    ' Reapplies the current record after the rows are built, positioning by object value.
    Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.ObjectValue)
    ' Return a success message
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Get all entries from the ReportPupilLevelProxy that match the predicates supplied into the ViewModelList
  ''' </summary>
  ''' <param name="ReportLevel"></param>
  ''' <param name="ClearList"></param>
  ''' <returns></returns>
  Public Async Function GetLookupByReportLevelAsync(ReportLevel As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' With ClearList True the list is replaced by the reply; with False the reply is merged in.
    If ClearList Then
      Me.VmList.Clear()
    End If
    Using DAC As New ReportPupilLevelProxy(Me.UseMaster, False)
      Dim ServerGetReply As ServerLKModelListReplyContext(Of LKReportPupilLevelModel) = Await DAC.ReportPupilLevelLookupByReportLevelAsync(ReportLevel)
      ' A failed reply returns at once, after the list may already have been cleared.
      If Not ServerGetReply.Success Then Return ServerGetReply.ToServerReplyContext
      ' Add any items returned to the viewmodel list - only if not already there
      For Each LKReportPupilLevelModel As LKReportPupilLevelModel In ServerGetReply.ModelList
        ' When appending, rows whose ReportPupilLevel key is already listed are skipped. Example:
        ' the list holds key A and the reply has A and B, so only B is added. After a clear the
        ' list is empty, so the check is bypassed.
        If Not ClearList AndAlso Me.VmList.Any(Function(x) x.ReportPupilLevel = LKReportPupilLevelModel.ReportPupilLevel) Then Continue For
        Await New ReportPupilLevelViewModel(Me, True, Nothing, New LKReportPupilLevelViewModel() With {.LKReportPupilLevelModel = LKReportPupilLevelModel}, False).InitialiseDataloadAsync
      Next
    End Using
    ' Return a success message
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Get all entries from the ReportPupilLevelProxy that match the predicates supplied into the ViewModelList
  ''' </summary>
  ''' <param name="ReportPupil"></param>
  ''' <param name="ClearList"></param>
  ''' <returns></returns>
  Public Async Function GetLookupByReportPupilAsync(ReportPupil As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then
      Me.VmList.Clear()
    End If
    Using DAC As New ReportPupilLevelProxy(Me.UseMaster, False)
      Dim ServerGetReply As ServerLKModelListReplyContext(Of LKReportPupilLevelModel) = Await DAC.ReportPupilLevelLookupByReportPupilAsync(ReportPupil)
      If Not ServerGetReply.Success Then Return ServerGetReply.ToServerReplyContext
      ' Add any items returned to the viewmodel list - only if not already there
      For Each LKReportPupilLevelModel As LKReportPupilLevelModel In ServerGetReply.ModelList
        ' Same key check as the report level variant, so appending by pupil never lists the same
        ' ReportPupilLevel twice.
        If Not ClearList AndAlso Me.VmList.Any(Function(x) x.ReportPupilLevel = LKReportPupilLevelModel.ReportPupilLevel) Then Continue For
        Await New ReportPupilLevelViewModel(Me, True, Nothing, New LKReportPupilLevelViewModel() With {.LKReportPupilLevelModel = LKReportPupilLevelModel}, False).InitialiseDataloadAsync
      Next
    End Using
    ' Return a success message
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Get all entries from the ReportPupilLevelProxy that match the predicates supplied into the ViewModelList
  ''' </summary>
  ''' <param name="ReportTechnique"></param>
  ''' <param name="ClearList"></param>
  ''' <returns></returns>
  Public Async Function GetLookupByReportTechniqueAsync(ReportTechnique As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then
      Me.VmList.Clear()
    End If
    Using DAC As New ReportPupilLevelProxy(Me.UseMaster, False)
      Dim ServerGetReply As ServerLKModelListReplyContext(Of LKReportPupilLevelModel) = Await DAC.ReportPupilLevelLookupByReportTechniqueAsync(ReportTechnique)
      If Not ServerGetReply.Success Then Return ServerGetReply.ToServerReplyContext
      ' Add any items returned to the viewmodel list - only if not already there
      For Each LKReportPupilLevelModel As LKReportPupilLevelModel In ServerGetReply.ModelList
        ' Same key check, applied to rows returned for a report technique.
        If Not ClearList AndAlso Me.VmList.Any(Function(x) x.ReportPupilLevel = LKReportPupilLevelModel.ReportPupilLevel) Then Continue For
        Await New ReportPupilLevelViewModel(Me, True, Nothing, New LKReportPupilLevelViewModel() With {.LKReportPupilLevelModel = LKReportPupilLevelModel}, False).InitialiseDataloadAsync
      Next
    End Using
    ' Return a success message
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Get all entries from the ReportPupilLevelProxy that match the predicates supplied into the ViewModelList
  ''' </summary>
  ''' <param name="ReportPupil"></param>
  ''' <param name="ReportTechnique"></param>
  ''' <param name="ClearList"></param>
  ''' <returns></returns>
  Public Async Function GetLookupByReportPupilReportTechniqueAsync(ReportPupil As Guid, ReportTechnique As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then
      Me.VmList.Clear()
    End If
    Using DAC As New ReportPupilLevelProxy(Me.UseMaster, False)
      Dim ServerGetReply As ServerLKModelListReplyContext(Of LKReportPupilLevelModel) = Await DAC.ReportPupilLevelLookupByReportPupilReportTechniqueAsync(ReportPupil, ReportTechnique)
      If Not ServerGetReply.Success Then Return ServerGetReply.ToServerReplyContext
      ' Add any items returned to the viewmodel list
      For Each LKReportPupilLevelModel As LKReportPupilLevelModel In ServerGetReply.ModelList
        ' This variant has no key check: with ClearList False every returned row is added, even if
        ' its ReportPupilLevel is already listed.
        Await New ReportPupilLevelViewModel(Me, True, Nothing, New LKReportPupilLevelViewModel() With {.LKReportPupilLevelModel = LKReportPupilLevelModel}, False).InitialiseDataloadAsync
      Next
    End Using
    ' Return a success message
    Return New ServerReplyContext
  End Function

#Region " Load Items "

  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    ' The list is cleared only when the reply succeeds and carries a model. A failed reply or a
    ' missing model leaves the current list as it was.
    Dim ServerGetReply As ServerModelReplyContext(Of ReportPupilLevelModel) = Await New ReportPupilLevelProxy(Me.UseMaster, False).GetReportPupilLevelModelAsync(ID)
    If ServerGetReply.Success AndAlso ServerGetReply.Model IsNot Nothing Then
      Me.VmList.Clear()
      ' Create the list items
      Await New ReportPupilLevelViewModel(Me, True, ServerGetReply.Model, Nothing, False).InitialiseDataloadAsync

      ' Only the master loads lookups. LoadLookupsAsync returns True straight away once
      ' LookupsLoaded is set, so repeated calls reuse the lists already loaded.
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync
      End If

      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If

    ' The typed reply is returned as is, so a failure reaches the caller unchanged.
    Return ServerGetReply

  End Function

  ''' <summary>
  ''' Paging: Offset 0 clears the list, and any other offset appends. For example, Offset 0 with
  ''' Take 50 replaces the list, and Offset 50 with Take 50 appends the next page. Archived rows
  ''' follow the shared XperiosViewModel.IncludeArchive setting.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    Using DAC As New ReportPupilLevelProxy(Me.UseMaster, False)

      Dim ServerGetReply As ServerModelListReplyContext(Of ReportPupilLevelModel) = Await DAC.GetReportPupilLevelModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      Await Me.LoadListAsync(ServerGetReply, Offset = 0)

      Return ServerGetReply.ToServerReplyContext

    End Using

  End Function

  ''' <summary>
  ''' ClearList defaults to False here, so repeated calls accumulate rows without any key check.
  ''' Lookups are loaded for the master only after the list has been filled.
  ''' </summary>
  Public Async Function GetItemsByReportLevelAsync(ReportLevel As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilLevelModel))
    Dim ServerGetReply As ServerModelListReplyContext(Of ReportPupilLevelModel) = Await New ReportPupilLevelProxy(Me.UseMaster, False).GetReportPupilLevelModelListByReportLevelAsync(ReportLevel)
    Await Me.LoadListAsync(ServerGetReply, ClearList)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If
    Return ServerGetReply
  End Function
  ''' <summary>
  ''' Loads full models for one pupil, with the same append default and master-only lookup load.
  ''' </summary>
  Public Async Function GetItemsByReportPupilAsync(ReportPupil As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilLevelModel))
    Dim ServerGetReply As ServerModelListReplyContext(Of ReportPupilLevelModel) = Await New ReportPupilLevelProxy(Me.UseMaster, False).GetReportPupilLevelModelListByReportPupilAsync(ReportPupil)
    Await Me.LoadListAsync(ServerGetReply, ClearList)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If
    Return ServerGetReply
  End Function
  ''' <summary>
  ''' Loads full models for one technique, with the same append default and master-only lookup load.
  ''' </summary>
  Public Async Function GetItemsByReportTechniqueAsync(ReportTechnique As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilLevelModel))
    Dim ServerGetReply As ServerModelListReplyContext(Of ReportPupilLevelModel) = Await New ReportPupilLevelProxy(Me.UseMaster, False).GetReportPupilLevelModelListByReportTechniqueAsync(ReportTechnique)
    Await Me.LoadListAsync(ServerGetReply, ClearList)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If
    Return ServerGetReply
  End Function
  ''' <summary>
  ''' Filters on both pupil and technique, with the same append default and master-only lookup load.
  ''' </summary>
  Public Async Function GetItemsByReportPupilReportTechniqueAsync(ReportPupil As Guid, ReportTechnique As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPupilLevelModel))
    Dim ServerGetReply As ServerModelListReplyContext(Of ReportPupilLevelModel) = Await New ReportPupilLevelProxy(Me.UseMaster, False).GetReportPupilLevelModelListByReportPupilReportTechniqueAsync(ReportPupil, ReportTechnique)
    Await Me.LoadListAsync(ServerGetReply, ClearList)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If
    Return ServerGetReply
  End Function

  ''' <summary>
  ''' On a failed reply nothing changes: the list is not cleared and no notifications are raised.
  ''' ClearList defaults to True here, unlike the public GetItemsBy methods that call it.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ReportPupilLevelModel), Optional ClearList As Boolean = True) As Task
    If ServerReply.Success Then
      If ClearList Then
        Me.VmList.Clear()
      End If
      For Each Model As ReportPupilLevelModel In ServerReply.ModelList
        Await New ReportPupilLevelViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync
      Next
      ' Update the current list
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If
  End Function

  Public Async Function LoadDependantListAsync(ItemList As List(Of ReportPupilLevelModel)) As Task
    For Each Item As ReportPupilLevelModel In ItemList
      ' Merges by ReportPupilLevel key. An existing view model has its ItemModel replaced, and an
      ' unknown key gets a new view model. Listed items that are absent from ItemList stay in the
      ' list.
      Dim vm As ReportPupilLevelViewModel = Me.VmList.Where(Function(x) x.ReportPupilLevel = Item.ReportPupilLevel).FirstOrDefault
      If vm Is Nothing Then
        vm = New ReportPupilLevelViewModel(Me, True, Item, Nothing, False)
      Else
        vm.ItemModel = Item
      End If
      ' Both reused and new view models are reinitialised and then load their linked tables, in
      ' that order.
      Await vm.InitialiseDataloadAsync
      Await vm.GetLinkedTablesAsync
    Next
  End Function

#End Region

#Region " Update "

  ''' <summary>
  ''' Saves all changes made here... all at once...
  ''' </summary>
  ''' <returns></returns>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.UserDefault) As Task(Of ServerReplyContext)

    ' New DAC for this function
    Dim retVal As New ServerReplyContext
    ' Item is declared once because it is reused as the loop variable across all the save loops
    ' below.
    Dim Item As ReportPupilLevelViewModel
    ' A single proxy serves every server call in this save.
    Dim DAC As New ReportPupilLevelProxy(Me.UseMaster, False)

    ' Create the SDTs for the viewmodels that we are about to save
    Dim LKReportPupilLevelList As New List(Of ReportPupilLevelModel)
    ' Two batches for the sync calls: full models for additions and modifications, and keys alone
    ' for deletions.
    Dim Keys As New List(Of Guid)
    ' Perform the pre update routines
    For Each Item In Me.VmList
      ' The process hook runs on every item, whatever its state. The first failure aborts the save
      ' before anything is sent to the server.
      retVal = Await Item.BeforeUpdateProcessUserCodeAsync
      If Not retVal.Success Then Return retVal
    Next
    ' Perform the BeforeUpdate routines
    For Each Item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      ' The BeforeUpdate hook runs only for items that need an update under the requested
      ' ObjectStateAction.
      retVal = Await Item.BeforeUpdateUserCodeAsync
      If Not retVal.Success Then Return retVal
    Next Item
    'With the item list Update all records... needs conversion to Basic/Extended Model
    Dim ItemList As List(Of ReportPupilLevelModel) = Me.VmList.Where(Function(ReportPupilLevelViewModel) ReportPupilLevelViewModel.ItemModelBase IsNot Nothing AndAlso ReportPupilLevelViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ReportPupilLevelViewModel) ReportPupilLevelViewModel.ItemModel).ToList
    ' When nothing needs saving, every server call and the UpdateProgress increment are skipped,
    ' and only the post-update hooks and change acceptance run.
    If ItemList.Count > 0 Then
      retVal = Await DAC.UpdateReportPupilLevelModelListAsync(ItemList)
      If Not retVal.Success Then Return retVal
      If retVal.Success Then
        ' Refresh the lookup details of the saved items
        For Each Item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          ' After the list update, each added or modified item re-fetches its lookup row, one call
          ' per item. A failed fetch or a missing model leaves the old lookup row in place without
          ' failing the save.
          Dim ServerGetReply As ServerLKModelReplyContext(Of LKReportPupilLevelModel) = Await DAC.ReportPupilLevelLookupItemAsync(Item.ReportPupilLevel)
          If ServerGetReply.Success AndAlso Item.LKReportPupilLevelViewModel IsNot Nothing AndAlso ServerGetReply.Model IsNot Nothing Then
            Item.LKReportPupilLevelViewModel.LKReportPupilLevelModel = ServerGetReply.Model
          End If
        Next
      Else
        Return retVal
      End If

      ' ... do the additions & Collect together the deletes
      For Each Item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        ' Only items with a lookup view model whose ModifyProperties is True join the sync
        ' batches. Added or modified items are copied as new models carrying the four key fields,
        ' and deleted items contribute only their key.
        If Item.LKReportPupilLevelViewModel IsNot Nothing AndAlso Item.LKReportPupilLevelViewModel.ModifyProperties Then
          If Item.ItemModel.IsAddedOrModified Then
            ' Add the ModelList
            LKReportPupilLevelList.Add(New ReportPupilLevelModel With {
              .ReportPupilLevel = Item.ReportPupilLevel,
              .ReportPupil = Item.ReportPupil,
              .ReportTechnique = Item.ReportTechnique,
              .ReportLevel = Item.ReportLevel
            })
          ElseIf Item.ItemModelBase.IsDeleted Then
            ' Add the Keys List
            Keys.Add(Item.ReportPupilLevel)
          End If
        End If
      Next

      ' Save additions & modifications
      If LKReportPupilLevelList.Count > 0 Then
        ' Additions are synced before deletions, and a failure here returns before the deletions
        ' are sent.
        retVal = Await DAC.UpdateReportPupilLevelListToSyncAsync(True, LKReportPupilLevelList)
        If Not retVal.Success Then Return retVal
      End If
      ' Save deletes as a single call
      If Keys.Count > 0 Then
        ' Every collected key is deleted in a single call.
        retVal = Await DAC.DeleteReportPupilLevelListToSyncAsync(True, Keys)
        If Not retVal.Success Then Return retVal
      End If

      For Each Item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        ' AfterUpdate runs for items that report a completed addition, modification or deletion,
        ' and stops at the first failure.
        retVal = Await Item.AfterUpdateUserCodeAsync
        If Not retVal.Success Then Return retVal
      Next

      ' Increment count as have done one record
      If Me.RootViewModel IsNot Nothing Then
        ' Progress grows by one for each collection saved, not for each record.
        Me.RootViewModel.UpdateProgress += 1
      End If

    End If

    ' Perform the post update routines
    For Each Item In Me.VmList
      ' The process hook runs on every item. On failure, that item's Modified flag is reset and
      ' the save returns, so later items skip this hook and no changes are accepted.
      retVal = Await Item.AfterUpdateProcessUserCodeAsync
      If Not retVal.Success Then
        Item.Modified = False
        Return retVal
      End If
    Next

    ' ToList takes a snapshot, because removing deleted items from VmList while iterating the live
    ' Where query would disturb the enumeration. Items whose state still reads Deleted after
    ' AcceptAllChanges are removed from the list.
    For Each Item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      Item.ItemModel.AcceptAllChanges()
      If Item.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        Me.VmList.Remove(Item)
      End If
    Next

    ' Returns the reply from the last call made, or a new context when the list is empty.
    Return retVal

  End Function

#End Region

#Region " Dependancy Lookups "

  ''' <summary>
  ''' If this is being called, then this is the master view model as all other
  ''' view models will call their parents for the lookup values.
  ''' </summary>
  ''' <returns></returns>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' Once loaded, the lookups are never fetched again. A dependency view model fetches nothing
    ' but is still marked loaded, since its lookup properties read from the parent. The method
    ' returns True in every case.
    If Me.LookupsLoaded Then Return True
    ' Only load for master records
    If Me.IsDependancyViewModel = False Then
      'Load all the Lookups for this object
      Dim ServerGetReply As ServerLKModelListReplyContext(Of LKReportLevelModel) = Await New ReportLevelProxy(Me.UseMaster, False).ReportLevelLookupAsync("")
      Dim tmpDataList As New List(Of LKReportLevelViewModel)
      If ServerGetReply.Success Then
        For Each Item As LKReportLevelModel In ServerGetReply.ModelList
          tmpDataList.Add(New LKReportLevelViewModel() With {.LKReportLevelModel = Item})
        Next
        Me.ReportLevelLK = tmpDataList
      Else
        Me.ReportLevelLK = New List(Of LKReportLevelViewModel)
      End If
      Me.RaisePropertyChanged("AvailableReportLevelLK")
      ' Refreshes the bound display name property by its name once the new lookup list is in
      ' place.
      Me.RaisePropertyChanged("ReportLevel_DisplayName")
      ' Report techniques load the same way, and only after the report levels have finished.
      Dim ServerGetReply1 As ServerLKModelListReplyContext(Of LKReportTechniqueModel) = Await New ReportTechniqueProxy(Me.UseMaster, False).ReportTechniqueLookupAsync("")
      Dim tmpDataList1 As New List(Of LKReportTechniqueViewModel)
      If ServerGetReply1.Success Then
        For Each Item As LKReportTechniqueModel In ServerGetReply1.ModelList
          tmpDataList1.Add(New LKReportTechniqueViewModel() With {.LKReportTechniqueModel = Item})
        Next
        Me.ReportTechniqueLK = tmpDataList1
      Else
        Me.ReportTechniqueLK = New List(Of LKReportTechniqueViewModel)
      End If
      Me.RaisePropertyChanged("AvailableReportTechniqueLK")
      Me.RaisePropertyChanged("ReportTechnique_DisplayName")
    End If

    Me.LookupsLoaded = True

    Return True

  End Function

  ''' <summary>
  ''' Builds one lookup-backed view model for ID, stores it in the reply, and makes it the current
  ''' list item. On a failed fetch only the error context is copied, and no view model is created.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ReportPupilLevelViewModel))
    Dim retVal As New ServerObjectReplyContext(Of ReportPupilLevelViewModel)
    Using DAC As New ReportPupilLevelProxy(Me.UseMaster, False)
      Dim ServerGetReply As ServerLKModelReplyContext(Of LKReportPupilLevelModel) = Await DAC.ReportPupilLevelLookupItemAsync(ID)
      If Not ServerGetReply.Success Then
        retVal.SetError(ServerGetReply.ErrorContext, "")
        Return retVal
      End If
      Dim ItemModel As New ReportPupilLevelViewModel(Me, True, Nothing, New LKReportPupilLevelViewModel With {.LKReportPupilLevelModel = ServerGetReply.Model}, False)
      Await ItemModel.InitialiseDataloadAsync
      retVal.ReplyObject = ItemModel
      ' The reply object is set before the item becomes current, so it is already populated while
      ' SetCurrentListItemAsync runs.
      Await Me.SetCurrentListItemAsync(ItemModel)
    End Using
    Return retVal
  End Function
#End Region

End Class
