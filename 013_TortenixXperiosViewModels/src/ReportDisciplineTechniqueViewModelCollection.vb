' Wraps report discipline technique records in a list of view models, loading them through
' ReportDisciplineTechniqueProxy as full models, as lookup models, paged, or filtered by report
' discipline or report technique, and saving their changes back. IsDependancyViewModel sets where
' lookup data comes from: a dependency collection reads its lookup lists from ParentViewModel by
' property name, while a standalone collection fetches them itself in LoadLookupsAsync. Saving
' happens in UpdateListAsync, which runs the per-item user-code hooks around one batched update,
' refreshes lookup models, pushes sync lists and accepts changes. IncrementUpdateStages and
' UpdateListAsync together move RootViewModel's progress counters by matching amounts.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The items of this collection are created with this collection as their first constructor
''' argument; the load methods below never add items to VmList themselves.
''' </summary>
Public Class ReportDisciplineTechniqueViewModelCollection
  Inherits ListBaseViewModelCollection(Of ReportDisciplineTechniqueViewModel)

#Region " Constructors "

  Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                 ByVal ParentViewModel As IUpdateableViewModel, _
                 Optional ByVal IsDependancyViewModel As Boolean = True)

    ' Fields are assigned before InitialiseViewModel runs.
    Me.SetRootViewModel(RootViewModel)
    ' Set ParentViewModel that contains this collection
    Me.ParentViewModel = ParentViewModel
    ' Defaults to True, so unless told otherwise the lookup properties read from ParentViewModel
    ' and LoadLookupsAsync fetches nothing.
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False

    ' Initialise ViewModel
    InitialiseViewModel()
  End Sub

#End Region

#Region " Column Label Properties "
  ''' <summary>
  ''' Each column label first asks UserGetLabelDsc for a label under the column key; when that
  ''' returns False, Result is replaced by the XperiosLanguage string for the same key.
  ''' </summary>
  Public ReadOnly Property Archive_ColLabel() As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("Archive", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property Position_ColLabel() As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("Position", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("Position", "Position")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ReportDiscipline_ColLabel() As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ReportDiscipline", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ReportDisciplineTechnique_ColLabel() As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ReportDisciplineTechnique", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("ReportDisciplineTechnique", "Report Discipline Technique")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ReportTechnique_ColLabel() As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ReportTechnique", Result) = False Then
        Result = XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")
      End If
      Return Result
    End Get
  End Property

#End Region

#Region " Increment Update Stages "

  '''<summary>
  ''' IncrementUpdateStages is used to provide the Update Progress bar with an incremental value of 1 per update stage.
  ''' This collection effects 1 stages:
  ''' 1 : The deletion of rows from the database.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    ' increment update stages for the update progress bar to be updated correctly
    If Me.RootViewModel IsNot Nothing Then
      ' Count is used as a Boolean here, so any nonzero count is True; with three changed rows or
      ' one, UpdateStages still rises by exactly 1, matching the single UpdateProgress step in
      ' UpdateListAsync.
      If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count Then
        Me.RootViewModel.UpdateStages += 1
      End If
    End If

  End Sub

#End Region

#Region " Lookup Lists "

  ''' <summary>
  ''' Backing store that is read only when this is not a dependency collection; LoadLookupsAsync
  ''' fills it.
  ''' </summary>
  Private m_ReportTechniqueLK As List(Of LKReportTechniqueViewModel)

  Public Property ReportTechniqueLK() As List(Of LKReportTechniqueViewModel)
    Get
      ' A dependency collection reads the parent's list by property name, so a value written
      ' through the setter is stored but not returned by this getter.
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKReportTechniqueViewModel))("ReportTechniqueLK")
      Else
        Return Me.m_ReportTechniqueLK
      End If
    End Get
    Set(ByVal value As List(Of LKReportTechniqueViewModel))
      Me.m_ReportTechniqueLK = value
    End Set
  End Property


  Public ReadOnly Property AvailableReportTechniqueLK() As List(Of LKReportTechniqueViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKReportTechniqueViewModel))("AvailableReportTechniqueLK")
      Else
        ' Standalone collections narrow the full ReportTechniqueLK list with FilterLookup on the
        ' ReportTechnique column; the parent supplies the already narrowed list in the dependency
        ' case.
        Return Me.FilterLookup(Of LKReportTechniqueViewModel)("ReportTechnique", ReportTechniqueLK)
      End If
    End Get
  End Property

