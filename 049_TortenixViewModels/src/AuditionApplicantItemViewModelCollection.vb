' Holds the list of audition applicant item view models for one screen, either standing alone or
' as a dependant of a parent record card. Items come from the AuditionApplicantItemProxy through
' the GetItem and GetItemsBy* fetchers, or from a parent that already holds the models through
' LoadDependantList. Lookup lists for genre, subject, exam board, grade and learning duration are
' read by name from the parent view model when IsDependancyViewModel is set. Otherwise LoadLookups
' fetches them once into local fields. UpdateListAsync sends pending sync updates, deletes and
' full updates to the server in that order, then refreshes each saved item's lookup row.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy

''' <summary>
''' vmList, vmFilteredList, SetSelected, LookupsLoaded and the parent references are not declared in
''' this class and come from ListBaseViewModelCollection.
''' </summary>
Public Class AuditionApplicantItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of AuditionApplicantItemViewModel)



    ''' <summary>
    ''' Sets no parent references; the design-mode property below uses it to hold a single sample
    ''' item.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a caller that wants this collection to fetch its
    ''' own lookups must pass False explicitly.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        ' When no separate parent is given, the record card also serves as the parent view model,
        ' so the lookup properties read their lists from the record card by name.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        ' This flag decides both where the lookup properties read from and whether the fetchers
        ' call LoadLookups.
        Me.IsDependancyViewModel = IsDependancyViewModel

        ' The container reference is stored as given and not used elsewhere in this class.
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#Region "Access To Data Stores Methods"
#Region "Member Variables"

#End Region

#End Region

#Region "Helper Methods"
    ''' <summary>
    ''' Shared by every GetItemsBy* fetcher. On a failed reply the current items are kept rather
    ''' than cleared, and the two change notifications are skipped.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of AuditionApplicantItemModel))

        If ServerReply.Success Then

            ' Clearing before the loop means a successful reply with an empty ModelList leaves the
            ' collection empty, and then the count check below selects nothing.
            vmList.Clear()

            For Each Item In ServerReply.ModelList

                ' Each item view model is created with this collection as its parent, and the
                ' server model is assigned through ItemModelBase.
                Dim NewModel = New AuditionApplicantItemViewModel(Me, True) With {.ItemModelBase = Item}

            Next

            ' vmFilteredList is announced as well because it is derived from vmList and bindings
            ' to it would otherwise keep the old contents.
            RaisePropertyChanged("vmList")

            RaisePropertyChanged("vmFilteredList")

        End If

        ' Runs whether or not the reply succeeded, so after a failed fetch an earlier list that
        ' still has items gets SetSelected(-1, True) again.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    ''' <summary>
    ''' Used when a parent already holds the models. Unlike LoadList it swaps in a new
    ''' ObservableCollection instead of clearing the old one, so anything bound to the old instance
    ''' only follows through the vmList notification raised at the end.
    ''' </summary>
    Public Overloads Sub LoadDependantList(ItemList As List(Of AuditionApplicantItemModel))

        vmList = New ObservableCollection(Of AuditionApplicantItemViewModel)


        For Each Item In ItemList


            ' Assigns through ItemModel, whereas LoadList and GetItem assign through
            ' ItemModelBase.
            Dim NewModel = New AuditionApplicantItemViewModel(Me, True) With {.ItemModel = Item}

        Next

        ' Selection is set before the change notifications here, the reverse of LoadList's order.
        If vmList.Count > 0 Then

            SetSelected(-1, True)

        End If

        RaisePropertyChanged("vmList")

        RaisePropertyChanged("vmFilteredList")

    End Sub

    ''' <summary>
    ''' Copies the model's AuditionApplicantItem key into ID so that RefreshModifiedItem, which
    ''' searches vmList by ID, can find this item later.
    ''' </summary>
    Public Function Add(AuditionApplicantItemModel As AuditionApplicantItemModel) As AuditionApplicantItemViewModel

        Return New AuditionApplicantItemViewModel(Me, True) With {
            .ID = AuditionApplicantItemModel.AuditionApplicantItem,
            .ItemModelBase = AuditionApplicantItemModel}

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim SearchID = ID

        ' Raising PropertyChanged with an empty name tells bindings that every property of the
        ' matched item may have changed. Only the first item whose ID equals the argument is
        ' refreshed.
        vmList.Where(Function(List) List.ID = SearchID).FirstOrDefault.RaisePropertyChanged("")

    End Sub

    Public Sub IncrementUpdateStages()

        ' Nothing happens without a parent record card, because UpdateStages lives on it.
        If ParentRecordCardViewModel IsNot Nothing Then
            'if any item in the collection has been added, modified or deleted, increment the update stage.
            Dim ModifiedItems = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count
            ' The Integer count converts to Boolean, so any nonzero count raises UpdateStages by
            ' exactly one. For example, three changed items give 3, which is True, and
            ' UpdateStages goes up by 1, not 3. Items without a model are not counted.
            If ModifiedItems Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub


