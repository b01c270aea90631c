Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Grades offered in each exam session. As a dependency it reads lookup lists from its parent;
''' otherwise it loads and holds them itself.
''' </summary>
Public Class ExamSessionGradeViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamSessionGradeViewModel)

#Region "Constructors"
    Public Sub New()
        'Default constructor
    End Sub

    'Constructor with parameters
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, _
                   ByVal ParentContainerViewModel As IContainerViewModel, _
                   Optional ByVal ParentViewModel As ICommonViewModel = Nothing, _
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' Without an explicit parent, the record card acts as parent. In dependency mode the
        ' lookup lists are then read from it.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Load"

    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ExamSessionGradeModel))
        ' On a failed reply the current list is kept as it was.
        If ServerReply.Success = True Then
            Me.vmList.Clear()

            For Each Item As ExamSessionGradeModel In ServerReply.ModelList
                Dim x As New ExamSessionGradeViewModel(Me, True)
                x.ItemModelBase = Item

            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        ' This runs whether or not the reply succeeded, so an older list can still be
        ' selected.
        If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)
    End Sub

#End Region

#Region "Public Functions"
    Public Sub LoadDependantList(ByVal ItemList As List(Of ExamSessionGradeModel))

        ' A new collection replaces the old one rather than being cleared, so the vmList
        ' notification below is what points views at it.
        Me.vmList = New ObservableCollection(Of ExamSessionGradeViewModel)

        'Load the collection into the observablecollection
        For Each Item As ExamSessionGradeModel In ItemList
            Dim x As New ExamSessionGradeViewModel(Me, True) With {.ItemModel = Item}
        Next

        'Select the first if it's the first time
        If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

#End Region

#Region "DesignMode"
    ''' <summary>
    ''' Each read builds a new collection holding a single design-time item.
    ''' </summary>
    Public Shared ReadOnly Property ExamSessionGradeViewModelCollection_DesignMode() As ExamSessionGradeViewModelCollection
        Get
            'Setup a viewmodel for display in the designer
            Dim vm As New ExamSessionGradeViewModelCollection

            vm.vmList.Add(ExamSessionGradeViewModel.ExamSessionGradeViewModel_DesignMode)

            Return vm
        End Get
    End Property

#End Region

#Region "Session related functions"

    Public Function Add(ByVal ExamSessionGradeModel As ExamSessionGradeModel) As ExamSessionGradeViewModel
        ' ID is taken from the model's ExamSessionGrade, so lookups by ID match the saved key.
        Return New ExamSessionGradeViewModel(Me, True) With {.ID = ExamSessionGradeModel.ExamSessionGrade, .ItemModelBase = ExamSessionGradeModel}
    End Function

#End Region

#Region "ViewModel Functions"
    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        ' Only the first item with a matching ID is refreshed.
        Dim Item As ExamSessionGradeViewModel = Me.vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        If Not Item Is Nothing Then Item.RaisePropertyChanged("")
    End Sub

#End Region

#Region "Property Update Stages"
    Public Sub IncrementUpdateStages()
        'If this is a dependant view model and is in an edit section, bump the update stages 
        'so we can keep track of when it's ready to save.
        If Not Me.ParentRecordCardViewModel Is Nothing Then
            ' Adds at most one stage per call, however many grades changed. With no changes,
            ' nothing is added.
            If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                Me.ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region

#Region "Combo lists"
    Private m_ExamSessionLK As List(Of LKExamSessionViewModel)

    Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            'If not a dependancy of anything else, it's running within a control so
            'the collection is filled outside, otherwise get it from it's parent view model
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("ExamSessionLK")
            Else
                Return m_ExamSessionLK
            End If
        End Get
        Set(ByVal value As List(Of LKExamSessionViewModel))
            ' Stored even in dependency mode, where the getter never reads it.
            m_ExamSessionLK = value
        End Set
    End Property

    ''' <summary>
    ''' Outside dependency mode, ExamSessionLK must be set first (by LoadLookups or by the
    ''' host). Where on Nothing throws ArgumentNullException.
    ''' </summary>
    Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("AvailableExamSessionLK")
            Else
                'Not archived
                Return ExamSessionLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)

    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            'If not a dependancy of anything else, it's running within a control so
            'the collection is filled outside, otherwise get it from it's parent view model
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(ByVal value As List(Of LKExamBoardGradeViewModel))
            ' Stored even in dependency mode, where the getter never reads it.
            m_ExamBoardGradeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Same precondition as AvailableExamSessionLK: ExamBoardGradeLK must be set before this is
    ''' read outside dependency mode.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
            Else
                'Not archived
                Return ExamBoardGradeLK.Where(Function(x) Not x.Archive).ToList
            End If
        End Get
    End Property
