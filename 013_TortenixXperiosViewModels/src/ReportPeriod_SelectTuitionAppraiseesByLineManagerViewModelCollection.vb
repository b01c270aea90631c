' Holds the list of tuition appraisees for one line manager and report period, each wrapped in its
' own item view model. GetItemsAsync fetches the models through a ReportPeriodProxy and passes the
' reply to LoadListAsync, which rebuilds the list and refreshes the current record. The
' constructors that take a parent set the parent links first, then call InitialiseViewModel and
' DefineMenuToolBar.
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy

Public Class ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModelCollection : Inherits ListBaseViewModelCollection(Of ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModel)

#Region "Contructors"
    ''' <summary>
    '''   Initializes a new instance of the <see cref="ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModelCollection" /> class.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    '''   Initializes a new instance of the <see cref="ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModelCollection" /> class.
    ''' </summary>
    ''' <param name="ParentContainerViewModel">The parent container view model.</param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New
        ' Used with only a container, so there are no updateable parents and the instance is not
        ' marked as a dependency.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Runs after the parent properties are assigned, so initialisation and the toolbar setup
        ' can see them.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    '''   Initializes a new instance of the <see cref="ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModelCollection" /> class.
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">Property value for the Parent view model in which the dependacies reside.</param>
    ''' <param name="ParentContainerViewModel">Property value for the Containing view model.</param>
    ''' <param name="ParentViewModel">Optional: Property control parentage of the current view model.</param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also becomes the controlling
        ' parent.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

#Region "ViewModel Methods"
    Public Function Add(ByVal ReportPeriod_SelectTuitionAppraiseesByLineManagerModel As Models.ReportPeriod_SelectTuitionAppraiseesByLineManagerModel) As ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModel
        ' Builds an item view model bound to the given model, with this collection as its parent,
        ' and returns it to the caller.
        Return New ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModel(Me, True) With {.ItemModel = ReportPeriod_SelectTuitionAppraiseesByLineManagerModel}
    End Function

    Public Async Function GetItemsAsync(ByVal LineManagerID As Guid, ByVal ReportPeriod As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.ReportPeriod_SelectTuitionAppraiseesByLineManagerModel))
        ' UseMaster is passed through to the proxy, and the filter is the line manager and report
        ' period GUIDs.
        Dim ListReply As Core.ServerModelListReplyContext(Of Models.ReportPeriod_SelectTuitionAppraiseesByLineManagerModel) = Await New ReportPeriodProxy(UseMaster, False).SelectTuitionAppraiseesByLineManagerAsync(LineManagerID, ReportPeriod)
        ' The list is rebuilt before the reply is returned, so callers can check Success and see
        ' the new list at once.
        Await LoadListAsync(ListReply)
        Return ListReply
    End Function
#End Region

#Region "ViewModel Collection Load Functions"

    Private Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of Models.ReportPeriod_SelectTuitionAppraiseesByLineManagerModel)) As Task
        ' On a failed reply the existing list is left as it was.
        If ServerReply.Success Then
            Me.VmList.Clear()
            For Each NewModel As Models.ReportPeriod_SelectTuitionAppraiseesByLineManagerModel In ServerReply.ModelList
                Dim NewViewModel As New ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModel(Me, True) With {.ItemModel = NewModel}
                ' Each item's data load is awaited in turn, so items load one after another rather
                ' than in parallel.
                Await NewViewModel.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs whether or not the reply succeeded, and moves the current record to the first
        ' entry.
        RefreshCollectionList(SetCurrentRecordEnum.SetFirst)
    End Function

#End Region

End Class
