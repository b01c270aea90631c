' Exposes a list of report-discipline-comment view models, with localised column labels, a
' report-comment lookup table and the async methods that fill, reload and save the list through
' ReportDisciplineCommentProxy. The IsDependancyViewModel flag splits behaviour: when it is True,
' the lookup tables are read from ParentViewModel by property name and LoadLookupsAsync fetches
' nothing. When it is False, this collection loads and filters its own lookups. Loaders either
' build view models from full models (ItemModel) or from lookup models (LKViewModel), and every
' new view model is created with Attach True and then awaited through InitialiseDataloadAsync.
' UpdateListAsync is the save path and runs user-code hooks, the server update, the sync calls and
' the local cleanup in a fixed order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


''' <summary>
''' Holds ReportDisciplineCommentViewModel items in VmList, the list inherited from
''' ListBaseViewModelCollection, and tracks the current item through CurrentListViewModel.
''' </summary>
Public Class ReportDisciplineCommentViewModelCollection
  Inherits ListBaseViewModelCollection(Of ReportDisciplineCommentViewModel)

#Region "Constructors"
  ''' <summary>
  ''' Root, parent and the dependency flag are assigned before InitialiseViewModel is called, so
  ''' they are already set when it runs; IsDependancyViewModel defaults to True, which makes lookups
  ''' come from the parent unless the caller passes False.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel

    MyBase.ComplexViewModel = False

    Me.InitialiseViewModel()

  End Sub

#End Region