#End Region

#Region "Exam Session Grade"
    ''' <summary>
    ''' Shadows rather than Overrides: a call made through a base-class reference runs the base
    ''' GetItem, not this one.
    ''' </summary>
    Public Shadows Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim Proxy As New ExamSessionGradeProxy
        Dim ServerReply As ServerModelReplyContext(Of ExamSessionGradeModel) = Await Proxy.GetExamSessionGradeAsync(ID, False)

        If ServerReply.Success Then
            ' A successful reply with no model leaves the list and selection untouched.
            If Not ServerReply.Model Is Nothing Then
                vmList.Clear()

                Dim x As New ExamSessionGradeViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

                If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups()

                'Select the first if it's the first time
                Me.SetSelected(-1, True)

                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If

        Return ServerReply
    End Function

    Public Async Function GetItemsByExamBoardGrade(ByVal ExamBoardGrade As System.Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))
        'Get the exam list from the server
        Dim Proxy As New ExamSessionGradeProxy
        Dim ServerReply As ServerModelListReplyContext(Of ExamSessionGradeModel) = Await Proxy.GetExamSessionGradeByExamBoardGradeAsync(ExamBoardGrade, False)

        'Load the exams into the collection
        LoadList(ServerReply)

        ' Lookups are loaded even when the server reply failed.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups()

        Return ServerReply
    End Function

    Public Async Function GetItemsByExamSession(ByVal ExamSession As System.Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))
        'Get the exam list from the server
        Dim Proxy As New ExamSessionGradeProxy
        Dim ServerReply As ServerModelListReplyContext(Of ExamSessionGradeModel) = Await Proxy.GetExamSessionGradeByExamSessionAsync(ExamSession, False)

        'Load the exams into the collection
        LoadList(ServerReply)

        ' Lookups are loaded even when the server reply failed.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups()

        Return ServerReply
    End Function

    ''' <summary>
    ''' Saves in three steps: lookup-driven sync, then deletes, then a full save of every added,
    ''' modified or deleted model. A failed step returns its reply at once, so later steps are
    ''' not sent. With nothing to save, the new empty reply is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim sReply As New ServerReplyContext

        'Update any examsessiongrades that have been modified or created
        Dim DataProxy As New ExamSessionGradeProxy

        Dim ItemsToSync As New List(Of syncExamSessionGradeModel)
        Dim DeleteItems As New List(Of Guid)

        'Add the modified entries
        For Each Grade As ExamSessionGradeViewModel In Me.vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' Only grades whose lookup has ModifyProperties set, and that are not marked deleted,
            ' go to the sync list. Deleted grades reach the delete branch.
            If Not Grade.ItemModelBase.IsDeleted AndAlso Not Grade.LKExamSessionGradeViewModel Is Nothing AndAlso Grade.LKExamSessionGradeViewModel.ModifyProperties Then
                'Add the grade into the collection for saving
                Dim SyncItem As New syncExamSessionGradeModel
                With SyncItem
                    .ExamSessionGrade = Grade.ExamSessionGrade
                    .ExamSession = Grade.ExamSession
                    .ExamBoardGrade = Grade.ExamBoardGrade
                    .Cost = Grade.Cost
                    .OfferAccompanist = Grade.OfferAccompanist
                    .AccompanistCost = Grade.AccompanistCost
                End With

                'Add the item to the collection
                ItemsToSync.Add(SyncItem)
            ElseIf Grade.ItemModelBase.IsDeleted Then
                'Add the exam grade to the list for deleting
                DeleteItems.Add(Grade.ExamSessionGrade)
            End If
        Next

        If ItemsToSync.Count > 0 Then
            'Update grades from the sync list
            sReply = Await DataProxy.UpdateExamSessionGradeListToSyncAsync(True, ItemsToSync, False)

            If sReply.Success = False Then Return sReply
        End If

        If DeleteItems.Count > 0 Then
            'Delete any grades marked for deletion
            sReply = Await DataProxy.DeleteExamSessionGradeListToSyncAsync(True, DeleteItems, False)

            If sReply.Success = False Then Return sReply
        End If

        'Save added and modified grades
        Dim Items = (From x In Me.vmList Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList

        ' Items still includes deleted grades, so this save also sees them after the delete
        ' step has run.
        If Items.Count > 0 Then
            'Update grades
            sReply = Await DataProxy.UpdateExamSessionGradeListAsync(Items, False)

            ' Lookups are refreshed only after a successful save. WasAddedOrModified picks out
            ' the grades this save has just written.
            If sReply.Success Then
                'Look up any exam session grades that need looking up
                For Each Model As ExamSessionGradeViewModel In vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    'Look up the list item
                    Dim LKReply As ServerLKModelReplyContext(Of LKExamSessionGradeModel) = Await DataProxy.ExamSessionGradeLookupItemAsync(Model.ExamSessionGrade, False)
                    If LKReply.Success Then
                        'If the lookup has been returned set the LKModel to the returned value
                        If Not Model.LKExamSessionGradeViewModel Is Nothing Then
                            Model.LKExamSessionGradeViewModel.LKExamSessionGradeModel = LKReply.Model
                        End If
                    End If
                Next
            End If

            'If this is a dependant view model and is in an edit section, bump the update progress 
            'so we can keep track of when it's ready to save.
            If Not Me.ParentRecordCardViewModel Is Nothing Then Me.ParentRecordCardViewModel.UpdateProgress += 1
        End If

        Return sReply
    End Function

    ''' <summary>
    ''' The flag is set before any await, so a second call made while this one is still awaiting
    ''' returns True before the lists are filled.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Me.LookupsLoaded Then Return True

        'Flag that the load has started
        Me.LookupsLoaded = True

        'Dependant lists rely on their parent view model to load the lookup data
        If Not Me.IsDependancyViewModel Then
            'Get the examsession list
            Dim ELProxy As New ExamSessionProxy
            Dim ELReply As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await ELProxy.ExamSessionLookupAsync("", False)
            Dim LKLst As New List(Of LKExamSessionViewModel)

            'Load the lookup list
            If ELReply.Success Then
                For Each Item In ELReply.ModelList
                    'Load the returned examsession into the collection
                    LKLst.Add(New LKExamSessionViewModel With {.LKExamSessionModel = Item})
                Next
                Me.ExamSessionLK = LKLst
            Else
                ' A failed reply leaves an empty list rather than Nothing, so the Available
                ' filter can still run.
                Me.ExamSessionLK = New List(Of LKExamSessionViewModel)()
            End If

            'Raise that the list has been updated
            RaisePropertyChanged("AvailableExamSessionLK")
            RaisePropertyChanged("ExamSession_DisplayName")
            RaisePropertyChanged("ExamSession_DisplayName")

            'Get the ExamBoardGrade list
            Dim EBGProxy As New ExamBoardGradeProxy
            Dim EBGReply As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await EBGProxy.ExamBoardGradeLookupAsync("", False)
            Dim LKIdxLst As New List(Of LKExamBoardGradeViewModel)

            'Load the lookup list
            If EBGReply.Success Then
                For Each Item In EBGReply.ModelList
                    'Load the returned examboardgrade into the collection
                    LKIdxLst.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = Item})
                Next
                Me.ExamBoardGradeLK = LKIdxLst
            Else
                ' Same as the session list: a failed reply gives an empty list, not Nothing.
                Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)()
            End If

            'Raise that the list has been updated
            RaisePropertyChanged("AvailableExamBoardGradeLK")
            RaisePropertyChanged("ExamBoardGrade_DisplayName")
            RaisePropertyChanged("ExamBoardGrade_DisplayName")
        End If

        Return True
    End Function
#End Region
End Class
