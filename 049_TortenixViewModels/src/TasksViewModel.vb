Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' The console's task area: the kinds of task the signed-in user works through (each a
''' CommonTaskViewModelCollection with its count and list actions), the kind opened from the
''' Tasks menu, and the view of the task item opened in it. The console's worker thread
''' (DatabaseManagerViewModel.ManageTasksAsync) keeps the counts on the menu up to date.
''' </summary>
Public Class TasksViewModel
    Inherits BaseViewModel

    Public Property CommonTaskViewModelCollectionList As New List(Of CommonTaskViewModelCollection)

    Private m_SelectedCommonTaskViewModelCollection As CommonTaskViewModelCollection
    Public Property SelectedCommonTaskViewModelCollection As CommonTaskViewModelCollection
        Get
            Return m_SelectedCommonTaskViewModelCollection
        End Get
        Set(value As CommonTaskViewModelCollection)
            If ChangePropertyValue(m_SelectedCommonTaskViewModelCollection, value) Then RaisePropertyChanged("SelectedCommonTaskViewModelCollection")
        End Set
    End Property

    Private m_TaskItemView As Object
    Public Property TaskItemView As Object
        Get
            Return m_TaskItemView
        End Get
        Set(value As Object)
            If ChangePropertyValue(m_TaskItemView, value) Then RaisePropertyChanged("TaskItemView")
        End Set
    End Property

    ''' <summary>
    ''' Opens the kind of task chosen on the Tasks menu (by its TaskType key) and keeps its list
    ''' refreshed while it is open.
    ''' </summary>
    Public Sub SelectCurrentTaskType(TaskType As String)
        ClearCurrentTaskType()
        SelectedCommonTaskViewModelCollection = CommonTaskViewModelCollectionList.FirstOrDefault(Function(x) x.TaskType = TaskType)
        If SelectedCommonTaskViewModelCollection IsNot Nothing Then SelectedCommonTaskViewModelCollection.StartTaskGetList()
    End Sub

    ''' <summary>
    ''' Closes the open kind of task: its list stops refreshing and its item view is cleared.
    ''' </summary>
    Public Sub ClearCurrentTaskType()
        If SelectedCommonTaskViewModelCollection IsNot Nothing Then SelectedCommonTaskViewModelCollection.StopTaskGetList()
        SelectedCommonTaskViewModelCollection = Nothing
        TaskItemView = Nothing
    End Sub

    ''' <summary>
    ''' The kinds of task V5 holds for a user: the withdrawal requests and the change requests
    ''' parents have made on the activities the user manages (ServiceTypeProxy's
    ''' SelectWithdrawalRequestTasks and SelectChangeRequestTasks).
    ''' </summary>
    Public Sub DefineWorkerTasks()
        CommonTaskViewModelCollectionList.Clear()
        CommonTaskViewModelCollectionList.Add(New CommonTaskViewModelCollection("WithdrawalRequest", "Withdrawal Requests",
                                                                                 AddressOf LoadWithdrawalRequestsAsync, AddressOf LoadWithdrawalRequestsAsync,
                                                                                 AddressOf ProcessTaskAsync, "Requests to withdraw from an activity"))
        CommonTaskViewModelCollectionList.Add(New CommonTaskViewModelCollection("ChangeRequest", "Change Requests",
                                                                                 AddressOf LoadChangeRequestsAsync, AddressOf LoadChangeRequestsAsync,
                                                                                 AddressOf ProcessTaskAsync, "Requests to change an activity booking"))
    End Sub

    Private Shared ReadOnly Property CurrentUserID As Guid
        Get
            Return If(EnsembleViewModel.CurrentUser Is Nothing, Guid.Empty, EnsembleViewModel.CurrentUser.UserID)
        End Get
    End Property

    ''' <summary>
    ''' Reads the user's withdrawal requests into the task list and its count.
    ''' </summary>
    Private Async Function LoadWithdrawalRequestsAsync(Tasks As CommonTaskViewModelCollection) As Task(Of ServerReplyContext)
        Dim Requests As New ServiceType_SelectWithdrawalRequestTasksViewModelCollection
        Dim Reply = Await Requests.GetItems(CurrentUserID)
        If Reply.Success Then
            Tasks.CommonTaskViewModelList = Reply.ModelList.Select(Function(m) New CommonTaskViewModel With {
                .ParentCollection = Tasks, .ID = m.ID, .Visible = True, .TaskObject = m,
                .Label = $"{m.FirstName} {m.LastName}",
                .Description = $"{m.ActivityDsc} {m.LeaveRequestDate:dd-MMM-yy} {m.LeaveRequestInfo}"}).ToList
            Tasks.TaskCount = Tasks.CommonTaskViewModelList.Count
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Reads the user's change requests into the task list and its count.
    ''' </summary>
    Private Async Function LoadChangeRequestsAsync(Tasks As CommonTaskViewModelCollection) As Task(Of ServerReplyContext)
        Dim Requests As New ServiceType_SelectChangeRequestTasksViewModelCollection
        Dim Reply = Await Requests.GetItems(CurrentUserID)
        If Reply.Success Then
            Tasks.CommonTaskViewModelList = Reply.ModelList.Select(Function(m) New CommonTaskViewModel With {
                .ParentCollection = Tasks, .ID = m.ID, .Visible = True, .TaskObject = m,
                .Label = $"{m.FirstName} {m.LastName}",
                .Description = $"{m.ActivityDsc} {m.ChangeRequestDate:dd-MMM-yy} {m.ChangeRequestInfo}"}).ToList
            Tasks.TaskCount = Tasks.CommonTaskViewModelList.Count
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' A request is dealt with on its activity's record card; V5 has no task item view to open
    ''' from here, so choosing a request only selects it.
    ''' </summary>
    Private Function ProcessTaskAsync(Item As CommonTaskViewModel) As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function

End Class