#End Region

#Region "Lookup Lists"
    ''' <summary>
    ''' Read only in stand-alone mode; in dependency mode the setter still writes here but the
    ''' getter never reads it.
    ''' </summary>
    Private m_GenreLK As List(Of LKGenreViewModel)

    Public Property GenreLK() As List(Of LKGenreViewModel)
        Get
            If IsDependancyViewModel Then
                ' Forwards to the parent's property of the same name through GetValue, so the
                ' string must match a List(Of LKGenreViewModel) property on the parent exactly.
                Return ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("GenreLK")
            Else
                Return m_GenreLK
            End If
        End Get
        Set(ByVal value As List(Of LKGenreViewModel))
            Me.m_GenreLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableGenreLK() As List(Of LKGenreViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("AvailableGenreLK")
            Else
                ' Drops archived entries and builds a new list on every read. For example, five
                ' genres with two archived yield a fresh three-item list each time. Bindings only
                ' re-read it when AvailableGenreLK is raised, as LoadLookups does.
                Return GenreLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property


    ''' <summary>
    ''' Same stand-alone-only backing field pattern as the genre list.
    ''' </summary>
    Private m_SubjectLK As List(Of LKSubjectViewModel)

    Public Property SubjectLK() As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                ' Name-based forwarding as for GenreLK; the parent must expose SubjectLK with this
                ' exact name.
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
            Else
                Return m_SubjectLK
            End If
        End Get
        Set(ByVal value As List(Of LKSubjectViewModel))
            Me.m_SubjectLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
            Else
                ' Filters out archived subjects into a new list on each read.
                Return SubjectLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property


    ''' <summary>
    ''' Exam board lookups follow the same field, forwarding and filtering pattern.
    ''' </summary>
    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)

    Public Property ExamBoardLK() As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK")
            Else
                Return m_ExamBoardLK
            End If
        End Get
        Set(ByVal value As List(Of LKExamBoardViewModel))
            Me.m_ExamBoardLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")
            Else
                ' Archived exam boards are excluded only from this filtered view; ExamBoardLK
                ' still returns them.
                Return ExamBoardLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property


    ''' <summary>
    ''' The grade list serves both the ExamBoardGrade and ExamBoardGradeCurrentEstimate fields, as
    ''' the notifications in LoadLookups show.
    ''' </summary>
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)

    Public Property ExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(ByVal value As List(Of LKExamBoardGradeViewModel))
            Me.m_ExamBoardGradeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
            Else
                ' Archived grades are left out here, so a picker bound to this list cannot offer
                ' them for new choices.
                Return ExamBoardGradeLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property


    ''' <summary>
    ''' Learning duration lookups use the same stand-alone backing field pattern.
    ''' </summary>
    Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)

    Public Property LearningDurationLK() As List(Of LKLearningDurationViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("LearningDurationLK")
            Else
                Return m_LearningDurationLK
            End If
        End Get
        Set(ByVal value As List(Of LKLearningDurationViewModel))
            Me.m_LearningDurationLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableLearningDurationLK() As List(Of LKLearningDurationViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("AvailableLearningDurationLK")
            Else
                ' Same archive filter, again rebuilt on each read.
                Return LearningDurationLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property


#End Region

#Region "Design Mode"
    ''' <summary>
    ''' When DesignMode just return a collection of dummy items.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property AuditionApplicantItemViewModelCollection_DesignMode As AuditionApplicantItemViewModelCollection
        Get

            ' Built with the parameterless constructor, so it has no parent view models.
            Dim TmpColl = New AuditionApplicantItemViewModelCollection
            ' Adds the shared design-mode sample item straight to vmList.
            TmpColl.vmList.Add(AuditionApplicantItemViewModel.AuditionApplicantItemViewModel_DesignMode)

            Return TmpColl

        End Get
    End Property

#End Region

#Region "Data Proxy Methods"
    ''' <summary>
    ''' Fetches one record by ID and, when it is found, makes it the only item in the collection.
    ''' AuditionApplicantItemDependantsFlag selects which dependant lists the server returns. The
    ''' reply goes back to the caller unchanged whether or not it succeeded.
    ''' </summary>
    Public Overloads Async Function GetItem(ID As Guid, AuditionApplicantItemDependantsFlag As AuditionApplicantItemDependantEnum) As Threading.Tasks.Task(Of ServerReplyContext)

        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy
        Dim Reply = Await AuditionApplicantItemProxy.GetAuditionApplicantItemAsync(ID, AuditionApplicantItemDependantsFlag, False)

        If Reply.Success Then

            ' A successful reply that carries no model leaves vmList untouched.
            If Reply.Model IsNot Nothing Then

                vmList.Clear()

                Dim AuditionApplicantItemViewModel = New AuditionApplicantItemViewModel(Me, True) With {
                    .ItemModelBase = Reply.Model}

                ' Tests the time-slot bit with a bitwise And, and a nonzero result converts to
                ' True. For example, if the flag held 5 and the time-slot member were 4, then 5
                ' And 4 = 4 loads the slots, while 5 And 2 = 0 would skip them.
                If (AuditionApplicantItemDependantsFlag And AuditionApplicantItemDependantEnum.AuditionApplicantItemTimeSlot) Then

                    ' The time-slot models from the same reply are handed to the new item's child
                    ' collection through its LoadDependantList.
                    AuditionApplicantItemViewModel.AuditionApplicantItemTimeSlotViewModelCollection.LoadDependantList(Reply.Model.AuditionApplicantItemTimeSlotModels)

                End If


                'if this is a stand alone viewmodel the load its own lookups
                If Not IsDependancyViewModel Then
                    ' LoadLookups sets LookupsLoaded itself before its first await and always
                    ' returns True, so this assignment only confirms the flag.
                    LookupsLoaded = Await LoadLookups()
                End If


                ' Selection and notifications come after the lookup load, so the lookup lists are
                ' already filled when bindings re-read the item.
                SetSelected(-1, True)

                RaisePropertyChanged("vmList")

                RaisePropertyChanged("vmFilteredList")

            End If

        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Each GetItemsBy* method follows the same steps: a new proxy, one filtered server call,
    ''' LoadList, then lookups for a stand-alone collection. The integer mask chooses which
    ''' dependant lists the server includes. LoadLookups still runs after a failed reply, and the
    ''' reply is returned either way.
    ''' </summary>
    Public Overloads Async Function GetItemsByExamBoard(ExamBoard As Guid, IncludeAuditionApplicantItemDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))

        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy
        Dim Reply = Await AuditionApplicantItemProxy.GetAuditionApplicantItemByExamBoardAsync(ExamBoard, IncludeAuditionApplicantItemDependantsMask, False)

        LoadList(Reply)

        'if this is a stand alone viewmodel the load its own lookups
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Filters on the genre key; on failure the previous items stay in place, through LoadList.
    ''' </summary>
    Public Overloads Async Function GetItemsByGenre(Genre As Guid, IncludeAuditionApplicantItemDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))

        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy
        Dim Reply = Await AuditionApplicantItemProxy.GetAuditionApplicantItemByGenreAsync(Genre, IncludeAuditionApplicantItemDependantsMask, False)

        LoadList(Reply)

        'if this is a stand alone viewmodel the load its own lookups
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Filters on the learning duration key.
    ''' </summary>
    Public Overloads Async Function GetItemsByLearningDuration(LearningDuration As Guid, IncludeAuditionApplicantItemDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))

        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy
        Dim Reply = Await AuditionApplicantItemProxy.GetAuditionApplicantItemByLearningDurationAsync(LearningDuration, IncludeAuditionApplicantItemDependantsMask, False)

        LoadList(Reply)

        'if this is a stand alone viewmodel the load its own lookups
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Filters on the subject key.
    ''' </summary>
    Public Overloads Async Function GetItemsBySubject(Subject As Guid, IncludeAuditionApplicantItemDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))

        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy
        Dim Reply = Await AuditionApplicantItemProxy.GetAuditionApplicantItemBySubjectAsync(Subject, IncludeAuditionApplicantItemDependantsMask, False)

        LoadList(Reply)

        'if this is a stand alone viewmodel the load its own lookups
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Loads every item belonging to one audition applicant.
    ''' </summary>
    Public Overloads Async Function GetItemsByAuditionApplicant(AuditionApplicant As Guid, IncludeAuditionApplicantItemDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))

        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy
        Dim Reply = Await AuditionApplicantItemProxy.GetAuditionApplicantItemByAuditionApplicantAsync(AuditionApplicant, IncludeAuditionApplicantItemDependantsMask, False)

        LoadList(Reply)

        'if this is a stand alone viewmodel the load its own lookups
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Loads the items linked to one audition item key.
    ''' </summary>
    Public Overloads Async Function GetItemsByAuditionItem(AuditionItem As Guid, IncludeAuditionApplicantItemDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))

        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy
        Dim Reply = Await AuditionApplicantItemProxy.GetAuditionApplicantItemByAuditionItemAsync(AuditionItem, IncludeAuditionApplicantItemDependantsMask, False)

        LoadList(Reply)

        'if this is a stand alone viewmodel the load its own lookups
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Filters on the current-estimate grade field, which is separate from the ExamBoardGrade field
    ''' that GetItemsByExamBoardGrade uses.
    ''' </summary>
    Public Overloads Async Function GetItemsByExamBoardGradeCurrentEstimate(ExamBoardGradeCurrentEstimate As Guid, IncludeAuditionApplicantItemDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))

        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy
        Dim Reply = Await AuditionApplicantItemProxy.GetAuditionApplicantItemByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate, IncludeAuditionApplicantItemDependantsMask, False)

        LoadList(Reply)

        'if this is a stand alone viewmodel the load its own lookups
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Filters on the ExamBoardGrade field.
    ''' </summary>
    Public Overloads Async Function GetItemsByExamBoardGrade(ExamBoardGrade As Guid, IncludeAuditionApplicantItemDependantsMask As Integer) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))

        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy
        Dim Reply = Await AuditionApplicantItemProxy.GetAuditionApplicantItemByExamBoardGradeAsync(ExamBoardGrade, IncludeAuditionApplicantItemDependantsMask, False)

        LoadList(Reply)

        'if this is a stand alone viewmodel the load its own lookups
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return Reply

    End Function


    ''' <summary>
    ''' Updates the ns list associated with this gs viewmodel collection.
    ''' This is a two part process.
    ''' First sychronise the nsviewmodel with the ns list.
    ''' Second call the list override if needed.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Async Function UpdateListAsync() As Threading.Tasks.Task(Of ServerReplyContext)

        ' Reply starts as a new ServerReplyContext and is returned as it is when there is nothing
        ' to send.
        Dim Reply = New ServerReplyContext
        Dim AuditionApplicantItemProxy = New DataProxy.AuditionApplicantItemProxy

        'first synchronise any changes to the database
        Dim UpdateItemList = New List(Of syncAuditionApplicantItemModel)
        Dim DeleteItemList = New List(Of Guid)
        ' Only items whose model reports an add, modify or delete are considered, and each one
        ' lands in at most one of the two lists.
        For Each Item In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

            ' An item whose lookup row allows property changes goes to the sync update list even
            ' if it is also marked deleted. Only items without that permission are checked for
            ' deletion.
            If Item.LKAuditionApplicantItemViewModel IsNot Nothing AndAlso
                Item.LKAuditionApplicantItemViewModel.ModifyProperties Then

                ' Copies twelve fields into the sync model; a field added to the item must also be
                ' copied here to reach the sync call.
                Dim AuditionApplicantItemAddModel = New syncAuditionApplicantItemModel
                With AuditionApplicantItemAddModel

                    .AuditionApplicantItem = Item.AuditionApplicantItem
                    .AuditionApplicant = Item.AuditionApplicant
                    .AuditionItem = Item.AuditionItem
                    .Genre = Item.Genre
                    .Subject = Item.Subject
                    .ExamBoard = Item.ExamBoard
                    .ExamBoardGrade = Item.ExamBoardGrade
                    .ExamBoardGradeCurrentEstimate = Item.ExamBoardGradeCurrentEstimate
                    .ExamYear = Item.ExamYear
                    .LearningDuration = Item.LearningDuration
                    .CurrentlyLearningAt = Item.CurrentlyLearningAt
                    .CurrentTeacherName = Item.CurrentTeacherName
                End With

                UpdateItemList.Add(AuditionApplicantItemAddModel)

            Else

                If Item.ItemModelBase.IsDeleted Then

                    DeleteItemList.Add(Item.AuditionApplicantItem)

                End If

            End If
        Next

        'then save all modifications back to the server
        If UpdateItemList.Count > 0 Then

            ' Updates are sent before deletes. A failure in either returns that reply at once, so
            ' no later step is attempted.
            Reply = Await AuditionApplicantItemProxy.UpdateAuditionApplicantItemListToSyncAsync(True, UpdateItemList, False)

            If Not Reply.Success Then Return Reply

        End If

        'and deletes
        If DeleteItemList.Count > 0 Then

            ' Deletes are sent by key only, using each item's AuditionApplicantItem value.
            Reply = Await AuditionApplicantItemProxy.DeleteAuditionApplicantItemListToSyncAsync(True, DeleteItemList, False)

            If Not Reply.Success Then Return Reply

        End If

        'Get the new list of modified items and save to database if any
        Dim LKList = (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso
                          x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList

        ' LKList collects the same changed items again, this time as full ItemModel objects,
        ' including deleted ones. They go through the ordinary update call only after both sync
        ' calls have succeeded.
        If LKList.Count > 0 Then

            Reply = Await AuditionApplicantItemProxy.UpdateAuditionApplicantItemListAsync(LKList, False)

            If Reply.Success Then

                'now update the live item list if needed
                For Each listitem In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso
                                   x.ItemModelBase.WasAddedOrModified)

                    ' Runs one awaited lookup call per added or modified item in turn. The lookup
                    ' model is replaced only when the call succeeds and the item has a lookup view
                    ' model.
                    Dim ReplyLK = Await AuditionApplicantItemProxy.AuditionApplicantItemLookupItemAsync(listitem.AuditionApplicantItem, False)

                    If ReplyLK.Success AndAlso listitem.LKAuditionApplicantItemViewModel IsNot Nothing Then

                        listitem.LKAuditionApplicantItemViewModel.LKAuditionApplicantItemModel = ReplyLK.Model

                    End If
                Next

            End If

            ' UpdateProgress goes up by 1 whenever LKList was non-empty, even if the update call
            ' failed.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        ' When the third step ran, this is the reply from UpdateAuditionApplicantItemListAsync,
        ' not from the per-item lookup refreshes.
        Return Reply

    End Function


    ''' <summary>
    ''' Loads the comboo box lookup values.
    ''' returns true.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function LoadLookups() As Threading.Tasks.Task(Of Boolean)

        ' The flag is set before the first await, so a call that arrives while lookups are still
        ' loading returns True at once, possibly with some lists still unset. A dependant
        ' collection only sets the flag, because its lookups come from the parent.
        If Not LookupsLoaded Then

            LookupsLoaded = True

            If Not Me.IsDependancyViewModel Then

                'Genres
                Dim datauserProxy = New DataProxy.GenreProxy
                Dim ServerReply = Await datauserProxy.GenreLookupAsync("", False)

                Dim LKGenreViewModelList = New List(Of LKGenreViewModel)
                If ServerReply.Success Then

                    For Each LKGenre In ServerReply.ModelList


                        Dim LKGenreViewModel = New LKGenreViewModel With {.LKGenreModel = LKGenre}
                        LKGenreViewModelList.Add(LKGenreViewModel)
                    Next

                    GenreLK = LKGenreViewModelList

                Else

                    ' A failed fetch leaves an empty list rather than Nothing, so AvailableGenreLK
                    ' can still filter it.
                    GenreLK = New List(Of LKGenreViewModel)()

                End If

                ' Announces the filtered list and the display name that is resolved from it.
                RaisePropertyChanged("AvailableGenreLK")

                RaisePropertyChanged("Genre_DisplayName")

                RaisePropertyChanged("Genre_DisplayName")


                'Subjects
                Dim datauserProxy1 = New DataProxy.SubjectProxy
                ' The five lookups are awaited one after another, so the total wait is the sum of
                ' five server calls.
                Dim ServerReply1 = Await datauserProxy1.SubjectLookupAsync("", False)

                Dim LKSubjectViewModelList = New List(Of LKSubjectViewModel)
                If ServerReply1.Success Then

                    For Each LKSubject In ServerReply1.ModelList


                        Dim LKSubjectViewModel = New LKSubjectViewModel With {.LKSubjectModel = LKSubject}
                        LKSubjectViewModelList.Add(LKSubjectViewModel)
                    Next

                    SubjectLK = LKSubjectViewModelList

                Else

                    ' As with genres, a failed subject fetch still leaves an empty list behind.
                    SubjectLK = New List(Of LKSubjectViewModel)()

                End If

                RaisePropertyChanged("AvailableSubjectLK")

                RaisePropertyChanged("Subject_DisplayName")

                RaisePropertyChanged("Subject_DisplayName")


                'ExamBoards
                Dim datauserProxy2 = New DataProxy.ExamBoardProxy
                Dim ServerReply2 = Await datauserProxy2.ExamBoardLookupAsync("", False)

                Dim LKExamBoardViewModelList = New List(Of LKExamBoardViewModel)
                If ServerReply2.Success Then

                    For Each LKExamBoard In ServerReply2.ModelList


                        Dim LKExamBoardViewModel = New LKExamBoardViewModel With {.LKExamBoardModel = LKExamBoard}
                        LKExamBoardViewModelList.Add(LKExamBoardViewModel)
                    Next

                    ExamBoardLK = LKExamBoardViewModelList

                Else

                    ' The empty fallback keeps AvailableExamBoardLK from reading Nothing.
                    ExamBoardLK = New List(Of LKExamBoardViewModel)()

                End If

                RaisePropertyChanged("AvailableExamBoardLK")

                RaisePropertyChanged("ExamBoard_DisplayName")

                RaisePropertyChanged("ExamBoard_DisplayName")


                'ExamBoardGrades
                Dim datauserProxy3 = New DataProxy.ExamBoardGradeProxy
                Dim ServerReply3 = Await datauserProxy3.ExamBoardGradeLookupAsync("", False)

                Dim LKExamBoardGradeViewModelList = New List(Of LKExamBoardGradeViewModel)
                If ServerReply3.Success Then

                    For Each LKExamBoardGrade In ServerReply3.ModelList


                        Dim LKExamBoardGradeViewModel = New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = LKExamBoardGrade}
                        LKExamBoardGradeViewModelList.Add(LKExamBoardGradeViewModel)
                    Next

                    ExamBoardGradeLK = LKExamBoardGradeViewModelList

                Else

                    ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)()

                End If

                RaisePropertyChanged("AvailableExamBoardGradeLK")

                RaisePropertyChanged("ExamBoardGrade_DisplayName")

                RaisePropertyChanged("ExamBoardGrade_DisplayName")

                ' The current-estimate display name also resolves against the grade list, so it is
                ' refreshed here with the grade names.
                RaisePropertyChanged("ExamBoardGradeCurrentEstimate_DisplayName")


                'LearningDurations
                Dim datauserProxy4 = New DataProxy.LearningDurationProxy
                Dim ServerReply4 = Await datauserProxy4.LearningDurationLookupAsync("", False)

                Dim LKLearningDurationViewModelList = New List(Of LKLearningDurationViewModel)
                If ServerReply4.Success Then

                    For Each LKLearningDuration In ServerReply4.ModelList


                        Dim LKLearningDurationViewModel = New LKLearningDurationViewModel With {.LKLearningDurationModel = LKLearningDuration}
                        LKLearningDurationViewModelList.Add(LKLearningDurationViewModel)
                    Next

                    LearningDurationLK = LKLearningDurationViewModelList

                Else

                    ' The empty fallback for learning durations matches the other four lookups.
                    LearningDurationLK = New List(Of LKLearningDurationViewModel)()

                End If

                RaisePropertyChanged("AvailableLearningDurationLK")

                RaisePropertyChanged("LearningDuration_DisplayName")

                RaisePropertyChanged("LearningDuration_DisplayName")

            End If

        End If

        ' Always True, even when one or more lookup fetches failed; callers store the result in
        ' LookupsLoaded.
        Return True

    End Function

#End Region

End Class
