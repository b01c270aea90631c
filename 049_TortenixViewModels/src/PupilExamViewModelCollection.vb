' Loads, holds, edits and saves the list of pupil exam view models behind a record card, fetching
' rows through PupilExamProxy by exam ID, pupil, exam board or teacher. Every fetch goes through
' the same sequence: replace the list, select the first item, raise change notices for vmList and
' vmFilteredList, then load lookups unless the collection is a dependency. Exam board and teacher
' lookups come from the parent view model when IsDependancyViewModel is set, and otherwise from
' lists that LoadLookups fills. UpdateListAsync pushes changed items to the server in a fixed
' order and reports progress to the parent record card, which IncrementUpdateStages also feeds.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy

Public Class PupilExamViewModelCollection
    Inherits ListBaseViewModelCollection(Of PupilExamViewModel)

#Region " Constructors "

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to the record card when none is given. IsDependancyViewModel
    ''' defaults to True, so the lookups are then read from the parent and are not loaded here.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        MyBase.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region " ViewModelcollection Methods "

    ''' <summary>
    ''' On failure the existing items stay, but the first item is still selected if the list is not
    ''' empty.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of PupilExamModel))
        If ServerReply.Success Then
            ' Nothing here adds to vmList directly; each new view model is built with this
            ' collection and Attach:=True.
            vmList.Clear()

            For Each Model As PupilExamModel In ServerReply.ModelList
                Dim NewViewModel As New PupilExamViewModel(Me, Attach:=True)
                NewViewModel.ItemModelBase = Model
            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    ''' <summary>
    ''' Swaps in a new ObservableCollection instead of clearing the old one, so anything still
    ''' holding the previous instance keeps the old items; the vmList notice below lets bindings
    ''' pick up the new instance.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of PupilExamModel))
        vmList = New System.Collections.ObjectModel.ObservableCollection(Of PupilExamViewModel)

        For Each Model As PupilExamModel In ItemList
            Dim NewViewModel As New PupilExamViewModel(Me, Attach:=True) With {.ItemModel = Model}
        Next

        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' The ID is set from the model's PupilExam key before the model is assigned. This lets
    ''' RefreshModifiedItem find the item by that key.
    ''' </summary>
    Public Function Add(PupilExamModel As PupilExamModel) As PupilExamViewModel
        Dim NewViewModel As New PupilExamViewModel(Me, Attach:=True)
        NewViewModel.ID = PupilExamModel.PupilExam
        NewViewModel.ItemModelBase = PupilExamModel

        Return NewViewModel
    End Function

    ''' <summary>
    ''' Only the first view model whose ID matches raises a change notice; an unknown ID does
    ''' nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        Dim vm As PupilExamViewModel = (From List In vmList Where List.ID = ID).FirstOrDefault
        If vm IsNot Nothing Then vm.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds one stage when any item is added, modified or deleted. This is the same filter that
    ''' UpdateListAsync uses to decide whether to raise UpdateProgress. Without a parent record card
    ''' it does nothing.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel Is Nothing Then Exit Sub

        If Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
            ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub

#End Region

#Region " Properties "

    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
    ''' <summary>
    ''' A dependency collection ignores the setter's value on read and returns the parent's
    ''' "ExamBoardLK" instead.
    ''' </summary>
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel Then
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
    ''' In a standalone collection this needs ExamBoardLK to be filled first, normally by
    ''' LoadLookups, and it drops archived boards.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")
            Else
                Return ExamBoardLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property

    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as AvailableExamBoardLK: parent's list when dependent, otherwise TeacherLK
    ''' without archived teachers.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
            Else
                Return TeacherLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a collection for the designer with the parameterless constructor, so it has no
    ''' parents, and one design-time item.
    ''' </summary>
    Public Overloads Shared ReadOnly Property PupilExamViewModelCollection_DesignMode() As PupilExamViewModelCollection
        Get
            Dim NewViewModel As New PupilExamViewModelCollection()
            NewViewModel.vmList.Add(PupilExamViewModel.PupilExamViewModel_DesignMode)
            Return NewViewModel
        End Get
    End Property

