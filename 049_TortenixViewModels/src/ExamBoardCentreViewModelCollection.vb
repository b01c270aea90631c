Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Public Class ExamBoardCentreViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamBoardCentreViewModel)

#Region "constructore"
    Public Sub New()
    End Sub
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)
        'Setup Parent Information
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' Without an explicit parent, the record card also serves as the direct parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        '
        'Run as Dependancy
        MyBase.IsDependancyViewModel = IsDependancyViewModel
        '
        'Setup Container Information
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region
#Region "Load Lists"
    ''' <summary>
    ''' Loads the ViewModel List from the passed Model List
    ''' </summary>
    ''' <param name="ServerReply"></param>
    ''' <remarks></remarks>
    Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of ExamBoardCentreModel))
        If ServerReply.Success Then

            vmList.Clear()
            For Each Model In ServerReply.ModelList
                'Add the Item Model
                Dim vm As New ExamBoardCentreViewModel(Me, True)
                vm.ItemModelBase = Model
            Next

            'Notify of List Change
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If
        ' This runs even when the reply failed, so a failed load keeps the old items and re-runs
        ' the selection on them.
        If vmList.Count > 0 Then SetSelected()
    End Sub
    ''' <summary>
    ''' Loads the ViewModel List from the passed Model List
    ''' </summary>
    ''' <param name="ItemList"></param>
    ''' <remarks></remarks>
    Public Sub LoadDependantList(ItemList As List(Of ExamBoardCentreModel))
        'Reset the List
        vmList = New ObservableCollection(Of ExamBoardCentreViewModel)
        For Each Model In ItemList
            Dim vm As New ExamBoardCentreViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then SetSelected()
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub
#End Region
#Region "Add to ViewModel List"
    ''' <summary>
    ''' Simply Adds a New ViewModel with the Model Passed to the List
    ''' </summary>
    ''' <param name="ExamBoardCentreModel"></param>
    ''' <remarks></remarks>
    Public Function Add(ByVal ExamBoardCentreModel As ExamBoardCentreModel) As ExamBoardCentreViewModel

        Dim vm As New ExamBoardCentreViewModel(Me, True)
        ' RefreshModifiedItem finds items by ID, so the centre key is copied into ID here.
        vm.ID = ExamBoardCentreModel.ExamBoardCentre
        vm.ItemModelBase = ExamBoardCentreModel
        Return vm
    End Function
#End Region
#Region "Refreshs"
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' The ID must be in vmList; otherwise vm is Nothing and the next line throws.
        Dim vm As ExamBoardCentreViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        vm.RaisePropertyChanged("")
    End Sub
#End Region
#Region "Updates the ProgressBar"
    ''' <summary>
    ''' Manually Increments vmList List ProgressBar, if the List has any Modified Items
    ''' </summary>
    ''' 
    ''' 'Increment UpdateStages of the ViewModel
    ''' <remarks>'Run as Dependancy
    ''' 'CAN BE CALLED FROM DOMAIN KEY, SUMMARY AND LIST PAGE VIEW ONB SAVE CLICK</remarks>
    Public Sub IncrementUpdateStages()
        ' With no record card this does nothing. With one, UpdateStages goes up by at most one per
        ' call, and only if some item is added, modified or deleted.
        If ParentRecordCardViewModel IsNot Nothing Then
            ' Check if there are any Modified Lists else exit sub
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then Exit Sub
            'Are there any Modified Items
            ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub
#End Region

#Region "Get Designer Mode Test ViewModel"
    Public Shared ReadOnly Property ExamBoardCentreViewModelCollection_DesignMode As ExamBoardCentreViewModelCollection
        Get
            Dim vm As New ExamBoardCentreViewModelCollection
            vm.vmList.Add(ExamBoardCentreViewModel.ExamBoardCentreViewModel_DesignMode)
            Return vm
        End Get
    End Property
#End Region
#Region "Proxy Calls"

