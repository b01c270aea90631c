' Holds the pupil-school records for one parent record card as a list of PupilSchoolViewModel
' items. The list is filled from server replies fetched through PupilSchoolProxy by record ID,
' pupil ID or school ID, or from a model list handed in by a dependant caller. Each load clears or
' replaces vmList, builds items with this collection as parent, sets the selection and raises
' notifications for vmList and vmFilteredList so bound views refresh. UpdateListAsync sends
' pending changes back in a fixed order: sync updates, sync deletes, the full model update, then
' lookup refreshes. The UpdateStages and UpdateProgress counters on ParentRecordCardViewModel are
' raised by IncrementUpdateStages and UpdateListAsync.
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Public Class PupilSchoolViewModelCollection
  Inherits Core.ViewModels.ListBaseViewModelCollection(Of PupilSchoolViewModel)

#Region "Constructors..."
  ''' <summary>
  ''' Leaves every parent reference unset, as the design-mode instance needs; the Nothing checks on
  ''' ParentRecordCardViewModel elsewhere cover this case.
  ''' </summary>
  Public Sub New()

  End Sub
  Public Sub New(ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
                 ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
                 Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing,
                 Optional IsDependancyViewModel As Boolean = True)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' With no separate parent supplied, the record card also serves as the common parent; CType
    ' throws InvalidCastException if it does not implement ICommonViewModel.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = CType(ParentRecordCardViewModel, Core.ViewModels.ICommonViewModel)
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
#End Region

#Region "Load List Procedure..."

#Region "LoadList() As Function..."
  Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of PupilSchoolModel))

    ' On failure vmList keeps its earlier contents, and the selection step below still runs on
    ' them.
    If ServerReply.Success = True Then
      vmList.Clear()
      For Each NextListItem In ServerReply.ModelList
        ' Each item is given this collection as parent before its model is assigned.
        Dim ListItem As New PupilSchoolViewModel(Me, True)
        ListItem.ItemModelBase = NextListItem
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub
#End Region

#Region "LoadDependantList() As Sub..."
  Public Sub LoadDependantList(ItemList As List(Of PupilSchoolModel))
    ' A new collection instance replaces the old one instead of being cleared, so the vmList
    ' notification at the end is what points bound views at it. Here the typed ItemModel is set
    ' rather than ItemModelBase.
    vmList = New ObservableCollection(Of PupilSchoolViewModel)
    For Each NextItem In ItemList
      Dim NewItem As New PupilSchoolViewModel(Me, True) With {.ItemModel = NextItem}
    Next

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")
  End Sub
#End Region

#End Region

  Public Function Add(PupilSchoolModel As PupilSchoolModel) As PupilSchoolViewModel
    ' The view model ID comes from the model's PupilSchool key, which RefreshModifiedItem matches
    ' on.
    Dim NewItem As New PupilSchoolViewModel(Me, True) With {.ID = PupilSchoolModel.PupilSchool,
                                                            .ItemModelBase = PupilSchoolModel}
    Return NewItem
  End Function

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' An empty property name tells listeners that every property of the matched item changed; the
    ' ID is expected to be present in vmList.
    vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
  End Sub

  'Dependant only: stage increments...
  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      ' The Integer count converts to Boolean, so any nonzero count counts as True. Items without
      ' a model give Nothing for the comparison and are skipped. The counter rises by one per
      ' call, not once per changed item.
      If vmList.Where(Function(x) x.ItemModelBase?.IsAddedOrModifiedOrDeleted = True).Count Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  Public Shared ReadOnly Property PupilSchoolViewModelCollection_DesignMode As PupilSchoolViewModelCollection
    Get
      ' Built with the parameterless constructor, so it has no parents; it supplies design-time
      ' data.
      Dim NewItem = New PupilSchoolViewModelCollection
      NewItem.vmList.Add(PupilSchoolViewModel.PupilSchoolViewModel_DesignMode)
      Return NewItem
    End Get
  End Property

