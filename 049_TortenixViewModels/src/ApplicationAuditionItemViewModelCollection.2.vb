' Holds the audition item view models for one record card, fills them from proxy replies, tracks
' unsaved changes and sends them back in one batch. Each GetItemsBy method fetches a filtered list
' and passes it to LoadList to rebuild vmList. Then, only for a collection that is not a
' dependency, it awaits LoadLookups, which fills the five lookup lists. A dependency collection is
' filled by its parent through LoadDependantList instead. IncrementUpdateStages raises the record
' card's UpdateStages while changes are pending, and UpdateListAsync sends the changed models and
' raises UpdateProgress.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ApplicationAuditionItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ApplicationAuditionItemViewModel)

    'Design Mode
    Public Shared ReadOnly Property ApplicationAuditionItemViewModelCollection_DesignMode As ApplicationAuditionItemViewModelCollection
        Get
            ' Uses the parameterless constructor, so no parent is set and the parent counters in
            ' IncrementUpdateStages and UpdateListAsync are skipped for this instance.
            Dim ApplicationAuditionItemViewModelCollection = New ApplicationAuditionItemViewModelCollection
            ' The sample goes straight into vmList rather than through Add or LoadList, so there
            ' is no server call and no selection.
            ApplicationAuditionItemViewModelCollection.vmList.Add(ApplicationAuditionItemViewModel.ApplicationAuditionItemViewModel_DesignMode)
            Return ApplicationAuditionItemViewModelCollection
        End Get
    End Property
    ''' <summary>
    ''' Leaves every parent reference unset; the design-mode instance above relies on this.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' When no ParentViewModel is passed, the record card also serves as the parent, so in
    ''' dependency mode the lookup properties read from the record card. IsDependancyViewModel
    ''' defaults to True, so a caller that wants the collection to load its own lookups must pass
    ''' False.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        MyBase.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub


    ''' <summary>
    ''' Rebuilds vmList from a list reply. On a failed reply the existing items stay and no change
    ''' notifications are raised.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each vmModel In ServerReply.ModelList
                ' Each view model is created with this collection as its owner before it gets its
                ' server model.
                Dim ApplicationAuditionItemViewModel = New ApplicationAuditionItemViewModel(Me, True)
                ApplicationAuditionItemViewModel.ItemModelBase = vmModel
            Next
            ' Both vmList and vmFilteredList are notified, so views bound to either one pick up
            ' the rebuilt items.
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' This check sits outside the success branch, so after a failed reply the items that were
        ' kept are still reselected; an empty list gets no SetSelected call.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub
    ''' <summary>
    ''' Fills the collection from models the parent already holds, with no server call. vmList is
    ''' replaced by a new ObservableCollection rather than cleared, so bindings keep the old
    ''' instance until vmList is notified at the end. Unlike LoadList, selection happens before the
    ''' notifications, and ItemModel is assigned rather than ItemModelBase.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of ApplicationAuditionItemModel))
        vmList = New ObservableCollection(Of ApplicationAuditionItemViewModel)
        For Each Item In ItemList
            Dim ApplicationAuditionItemViewModel = New ApplicationAuditionItemViewModel(Me, True) With {.ItemModel = Item}
        Next
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub
    ''' <summary>
    ''' Wraps a model the caller already has, with no server call, and returns the new view model.
    ''' </summary>
    Public Function Add(ApplicationAuditionItemModel As ApplicationAuditionItemModel) As ApplicationAuditionItemViewModel

        Dim ApplicationAuditionItemViewModel = New ApplicationAuditionItemViewModel(Me, True)
        ' The ID comes from the model's ApplicationAuditionItem value, and that is the ID
        ' RefreshModifiedItem later matches against.
        ApplicationAuditionItemViewModel.ID = ApplicationAuditionItemModel.ApplicationAuditionItem
        ApplicationAuditionItemViewModel.ItemModelBase = ApplicationAuditionItemModel

        Return ApplicationAuditionItemViewModel
    End Function
    ''' <summary>
    ''' Finds the first item with the given ID and raises a change notification on it with no
    ''' property name.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim ApplicationAuditionItemViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        ApplicationAuditionItemViewModel.RaisePropertyChanged()
    End Sub

    ''' <summary>
    ''' Adds one to UpdateStages per call, however many items are pending. For example, with three
    ''' items of which two are added, modified or deleted, the count is 2, which is nonzero, so
    ''' UpdateStages goes up by exactly 1. Without a record card parent, as in design mode, nothing
    ''' changes.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        'This is called from modifed events in ViewModel
        If ParentRecordCardViewModel IsNot Nothing Then
            'Only increment if an Item has been modified
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub
    '-----------------------------------------------------------------------------
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Fetches a single item by ID. vmList is cleared only when the reply succeeds and carries
        ' a model, so a failed or empty reply leaves the current list as it was. The reply is
        ' returned either way for the caller to check.
        Dim ActivityProxy As ApplicationAuditionItemProxy = New ApplicationAuditionItemProxy
        Dim ServerReply As ServerModelReplyContext(Of ApplicationAuditionItemModel) = Await ActivityProxy.GetApplicationAuditionItemAsync(ID, False)
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            vmList.Clear()
            Dim ApplicationAuditionItemViewModel = New ApplicationAuditionItemViewModel(Me, True)
            ApplicationAuditionItemViewModel.ItemModelBase = ServerReply.Model
            ' Lookups are awaited before SetSelected and the list notifications. A dependency
            ' collection skips this step and reads its lookups from ParentViewModel.
            If Not IsDependancyViewModel Then 'Get Lookups
                LookupsLoaded = Await LoadLookups()
            End If
            SetSelected(-1, True)
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Every GetItemsBy method uses the same order: fetch by one key, rebuild through LoadList,
    ''' then load lookups for a non-dependency collection. The items are therefore announced before
    ''' the lookups arrive, and LoadLookups raises the display-name notifications as each lookup is
    ''' set. The reply is returned whether or not it succeeded.
    ''' </summary>
    Public Async Function GetItemsByApplicationLine(ByVal ApplicationLine As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim ApplicationAuditionItemProxy As ApplicationAuditionItemProxy = New ApplicationAuditionItemProxy
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel) = Await ApplicationAuditionItemProxy.GetApplicationAuditionItemByApplicationLineAsync(ApplicationLine, False)
        LoadList(ServerReply)
        ' LoadLookups returns True on every path, so LookupsLoaded is True once this line
        ' completes.
        If IsDependancyViewModel = False Then 'Get Lookups
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Same sequence as GetItemsByApplicationLine, keyed on exam board.
    ''' </summary>
    Public Async Function GetItemsByExamBoard(ByVal ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim ApplicationAuditionItemProxy As ApplicationAuditionItemProxy = New ApplicationAuditionItemProxy
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel) = Await ApplicationAuditionItemProxy.GetApplicationAuditionItemByExamBoardAsync(ExamBoard, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then 'Get Lookups
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Same sequence again; these fetchers differ only in the proxy method and its key.
    ''' </summary>
    Public Async Function GetItemsByExamBoardGrade(ByVal ExamBoardGrade As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim ApplicationAuditionItemProxy As ApplicationAuditionItemProxy = New ApplicationAuditionItemProxy
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel) = Await ApplicationAuditionItemProxy.GetApplicationAuditionItemByExamBoardGradeAsync(ExamBoardGrade, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then 'Get Lookups
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Same sequence, keyed on the current-estimate grade.
    ''' </summary>
    Public Async Function GetItemsByExamBoardGradeCurrentEstimate(ByVal ExamBoardGradeCurrentEstimate As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim ApplicationAuditionItemProxy As ApplicationAuditionItemProxy = New ApplicationAuditionItemProxy
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel) = Await ApplicationAuditionItemProxy.GetApplicationAuditionItemByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then 'Get Lookups
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    Public Async Function GetItemsByGenre(ByVal Genre As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim ApplicationAuditionItemProxy As ApplicationAuditionItemProxy = New ApplicationAuditionItemProxy
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel) = Await ApplicationAuditionItemProxy.GetApplicationAuditionItemByGenreAsync(Genre, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then 'Get Lookups
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Same sequence, keyed on learning duration.
    ''' </summary>
    Public Async Function GetItemsByLearningDuration(ByVal LearningDuration As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim ApplicationAuditionItemProxy As ApplicationAuditionItemProxy = New ApplicationAuditionItemProxy
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel) = Await ApplicationAuditionItemProxy.GetApplicationAuditionItemByLearningDurationAsync(LearningDuration, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then 'Get Lookups
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Same sequence, keyed on subject.
    ''' </summary>
    Public Async Function GetItemsBySubject(ByVal Subject As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim ApplicationAuditionItemProxy As ApplicationAuditionItemProxy = New ApplicationAuditionItemProxy
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationAuditionItemModel) = Await ApplicationAuditionItemProxy.GetApplicationAuditionItemBySubjectAsync(Subject, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then 'Get Lookups
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    '-----------------------------------------------------------------------------
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        ' Sends all flagged items in one batch, using the same filter as IncrementUpdateStages.
        ' When nothing is flagged, no proxy call is made and this freshly constructed reply is
        ' returned unchanged.
        Dim ServerReply As New ServerReplyContext
        Dim ApplicationAuditionItemProxy As ApplicationAuditionItemProxy = New ApplicationAuditionItemProxy()
        ' The filter tests ItemModelBase, but the batch is built from ItemModel, which gives the
        ' ApplicationAuditionItemModel list the proxy's update call takes.
        Dim List As List(Of ApplicationAuditionItemModel) = (From ApplicationAuditionItemViewModel As ApplicationAuditionItemViewModel In vmList Where ApplicationAuditionItemViewModel.ItemModelBase IsNot Nothing AndAlso ApplicationAuditionItemViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select ApplicationAuditionItemViewModel.ItemModel).ToList
        If List.Count > 0 Then
            ServerReply = Await ApplicationAuditionItemProxy.UpdateApplicationAuditionItemListAsync(List, False)
            If ParentRecordCardViewModel IsNot Nothing Then
                ' UpdateProgress goes up by one for each batch sent, whatever the reply's Success
                ' value.
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        Return ServerReply
    End Function
    '-----------------------------------------------------------------------------
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' LookupsLoaded is set before the first await, so a second call made while the proxies are
        ' still running returns True at once without fetching again. In dependency mode the flag
        ' is set but nothing is fetched, because the lookup properties then read from
        ' ParentViewModel.
        If LookupsLoaded = False Then
            LookupsLoaded = True
            If IsDependancyViewModel = False Then
                'Genre
                Dim dp As GenreProxy = New GenreProxy
                ' The five lookups are fetched one after another, each awaited before the next
                ' starts.
                Dim ServerReply = Await dp.GenreLookupAsync("", False)
                Dim vmListGenreLK As New List(Of LKGenreViewModel)
                If ServerReply.Success Then
                    For Each Genre In ServerReply.ModelList
                        Dim vmLKGenre As New LKGenreViewModel
                        vmLKGenre.LKGenreModel = Genre
                        vmListGenreLK.Add(vmLKGenre)
                    Next
                    GenreLK = vmListGenreLK
                Else
                    ' A failed reply stores an empty list rather than Nothing, so the archive
                    ' filter in AvailableGenreLK still has a list to run over.
                    GenreLK = New List(Of LKGenreViewModel)
                End If
                ' AvailableGenreLK is computed on read, so it is notified here after GenreLK
                ' changes.
                RaisePropertyChanged("AvailableGenreLK")
                RaisePropertyChanged("Genre_DisplayName")
                RaisePropertyChanged("Genre_DisplayName")
                'Subject
                Dim dpSubjectProxy As SubjectProxy = New SubjectProxy
                Dim SubjectServerReply = Await dpSubjectProxy.SubjectLookupAsync("", False)
                Dim vmListSubjectLK As New List(Of LKSubjectViewModel)
                If SubjectServerReply.Success Then
                    For Each Subject In SubjectServerReply.ModelList
                        Dim vmLKSubject As New LKSubjectViewModel
                        vmLKSubject.LKSubjectModel = Subject
                        vmListSubjectLK.Add(vmLKSubject)
                    Next
                    SubjectLK = vmListSubjectLK
                Else
                    ' The same empty-list fallback keeps AvailableSubjectLK's filter working after
                    ' a failed reply.
                    SubjectLK = New List(Of LKSubjectViewModel)
                End If
                RaisePropertyChanged("AvailableSubjectLK")
                RaisePropertyChanged("Subject_DisplayName")
                RaisePropertyChanged("Subject_DisplayName")
                'ExamBoard
                Dim dpExamBoardProxy As ExamBoardProxy = New ExamBoardProxy
                Dim ExamBoardServerReply = Await dpExamBoardProxy.ExamBoardLookupAsync("", False)
                Dim vmListExamBoardLK As New List(Of LKExamBoardViewModel)
                If ExamBoardServerReply.Success Then
                    For Each ExamBoard In ExamBoardServerReply.ModelList
                        Dim vmLKExamBoard As New LKExamBoardViewModel
                        vmLKExamBoard.LKExamBoardModel = ExamBoard
                        vmListExamBoardLK.Add(vmLKExamBoard)
                    Next
                    ExamBoardLK = vmListExamBoardLK
                Else
                    ExamBoardLK = New List(Of LKExamBoardViewModel)
                End If
                RaisePropertyChanged("AvailableExamBoardLK")
                RaisePropertyChanged("ExamBoard_DisplayName")
                RaisePropertyChanged("ExamBoard_DisplayName")
                'ExamBoardGrade
                Dim dpExamBoardGradeProxy As ExamBoardGradeProxy = New ExamBoardGradeProxy
                Dim ExamBoardGradeServerReply = Await dpExamBoardGradeProxy.ExamBoardGradeLookupAsync("", False)
                Dim vmListExamBoardGradeLK As New List(Of LKExamBoardGradeViewModel)
                If ExamBoardGradeServerReply.Success Then
                    For Each ExamBoardGrade In ExamBoardGradeServerReply.ModelList
                        Dim vmLKExamBoardGrade As New LKExamBoardGradeViewModel
                        vmLKExamBoardGrade.LKExamBoardGradeModel = ExamBoardGrade
                        vmListExamBoardGradeLK.Add(vmLKExamBoardGrade)
                    Next
                    ExamBoardGradeLK = vmListExamBoardGradeLK
                Else
                    ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
                End If
                RaisePropertyChanged("AvailableExamBoardGradeLK")
                RaisePropertyChanged("ExamBoardGrade_DisplayName")
                RaisePropertyChanged("ExamBoardGrade_DisplayName")
                ' The current-estimate display name is notified after the grade lookup, since this
                ' method loads no separate lookup for it.
                RaisePropertyChanged("ExamBoardGradeCurrentEstimate_DisplayName")
                'LearningDuration
                Dim dpLearningDurationProxy As LearningDurationProxy = New LearningDurationProxy
                Dim LearningDurationServerReply = Await dpLearningDurationProxy.LearningDurationLookupAsync("", False)
                Dim vmListLearningDurationLK As New List(Of LKLearningDurationViewModel)
                If LearningDurationServerReply.Success Then
                    For Each LearningDuration In LearningDurationServerReply.ModelList
                        Dim vmLKLearningDuration As New LKLearningDurationViewModel
                        vmLKLearningDuration.LKLearningDurationModel = LearningDuration
                        vmListLearningDurationLK.Add(vmLKLearningDuration)
                    Next
                    LearningDurationLK = vmListLearningDurationLK
                Else
                    ' Same empty-list fallback, for AvailableLearningDurationLK.
                    LearningDurationLK = New List(Of LKLearningDurationViewModel)
                End If
                RaisePropertyChanged("AvailableLearningDurationLK")
                RaisePropertyChanged("LearningDuration_DisplayName")
                RaisePropertyChanged("LearningDuration_DisplayName")
            End If
        End If
        ' Returns True even when every lookup failed, so the result shows that the pass ran, not
        ' that the replies succeeded.
        Return True
    End Function
End Class
