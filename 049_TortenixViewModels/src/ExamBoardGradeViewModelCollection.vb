' Holds the exam board grade view models for a record card and moves them between the server proxy
' and the UI. Lists come from the server (GetItemsByExamBoard and GetItem, through LoadList) or
' from a parent that already holds the models (LoadDependantList). Each load resets vmList, resets
' the selection when items exist and raises change notices for vmList and vmFilteredList.
' UpdateListAsync sends pending changes back in order: updates, then deletions, then the full
' sync, stopping at the first failed reply. IsDependancyViewModel decides whether lookups load
' after a fetch, and the parent record card's UpdateStages and UpdateProgress counters track the
' save.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class ExamBoardGradeViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of ExamBoardGradeViewModel)

#Region "Constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to the record card when none is given, so a collection built with
    ''' only the two required arguments reports the record card as both parents.
    ''' IsDependancyViewModel defaults to True, which skips LoadLookups in GetItem and
    ''' GetItemsByExamBoard.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region 'Constructors

#Region "Public Methods"

    ''' <summary>
    ''' On a failed reply vmList is left as it was, yet the selection is still reset if the old list
    ''' holds items. Models are attached through ItemModelBase here, while LoadDependantList sets
    ''' ItemModel.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ExamBoardGradeModel))

        If ServerReply.Success Then

            vmList.Clear()

            For Each Item In ServerReply.ModelList
                Dim NewViewModel = New ExamBoardGradeViewModel(Me, True) With {.ItemModelBase = Item}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    ''' <summary>
    ''' Replaces vmList with a fresh collection instead of clearing it, so anything holding the
    ''' previous instance keeps the old items, and the vmList notice lets bindings pick up the new
    ''' one. An empty ItemList leaves an empty list and makes no selection call.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of ExamBoardGradeModel))

        vmList = New ObservableCollection(Of ExamBoardGradeViewModel)

        For Each Item In ItemList
            Dim NewViewModel = New ExamBoardGradeViewModel(Me, True) With {.ItemModel = Item}
        Next

        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")


    End Sub

    ''' <summary>
    ''' ID is taken from the model's ExamBoardGrade key before the model is attached, so
    ''' RefreshModifiedItem can later find this item by that Guid.
    ''' </summary>
    Public Function Add(ExamBoardGradeModel As ExamBoardGradeModel) As ExamBoardGradeViewModel

        Dim NewViewModel = New ExamBoardGradeViewModel(Me, True)
        NewViewModel.ID = ExamBoardGradeModel.ExamBoardGrade
        NewViewModel.ItemModelBase = ExamBoardGradeModel

        Return NewViewModel

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Raising PropertyChanged with an empty name tells bindings that every property of the
        ' matched item may have changed.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault().RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()

        If Not (ParentRecordCardViewModel Is Nothing) Then
            ' The stage counter rises by one per call, not per item: three pending items still add
            ' 1, and none add 0.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each read builds a new collection with no parents, holding a single design-time item.
    ''' </summary>
    Public Shared ReadOnly Property ExamBoardGradeViewModelCollection_DesignMode As ExamBoardGradeViewModelCollection

        Get

            Dim ViewModelCollection As New ExamBoardGradeViewModelCollection
            ViewModelCollection.vmList.Add(ExamBoardGradeViewModel.ExamBoardGradeViewModel_DesignMode)

            Return ViewModelCollection
        End Get

    End Property

    Public Overrides Function GetFilteredList() As IEnumerable(Of ExamBoardGradeViewModel)

        ' Archived grades stay in vmList but are left out of the filtered view.
        Return vmList.Where(Function(x) x.ItemModel.Archive = False)

    End Function

#End Region 'Public Methods

#Region "UI Properties"

    Public ReadOnly Property Grades_ToolTip As String
        Get
            Return Language.GetLanguageString("Grades_ToolTip", "Maintain a list of Grades for this Exam Board")
        End Get
    End Property

#End Region 'UI Properties

#Region "Server Access Methods-Selections"

    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim Proxy As New ExamBoardGradeProxy
        Dim ServerReply = Await Proxy.GetExamBoardGradeAsync(ID, False)

        If ServerReply.Success Then

            If Not (ServerReply.Model Is Nothing) Then
                ' The list is cleared only when the server returns a model, so a successful reply
                ' without a model keeps the current items.
                vmList.Clear()

                Dim NewViewModel = New ExamBoardGradeViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

                If Not (IsDependancyViewModel) Then

                    LookupsLoaded = Await LoadLookups()

                End If

                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If

        End If

        Return ServerReply

    End Function

