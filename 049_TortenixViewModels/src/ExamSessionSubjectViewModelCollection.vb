' Holds the exam-session/subject rows of one parent record as view models, fills them through
' ExamSessionSubjectProxy (one row by ID, all rows for a subject or an exam session, or a list
' handed in by the parent), and sends only the rows marked added, modified or deleted back with
' UpdateListAsync. The exam-session and subject lookup lists come from this object's own fields
' when it stands alone, or are read by name from ParentViewModel when IsDependancyViewModel is
' True. The Get methods load the rows first and then call LoadLookups, which fetches both lookups
' once and only for a standalone collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class ExamSessionSubjectViewModelCollection
  Inherits ListBaseViewModelCollection(Of ExamSessionSubjectViewModel)

#Region "Properties"

#Region "Private Properties"

  ''' <summary>
  ''' Backing store read by the ExamSessionLK getter only when the collection is standalone; a
  ''' dependant collection still writes here on set but never reads it back.
  ''' </summary>
  Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
  Private m_SubjectLK As List(Of LKSubjectViewModel)

#End Region

#End Region

#Region "Constructors"

  Public Sub New()
  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to the record card when none is given, and IsDependancyViewModel
  ''' defaults to True, so lookups are taken from the parent unless the caller passes False.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel

    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel

    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

#End Region

#Region "Private Methods"

  ''' <summary>
  ''' On a failed reply the existing rows are kept rather than cleared, yet the selection step below
  ''' still runs whenever any rows remain; for example, a failed reload over 3 old rows keeps those
  ''' 3 and reselects.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ExamSessionSubjectModel))
    If ServerReply.Success = True Then
      Me.vmList.Clear()

      For Each ItemModel As ExamSessionSubjectModel In ServerReply.ModelList
        ' Each row view model is constructed with this collection as its owner; the loop itself
        ' never calls vmList.Add.
        Dim NewItem As New ExamSessionSubjectViewModel(Me, True)
        NewItem.ItemModelBase = ItemModel
      Next

      Me.RaisePropertyChanged("vmList")
      Me.RaisePropertyChanged("vmFilteredList")
    End If

    If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)
  End Sub

  Public Sub LoadDependantList(ItemList As List(Of ExamSessionSubjectModel))
    ' Swaps in a fresh collection object instead of clearing the old one, so bindings pick it up
    ' only through the vmList notification below; items get ItemModel here, not ItemModelBase as
    ' in LoadList.
    Me.vmList = New System.Collections.ObjectModel.ObservableCollection(Of ExamSessionSubjectViewModel)

    For Each ItemModel As ExamSessionSubjectModel In ItemList
      Dim NewItem As New ExamSessionSubjectViewModel(Me, True)
      NewItem.ItemModel = ItemModel
    Next

    If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)

    Me.RaisePropertyChanged("vmList")
    Me.RaisePropertyChanged("vmFilteredList")
  End Sub

  Public Function Add(ExamSessionSubjectModel As ExamSessionSubjectModel) As ExamSessionSubjectViewModel
    Dim NewItem As New ExamSessionSubjectViewModel(Me, True)
    ' The row's ID is copied from the model's ExamSessionSubject key before the model is attached.
    NewItem.ID = ExamSessionSubjectModel.ExamSessionSubject
    NewItem.ItemModelBase = ExamSessionSubjectModel
    Return NewItem
  End Function

#End Region

#Region "Public Properties"

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' An ID that no item in vmList has refreshes nothing.
    CType((From List In Me.vmList
           Where List.ID = ID).FirstOrDefault, ExamSessionSubjectViewModel)?.RaisePropertyChanged("")
  End Sub

  Public Sub IncrementUpdateStages()
    If Me.ParentRecordCardViewModel IsNot Nothing Then
      ' Adds one stage when at least one row is pending, however many there are: 3 changed rows
      ' still add 1. The filter matches UpdateListAsync, which adds one UpdateProgress step when
      ' it sends, so the two counters stay paired if nothing changes between the calls.
      If (From List In Me.vmList
        Where List.ItemModelBase IsNot Nothing AndAlso
          List.ItemModelBase.IsAddedOrModifiedOrDeleted = True).Count <> 0 Then
        Me.ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' In dependant mode the list is fetched from the parent under the property name "ExamSessionLK",
  ''' so the parent must expose a property of exactly that name and type.
  ''' </summary>
  Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
    Get
      If Me.IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("ExamSessionLK")
      Else
        Return Me.m_ExamSessionLK
      End If
    End Get
    Set(value As List(Of LKExamSessionViewModel))
      Me.m_ExamSessionLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
    Get
      If Me.IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("AvailableExamSessionLK")
      Else
        ' Needs ExamSessionLK to have been set, by LoadLookups or the setter; each call builds a
        ' new list holding only the non-archived entries.
        Return (From LK In Me.ExamSessionLK
                Where LK.Archive = False).ToList
      End If
    End Get
  End Property

  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If Me.IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
      Else
        Return Me.m_SubjectLK
      End If
    End Get
    Set(value As List(Of LKSubjectViewModel))
      Me.m_SubjectLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      If Me.IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      Else
        ' Same precondition as AvailableExamSessionLK: SubjectLK must be set before this is read
        ' in standalone mode.
        Return (From LK In Me.SubjectLK
                Where LK.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region "Shared Methods"

  ''' <summary>
  ''' Uses the parameterless constructor, so the sample collection has no parents and holds a single
  ''' sample row.
  ''' </summary>
  Public Shared ReadOnly Property ExamSessionSubjectViewModelCollection_DesignMode As ExamSessionSubjectViewModelCollection
    Get
      Dim ExamSessionSubjectViewModel_List = New ExamSessionSubjectViewModelCollection
      ExamSessionSubjectViewModel_List.vmList.Add(ExamSessionSubjectViewModel.ExamSessionSubjectViewModel_DesignMode)
      Return ExamSessionSubjectViewModel_List
    End Get
  End Property

#End Region

  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim Proxy As New ExamSessionSubjectProxy
    Dim ServerReply As ServerModelReplyContext(Of ExamSessionSubjectModel) = Await Proxy.GetExamSessionSubjectAsync(ID, False)

    ' Failure or a missing model leaves the current rows untouched; the reply is returned either
    ' way for the caller to inspect.
    If ServerReply.Success = True Then
      If ServerReply.Model IsNot Nothing Then
        Me.vmList.Clear()

        Dim NewItem As New ExamSessionSubjectViewModel(Me, True)
        NewItem.ItemModelBase = ServerReply.Model

        If Me.IsDependancyViewModel = False Then
          ' LoadLookups sets LookupsLoaded itself and always returns True, so this assignment
          ' leaves the flag True.
          Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        Me.SetSelected(-1, True)

        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")
      End If
    End If

    Return ServerReply
  End Function

  Public Async Function GetItemsBySubject(Subject As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
    Dim Proxy As New ExamSessionSubjectProxy
    Dim ServerReply = Await Proxy.GetExamSessionSubjectBySubjectAsync(Subject, False)

    Me.LoadList(ServerReply)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If

    Return ServerReply
  End Function

  Public Async Function GetItemsByExamSession(ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
    Dim Proxy As New ExamSessionSubjectProxy
    Dim ServerReply = Await Proxy.GetExamSessionSubjectByExamSessionAsync(ExamSession, False)

    Me.LoadList(ServerReply)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If

    Return ServerReply
  End Function

  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext
    Dim Proxy = New ExamSessionSubjectProxy

    ' Rows without an ItemModelBase are skipped; only the ItemModel of pending rows is sent.
    Dim UpdateList = (From List In Me.vmList
                      Where If(List.ItemModelBase Is Nothing, False, List.ItemModelBase.IsAddedOrModifiedOrDeleted = True)).Select(Function(ExamSessionSubjectViewModel) ExamSessionSubjectViewModel.ItemModel).ToList

    ' With nothing pending no server call is made and a newly constructed ServerReplyContext is
    ' returned; otherwise UpdateProgress rises by one after the call whether or not it succeeded.
    If UpdateList.Count > 0 Then
      ServerReply = Await Proxy.UpdateExamSessionSubjectListAsync(UpdateList, False)
      If Me.ParentRecordCardViewModel IsNot Nothing Then
        Me.ParentRecordCardViewModel.UpdateProgress += 1
      End If
    End If

    Return ServerReply
  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    If Me.LookupsLoaded = False Then
      ' Set before the first await, so a second call made while the fetch is running returns True
      ' at once without fetching again; a dependant collection only sets the flag.
      Me.LookupsLoaded = True

      If Me.IsDependancyViewModel = False Then
        Dim Proxy As New ExamSessionProxy
        Dim ServerReply = Await Proxy.ExamSessionLookupAsync("", False)

        Dim NewList As New List(Of LKExamSessionViewModel)
        ' A failed lookup fetch leaves an empty list rather than Nothing, so the Available
        ' properties return empty instead of having no source.
        If ServerReply.Success = True Then
          For Each ExamSession As LKExamSessionModel In ServerReply.ModelList
            Dim NewItem As New LKExamSessionViewModel
            NewItem.LKExamSessionModel = ExamSession
            NewList.Add(NewItem)
          Next
          Me.ExamSessionLK = NewList
        Else
          Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
        End If

        Me.RaisePropertyChanged("AvailableExamSessionLK")
        Me.RaisePropertyChanged("ExamSession_DisplayName")
        Me.RaisePropertyChanged("ExamSession_DisplayName")

        Dim SubjectProxy As New SubjectProxy
        ' The empty search text is passed through to SubjectLookupAsync as it stands, in the same
        ' way as for the exam-session lookup above.
        Dim SubjectServerReply = Await SubjectProxy.SubjectLookupAsync("", False)
        Dim SubjectNewList = New List(Of LKSubjectViewModel)

        If SubjectServerReply.Success = True Then
          For Each Subject As LKSubjectModel In SubjectServerReply.ModelList
            Dim SubjectNewItem As New LKSubjectViewModel
            SubjectNewItem.LKSubjectModel = Subject
            SubjectNewList.Add(SubjectNewItem)
          Next
          Me.SubjectLK = SubjectNewList
        Else
          Me.SubjectLK = New List(Of LKSubjectViewModel)
        End If

        Me.RaisePropertyChanged("AvailableSubjectLK")
        Me.RaisePropertyChanged("Subject_DisplayName")
        Me.RaisePropertyChanged("Subject_DisplayName")

      End If

    End If

    Return True
  End Function

End Class