#End Region

#Region " Database Methods "

#Region " Get "

    ''' <summary>
    ''' A failed reply or one without a model leaves the current list untouched; the reply is
    ''' returned either way.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New PupilExamProxy
        Dim ServerReply = Await proxy.GetPupilExamAsync(ID, False)

        If ServerReply.Success Then

            If ServerReply.Model IsNot Nothing Then

                'Clear existing List
                vmList.Clear()

                Dim NewViewModel As New PupilExamViewModel(Me, Attach:=True)
                NewViewModel.ItemModelBase = ServerReply.Model

                ' LoadLookups always returns True, so LookupsLoaded ends up True after this call.
                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If

                SetSelected(-1, True)

                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Lookups are loaded even when the server call fails, so the combo lists are ready for an
    ''' empty screen.
    ''' </summary>
    Public Async Function GetItemsByPupilID(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of PupilExamModel))
        Dim proxy As New PupilExamProxy

        Dim ServerReply As ServerModelListReplyContext(Of PupilExamModel) = Await proxy.GetPupilExamByPupilIDAsync(PupilID, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function

    Public Async Function GetItemsByExamBoard(ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of PupilExamModel))
        Dim proxy As New PupilExamProxy

        Dim ServerReply As ServerModelListReplyContext(Of PupilExamModel) = Await proxy.GetPupilExamByExamBoardAsync(ExamBoard, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function

    Public Async Function GetItemsByTeacherID(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of PupilExamModel))
        Dim proxy As New PupilExamProxy

        Dim ServerReply As ServerModelListReplyContext(Of PupilExamModel) = Await proxy.GetPupilExamByTeacherIDAsync(TeacherID, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function

#End Region

#Region " Update "

    ''' <summary>
    ''' Steps run in order: sync upserts, then sync deletes, then the full model update, then a
    ''' lookup refresh. A failed sync or delete call returns at once and skips the later steps.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim CallReply As New ServerReplyContext
        Dim proxy As New PupilExamProxy

        Dim syncList = New List(Of syncPupilExamModel)
        Dim deleteList = New List(Of Guid)

        ' An item whose lookup view model has ModifyProperties goes to the sync list unless it
        ' is deleted. Deleted items go to the delete list.
        For Each ViewModel As PupilExamViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

            ' Example: three changed items, one added whose lookup has ModifyProperties, one
            ' deleted, one modified without ModifyProperties. The sync list gets one, the delete
            ' list gets one, and the modified one joins only modelList below.
            If ViewModel.LKPupilExamViewModel IsNot Nothing AndAlso ViewModel.LKPupilExamViewModel.ModifyProperties AndAlso Not ViewModel.ItemModelBase.IsDeleted Then
                Dim syncModel As New syncPupilExamModel
                With syncModel
                    .PupilExam = ViewModel.PupilExam
                    .ExamCode = ViewModel.ExamCode
                    .RetakeNo = ViewModel.RetakeNo
                    .ExamFee = ViewModel.ExamFee
                    .AccompanistFee = ViewModel.AccompanistFee
                    .VenueFee = ViewModel.VenueFee
                    .DateOfExam = ViewModel.DateOfExam
                    .TimeOfExam = ViewModel.TimeOfExam
                    .Length = ViewModel.Length
                    .Notes = ViewModel.Notes
                    .Accepted = ViewModel.Accepted
                    .LevelAchieved = ViewModel.LevelAchieved
                    .LastLetter = ViewModel.LastLetter
                    .PupilID = ViewModel.PupilID
                    .ExamBoard = ViewModel.ExamBoard
                    .TeacherID = ViewModel.TeacherID
                    .Grade = ViewModel.Grade
                End With
                syncList.Add(syncModel)
            ElseIf ViewModel.ItemModelBase.IsDeleted Then
                deleteList.Add(ViewModel.PupilExam)
            End If

        Next

        If syncList.Count > 0 Then
            CallReply = Await proxy.UpdatePupilExamListToSyncAsync(True, syncList, False)
            If Not CallReply.Success Then Return CallReply
        End If

        If deleteList.Count > 0 Then
            CallReply = Await proxy.DeletePupilExamListToSyncAsync(True, deleteList, False)
            If Not CallReply.Success Then Return CallReply
        End If

        ' Deleted items are included here as well, so in the example above modelList holds all
        ' three models.
        Dim modelList As List(Of PupilExamModel) = vmList.Where(Function(PupilExamViewModel) PupilExamViewModel.ItemModelBase IsNot Nothing AndAlso PupilExamViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(PupilExamViewModel) PupilExamViewModel.ItemModel).ToList

        'Now update the required PupilExamModels
        If modelList.Count > 0 Then

            CallReply = Await proxy.UpdatePupilExamListAsync(modelList, False)

            If CallReply.Success Then
                ' After a successful save, each added or modified item fetches its lookup model
                ' one at a time so that its display fields match the server. A failed lookup is
                ' skipped.
                For Each ViewModel As PupilExamViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim LookupReply = Await proxy.PupilExamLookupItemAsync(ViewModel.PupilExam, False)
                    If LookupReply.Success Then
                        If ViewModel.LKPupilExamViewModel IsNot Nothing Then
                            ViewModel.LKPupilExamViewModel.LKPupilExamModel = LookupReply.Model
                        End If
                    End If
                Next
            End If

            ' Progress rises once when there was anything to save, even if
            ' UpdatePupilExamListAsync failed. When nothing changed, the new ServerReplyContext
            ' created at the start is returned.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        Return CallReply

    End Function