#End Region 'Server Access Methods-Selections

#Region "Server Access Methods-List"

    Public Async Function GetItemsByExamBoard(ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of ExamBoardGradeModel))

        Dim Proxy As New ExamBoardGradeProxy
        Dim ServerReply = Await Proxy.GetExamBoardGradeByExamBoardAsync(ExamBoard, False)

        LoadList(ServerReply)

        ' Only IsDependancyViewModel gates this step, so lookups load even when the reply failed.
        If Me.IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

#End Region 'Server Access Methods-List

#Region "Server Acess Menthods-CUD"

    ''' <summary>
    ''' Returns the last reply obtained, and when nothing is pending it returns a fresh
    ''' ServerReplyContext without any server call.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New Tortenix.Xperios.Core.ServerReplyContext
        Dim Proxy As New ExamBoardGradeProxy

        ' Add/Update
        '--------------

        Dim ItemsToUpdate As New List(Of syncExamBoardGradeModel)

        Dim DeletedList As New List(Of Guid)

        For Each Item In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' An item joins the update batch only when its lookup view model reports
            ' ModifyProperties. Otherwise it goes to deletion only if it is marked deleted, and a
            ' pending item that fits neither branch still reaches the sync step below.
            If Not (Item.LKExamBoardGradeViewModel Is Nothing) AndAlso Item.LKExamBoardGradeViewModel.ModifyProperties Then
                ItemsToUpdate.Add(New syncExamBoardGradeModel With
                {
                    .ExamBoardGrade = Item.ExamBoardGrade,
                    .ExamBoardGradeDsc = Item.ExamBoardGradeDsc,
                    .ExamBoard = Item.ExamBoard,
                    .Archive = Item.Archive
                })
            ElseIf Item.ItemModelBase.IsDeleted Then
                DeletedList.Add(Item.ExamBoardGrade)
            End If
        Next

        ' Update
        '----------

        If ItemsToUpdate.Count > 0 Then

            ' Updates run before deletions, and a failed reply returns at once, so later batches
            ' are not sent.
            ServerReply = Await Proxy.UpdateExamBoardGradeListToSyncAsync(True, ItemsToUpdate, False)

            If Not ServerReply.Success Then
                Return ServerReply
            End If

        End If

        ' Delete
        '--------

        If DeletedList.Count > 0 Then

            ServerReply = Await Proxy.DeleteExamBoardGradeListToSyncAsync(True, DeletedList, False)

            If Not ServerReply.Success Then
                Return ServerReply
            End If

        End If

        ' Sync
        '--------------

        Dim ItemsToSync = (From Items In vmList Where Items.ItemModelBase IsNot Nothing AndAlso Items.ItemModelBase.IsAddedOrModifiedOrDeleted Select Items.ItemModel).ToList
        ' Every pending model, including those already sent as updates or deletions, goes to the
        ' list update in one call.
        If ItemsToSync.Count > 0 Then
            ServerReply = Await Proxy.UpdateExamBoardGradeListAsync(ItemsToSync, False)

            If ServerReply.Success Then

                Try

                    ' Update successful so sync lookup in VMList

                    Dim AddedItemList = From Items In vmList Where Items.ItemModelBase IsNot Nothing AndAlso Items.ItemModelBase.WasAddedOrModified

                    ' After a successful sync, each item flagged WasAddedOrModified has its lookup
                    ' model fetched again, one server call per item. A failed lookup reply leaves
                    ' that item's lookup as it was and does not change the returned reply.
                    For Each Item In AddedItemList

                        Dim LKServerReply = Await Proxy.ExamBoardGradeLookupItemAsync(Item.ExamBoardGrade, False)

                        If LKServerReply.Success Then

                            If Not (Item.LKExamBoardGradeViewModel Is Nothing) Then
                                Item.LKExamBoardGradeViewModel.LKExamBoardGradeModel = LKServerReply.Model
                            End If
                        End If
                    Next
                Finally

                End Try

            End If

            ' UpdateProgress rises whenever a sync call was made, whether or not it succeeded.
            If Not ParentRecordCardViewModel Is Nothing Then
                Me.ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        Return ServerReply

    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' This collection has no lookups to load, so the call completes at once with True.
        Return Await Task.FromResult(True)

    End Function

#End Region 'Server Acess Menthods-CUD

End Class