#Region "Properties..."

  Public ReadOnly Property Start_ColLabel As String
    Get
      ' The column header text is looked up in the language table under the given key.
      Return Language.GetLanguageString(
             "Start_Label", "Start")
    End Get
  End Property

  Public ReadOnly Property School_College_ColLabel As String
    Get
      Return Language.GetLanguageString(
             "School_College_Label", "School/College")
    End Get
  End Property

#End Region

#Region "Get Procedures..."

#Region "GetItem() As Function..."
  Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

    Dim DP As New DataProxy.PupilSchoolProxy
    Dim ServerReply = Await DP.GetPupilSchoolAsync(ID, False)

    ' Only a successful reply that carries a model replaces the list with that single item.
    ' Otherwise vmList is left as it was, and the reply is still returned.
    If ServerReply.Success = True Then
      If ServerReply.Model IsNot Nothing Then
        vmList.Clear()
        Dim NewItem As New PupilSchoolViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
        ' Lookups load only for a standalone collection, not for a dependant one.
        If IsDependancyViewModel = False Then
          LookupsLoaded = Await LoadLookups()
        End If
        SetSelected(-1, True)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
      End If
    End If

    Return ServerReply
  End Function

#End Region

#Region "GetItemsByPupilID() As Function..."
  Public Async Function GetItemsByPupilID(PupilID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of PupilSchoolModel))

    Dim DP As New DataProxy.PupilSchoolProxy
    Dim ServerReply = Await DP.GetPupilSchoolByPupilIDAsync(PupilID, False)

    ' The reply is returned whether or not it succeeded, so callers must check Success themselves.
    LoadList(ServerReply)
    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return ServerReply
  End Function

#End Region

#Region "GetItemsBySchoolID() As Function..."
  Public Async Function GetItemsBySchoolID(SchoolID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of PupilSchoolModel))

    Dim DP As New DataProxy.PupilSchoolProxy
    Dim ServerReply = Await DP.GetPupilSchoolBySchoolIDAsync(SchoolID, False)

    LoadList(ServerReply)
    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return ServerReply
  End Function

#End Region

#End Region