#End Region

#End Region

#Region " Lookup Methods "

    ''' <summary>
    ''' The flag is set before any await. A second call made while the first is still awaiting
    ''' returns True at once, with lists that may not be filled yet.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded Then Return True
        LookupsLoaded = True

        ' A dependency collection reads its lookups from the parent, so no server calls are made.
        If IsDependancyViewModel Then Return True

        Dim proxy As New ExamBoardProxy
        ' An empty search string is passed; on failure the list is left empty rather than Nothing,
        ' so AvailableExamBoardLK can still filter it.
        Dim ServerReply As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await proxy.ExamBoardLookupAsync("", False)
        ExamBoardLK = New List(Of LKExamBoardViewModel)
        If ServerReply.Success Then
            For Each Model As LKExamBoardModel In ServerReply.ModelList
                Dim NewVM As New LKExamBoardViewModel With {.LKExamBoardModel = Model}
                ExamBoardLK.Add(NewVM)
            Next
        Else
            ExamBoardLK = New List(Of LKExamBoardViewModel)
        End If

        RaisePropertyChanged("AvailableExamBoardLK")
        RaisePropertyChanged("ExamBoard_DisplayName")
        RaisePropertyChanged("ExamBoard_DisplayName")

        Dim teacherProxy As New TeacherProxy
        ' Teachers load the same way, after the exam boards have finished, and on failure the list
        ' is likewise left empty.
        Dim teacherServerReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await teacherProxy.TeacherLookupAsync("", False)
        TeacherLK = New List(Of LKTeacherViewModel)
        If teacherServerReply.Success Then
            For Each Model As LKTeacherModel In teacherServerReply.ModelList
                Dim NewVM As New LKTeacherViewModel With {.LKTeacherModel = Model}
                TeacherLK.Add(NewVM)
            Next
        Else
            TeacherLK = New List(Of LKTeacherViewModel)
        End If

        RaisePropertyChanged("AvailableTeacherLK")
        RaisePropertyChanged("Teacher_DisplayName")
        RaisePropertyChanged("TeacherID_DisplayName")

        Return True
    End Function

#End Region

End Class