#End Region

#Region " GET Items - Single or List "

  ''' <summary>
  ''' Builds one item from lookup data only: the view model is created with no item model and a
  ''' lookup view model wrapping the server's lookup record, then made the current list item.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ReportDisciplineTechniqueViewModel))
    Dim Reply As New ServerObjectReplyContext(Of ReportDisciplineTechniqueViewModel)
    Using Proxy As New ReportDisciplineTechniqueProxy(Me.UseMaster)
      '
      ' Lookup ViewModel
      '
      Dim ReportDisciplineTechniqueLK As ServerLKModelReplyContext(Of LKReportDisciplineTechniqueModel) = Await Proxy.ReportDisciplineTechniqueLookupItemAsync(ID)
      ' On failure the reply carries the proxy's error and ReplyObject stays unset, and the
      ' current item is not changed.
      If ReportDisciplineTechniqueLK.Success = False Then
        Reply.SetError(ReportDisciplineTechniqueLK.ErrorContext)
        Return Reply
      End If

      Dim ReportDisciplineTechnique As New ReportDisciplineTechniqueViewModel(Me, True, Nothing, New LKReportDisciplineTechniqueViewModel() With {.LKReportDisciplineTechniqueModel = ReportDisciplineTechniqueLK.Model})

      Await ReportDisciplineTechnique.InitialiseDataloadAsync

      Reply.ReplyObject = ReportDisciplineTechnique
      ' Setting the current item follows data loading, so the item is fully initialised when it
      ' becomes current.
      Await Me.SetCurrentListItemAsync(ReportDisciplineTechnique)

    End Using

    Return Reply
  End Function


  ''' <summary>
  ''' Predicate is passed straight to the proxy lookup; an empty string is the default.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the server call, so when ClearList is True and the call fails the
    ' caller is left with an empty list.
    If ClearList Then Me.VmList.Clear()
    Using Proxy As New ReportDisciplineTechniqueProxy(Me.UseMaster)
      '
      ' List of ViewModels
      '
      Dim ReportDisciplineTechniqueLKList As ServerLKModelListReplyContext(Of LKReportDisciplineTechniqueModel) = Await Proxy.ReportDisciplineTechniqueLookupAsync(Predicate)
      If ReportDisciplineTechniqueLKList.Success = False Then Return ReportDisciplineTechniqueLKList.ToServerReplyContext

      For Each ReportDisciplineTechniqueLK As LKReportDisciplineTechniqueModel In ReportDisciplineTechniqueLKList.ModelList
        Dim ReportDisciplineTechnique As New ReportDisciplineTechniqueViewModel(Me, True, Nothing, New LKReportDisciplineTechniqueViewModel() With {.LKReportDisciplineTechniqueModel = ReportDisciplineTechniqueLK})
        Await ReportDisciplineTechnique.InitialiseDataloadAsync
      Next
    End Using

    ' Only this lookup loader calls RefreshCollectionList; the By-discipline and By-technique
    ' variants end without it.
    Me.RefreshCollectionList()

    Return New ServerReplyContext()
  End Function


  Public Async Function GetLookupByReportDisciplineAsync(ByVal ReportDiscipline As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then Me.VmList.Clear()
    Using Proxy As New ReportDisciplineTechniqueProxy(Me.UseMaster)
      '
      ' List of ViewModels
      '
      Dim ReportDisciplineTechniqueLKList As ServerLKModelListReplyContext(Of LKReportDisciplineTechniqueModel) = Await Proxy.ReportDisciplineTechniqueLookupByReportDisciplineAsync(ReportDiscipline)
      If ReportDisciplineTechniqueLKList.Success = False Then Return ReportDisciplineTechniqueLKList.ToServerReplyContext

      For Each ReportDisciplineTechniqueLK As LKReportDisciplineTechniqueModel In ReportDisciplineTechniqueLKList.ModelList
        ' When appending, rows whose key is already in VmList are skipped; with A and B loaded and
        ' the server returning B and C, only C is created.
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ReportDisciplineTechnique = ReportDisciplineTechniqueLK.ReportDisciplineTechnique) Then Continue For

        Dim ReportDisciplineTechnique As New ReportDisciplineTechniqueViewModel(Me, True, Nothing, New LKReportDisciplineTechniqueViewModel() With {.LKReportDisciplineTechniqueModel = ReportDisciplineTechniqueLK})
        Await ReportDisciplineTechnique.InitialiseDataloadAsync
      Next
    End Using

    Return New ServerReplyContext()
  End Function


  Public Async Function GetLookupByReportTechniqueAsync(ByVal ReportTechnique As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then Me.VmList.Clear()
    Using Proxy As New ReportDisciplineTechniqueProxy(Me.UseMaster)
      '
      ' List of ViewModels
      '
      Dim ReportDisciplineTechniqueLKList As ServerLKModelListReplyContext(Of LKReportDisciplineTechniqueModel) = Await Proxy.ReportDisciplineTechniqueLookupByReportTechniqueAsync(ReportTechnique)
      If ReportDisciplineTechniqueLKList.Success = False Then Return ReportDisciplineTechniqueLKList.ToServerReplyContext

      For Each ReportDisciplineTechniqueLK As LKReportDisciplineTechniqueModel In ReportDisciplineTechniqueLKList.ModelList
        ' Same de-duplication by ReportDisciplineTechnique key as the discipline-based lookup
        ' above.
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ReportDisciplineTechnique = ReportDisciplineTechniqueLK.ReportDisciplineTechnique) Then Continue For

        Dim ReportDisciplineTechnique As New ReportDisciplineTechniqueViewModel(Me, True, Nothing, New LKReportDisciplineTechniqueViewModel() With {.LKReportDisciplineTechniqueModel = ReportDisciplineTechniqueLK})
        Await ReportDisciplineTechnique.InitialiseDataloadAsync
      Next
    End Using

    Return New ServerReplyContext()
  End Function

  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
    '
    ' Get item from database
    '
    Dim ReportDisciplineTechniqueReply As ServerModelReplyContext(Of ReportDisciplineTechniqueModel) = Await New ReportDisciplineTechniqueProxy(Me.UseMaster).GetReportDisciplineTechniqueModelAsync(ID)
    ' A failed call or a missing model returns the reply as is and leaves VmList untouched, so a
    ' successful reply with no model still keeps the old list.
    If ReportDisciplineTechniqueReply.Success = False OrElse ReportDisciplineTechniqueReply.Model Is Nothing Then
      Return ReportDisciplineTechniqueReply
    Else
      ' A found item replaces the whole list, leaving this single record.
      Me.VmList.Clear()
      Await New ReportDisciplineTechniqueViewModel(Me, True, ReportDisciplineTechniqueReply.Model).InitialiseDataloadAsync
      ' Only standalone collections load their own lookups; dependency collections rely on the
      ' parent's.
      If Me.IsDependancyViewModel = False Then
        With Me
          .LookupsLoaded = Await Me.LoadLookupsAsync
        End With
      End If
      ' Both list properties are raised so bindings to the raw and the filtered list refresh.
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If

    Return ReportDisciplineTechniqueReply
  End Function

  ''' <summary>
  ''' Offset = 0 means a first page, which clears the list; later pages append, so Offset 0 Take 50
  ''' then Offset 50 Take 50 yields up to 100 items.
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
    Using Proxy As New ReportDisciplineTechniqueProxy(Me.UseMaster)
      '
      ' List of models from the database
      '
      Dim ReportDisciplineTechniqueListReply As ServerModelListReplyContext(Of ReportDisciplineTechniqueModel) = Await Proxy.GetReportDisciplineTechniqueModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      '
      ' List of ViewModels
      '
      Await Me.LoadListAsync(ReportDisciplineTechniqueListReply, Offset = 0)

      ' The typed list reply is narrowed to a plain ServerReplyContext, so callers see success or
      ' error but not the models.
      Return ReportDisciplineTechniqueListReply.ToServerReplyContext()
    End Using
  End Function


  ''' <summary>
  ''' ClearList defaults to False here, unlike the lookup loaders, so repeated calls append and
  ''' LoadListAsync does not de-duplicate by key.
  ''' </summary>
  Public Async Function GetItemsByReportDisciplineAsync(ByVal ReportDiscipline As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechniqueModel))
    '
    ' List of models from the database
    '
    Dim ReportDisciplineTechniqueListReply As ServerModelListReplyContext(Of ReportDisciplineTechniqueModel) = Await New ReportDisciplineTechniqueProxy(Me.UseMaster).GetReportDisciplineTechniqueModelListByReportDisciplineAsync(ReportDiscipline)
    '
    ' List of ViewModels
    '
    Await Me.LoadListAsync(ReportDisciplineTechniqueListReply, ClearList)

    ' Lookups are loaded even when the server call failed; LoadLookupsAsync still returns True.
    If Me.IsDependancyViewModel = False Then
      With Me
        .LookupsLoaded = Await Me.LoadLookupsAsync
      End With
    End If
    Return ReportDisciplineTechniqueListReply
  End Function


  ''' <summary>
  ''' Mirrors GetItemsByReportDisciplineAsync with the filter on report technique instead.
  ''' </summary>
  Public Async Function GetItemsByReportTechniqueAsync(ByVal ReportTechnique As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechniqueModel))
    '
    ' List of models from the database
    '
    Dim ReportDisciplineTechniqueListReply As ServerModelListReplyContext(Of ReportDisciplineTechniqueModel) = Await New ReportDisciplineTechniqueProxy(Me.UseMaster).GetReportDisciplineTechniqueModelListByReportTechniqueAsync(ReportTechnique)
    '
    ' List of ViewModels
    '
    Await Me.LoadListAsync(ReportDisciplineTechniqueListReply, ClearList)

    If Me.IsDependancyViewModel = False Then
      With Me
        .LookupsLoaded = Await Me.LoadLookupsAsync
      End With
    End If
    Return ReportDisciplineTechniqueListReply
  End Function


#End Region

#Region " Load Functions "

  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ReportDisciplineTechniqueModel), Optional ByVal ClearList As Boolean = True) As Task
    ' A failed reply exits before clearing, so the existing items survive a failed load.
    If ServerReply.Success = False Then Exit Function
    '
    ' List of ViewModels
    '
    If ClearList Then Me.VmList.Clear()
    For Each ReportDisciplineTechnique In ServerReply.ModelList
      Await New ReportDisciplineTechniqueViewModel(Me, True, ReportDisciplineTechnique).InitialiseDataloadAsync
    Next
    Me.RaisePropertyChanged("VmList")
    Me.RaisePropertyChanged("VmFilteredList")

  End Function


  ''' <summary>
  ''' Merges server models into the current list by ReportDisciplineTechnique key: existing items
  ''' get the new model, missing keys get new view models; items absent from ItemList are kept, and
  ''' no property-changed events are raised.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ReportDisciplineTechniqueModel)) As Task
    For Each ReportDisciplineTechnique In ItemList
      Dim Vm As ReportDisciplineTechniqueViewModel = (From ReportDisciplineTechniqueViewModel In Me.VmList Where ReportDisciplineTechniqueViewModel.ReportDisciplineTechnique = ReportDisciplineTechnique.ReportDisciplineTechnique).FirstOrDefault
      If Vm Is Nothing Then
        Vm = New ReportDisciplineTechniqueViewModel(Me, True, ReportDisciplineTechnique)
      Else
        Vm.ItemModel = ReportDisciplineTechnique
      End If
      ' Both new and reused items go through InitialiseDataloadAsync and then
      ' GetLinkedTablesAsync, in that order.
      Await Vm.InitialiseDataloadAsync
      Await Vm.GetLinkedTablesAsync
    Next

  End Function

#End Region

#Region " Update List Record "

  ''' <summary>
  ''' ObjectStateAction selects which pending states count as needing an update; the default All is
  ''' passed to every IsUpdateRequired check below.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
    Dim Reply As New ServerReplyContext()
    Dim UpdateList As List(Of ReportDisciplineTechniqueModel)
    Dim Proxy As New ReportDisciplineTechniqueProxy(Me.UseMaster)
    Dim AddUpdateList As New List(Of ReportDisciplineTechniqueModel)
    Dim AddDeleteList As New List(Of Guid)
    '
    ' Invoke UserCode BeforeUpdateProcessUserCodeAsync for all viewmodels
    '
    For Each vm In Me.VmList
      ' Process-level hooks run for every item, changed or not, and the first failing reply aborts
      ' before anything is sent to the server.
      Reply = Await vm.BeforeUpdateProcessUserCodeAsync
      If Reply.Success = False Then Return Reply
    Next

    '
    ' Invoke UserCode BeforeUpdateUserCodeAsync for all viewmodels with data changes
    '
    For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      Reply = Await vm.BeforeUpdateUserCodeAsync
      If Reply.Success = False Then Return Reply
    Next

    '
    ' Perform the Update of any changed records
    '
    UpdateList = (From ReportDisciplineTechniqueViewModel In Me.VmList Where ReportDisciplineTechniqueViewModel.ItemModelBase IsNot Nothing AndAlso ReportDisciplineTechniqueViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select ReportDisciplineTechniqueViewModel.ItemModel).ToList
    ' Count is used as a Boolean; with no pending changes the server update, sync, after-update
    ' hooks and progress step are all skipped, and only the process-level after hooks and change
    ' acceptance run.
    If UpdateList.Count Then
      Reply = Await Proxy.UpdateReportDisciplineTechniqueModelListAsync(UpdateList)
      If Reply.Success = False Then Return Reply
      '
      ' Update Lookup Model Properties
      '
      If Reply.Success Then
        ' After a successful save each added or modified item's lookup model is re-read from the
        ' server; a failed or empty lookup reply leaves the old lookup model in place without
        ' failing the update.
        For Each ReportDisciplineTechniqueViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          Dim LKReply = Await Proxy.ReportDisciplineTechniqueLookupItemAsync(ReportDisciplineTechniqueViewModel.ReportDisciplineTechnique)
          If LKReply.Success AndAlso ReportDisciplineTechniqueViewModel.LKReportDisciplineTechniqueViewModel IsNot Nothing AndAlso LKReply.Model IsNot Nothing Then
            ReportDisciplineTechniqueViewModel.LKReportDisciplineTechniqueViewModel.LKReportDisciplineTechniqueModel = LKReply.Model
          End If
        Next
      Else
        Return Reply
      End If

      '
      ' Sync Dependancies
      '
      For Each ReportDisciplineTechniqueViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        ' Only items whose lookup view model has ModifyProperties set take part in the sync; the
        ' rest are saved but not synced.
        If ReportDisciplineTechniqueViewModel.LKReportDisciplineTechniqueViewModel IsNot Nothing AndAlso ReportDisciplineTechniqueViewModel.LKReportDisciplineTechniqueViewModel.ModifyProperties Then
          If ReportDisciplineTechniqueViewModel.ItemModel.IsAddedOrModified Then
            ' A fresh model is built with just the five persisted fields rather than passing the
            ' item model itself to the sync call.
            Dim Update As New ReportDisciplineTechniqueModel() With {.ReportDisciplineTechnique = ReportDisciplineTechniqueViewModel.ReportDisciplineTechnique,
                                                                     .ReportDiscipline = ReportDisciplineTechniqueViewModel.ReportDiscipline,
                                                                     .ReportTechnique = ReportDisciplineTechniqueViewModel.ReportTechnique,
                                                                     .Position = ReportDisciplineTechniqueViewModel.Position,
                                                                     .Archive = ReportDisciplineTechniqueViewModel.Archive}
            AddUpdateList.Add(Update)
          ElseIf ReportDisciplineTechniqueViewModel.ItemModelBase.IsDeleted Then
            AddDeleteList.Add(ReportDisciplineTechniqueViewModel.ReportDisciplineTechnique)
          End If
        End If
      Next
      ' Sync updates are sent before sync deletes, each as one batch, and either failure returns
      ' immediately.
      If AddUpdateList.Count Then
        Reply = Await Proxy.UpdateReportDisciplineTechniqueListToSyncAsync(True, AddUpdateList)
        If Reply.Success = False Then Return Reply
      End If
      If AddDeleteList.Count Then
        Reply = Await Proxy.DeleteReportDisciplineTechniqueListToSyncAsync(True, AddDeleteList)
        If Reply.Success = False Then Return Reply
      End If

      '
      ' Invoke UserCode AfterUpdateUserCodeAsync for all viewmodels with data changes
      '
      For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        Reply = Await vm.AfterUpdateUserCodeAsync
        If Reply.Success = False Then Return Reply
      Next

      '
      ' increment update stages for the update progress bar to be updated correctly
      '
      If Me.RootViewModel IsNot Nothing Then
        ' This single step balances the one stage added by IncrementUpdateStages when any row had
        ' changes.
        Me.RootViewModel.UpdateProgress += 1
      End If
    End If

    '
    ' Invoke UserCode AfterUpdateProcessUserCodeAsync for all viewmodels
    '
    For Each vm In Me.VmList
      Reply = Await vm.AfterUpdateProcessUserCodeAsync
      ' A failing after-process hook clears that item's Modified flag before returning, and the
      ' changes of every item stay unaccepted.
      If Reply.Success = False Then
        vm.Modified = False
        Return Reply
      End If
    Next

    ' ToList takes a snapshot so removing deleted items from VmList inside the loop does not
    ' change the sequence being enumerated.
    For Each ReportDisciplineTechniqueViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      ReportDisciplineTechniqueViewModel.ItemModel.AcceptAllChanges()

      ' Items still in the Deleted state after accepting changes are dropped from the list.
      If ReportDisciplineTechniqueViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
        Me.VmList.Remove(ReportDisciplineTechniqueViewModel)
      End If
    Next

    Return Reply
  End Function