#Region "Update List Procedures..."

  Public Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    'Create a new reply context to add success to...
    Dim ServerReply As New Tortenix.Xperios.Core.ServerReplyContext
    Dim DP As New DataProxy.PupilSchoolProxy

    'updateables exported from vmList...
    Dim PupilSchoolSyncUpdateList As New List(Of syncPupilSchoolModel)
    Dim PupilSchoolSyncDeleteList As New List(Of Guid)
    ' Suppose item A is modified and its lookup allows ModifyProperties: it joins the sync update
    ' list. Item B is deleted and has no lookup: it joins the delete list. Item C is modified and
    ' has no lookup: it joins neither, though all three still reach UpdatePupilSchoolListAsync
    ' below. A deleted item whose lookup allows changes lands in the update list, because that
    ' branch is tested first.
    For Each NextPupilSchool In vmList.Where(Function(x) x.ItemModelBase?.IsAddedOrModifiedOrDeleted = True)

      'only send for update if the pupil school is accesible to end user (sync changes from LK)
      If NextPupilSchool.LKPupilSchoolViewModel IsNot Nothing AndAlso NextPupilSchool.LKPupilSchoolViewModel.ModifyProperties = True Then
        Dim NewSyncItem As New syncPupilSchoolModel With {
        .PupilSchool = NextPupilSchool.PupilSchool,
        .SchoolID = NextPupilSchool.SchoolID,
        .PupilID = NextPupilSchool.PupilID,
        .EducationEstablishment = NextPupilSchool.EducationEstablishment,
        .StartDate = NextPupilSchool.StartDate,
        .EndDate = NextPupilSchool.EndDate
      }

        PupilSchoolSyncUpdateList.Add(NewSyncItem)

      'isDeleted?
      ElseIf NextPupilSchool.ItemModelBase.IsDeleted = True Then
        PupilSchoolSyncDeleteList.Add(NextPupilSchool.PupilSchool)
      End If

    Next

    ' Each sync call returns early on failure, so the later steps are skipped once an earlier one
    ' fails.
    If PupilSchoolSyncUpdateList.Count > 0 Then
      ServerReply = Await DP.UpdatePupilSchoolListToSyncAsync(True, PupilSchoolSyncUpdateList, False)
      If ServerReply.Success = False Then
        Return ServerReply
      End If
    End If

    If PupilSchoolSyncDeleteList.Count > 0 Then
      ServerReply = Await DP.DeletePupilSchoolListToSyncAsync(True, PupilSchoolSyncDeleteList, False)
      If ServerReply.Success = False Then
        Return ServerReply
      End If
    End If

    'PupilSchoolProxy.UpdatePupilSchoolListAsync...
    Dim UpdateList = vmList.Where(Function(x) x.ItemModelBase?.IsAddedOrModifiedOrDeleted = True).Select(Function(PupilSchoolViewModel) PupilSchoolViewModel.ItemModel).ToList
    ' The same changed items, deletions included, are sent as full models after the sync steps.
    If UpdateList.Count > 0 Then
      ServerReply = Await DP.UpdatePupilSchoolListAsync(UpdateList, False)
      If ServerReply.Success = True Then

        'Lookup renewals
        Dim LookupList = vmList.Where(Function(x) x.ItemModelBase?.WasAddedOrModified = True)
        ' Only added or modified items have their lookup model fetched again. A failed lookup
        ' reply leaves the old lookup in place, and items without a lookup view model are passed
        ' over.
        For Each NextLookupItem In LookupList

          Dim NextLookupReply = Await DP.PupilSchoolLookupItemAsync(NextLookupItem.PupilSchool, False)
          If NextLookupReply.Success = True Then
            If NextLookupItem.LKPupilSchoolViewModel IsNot Nothing Then
              NextLookupItem.LKPupilSchoolViewModel.LKPupilSchoolModel = NextLookupReply.Model
            End If
          End If

        Next

      End If

      'Increment stages...
      If ParentRecordCardViewModel IsNot Nothing Then
        ' UpdateProgress rises whenever there was something to update, even when that update
        ' failed.
        ParentRecordCardViewModel.UpdateProgress += 1
      End If
    End If

    ' With nothing to send, this is the context created at the start.
    Return ServerReply
  End Function

#End Region

#Region "Load Lookups Function..."

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Completes at once with True, since this collection fetches no lookups here.
    Dim taskSource = Await Task.FromResult(True)
    Return taskSource
  End Function

#End Region

  Public Async Function LoadLookupPupilSchools(PupilID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim DP As New DataProxy.PupilSchoolProxy
    ' The filter goes to the server as a text expression built from the pupil's GUID.
    Dim LookupReply = Await DP.PupilSchoolLookupAsync("PupilID='" & PupilID.ToString & "'", False)
    If LookupReply.Success = True Then
      ' Entries are taken earliest start date first. Each becomes a new item with this collection
      ' as parent and a lookup view model that wraps the record.
      For Each NextEstablishment In LookupReply.ModelList.OrderBy(Function(x) x.StartDate)
        Dim NewPupilSchoolViewModel = New PupilSchoolViewModel(Me, True)
        Dim NewLookupViewModel = New LKPupilSchoolViewModel With {.LKPupilSchoolModel = NextEstablishment}
        NewPupilSchoolViewModel.LKViewModel = NewLookupViewModel
      Next
    End If

    ' The selection and the filtered-list notification run even when the lookup call failed; no
    ' notification is raised for vmList itself.
    SetSelected(-2, True)
    RaisePropertyChanged("vmFilteredList")

    Return LookupReply
  End Function

End Class