#Region "Get"
    ''' <summary>
    ''' Requests List from Proxy
    ''' </summary>
    ''' <param name="ID">Key to use on Query</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New ExamBoardCentreProxy
        Dim ServerReply As ServerModelReplyContext(Of ExamBoardCentreModel) = Await proxy.GetExamBoardCentreAsync(ID)
        If ServerReply.Success Then
            ' A successful reply with no model leaves the current list as it is.
            If ServerReply.Model IsNot Nothing Then
                'Clear List and Add .Model
                vmList.Clear()
                Dim vm As New ExamBoardCentreViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                ' Only a non-dependency view loads lookups. LoadLookups here always returns True.
                If IsDependancyViewModel = False Then Me.LookupsLoaded = Await LoadLookups()
                SetSelected()
                'Notify of List Change
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Requests List from Proxy
    ''' </summary>
    ''' <param name="ExamBoard">Key to use on Query</param>
    ''' <returns>Query Status</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByExamBoard(ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of ExamBoardCentreModel))
        Dim proxy As New ExamBoardCentreProxy
        Dim ServerReply As ServerModelListReplyContext(Of ExamBoardCentreModel) = Await proxy.GetExamBoardCentreByExamBoardAsync(ExamBoard)
        LoadList(ServerReply)
        ' LookupsLoaded is set even when the list request failed.
        If IsDependancyViewModel = False Then Me.LookupsLoaded = Await LoadLookups()

        Return ServerReply
    End Function

#End Region

#Region "Save"
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim proxy As New ExamBoardCentreProxy
        '
        'Get Updated Items from ViewModels and add to Models
        Dim ToSyncModels As New List(Of syncExamBoardCentreModel)
        Dim DeletedIDs As New List(Of Guid)
        ' An item whose lookup view model has ModifyProperties set goes to the sync list, even if
        ' it is also deleted. Changed items without that flag reach neither sync list, but they
        ' are still sent in the full update below.
        For Each ToSyncViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If ToSyncViewModel.LKExamBoardCentreViewModel IsNot Nothing AndAlso ToSyncViewModel.LKExamBoardCentreViewModel.ModifyProperties Then
                'Modified
                ToSyncModels.Add(
                    New syncExamBoardCentreModel With {
                        .ExamBoardCentre = ToSyncViewModel.ExamBoardCentre,
                        .ExamBoardCentreDsc = ToSyncViewModel.ExamBoardCentreDsc,
                        .ExamBoard = ToSyncViewModel.ExamBoard,
                        .Archive = ToSyncViewModel.Archive
                    })
            ElseIf ToSyncViewModel.ItemModelBase.IsDeleted Then
                'Deleted
                DeletedIDs.Add(ToSyncViewModel.ExamBoardCentre)
            End If
        Next
        '
        'Send Modified to DB
        If ToSyncModels.Count > 0 Then
            ' The steps run in this order: sync updates, sync deletes, then the full model update.
            ' A failure returns at once and skips the later steps. Nothing here undoes a step that
            ' already succeeded.
            ServerReply = Await proxy.UpdateExamBoardCentreListToSyncAsync(True, ToSyncModels)
            If ServerReply.Success = False Then Return ServerReply
        End If
        '
        'Send Deleted to DB
        If DeletedIDs.Count > 0 Then
            ServerReply = Await proxy.DeleteExamBoardCentreListToSyncAsync(True, DeletedIDs)
            If ServerReply.Success = False Then Return ServerReply
        End If
        '
        'Send Modified Items to ExamBoardCentre DB
        Dim ModelList As List(Of ExamBoardCentreModel) = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(ExamBoardCentreViewModel) ExamBoardCentreViewModel.ItemModel).ToList
        If ModelList.Count > 0 Then
            ServerReply = Await proxy.UpdateExamBoardCentreListAsync(ModelList)
            If ServerReply.Success Then
                '
                'Update and ExamBoardCentre DB
                Dim ServerModelReply As ServerLKModelReplyContext(Of LKExamBoardCentreModel)
                ' Each added or modified item reloads its lookup entry from the server. A failed
                ' lookup reply is skipped for that item and does not change the returned reply.
                For Each ToUpdateViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ServerModelReply = Await proxy.ExamBoardCentreLookupItemAsync(ToUpdateViewModel.ExamBoardCentre)
                    If ServerModelReply.Success AndAlso ToUpdateViewModel.LKExamBoardCentreViewModel IsNot Nothing Then
                        ToUpdateViewModel.LKExamBoardCentreViewModel.LKExamBoardCentreModel = ServerModelReply.Model
                    End If
                Next
            End If
            '
            'Exit
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If
        ' When nothing changed, this returns the fresh context built at the start, untouched.
        Return ServerReply
    End Function
#End Region
#Region "GetLookups"
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function
#End Region
#End Region

End Class