#End Region

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' LookupsLoaded makes this a one-time load, and it is set True for dependency collections too
    ' even though they fetch nothing.
    If Me.LookupsLoaded = False Then
      ' is this the base ViewModel? load all of the lookup sources
      If Me.IsDependancyViewModel = False Then
        '
        ' Get ReportTechnique_LK List
        '
        Dim ReportTechniqueLKList As ServerLKModelListReplyContext(Of LKReportTechniqueModel) = Await New ReportTechniqueProxy(Me.UseMaster).ReportTechniqueLookupAsync()
        Dim ReportTechniqueLKVMList As New List(Of LKReportTechniqueViewModel)
        If ReportTechniqueLKList.Success Then
          For Each ReportTechniqueLK As LKReportTechniqueModel In ReportTechniqueLKList.ModelList
            ReportTechniqueLKVMList.Add(New LKReportTechniqueViewModel() With {.LKReportTechniqueModel = ReportTechniqueLK})
          Next
          Me.ReportTechniqueLK = ReportTechniqueLKVMList
        Else
          ' A failed fetch still produces an empty list rather than Nothing.
          Me.ReportTechniqueLK = New List(Of LKReportTechniqueViewModel) ' require empty list to allow parent to skip check
        End If

        ' Raised so bindings to the filtered list and the technique display name pick up the new
        ' lookup data.
        Me.RaisePropertyChanged("AvailableReportTechniqueLK")
        Me.RaisePropertyChanged("ReportTechnique_DisplayName")

      End If

      Me.LookupsLoaded = True
    End If

    ' The result is True on every path, including a failed lookup fetch, so callers storing it
    ' into LookupsLoaded always mark lookups as loaded.
    Return True
  End Function

End Class
