' Wraps audition-subject records from the server in AuditionSubjectViewModel items held in the
' inherited vmList, and pushes their edits back. Items arrive from GetItem, GetItemsByAudition,
' GetItemsBySubject or, in dependency mode, from a list the parent passes to LoadDependantList. In
' dependency mode the subject lookups come from the parent view model. Otherwise LoadLookups
' fetches them once. UpdateListAsync writes the changes to the sync tables first and to the main
' table last, and reports progress to the parent record card, which IncrementUpdateStages
' prepares.
Option Explicit On
Option Strict On

Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Zendevio.ViewModels

Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models


Public Class AuditionSubjectViewModelCollection
  Inherits ListBaseViewModelCollection(Of AuditionSubjectViewModel)

  Public Sub New()

    MyBase.New()

  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to the record card when none is given; a supplied one must
  ''' implement IUpdateableViewModel, or CType throws InvalidCastException.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel

    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = CType(ParentViewModel, IUpdateableViewModel)
    End If

    Me.IsDependancyViewModel = IsDependancyViewModel

    Me.ParentContainerViewModel = ParentContainerViewModel

  End Sub

  ''' <summary>
  ''' On a failed reply the current list is left untouched. SetSelected(-1, True) still runs
  ''' whenever the list holds any items.
  ''' </summary>
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of AuditionSubjectModel))

    If ServerReply.Success = True Then

      vmList.Clear()
      For Each AuditionSubjectModel In ServerReply.ModelList
        Dim AuditionSubjectViewModel = New AuditionSubjectViewModel(Me, True) With {.ItemModelBase = AuditionSubjectModel}
      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")

    End If

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub

  ''' <summary>
  ''' Assigns a new ObservableCollection rather than clearing the old one, so the "vmList"
  ''' notification is what lets bindings move to the new instance.
  ''' </summary>
  Public Sub LoadDependantList(ByVal ItemList As List(Of AuditionSubjectModel))

    vmList = New ObservableCollection(Of AuditionSubjectViewModel)

    For Each AuditionSubjectModel In ItemList
      Dim AuditionSubjectViewModel As New AuditionSubjectViewModel(Me, True) With {.ItemModel = AuditionSubjectModel}
    Next

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")

  End Sub

  Public Function Add(ByVal AuditionSubjectModel As AuditionSubjectModel) As AuditionSubjectViewModel

    ' ID is taken from the model's AuditionSubject key, which RefreshModifiedItem later matches
    ' against.
    Dim AuditionSubjectViewModel As New AuditionSubjectViewModel(Me, True) With {.ID = AuditionSubjectModel.AuditionSubject, .ItemModelBase = AuditionSubjectModel}

    Return AuditionSubjectViewModel

  End Function

  Public Overrides Sub RefreshModifiedItem(ID As Guid)

    ' Notifies only the first item whose ID matches.
    vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")

  End Sub

  ''' <summary>
  ''' Adds one stage when any item is added, modified or deleted. This is the same condition under
  ''' which UpdateListAsync raises UpdateProgress, so the two counters stay paired.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      Dim ModifiedSubjects = vmList.Where(
         Function(x)
           Return x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted
         End Function)

      If ModifiedSubjects.Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get

      ' In dependency mode the getter reads the parent's "SubjectLK" value by name. The setter
      ' below always writes the local field, so a value set in that mode is not what the getter
      ' returns.
      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
      Else
        Return m_SubjectLK
      End If

    End Get
    Set(value As List(Of LKSubjectViewModel))
      m_SubjectLK = value
    End Set
  End Property
  Dim m_SubjectLK As List(Of LKSubjectViewModel)


  ''' <summary>
  ''' Gives the non-archived subset. For example, three subjects with one archived yield two
  ''' entries. It yields an empty list, not Nothing, before lookups load.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
    Get

      If IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      Else
        Dim _availableSubjectLK = SubjectLK
        If _availableSubjectLK Is Nothing Then
          Return New List(Of LKSubjectViewModel)
        End If

        Return _availableSubjectLK.Where(Function(x) x.Archive = False).ToList()
      End If

    End Get
  End Property

  ''' <summary>
  ''' Design-time instance built with the parameterless constructor, so it has no parents, and
  ''' holding a single sample item.
  ''' </summary>
  Public Shared ReadOnly Property AuditionSubjectViewModelCollection_DesignMode As AuditionSubjectViewModelCollection
    Get

      Dim vmList As New AuditionSubjectViewModelCollection
      vmList.vmList.Add(AuditionSubjectViewModel.AuditionSubjectViewModel_DesignMode)

      Return vmList

    End Get
  End Property

  ''' <summary>
  ''' The list is cleared only when the reply succeeds and carries a model. A failed or empty reply
  ''' leaves the existing items in place.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

    Dim _apy As New AuditionSubjectProxy
    Dim ServerReply As ServerModelReplyContext(Of AuditionSubjectModel) = Await _apy.GetAuditionSubjectAsync(ID, False)

    If ServerReply.Success = True Then
      If ServerReply.Model IsNot Nothing Then

        vmList.Clear()
        Dim AuditionSubjectViewModel As New AuditionSubjectViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

        If Me.IsDependancyViewModel = False Then
          'This is a list, so it should have lookups
          Me.LookupsLoaded = Await Me.LoadLookups
        End If

        SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

      End If
    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' Lookups are requested whether or not the server reply succeeded.
  ''' </summary>
  Public Async Function GetItemsByAudition(ByVal Audition As Guid) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))

    Dim _apy As New AuditionSubjectProxy
    Dim ServerReply As ServerModelListReplyContext(Of AuditionSubjectModel) = Await _apy.GetAuditionSubjectByAuditionAsync(Audition, False)
    LoadList(ServerReply)

    If Me.IsDependancyViewModel = False Then
      'This is a list, so it should have lookups
      Me.LookupsLoaded = Await Me.LoadLookups
    End If

    Return ServerReply
  End Function
  Public Async Function GetItemsBySubject(ByVal Subject As Guid) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))

    Dim _apy As New AuditionSubjectProxy
    Dim ServerReply As ServerModelListReplyContext(Of AuditionSubjectModel) = Await _apy.GetAuditionSubjectBySubjectAsync(Subject, False)
    LoadList(ServerReply)

    If Me.IsDependancyViewModel = False Then
      'This is a list, so it should have lookups
      Me.LookupsLoaded = Await Me.LoadLookups
    End If

    Return ServerReply
  End Function

  ''' <summary>
  ''' Three server stages run in order: sync upserts, then sync deletes, then the main update. The
  ''' first stage that fails returns its reply at once, so the later stages are skipped. When
  ''' nothing is modified, the returned reply is the freshly constructed default.
  ''' </summary>
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    'update to sync table
    Dim ServerReply As New ServerReplyContext
    Dim _aprox As New AuditionSubjectProxy

    Dim _list As New List(Of syncAuditionSubjectModel)
    Dim _delSync As New List(Of Guid)

    ' Because of the ElseIf, a deleted item whose lookup has ModifyProperties set goes into the
    ' sync upsert list, not the delete list.
    For Each item In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
      If item.LKAuditionSubjectViewModel IsNot Nothing AndAlso item.LKAuditionSubjectViewModel.ModifyProperties = True Then
        Dim _mdl As New syncAuditionSubjectModel
        With _mdl
          .AuditionSubject = item.AuditionSubject
          .Audition = item.Audition
          .Subject = item.Subject
        End With
        _list.Add(_mdl)
      ElseIf item.ItemModelBase.IsDeleted Then
        _delSync.Add(item.AuditionSubject)
      End If
    Next

    If _list.Count > 0 Then
      ServerReply = Await _aprox.UpdateAuditionSubjectListToSyncAsync(True, _list, False)
      If ServerReply.Success = False Then
        Return ServerReply
      End If
    End If

    If _delSync.Count > 0 Then
      ServerReply = Await _aprox.DeleteAuditionSubjectListToSyncAsync(True, _delSync, False)
      If ServerReply.Success = False Then
        Return ServerReply
      End If
    End If

    ' Sends the full ItemModel of every added, modified or deleted item, including deleted ones.
    Dim ModifiedSubjects = vmList.Where(Function(AuditionSubjectViewModel) AuditionSubjectViewModel.ItemModelBase IsNot Nothing AndAlso AuditionSubjectViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(AuditionSubjectViewModel) AuditionSubjectViewModel.ItemModel).ToList()
    If ModifiedSubjects.Count > 0 Then
      ServerReply = Await _aprox.UpdateAuditionSubjectListAsync(ModifiedSubjects, False)
      If ServerReply.Success = True Then
        ' After a successful save, each added or modified item's lookup model is refetched one
        ' request at a time, so the displayed lookup data reflects the server state.
        For Each _vm In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          Dim _res = Await _aprox.AuditionSubjectLookupItemAsync(_vm.AuditionSubject, False)
          If _res.Success = True AndAlso _vm.LKAuditionSubjectViewModel IsNot Nothing Then
            _vm.LKAuditionSubjectViewModel.LKAuditionSubjectModel = _res.Model
          End If
        Next
      End If

      ' Progress is counted after the main update even if it failed, matching the stage counted by
      ' IncrementUpdateStages.
      If ParentRecordCardViewModel IsNot Nothing Then
        ParentRecordCardViewModel.UpdateProgress += 1
      End If
    End If

    Return ServerReply

  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    If Me.LookupsLoaded = False Then
      ' The flag is set before any await, so a second call made while the first is still fetching
      ' returns True immediately without a duplicate fetch.
      Me.LookupsLoaded = True

      If Me.IsDependancyViewModel = False Then
        Dim _aprox As New SubjectProxy
        Dim _lkres = Await _aprox.SubjectLookupAsync("", False)
        Dim _lkList As New List(Of LKSubjectViewModel)
        If _lkres.Success = True Then
          For Each _mdl In _lkres.ModelList
            Dim _vm As New LKSubjectViewModel
            _vm.LKSubjectModel = _mdl
            _lkList.Add(_vm)
          Next
          Me.SubjectLK = _lkList
        Else
          ' A failed lookup still leaves an empty list rather than Nothing, so AvailableSubjectLK
          ' can filter it safely.
          Me.SubjectLK = New List(Of LKSubjectViewModel)
        End If
        RaisePropertyChanged("SubjectLK")
        RaisePropertyChanged("AvailableSubjectLK")
        RaisePropertyChanged("Subject_DisplayName")
      End If

    End If

    Return True
  End Function
End Class
