' Loads, holds and saves a list of ApplicationAuditionItemViewModel items, fetching their models
' through ApplicationAuditionItemProxy. Each GetItemsBy*Async or GetListAsync call wraps the
' returned models in item view models through LoadListAsync, and can then load the exam board,
' grade, genre, learning duration and subject lookup lists. When IsDependancyViewModel is True,
' every lookup property reads its value from ParentViewModel by name instead of its own field, and
' lookups are not fetched here. Saving is UpdateListAsync: one proxy call for the changed models,
' then per-item callbacks, then accepting changes and dropping deleted items.
' IncrementUpdateStages and UpdateListAsync each add one to counters on ParentUpdateableViewModel.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ExtensionFunctions
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Proxy = Tortenix.Xperios.DataProxy
Public Class ApplicationAuditionItemViewModelCollection
  Inherits ListBaseViewModelCollection(Of ApplicationAuditionItemViewModel)

  ''' <summary>
  ''' Backing list for ExamBoardLK, read only when this collection is not a dependency;
  ''' LoadLookupsAsync fills it.
  ''' </summary>
  Private m_ExamBoardLK As List(Of LKExamBoardViewModel)

  Public Sub New()

  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to ParentUpdateableViewModel when not given, so the lookup getters
  ''' always have a parent to read from in dependency mode. InitialiseViewModel runs last, after
  ''' every parent reference and the dependency flag are set.
  ''' </summary>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

    Me.InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Adds one to the parent's UpdateStages only when at least one item has a model that is added,
  ''' modified or deleted. Nothing happens when there is no updateable parent or every item is
  ''' unchanged.
  ''' </summary>
  Public Overloads Sub IncrementUpdateStages()
    If ParentUpdateableViewModel IsNot Nothing Then
      If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentUpdateableViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' In dependency mode the getter asks the parent for its "ExamBoardLK" value by name, so a value
  ''' assigned through the setter is stored in the field but not returned until
  ''' IsDependancyViewModel is False.
  ''' </summary>
  Public Property ExamBoardLK() As List(Of LKExamBoardViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK")
      Else
        Return m_ExamBoardLK
      End If
    End Get
    Set(value As List(Of LKExamBoardViewModel))
      m_ExamBoardLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone mode passes the full ExamBoardLK list to FilterLookup under the key "ExamBoard";
  ''' dependency mode takes the parent's "AvailableExamBoardLK" as it is.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")
      Else
        Return Me.FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Grade lookup, same pattern as the exam board list: local field when standalone, the parent's
  ''' "ExamBoardGradeLK" in dependency mode.
  ''' </summary>
  Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
  Public Property ExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
      Else
        Return m_ExamBoardGradeLK
      End If
    End Get
    Set(value As List(Of LKExamBoardGradeViewModel))
      m_ExamBoardGradeLK = value
    End Set
  End Property

  ''' <summary>
  ''' The grade list filtered under the key "ExamBoardGrade" when standalone.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
      Else
        Return Me.FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Genre lookup, local only when IsDependancyViewModel is False.
  ''' </summary>
  Private m_GenreLK As List(Of LKGenreViewModel)
  Public Property GenreLK() As List(Of LKGenreViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("GenreLK")
      Else
        Return m_GenreLK
      End If
    End Get
    Set(value As List(Of LKGenreViewModel))
      m_GenreLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableGenreLK() As List(Of LKGenreViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("AvailableGenreLK")
      Else
        Return Me.FilterLookup(Of LKGenreViewModel)("Genre", GenreLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Learning duration lookup, following the same local or parent rule.
  ''' </summary>
  Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
  Public Property LearningDurationLK() As List(Of LKLearningDurationViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("LearningDurationLK")
      Else
        Return m_LearningDurationLK
      End If
    End Get
    Set(value As List(Of LKLearningDurationViewModel))
      m_LearningDurationLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableLearningDurationLK() As List(Of LKLearningDurationViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("AvailableLearningDurationLK")
      Else
        Return Me.FilterLookup(Of LKLearningDurationViewModel)("LearningDuration", LearningDurationLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Subject lookup, following the same local or parent rule.
  ''' </summary>
  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK() As List(Of LKSubjectViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
      Else
        Return m_SubjectLK
      End If
    End Get
    Set(value As List(Of LKSubjectViewModel))
      m_SubjectLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      Else
        Return Me.FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Replaces the list with the items for one subject, then loads lookups only when standalone. The
  ''' raw reply is returned so the caller can test Success; on a failed reply the existing items
  ''' stay in place.
  ''' </summary>
  Public Async Function GetItemsBySubjectAsync(Subject As System.Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
    Dim ModelReply = Await New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster).GetApplicationAuditionItemBySubjectAsync(Subject)
    Await Me.LoadListAsync(ModelReply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return ModelReply
  End Function

  ''' <summary>
  ''' Items are rebuilt only when the reply succeeds. ClearList False keeps the current items so
  ''' that a later page is appended. RefreshCollectionList runs even after a failed reply, selecting
  ''' the first record of whatever the list still holds.
  ''' </summary>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel), Optional ByVal ClearList As Boolean = True) As Task
    If ServerReply.Success Then
      If ClearList Then
        Me.VmList.Clear()
      End If
      For Each Model In ServerReply.ModelList
        ' No Add to VmList happens in this method; each item view model is given this collection
        ' and True in its constructor. Items are initialised one at a time, in reply order.
        Dim NewViewModel As ApplicationAuditionItemViewModel = New ApplicationAuditionItemViewModel(Me, True, Model)
        Await NewViewModel.InitialiseDataloadAsync
      Next
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If
    Me.RefreshCollectionList(SetCurrentRecordEnum.First)
    Return
  End Function

  ''' <summary>
  ''' Merges models into the existing list by ApplicationAuditionItem key. A match keeps its view
  ''' model and only swaps ItemModel; an unmatched model gets a new view model. Items already in
  ''' VmList but absent from ItemList are left as they are. Unlike LoadListAsync, every item also
  ''' loads its linked tables, and no VmList change notification is raised.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ApplicationAuditionItemModel)) As Task
    Dim ViewModel As ApplicationAuditionItemViewModel
    For Each Item In ItemList
      ViewModel = Me.VmList.Where(Function(x) x.ApplicationAuditionItem = Item.ApplicationAuditionItem()).FirstOrDefault

      If ViewModel Is Nothing Then
        ViewModel = New ApplicationAuditionItemViewModel(Me, True, Item)
      Else
        ViewModel.ItemModel = Item
      End If

      Await ViewModel.InitialiseDataloadAsync()
      Await ViewModel.GetLinkedTablesAsync
    Next
    Me.RefreshCollectionList(SetCurrentRecordEnum.First)
  End Function

  ''' <summary>
  ''' Save order: collect the models that IsUpdateRequired selects for ObjectStateAction, send them
  ''' in one list call, run AfterUpdateUserCodeAsync on the touched items, then
  ''' AfterUpdateProcessUserCodeAsync on every item, then accept changes. Any failed step returns at
  ''' once, so AcceptAllChanges is skipped and the items stay pending. Example: with A modified and
  ''' B unchanged under All, only A is sent, yet B still runs the process callback.
  ''' </summary>
  Public Overloads Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
    Dim ModelList As List(Of ApplicationAuditionItemModel)
    Dim ServerReply As ServerReplyContext = New ServerReplyContext
    Dim ItemProxy As New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster)
    ModelList = (From ApplicationAuditionItemViewModel As ApplicationAuditionItemViewModel In Me.VmList
                 Where ApplicationAuditionItemViewModel.ItemModelBase IsNot Nothing AndAlso ApplicationAuditionItemViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                 Select ApplicationAuditionItemViewModel.ItemModel()).ToList

    ' With nothing to send, no server call is made and the parent's UpdateProgress is not touched.
    ' The process callbacks and the accept step below still run.
    If ModelList.Count > 0 Then
      ServerReply = Await ItemProxy.UpdateApplicationAuditionItemListAsync(ModelList)

      If Not ServerReply.Success Then
        Return ServerReply
      End If

      ' Items are chosen by WasAddedOrModifiedOrDeleted, the post-save state, instead of the
      ' IsUpdateRequired filter used for the send.
      For Each ViewModel In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        ServerReply = Await ViewModel.AfterUpdateUserCodeAsync

        If Not ServerReply.Success Then
          Return ServerReply
        End If
      Next

      If Me.ParentUpdateableViewModel IsNot Nothing Then
        Me.ParentUpdateableViewModel.UpdateProgress += 1
      End If
    End If

    For Each ViewModel In Me.VmList
      ServerReply = Await ViewModel.AfterUpdateProcessUserCodeAsync
      If Not ServerReply.Success Then
        ' The failing item has Modified cleared before its reply is returned; the items after it
        ' get no callback.
        ViewModel.Modified = False
        Return ServerReply
      End If
    Next

    ' ToList takes a snapshot first, because Remove changes VmList while the loop is running.
    ' Deleted items are dropped from the list only after their changes are accepted.
    For Each ViewModel In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      ViewModel.ItemModel.AcceptAllChanges()
      If ViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
        Me.VmList.Remove(ViewModel)
      End If
    Next

    Return ServerReply
  End Function

  ''' <summary>
  ''' Replaces the list with the single fetched item, but only when the reply succeeds and carries a
  ''' model. Otherwise the list, selection and lookups are left untouched and the reply is still
  ''' returned.
  ''' </summary>
  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
    Dim ItemReply = Await New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster).GetApplicationAuditionItemAsync(ID)
    If ItemReply.Success AndAlso ItemReply.Model IsNot Nothing Then
      Me.VmList.Clear()
      Await New ApplicationAuditionItemViewModel(Me, True, ItemReply.Model).InitialiseDataloadAsync()

      If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      Me.RefreshCollectionList(SetCurrentRecordEnum.First)
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If
    Return ItemReply
  End Function

  ''' <summary>
  ''' Paged load: Offset 0 clears the list, while any other offset appends. For example, Offset 0
  ''' with Take 50 replaces the list, and Offset 50 with Take 50 then adds the next page. Archive
  ''' inclusion follows XperiosViewModel.IncludeArchive. This method loads no lookups, and the Using
  ''' block disposes the proxy after the list is built.
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    Dim ModelReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel)
    Using Proxy As New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster)
      ModelReply = Await Proxy.GetApplicationAuditionItemListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      Await Me.LoadListAsync(ModelReply, Offset = 0)

      Return ModelReply.ToServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Runs its fetches only while LookupsLoaded is False, so repeated calls fetch nothing. In
  ''' dependency mode it only sets the flag, because the getters read the parent. The five lookups
  ''' are fetched one after another, each with an empty argument. A failed reply yields an empty
  ''' list instead of Nothing. The result is always True.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    If Not Me.LookupsLoaded Then
      If Not Me.IsDependancyViewModel Then
        Dim ExamBoardReply As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await New Proxy.ExamBoardProxy(Me.UseMaster).ExamBoardLookupAsync("")
        Dim ExamBoardList As New List(Of LKExamBoardViewModel)
        If ExamBoardReply.Success Then
          For Each Model In ExamBoardReply.ModelList
            ExamBoardList.Add(New LKExamBoardViewModel With {.LKExamBoardModel = Model})
          Next
          Me.ExamBoardLK = ExamBoardList
        Else
          Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
        End If
        ' Notifies the filtered list and the display name, which both derive from ExamBoardLK.
        Me.RaisePropertyChanged("AvailableExamBoardLK")
        Me.RaisePropertyChanged("ExamBoard_DisplayName")

        Dim ExamBoardGradeReply As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New Proxy.ExamBoardGradeProxy(Me.UseMaster).ExamBoardGradeLookupAsync("")
        Dim ExamBoardGradeList As New List(Of LKExamBoardGradeViewModel)
        If ExamBoardGradeReply.Success Then
          For Each Model In ExamBoardGradeReply.ModelList
            ExamBoardGradeList.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = Model})
          Next
          Me.ExamBoardGradeLK = ExamBoardGradeList
        Else
          Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableExamBoardGradeLK")
        Me.RaisePropertyChanged("ExamBoardGrade_DisplayName")
        ' This notification follows the grade list too, just as the plain grade display name does.
        Me.RaisePropertyChanged("ExamBoardGradeCurrentEstimate_DisplayName")

        Dim GenreReply As ServerLKModelListReplyContext(Of LKGenreModel) = Await New Proxy.GenreProxy(Me.UseMaster).GenreLookupAsync("")
        Dim GenreList As New List(Of LKGenreViewModel)
        If GenreReply.Success Then
          For Each Model In GenreReply.ModelList
            GenreList.Add(New LKGenreViewModel With {.LKGenreModel = Model})
          Next
          Me.GenreLK = GenreList
        Else
          Me.GenreLK = New List(Of LKGenreViewModel)
        End If
        Me.RaisePropertyChanged("AvailableGenreLK")
        Me.RaisePropertyChanged("Genre_DisplayName")

        Dim LearningDurationReply As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await New Proxy.LearningDurationProxy(Me.UseMaster).LearningDurationLookupAsync("")
        Dim LearningDurationList As New List(Of LKLearningDurationViewModel)
        If LearningDurationReply.Success Then
          For Each Model In LearningDurationReply.ModelList
            LearningDurationList.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = Model})
          Next
          Me.LearningDurationLK = LearningDurationList
        Else
          Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
        End If
        Me.RaisePropertyChanged("AvailableLearningDurationLK")
        Me.RaisePropertyChanged("LearningDuration_DisplayName")

        Dim SubjectReply As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New Proxy.SubjectProxy(Me.UseMaster).SubjectLookupAsync("")
        Dim SubjectList As New List(Of LKSubjectViewModel)
        If SubjectReply.Success Then
          For Each Model In SubjectReply.ModelList
            SubjectList.Add(New LKSubjectViewModel With {.LKSubjectModel = Model})
          Next
          Me.SubjectLK = SubjectList
        Else
          Me.SubjectLK = New List(Of LKSubjectViewModel)
        End If
        Me.RaisePropertyChanged("AvailableSubjectLK")
        Me.RaisePropertyChanged("Subject_DisplayName")

      End If
      ' Set even when a fetch failed, so a failed lookup is not retried by a later call.
      Me.LookupsLoaded = True
    End If

    Return True
  End Function

  ''' <summary>
  ''' Same load sequence as GetItemsBySubjectAsync, filtered by application line.
  ''' </summary>
  Public Async Function GetItemsByApplicationLineAsync(ApplicationLine As System.Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
    Dim ModelReply = Await New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster).GetApplicationAuditionItemByApplicationLineAsync(ApplicationLine)
    Await Me.LoadListAsync(ModelReply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return ModelReply
  End Function
  ''' <summary>
  ''' Same load sequence, filtered by exam board.
  ''' </summary>
  Public Async Function GetItemsByExamBoardAsync(ExamBoard As System.Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
    Dim ModelReply = Await New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster).GetApplicationAuditionItemByExamBoardAsync(ExamBoard)
    Await Me.LoadListAsync(ModelReply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return ModelReply
  End Function
  ''' <summary>
  ''' Same load sequence, filtered by exam board grade.
  ''' </summary>
  Public Async Function GetItemsByExamBoardGradeAsync(ExamBoardGrade As System.Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
    Dim ModelReply = Await New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster).GetApplicationAuditionItemByExamBoardGradeAsync(ExamBoardGrade)
    Await Me.LoadListAsync(ModelReply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return ModelReply
  End Function
  ''' <summary>
  ''' Same load sequence, filtered by the current estimate grade.
  ''' </summary>
  Public Async Function GetItemsByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As System.Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
    Dim ModelReply = Await New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster).GetApplicationAuditionItemByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate)
    Await Me.LoadListAsync(ModelReply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return ModelReply
  End Function
  ''' <summary>
  ''' Same load sequence, filtered by genre.
  ''' </summary>
  Public Async Function GetItemsByGenreAsync(Genre As System.Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
    Dim ModelReply = Await New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster).GetApplicationAuditionItemByGenreAsync(Genre)
    Await Me.LoadListAsync(ModelReply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return ModelReply
  End Function
  ''' <summary>
  ''' Same load sequence, filtered by learning duration. Lookups load only when standalone.
  ''' </summary>
  Public Async Function GetItemsByLearningDurationAsync(LearningDuration As System.Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
    Dim ModelReply = Await New DataProxy.ApplicationAuditionItemProxy(Me.UseMaster).GetApplicationAuditionItemByLearningDurationAsync(LearningDuration)
    Await Me.LoadListAsync(ModelReply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Return ModelReply
  End Function

End Class
