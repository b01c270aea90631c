' Base for a list of one task type that polls the server for its tasks, shows the visible ones
' sorted by label and processes whichever task gets selected. Derived classes supply the type
' name, description and server calls. StartTaskGetList runs a background loop that calls
' GetListAsync every 30 seconds until StopTaskGetList, a failed reply or an exception clears
' DoGetList, and a generation counter retires loops from earlier starts. Setting SelectedItem, as
' TaskViewModel.ItemClicked does, runs ProcessTaskAsync in the background, and HookupTaskItem
' places the resolved view in the desktop task panel.
Imports Tortenix.Xperios.Core

Partial Public MustInherit Class TaskViewModelCollection
    Inherits UpdateableViewModel
    Implements ITaskViewModelCollection

    ''' <summary>
    ''' True while a polling loop should keep running; StartTaskGetList launches a loop only while
    ''' it is False.
    ''' </summary>
    Private DoGetList As Boolean = False

    ''' <summary>
    ''' Counts polling loop starts; a loop ends once a newer loop has been started.
    ''' </summary>
    Private GetListGeneration As Integer = 0

    Public MustOverride ReadOnly Property TaskType() As String

    Public MustOverride ReadOnly Property TaskTypeDescription() As String

    Public MustOverride Function GetTaskCountAsync() As Task(Of ServerReplyContext) Implements ITaskViewModelCollection.GetTaskCountAsync

    Public MustOverride Function GetTaskListAsync() As Task(Of ServerReplyContext) Implements ITaskViewModelCollection.GetTaskListAsync

    Public MustOverride Function ProcessTaskAsync(ByVal CommonTaskViewModel As ITaskViewModel) As Task Implements ITaskViewModelCollection.ProcessTaskAsync

    Private m_TaskViewModelList As List(Of TaskViewModel)
    Public Property TaskViewModelList() As List(Of TaskViewModel)
        Get
            Return (m_TaskViewModelList)
        End Get
        Set
            If ChangePropertyValue(m_TaskViewModelList, Value) Then
                RaisePropertyChanged("TaskViewModelList")
            End If
        End Set
    End Property

    Protected Friend Property HelpText() As String

    Private m_TaskCount As Integer
    Public Property TaskCount() As Integer
        Get
            Return (m_TaskCount)
        End Get
        Set
            If ChangePropertyValue(m_TaskCount, Value) Then
                RaisePropertyChanged("TaskCount")
            End If
        End Set
    End Property

    Private m_LKFilter As String
    Public Property LKFilter() As String
        Get
            Return (m_LKFilter)
        End Get
        Set
            If ChangePropertyValue(m_LKFilter, Value) Then
                RaisePropertyChanged("LKFilter")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Rebuilt on every read as a new list of the items with Visible True, ordered by Label, so
    ''' bindings see changes only after RefreshList raises TaskList; reading it before
    ''' TaskViewModelList is assigned throws.
    ''' </summary>
    Public ReadOnly Property TaskList() As IEnumerable(Of TaskViewModel)
        Get
            Return (From x In TaskViewModelList Where x.Visible Order By x.Label Select x).ToList
        End Get
    End Property

    ''' <summary>
    ''' Goes through TaskList, so each read also rebuilds and sorts the list; for example three
    ''' tasks all with Visible False give a count of 0 and so False.
    ''' </summary>
    Public ReadOnly Property CollectionVisible() As Boolean
        Get
            If TaskList.Count = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Private m_SelectedItem As TaskViewModel
    Public Property SelectedItem() As TaskViewModel
        Get
            Return (m_SelectedItem)
        End Get
        Set
            If ChangePropertyValue(m_SelectedItem, Value) Then
                RaisePropertyChanged("SelectedItem")
                ' Setting SelectedItem to Nothing only notifies; no task is processed.
                If SelectedItem IsNot Nothing Then

                    ' Processing runs on the thread pool so the setter returns at once; IsBusy
                    ' goes back to False after success and after a caught exception, which is
                    ' shown to the user and not passed on.
                    Task.Run(Async Function()
                                 XperiosViewModel.DesktopTasksViewModel.IsBusy = True
                                 Try
                                     Await ProcessTaskAsync(Value)
                                 Catch ex As Exception
                                     DisplayErrorMessage("Display Task", ex, True)
                                 End Try
                                 XperiosViewModel.DesktopTasksViewModel.IsBusy = False
                             End Function)
                End If
            End If

        End Set
    End Property

    Public Sub StartTaskGetList()
        If Not DoGetList Then
            DoGetList = True
            ' A stop followed by a quick restart can leave the old loop sleeping in its delay;
            ' when it wakes it sees a higher GetListGeneration and quits without clearing, leaving
            ' only the newest loop polling.
            GetListGeneration += 1
            Dim Generation As Integer = GetListGeneration
            Task.Run(Async Function()
                         Await StartTaskGetListAsync(Generation)
                     End Function)
        End If
    End Sub

    Private Async Function StartTaskGetListAsync(Generation As Integer) As Task
        Do While DoGetList AndAlso Generation = GetListGeneration
            Try
                Await GetListAsync()
            Catch
                ' A fetch that throws ends this loop, so a later StartTaskGetList starts again.
                If Generation = GetListGeneration Then DoGetList = False
                Throw
            End Try
            ' StopTaskGetList is noticed only after this delay ends, so the loop can idle up to 30
            ' seconds before ClearTaskCollection runs.
            Await Task.Delay(30000)
        Loop

        ' Runs once after the loop exits, whether StopTaskGetList or a failed fetch ended it,
        ' unless a newer loop has started.
        If Generation = GetListGeneration Then ClearTaskCollection()
    End Function

    ''' <summary>
    ''' A reply with Success False is logged and clears DoGetList, ending the loop at its next
    ''' check; a successful reply only re-raises TaskList and CollectionVisible, so GetTaskListAsync
    ''' must already have updated TaskViewModelList.
    ''' </summary>
    Public Async Function GetListAsync() As Task
        Dim tRes As ServerReplyContext = Await GetTaskListAsync()
        If tRes.Success = False Then
            Await XperiosViewModel.LogErrorAsync(tRes.ErrorContext)
            DoGetList = False
        Else
            RefreshList()
        End If
    End Function

    Public Sub StopTaskGetList()
        DoGetList = False
    End Sub

    Public Sub RefreshList()
        RaisePropertyChanged("TaskList")
        RaisePropertyChanged("CollectionVisible")
    End Sub

    ''' <summary>
    ''' When the IViewLoader resolved from Bootstrapper finds no view, an error is shown and nothing
    ''' changes; otherwise the view becomes the desktop task item, this collection takes the desktop
    ''' display panel, and ViewModel's coordinator refreshes the toolbar inline.
    ''' </summary>
    Protected Friend Sub HookupTaskItem(ByVal ViewName As String, ByVal ViewModel As IUpdateableViewModel)
        Dim view As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetView(ViewName, ViewModel)

        If view Is Nothing Then
            DisplayErrorMessage("ProcessTask", "Task not implemented yet or cannot be displayed due to the error", True)
        Else
            XperiosViewModel.DesktopTasksViewModel.TaskItemView = view
            SetDisplayPanelViewModel(XperiosViewModel.DesktopTasksViewModel.DisplayPanelViewModel)


            Me.DisplayPanelViewModel.ToolbarCoordinator = New ToolbarRefreshCoordinator(AddressOf ViewModel.RefreshToolBar)
            ViewModel.ToolbarCoordinator.RefreshToolbarInline()
        End If
    End Sub

    ''' <summary>
    ''' Called by the polling loop after it exits; this default returns a new ServerReplyContext
    ''' without touching the list.
    ''' </summary>
    Protected Friend Overridable Function ClearTaskCollection() As ServerReplyContext
        Return (New ServerReplyContext)
    End Function

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        Return (ToolBarItems)
    End Function

    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)
        Return (Await Task.FromResult(New CommandReplyContext(False)))
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Return (Await Task.FromResult(New ServerReplyContext))
    End Function

    Private m_HelpPopupEnabled As Boolean
    Public Property HelpPopupEnabled() As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return (m_HelpPopupEnabled)
        End Get
        Set
            m_HelpPopupEnabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Every control gets the same HelpText; ControlName is not used.
    ''' </summary>
    Public Function GetHelpText(ByVal ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return (HelpText)
    End Function

    Private m_Opacity As Decimal = 1
    Public Property Opacity() As Decimal Implements ITaskViewModelCollection.Opacity
        Get
            Return (m_Opacity)
        End Get
        Set
            If ChangePropertyValue(m_Opacity, Value) Then
                RaisePropertyChanged("Opacity")
            End If
        End Set
    End Property

End Class