#Region " FIELD Properties "

  Public ReadOnly Property Archive_ColLabel() As String
    Get

      Dim Value As String = ""
      ' A user-defined label for "Archive" takes priority; only when UserGetLabelDsc returns False
      ' is the language string used, with "Archive" as the fallback text.
      If Me.UserGetLabelDsc("Archive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If

      Return Value
    End Get
  End Property


  Public ReadOnly Property ReportComment_ColLabel() As String
    Get

      Dim Value As String = ""
      ' Same pattern as the other labels: the user label first, otherwise the "ReportComment"
      ' language string with a fallback of "Report Comment".
      If Me.UserGetLabelDsc("ReportComment", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("ReportComment", "Report Comment")
      End If

      Return Value
    End Get
  End Property


  Public ReadOnly Property ReportDiscipline_ColLabel() As String
    Get

      Dim Value As String = ""
      ' Falls back to the "ReportDiscipline" language string, default "Report Discipline", when no
      ' user label is found.
      If Me.UserGetLabelDsc("ReportDiscipline", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
      End If

      Return Value
    End Get
  End Property


  Public ReadOnly Property ReportDisciplineComment_ColLabel() As String
    Get

      Dim Value As String = ""
      ' Falls back to the "ReportDisciplineComment" language string, default "Report Discipline
      ' Comment", when no user label is found.
      If Me.UserGetLabelDsc("ReportDisciplineComment", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("ReportDisciplineComment", "Report Discipline Comment")
      End If

      Return Value
    End Get
  End Property



#End Region

#Region " FIELD Methods "

#End Region

#Region " FIELD Properties "

  ''' <summary>
  ''' Adds one to the root's UpdateStages only when the root exists and at least one item's model is
  ''' added, modified or deleted; with no pending changes, or with items whose ItemModelBase is
  ''' Nothing, the counter is left alone.
  ''' </summary>
  Public Shadows Sub IncrementUpdateStages()

    If MyBase.RootViewModel Is Nothing = False Then

      If Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then
        Exit Sub
      End If

      ' Shadows the base member, so this check applies only when the call is made through this
      ' class's type.
      DirectCast(MyBase.RootViewModel, IUpdateableViewModel).UpdateStages += 1
    End If

  End Sub


#End Region

#Region " LOOKUP TABLES "


#Region " ReportCommentLK "


  ''' <summary>
  ''' Backing store used only when this collection is not a dependency; in dependency mode the
  ''' getter ignores it and reads from the parent.
  ''' </summary>
  Dim m_ReportCommentLK As List(Of LKReportCommentViewModel)

  ''' <summary>Lookup Table for ReportCommentLK</summary>
  Public Property ReportCommentLK() As List(Of LKReportCommentViewModel)
    Get
      ' Dependency mode asks ParentViewModel for its "ReportCommentLK" value by name, so the
      ' parent must expose a value under exactly that name and type.
      If Me.IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of Tortenix.Xperios.ViewModels.LKReportCommentViewModel))("ReportCommentLK")
      Else
        Return m_ReportCommentLK
      End If
    End Get
    Set(value As List(Of LKReportCommentViewModel))
      m_ReportCommentLK = value
    End Set
  End Property

  ''' <summary>Filtered Lookup Table for ReportCommentLK</summary>
  Public ReadOnly Property AvailableReportCommentLK() As List(Of LKReportCommentViewModel)
    Get
      ' In dependency mode the parent's already filtered "AvailableReportCommentLK" is returned as
      ' is.
      If Me.IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of Tortenix.Xperios.ViewModels.LKReportCommentViewModel))("AvailableReportCommentLK")
      Else
        ' Otherwise FilterLookup is applied to the "ReportComment" field over ReportCommentLK,
        ' which is the list filled by LoadLookupsAsync and stays Nothing until that method has
        ' run.
        Return MyBase.FilterLookup(Of LKReportCommentViewModel)("ReportComment", Me.ReportCommentLK)
      End If
    End Get
  End Property


#End Region

#Region "OTHER LISTS"

  Public ReadOnly Property EditItemVisible() As Boolean
    Get

      ' True only when the root ReportDisciplineViewModel is in edit mode and an item is selected;
      ' RootViewModel must actually be a ReportDisciplineViewModel for the cast to succeed.
      If DirectCast(MyBase.RootViewModel, ReportDisciplineViewModel).EditModeVisible = True AndAlso MyBase.CurrentListViewModel Is Nothing = False Then
        Return True
      Else
        Return False
      End If

    End Get
  End Property


#End Region

#End Region

#Region " OVERRIDES "


  Public Overrides Async Function CurrentListViewModelChangedAsync(ByVal Value As ReportDisciplineCommentViewModel) As Task(Of Boolean)

    ' EditItemVisible depends on CurrentListViewModel, so it is re-raised on every selection
    ' change before the toolbar refresh and the base handling.
    Me.RaisePropertyChanged("EditItemVisible")
    Me.ToolbarCoordinator.RefreshToolbarOnce()

    Return Await MyBase.CurrentListViewModelChangedAsync(Value)
  End Function


  ''' <summary>
  ''' This will load the lookup tables used by the ReportDisciplineComment list
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>Generated</remarks>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' LookupsLoaded makes this run once; later calls return True at once until something resets
    ' the flag.
    If Me.LookupsLoaded = False Then

      ' A dependency collection fetches nothing here, because its lookups come from the parent,
      ' but it still sets LookupsLoaded below.
      If Me.IsDependancyViewModel = False Then

        ' An empty string is passed as the lookup argument to ReportCommentLookupAsync.
        Dim ReportCommentReply = Await New ReportCommentProxy(Me.UseMaster, False).ReportCommentLookupAsync("")

        Dim ReportCommentList As New List(Of LKReportCommentViewModel)

        If ReportCommentReply.Success = True Then

          For Each Model In ReportCommentReply.ModelList
            ReportCommentList.Add(New LKReportCommentViewModel With {.LKReportCommentModel = Model})
          Next

          Me.ReportCommentLK = ReportCommentList
        Else
          ' A failed reply leaves an empty list rather than Nothing, so the filtered lookup can
          ' still run over it.
          Me.ReportCommentLK = New List(Of LKReportCommentViewModel)
        End If

        ' Bound views are told to re-read the filtered lookup and the ReportComment display name
        ' now that the source list has changed.
        Me.RaisePropertyChanged("AvailableReportCommentLK")
        Me.RaisePropertyChanged("ReportComment_DisplayName")

      End If

      Me.LookupsLoaded = True

    End If

    ' Returns True whether or not the server call succeeded; a failure shows up only as an empty
    ' lookup list.
    Return True

  End Function


#End Region

#Region " GET, UPDATE ETC "

  ''' <summary>
  ''' This will get the ReportDisciplineCommentModel lookup table based on the passed parameters
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>Generated</remarks>
  Public Shadows Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' ClearList False appends to the current items with no duplicate check in this method.
    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using Proxy As New ReportDisciplineCommentProxy(Me.UseMaster)

      ' Each returned model is a lookup model and is wrapped in an
      ' LKReportDisciplineCommentViewModel; ItemModel stays Nothing until the full model is
      ' loaded.
      Dim ServerReply = Await Proxy.ReportDisciplineCommentLookupAsync(Predicate)

      If ServerReply.Success = False Then
        ' On failure the method returns early, the list stays cleared (if ClearList was True) and
        ' RefreshCollectionList is not called.
        Return ServerReply.ToServerReplyContext
      End If

      For Each Model In ServerReply.ModelList

        Await New ReportDisciplineCommentViewModel(
          ParentCollection:=Me,
          Attach:=True,
          ItemModel:=Nothing,
          LKViewModel:=New LKReportDisciplineCommentViewModel With {.LKReportDisciplineCommentModel = Model}).InitialiseDataloadAsync

      Next

    End Using

    ' Refreshes the collection after all items are attached; the reply returned is a fresh
    ' ServerReplyContext, not the proxy reply.
    Me.RefreshCollectionList()

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' This will get the ReportDisciplineCommentModel lookup table by ReportComment
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>Generated</remarks>
  Public Shadows Async Function GetLookupByReportCommentAsync(
     ByVal ReportComment As Guid,
     Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' Clearing first means the duplicate check in the loop only matters when appending.
    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using Proxy As New ReportDisciplineCommentProxy(Me.UseMaster)

      Dim ServerReply = Await Proxy.ReportDisciplineCommentLookupByReportCommentAsync(ReportComment)

      If ServerReply.Success = False Then
        Return ServerReply.ToServerReplyContext
      End If

      For Each Model In ServerReply.ModelList

        ' When appending, a model whose ReportDisciplineComment key is already in VmList is
        ' skipped, so the same record is not attached twice.
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ReportDisciplineComment = Model.ReportDisciplineComment) Then
          Continue For
        End If

        Await New ReportDisciplineCommentViewModel(
          ParentCollection:=Me,
          Attach:=True,
          ItemModel:=Nothing,
          LKViewModel:=New LKReportDisciplineCommentViewModel With {.LKReportDisciplineCommentModel = Model}).InitialiseDataloadAsync

      Next

    End Using

    ' Unlike GetLookupListAsync, no RefreshCollectionList call is made after loading.
    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' This will get the ReportDisciplineCommentModel lookup table by ReportDiscipline
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>Generated</remarks>
  Public Shadows Async Function GetLookupByReportDisciplineAsync(
     ByVal ReportDiscipline As Guid,
     Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' Same clear-then-load flow as GetLookupByReportCommentAsync, filtered by the ReportDiscipline
    ' key instead.
    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using Proxy As New ReportDisciplineCommentProxy(Me.UseMaster)

      Dim ServerReply = Await Proxy.ReportDisciplineCommentLookupByReportDisciplineAsync(ReportDiscipline)

      If ServerReply.Success = False Then
        Return ServerReply.ToServerReplyContext
      End If

      For Each Model In ServerReply.ModelList

        ' When ClearList is False, a model whose key is already present is skipped.
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ReportDisciplineComment = Model.ReportDisciplineComment) Then
          Continue For
        End If

        Await New ReportDisciplineCommentViewModel(
          ParentCollection:=Me,
          Attach:=True,
          ItemModel:=Nothing,
          LKViewModel:=New LKReportDisciplineCommentViewModel With {.LKReportDisciplineCommentModel = Model}).InitialiseDataloadAsync

      Next

    End Using

    Return New ServerReplyContext

  End Function


  ''' <summary>
  ''' Called when we only one record to be loaded into the dataset.
  ''' </summary>
  ''' <param name="ID"></param>
  ''' <returns></returns>
  ''' <remarks>Generated</remarks>
  Public Shadows Async Function GetItemAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)

    'Get the last data
    Dim ServerReply = Await New ReportDisciplineCommentProxy(Me.UseMaster).GetReportDisciplineCommentModelAsync(ID)

    'Add it to the dataset
    If ServerReply.Success = True AndAlso
        ServerReply.Model Is Nothing = False Then

      ' The list is cleared only after a successful reply that carries a model; a failure or a
      ' Nothing model leaves VmList untouched.
      Me.VmList.Clear()

      ' Builds the item from the full model, with no lookup view model.
      Await New ReportDisciplineCommentViewModel(
        ParentCollection:=Me,
        Attach:=True,
        ItemModel:=ServerReply.Model,
        LKViewModel:=Nothing).InitialiseDataloadAsync

      'Load the Lookups
      If Me.IsDependancyViewModel = False Then
        ' Lookups are loaded here only when this collection owns them; a dependency collection
        ' relies on its parent.
        Me.LookupsLoaded = Await Me.LoadLookupsAsync
      End If

      'Raise a ListChanged Event on ViewModelCollection
      Me.RaisePropertyChanged("VmList")
      ' Both the raw and the filtered list are raised so that views bound to either refresh.
      Me.RaisePropertyChanged("VmFilteredList")

    End If

    ' The proxy reply is returned as is, on success and on failure alike.
    Return ServerReply
  End Function
  ' <param name="Take">Number of record to return </param>

  Public Shadows Async Function GetListAsync(
   ByVal Offset As Integer,
   ByVal Take As Integer) As Task(Of ServerReplyContext)

    ' Offset 0 tells LoadListAsync to clear first, so the first page replaces the list and later
    ' pages append; for example, Offset 0 with Take 50 replaces the list, then Offset 50 with Take
    ' 50 adds the next rows.
    Using Proxy As New ReportDisciplineCommentProxy(Me.UseMaster)

      ' Whether archived rows are included comes from the shared XperiosViewModel.IncludeArchive
      ' setting, not from a parameter.
      Dim ServerReply = Await Proxy.GetReportDisciplineCommentModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      Await Me.LoadListAsync(ServerReply, Offset = 0)

      Return ServerReply.ToServerReplyContext()

    End Using

  End Function

  ''' <summary>
  ''' This will get the ReportDisciplineCommentModel list by ReportComment
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>Generated</remarks>
  Public Shadows Async Function GetItemsByReportCommentAsync(ByVal ReportComment As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineCommentModel))

    ' ClearList defaults to False here, so by default the results are appended to any items
    ' already in the list.
    Dim ServerReply = Await New ReportDisciplineCommentProxy(Me.UseMaster).GetReportDisciplineCommentModelListByReportCommentAsync(ReportComment)

    Await Me.LoadListAsync(ServerReply, ClearList)

    'Load the Chidren, ComplexViewModelLists
    If Me.IsDependancyViewModel = False Then
      ' Lookups are loaded even when the reply failed, as long as this collection is not a
      ' dependency.
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' This will get the ReportDisciplineCommentModel list by ReportDiscipline
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>Generated</remarks>
  Public Shadows Async Function GetItemsByReportDisciplineAsync(ByVal ReportDiscipline As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineCommentModel))

    ' Same flow as GetItemsByReportCommentAsync, filtered by ReportDiscipline.
    Dim ServerReply = Await New ReportDisciplineCommentProxy(Me.UseMaster).GetReportDisciplineCommentModelListByReportDisciplineAsync(ReportDiscipline)

    Await Me.LoadListAsync(ServerReply, ClearList)

    'Load the Chidren, ComplexViewModelLists
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' This will Load the ServerReply ReportDisciplineCommentModel into the VmList
  ''' </summary>
  ''' <param name="ServerReply">The Reply from the Server to add the Models to the VmList</param>
  ''' <param name="ClearList">Should the VmList be Cleared before addition  </param>
  ''' <remarks>Generated</remarks>
  Private Shadows Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ReportDisciplineCommentModel), Optional ByVal ClearList As Boolean = True) As Task

    ' A failed reply changes nothing: no clear, no items added and no property-change events.
    If ServerReply.Success = True Then

      If ClearList = True Then
        Me.VmList.Clear()
      End If

      For Each Model In ServerReply.ModelList
        ' Each model becomes a full view model, and each one is awaited in turn, so items are
        ' initialised one by one in reply order.
        Await New ReportDisciplineCommentViewModel(
          ParentCollection:=Me,
          Attach:=True,
          ItemModel:=Model,
          LKViewModel:=Nothing).InitialiseDataloadAsync
      Next

      'Raise a ListChanged Event on ViewModelCollection
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")

    End If

  End Function


  ''' <summary>
  ''' Called when we only want to Load the Dependant on the parent ViewModel.ModelList
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>Generated</remarks>
  Public Overloads Async Function LoadDependantListAsync(ByVal ItemList As List(Of ReportDisciplineCommentModel)) As Task

    'Now just load the ViewModels we need
    For Each Model In ItemList

      ' Matches on the ReportDisciplineComment key, so an item already in the list is refreshed in
      ' place rather than duplicated.
      Dim LoadedVM = Me.VmList.Where(Function(x) x.ReportDisciplineComment = Model.ReportDisciplineComment).FirstOrDefault

      If LoadedVM Is Nothing Then
        LoadedVM = New ReportDisciplineCommentViewModel(
          ParentCollection:=Me,
          Attach:=True,
          ItemModel:=Model,
          LKViewModel:=Nothing)
      Else
        ' An existing view model keeps its identity and only has its model swapped, so bindings to
        ' it remain valid.
        LoadedVM.ItemModel = Model
      End If


      ' Both new and reused view models are re-initialised and then have their linked tables
      ' fetched; items in VmList that are not in ItemList are left untouched.
      Await LoadedVM.InitialiseDataloadAsync

      Await LoadedVM.GetLinkedTablesAsync

    Next


  End Function


  ''' <summary>
  ''' This Updates the Modified models on the VM List to the db
  ''' </summary>
  ''' <remarks>Generated</remarks>
  Public Shadows Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.allaction) As Task(Of ServerReplyContext)

    ' This initial empty reply is what is returned if VmList is empty, because no later step
    ' replaces it in that case.
    Dim ServerReply As New ServerReplyContext

    Dim Proxy As New ReportDisciplineCommentProxy(Me.UseMaster)

    Dim ModelList As List(Of ReportDisciplineCommentModel)
    Dim SyncModelList As New List(Of ReportDisciplineCommentModel)
    Dim DeleteSyncIDList As New List(Of Guid)

    'Before Update
    For Each ViewModel In Me.VmList

      ' The process-level hook runs on every item, changed or not, and the first failure stops the
      ' save before anything is sent.
      ServerReply = Await ViewModel.BeforeUpdateProcessUserCodeAsync

      If ServerReply.Success = False Then
        Return ServerReply
      End If

    Next

    'Before Update - For Process Indeterminate
    Dim IteratorViewModels = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

    For Each ViewModel In IteratorViewModels

      ' The per-item hook runs only on items whose model needs updating for the given
      ' ObjectStateAction.
      ServerReply = Await ViewModel.BeforeUpdateUserCodeAsync
      If ServerReply.Success = False Then
        Return ServerReply
      End If

    Next

    'Loop through the ViewModel in the VmList and get the Model
    ModelList = (From ReportDisciplineCommentViewModel In Me.VmList
                 Where ReportDisciplineCommentViewModel.ItemModelBase IsNot Nothing AndAlso ReportDisciplineCommentViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                 Select ReportDisciplineCommentViewModel.ItemModel).ToList()

    'Now just update the list of models
    If ModelList.Count > 0 Then

      ' The whole batch is sent in one call; a failure returns before any lookup refresh or sync
      ' is done.
      ServerReply = Await Proxy.UpdateReportDisciplineCommentModelListAsync(ModelList)
      If ServerReply.Success = False Then
        Return ServerReply
      End If

      'Now update any related children ViewModels
      If ServerReply.Success = True Then

        'Refresh the Lookup ViewModels
        For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

          ' Each added or modified item re-reads its lookup row so that its display data reflects
          ' the saved values; a failed lookup or a missing LK view model is silently skipped.
          Dim LookupReply = Await Proxy.ReportDisciplineCommentLookupItemAsync(ViewModel.ReportDisciplineComment)

          If LookupReply.Success = True AndAlso ViewModel.LKReportDisciplineCommentViewModel IsNot Nothing AndAlso LookupReply.Model IsNot Nothing Then
            ViewModel.LKReportDisciplineCommentViewModel.LKReportDisciplineCommentModel = LookupReply.Model
          End If

        Next

      Else
        Return ServerReply
      End If

      'Collect the models to sync
      For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        ' Only items whose lookup view model has ModifyProperties set take part in sync; any other
        ' item is saved above but not synced.
        If ViewModel.LKReportDisciplineCommentViewModel Is Nothing = False AndAlso ViewModel.LKReportDisciplineCommentViewModel.ModifyProperties = True Then

          If ViewModel.ItemModel.IsAddedOrModified Then
            ' Added or modified items are synced as a reduced model with just the key, the two
            ' foreign keys and Archive.
            SyncModelList.Add(New ReportDisciplineCommentModel With {
              .ReportDisciplineComment = ViewModel.ReportDisciplineComment,
              .ReportDiscipline = ViewModel.ReportDiscipline,
              .ReportComment = ViewModel.ReportComment,
              .Archive = ViewModel.Archive})
          ElseIf ViewModel.ItemModelBase.IsDeleted Then
            ' Deleted items are synced by key only; an item that is neither changed nor deleted is
            ' not added to either list.
            DeleteSyncIDList.Add(ViewModel.ReportDisciplineComment)
          End If

        End If

      Next

      'Now just update the list of sync models
      If SyncModelList.Count > 0 Then
        ' Updates are synced before deletes, and each call is made only when its list is
        ' non-empty.
        ServerReply = Await Proxy.UpdateReportDisciplineCommentListToSyncAsync(True, SyncModelList)
        If ServerReply.Success = False Then
          Return ServerReply
        End If
      End If

      'Delete
      If DeleteSyncIDList.Count > 0 Then
        ServerReply = Await Proxy.DeleteReportDisciplineCommentListToSyncAsync(True, DeleteSyncIDList)
        If ServerReply.Success = False Then
          Return ServerReply
        End If
      End If

      'After Update - For Process Indeterminate
      For Each ViewModel In (From ReportDisciplineCommentViewModel In Me.VmList
                             Where ReportDisciplineCommentViewModel.ItemModelBase IsNot Nothing AndAlso ReportDisciplineCommentViewModel.ItemModelBase.WasAddedOrModifiedOrDeleted)

        ' The after-update hook runs on items that were added, modified or deleted during this
        ' save.
        ServerReply = Await ViewModel.AfterUpdateUserCodeAsync
        If ServerReply.Success = False Then
          Return ServerReply
        End If

      Next

      'Update this ViewModel progress
      If Me.RootViewModel Is Nothing = False Then
        ' Progress counts once per collection save, and only when models were actually sent.
        Me.RootViewModel.UpdateProgress += 1
      End If

    End If

    'Loop through the ViewModel in the VmList
    For Each ViewModel In Me.VmList
      'After Update
      ServerReply = Await ViewModel.AfterUpdateProcessUserCodeAsync

      ' If a process-level after-update hook fails, that item's Modified flag is cleared and the
      ' save returns at once, so the accept-and-remove step below never runs.
      If ServerReply.Success = False Then
        ViewModel.Modified = False
        Return ServerReply
      End If
    Next

    'Go through the List and remove and Models that are reporting Deleted
    For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

      ViewModel.ItemModel.AcceptAllChanges()

      ' Items whose state reads deleted after AcceptAllChanges are dropped from the list.
      If ViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.deleted Then
        Me.VmList.Remove(ViewModel)
      End If

    Next

    ' Returns the most recent reply, which after a full run is the last
    ' AfterUpdateProcessUserCodeAsync result.
    Return ServerReply
  End Function


  ''' <summary>
  ''' This will get a single ReportDisciplineComment lookup item and make it the current item
  ''' </summary>
  ''' <param name="ID"></param>
  ''' <returns></returns>
  ''' <remarks>Generated</remarks>
  Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ReportDisciplineCommentViewModel))

    Dim ServerReply As New ServerObjectReplyContext(Of ReportDisciplineCommentViewModel)

    Using Proxy As New ReportDisciplineCommentProxy(Me.UseMaster, False)

      Dim LookupReply = Await Proxy.ReportDisciplineCommentLookupItemAsync(ID)

      ' The lookup error context is copied into a new typed reply, so callers receive a
      ' ServerObjectReplyContext in both outcomes.
      If LookupReply.Success = False Then
        ServerReply.SetError(LookupReply.ErrorContext, "")
        Return ServerReply
      End If

      ' Uses the positional constructor with Attach True, no full model, the lookup model and a
      ' fifth argument of False.
      Dim ViewModel = New ReportDisciplineCommentViewModel(Me, True, Nothing, New LKReportDisciplineCommentViewModel With {.LKReportDisciplineCommentModel = LookupReply.Model}, False)

      Dim InitialiseReply = Await ViewModel.InitialiseDataloadAsync

      ServerReply.ReplyObject = ViewModel

      ' The new item is made the current item after initialisation, which also triggers
      ' CurrentListViewModelChangedAsync and the EditItemVisible refresh.
      Await Me.SetCurrentListItemAsync(ViewModel)

    End Using

    ' On success the reply carries the new view model in ReplyObject.
    Return ServerReply

  End Function


#End Region

End Class
