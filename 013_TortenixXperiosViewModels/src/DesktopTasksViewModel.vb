' Discovers the task collection types available to the user, counts their tasks, and lets the user
' open one task type at a time, while also exposing the subordinate collections and view flags
' that IActivityServiceViewModel requires. DefineXperiosTasksAsync uses reflection to fill
' XperiosTaskTypesList and writes the combined task count onto the console toolbar.
' CreateXperiosTaskTypeCollectionAsync then looks up a task type in that list, creates its
' collection, wires it to this view model and starts its fetch. DefineXperiosTasksAsync must
' therefore finish first; otherwise the lookup throws and the selection is cleared. Replacing the
' selected collection through its setter stops the fetch of the collection it replaces.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Support
Imports System.Collections.ObjectModel

''' <summary>
''' Relies on the base view model for ChangePropertyValue, RaisePropertyChanged and
''' DisplayPanelViewModel, and uses one pattern for every notifying setter: assign through
''' ChangePropertyValue and raise the property name only when it returns True.
''' </summary>
Public Class DesktopTasksViewModel
    Inherits Tortenix.Xperios.ViewModels.DialogViewModel
    Implements Tortenix.Xperios.ViewModels.IActivityServiceViewModel

#Region "Subordinate View Model collections"

#Region "ContactLedgerViewModelCollection"

    ''' <summary>Store value of ContactLedgerViewModelCollection</summary>
    Private m_ContactLedgerViewModelCollection As Tortenix.Xperios.ViewModels.ContactLedgerViewModelCollection

    ''' <summary>ContactLedgerViewModelCollection Property</summary>
    Public Property ContactLedgerViewModelCollection As Tortenix.Xperios.ViewModels.ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As Tortenix.Xperios.ViewModels.ContactLedgerViewModelCollection)
            ' Raising only on a True result keeps bound views from refreshing when
            ' ChangePropertyValue reports no change; the other collection setters below follow the
            ' same rule.
            If Me.ChangePropertyValue(m_ContactLedgerViewModelCollection, value) Then
                Me.RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region "DiaryViewModelCollection"

    ''' <summary>Store value of DiaryViewModelCollection</summary>
    Private m_DiaryViewModelCollection As Tortenix.Xperios.ViewModels.DiaryViewModelCollection

    ''' <summary>DiaryViewModelCollection Property</summary>
    Public Property DiaryViewModelCollection As Tortenix.Xperios.ViewModels.DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As Tortenix.Xperios.ViewModels.DiaryViewModelCollection)
            If Me.ChangePropertyValue(m_DiaryViewModelCollection, value) Then
                Me.RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region "ContactActivityViewModelCollection"
    ''' <summary>Store value of ContactActivityViewModelCollection</summary>
    Private m_ContactActivityViewModelCollection As Tortenix.Xperios.ViewModels.ContactActivityViewModelCollection

    ''' <summary>ContactActivityViewModelCollection Property</summary>
    Public Property ContactActivityViewModelCollection As Tortenix.Xperios.ViewModels.ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As Tortenix.Xperios.ViewModels.ContactActivityViewModelCollection)
            If Me.ChangePropertyValue(m_ContactActivityViewModelCollection, value) Then
                Me.RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region "ActivityPlanViewModelCollection"

    ''' <summary>Store value of ActivityPlanViewModelCollection</summary>
    Private m_ActivityPlanViewModelCollection As Tortenix.Xperios.ViewModels.ActivityPlanViewModelCollection

    ''' <summary>ActivityPlanViewModelCollection Property</summary>
    Public Property ActivityPlanViewModelCollection As Tortenix.Xperios.ViewModels.ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As Tortenix.Xperios.ViewModels.ActivityPlanViewModelCollection)
            If Me.ChangePropertyValue(m_ActivityPlanViewModelCollection, value) Then
                Me.RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region "PupilActivityViewModelCollection"

    ''' <summary>Store value of PupilActivityViewModelCollection</summary>
    Private m_PupilActivityViewModelCollection As Tortenix.Xperios.ViewModels.PupilActivityViewModelCollection

    ''' <summary>PupilActivityViewModelCollection Property</summary>
    Public Property PupilActivityViewModelCollection As Tortenix.Xperios.ViewModels.PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As Tortenix.Xperios.ViewModels.PupilActivityViewModelCollection)
            If Me.ChangePropertyValue(m_PupilActivityViewModelCollection, value) Then
                Me.RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property
#End Region

#Region "ResourceAssignmentViewModelCollection"
    ''' <summary>Store value of ResourceAssignmentViewModelCollection</summary>
    Private m_ResourceAssignmentViewModelCollection As Tortenix.Xperios.ViewModels.ResourceAssignmentViewModelCollection

    ''' <summary>ResourceAssignmentViewModelCollection Property</summary>
    Public Property ResourceAssignmentViewModelCollection As Tortenix.Xperios.ViewModels.ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As Tortenix.Xperios.ViewModels.ResourceAssignmentViewModelCollection)
            If Me.ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value) Then
                Me.RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property
#End Region

#Region "View Controls"

    ''' <summary>DesktopActivityServiceViewModel does not support child control Timetable activity block is displayed</summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements Tortenix.Xperios.ViewModels.IActivityServiceViewModel.IsChildOnScheduleView
        Get
            ' Each of these interface flags returns a constant False and never raises a change, so
            ' views bound to them on this desktop model always stay in their "not shown" state.
            Return False
        End Get
    End Property

    ''' <summary>DesktopActivityServiceViewModel does not support child control Diary For Accidents displayed</summary>
    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements Tortenix.Xperios.ViewModels.IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return False
        End Get
    End Property

    ''' <summary>DesktopActivityServiceViewModel does not support parent control Financial Summ Totals displayed</summary>
    Public ReadOnly Property IsOnFinanceView As Boolean Implements Tortenix.Xperios.ViewModels.IActivityServiceViewModel.IsOnFinanceView
        Get
            Return False
        End Get
    End Property

    ''' <summary>DesktopActivityServiceViewModel does not support parent control Financial Payment schedule displayed</summary>
    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements Tortenix.Xperios.ViewModels.IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property
#End Region
#End Region

    ''' <summary>XperiosTaskType List used to create TaskType list - drawn from ViewModel DLL</summary>
    Public Property XperiosTaskTypesList As IEnumerable(Of Tortenix.Xperios.ViewModels.XperiosTaskType)

#Region "Task Properties"

    ''' <summary>the current task view model collection selected</summary>
    Private m_SelectedTaskViewModelCollection As Tortenix.Xperios.ViewModels.TaskViewModelCollection
    ''' <summary>SelectedTaskViewModelCollection property</summary>
    Public Property SelectedTaskViewModelCollection As Tortenix.Xperios.ViewModels.TaskViewModelCollection
        Set(value As Tortenix.Xperios.ViewModels.TaskViewModelCollection)
            ' The previous collection is stopped only when one exists and a different instance is
            ' being assigned. The first assignment finds Nothing, and re-assigning the same
            ' instance would otherwise cancel its own fetch, so neither case stops anything.
            ' Clearing SelectedItem ensures that the collection being dropped keeps no selection.
            If Not (SelectedTaskViewModelCollection Is Nothing OrElse SelectedTaskViewModelCollection Is value) Then
                Me.m_SelectedTaskViewModelCollection.StopTaskGetList()
                SelectedTaskViewModelCollection.SelectedItem = Nothing
            End If
            If Me.ChangePropertyValue(Me.m_SelectedTaskViewModelCollection, value) Then
                Me.RaisePropertyChanged("SelectedTaskViewModelCollection")
            End If
        End Set
        Get
            Return Me.m_SelectedTaskViewModelCollection
        End Get
    End Property
#End Region

    ''' <summary>List is visible if there are any values to display</summary>
    Public ReadOnly Property CurrentTasksVisible As Boolean
        Get
            ' A Nothing or empty list hides the tasks, and so does a list whose counts are all
            ' zero. With counts 0, 0 and 3, the loop returns True at the third entry. Because the
            ' value is computed, bound views learn of changes only when ListChanged raises this
            ' name.
            If XperiosTaskTypesList Is Nothing OrElse XperiosTaskTypesList.Count = 0 Then Return False
            For Each thisTaskType As XperiosTaskType In XperiosTaskTypesList
                If thisTaskType.TaskCnt > 0 Then Return True
            Next
            Return False
        End Get
    End Property
#Region "generic view properties"
    ''' <summary>Hold value of TaskItemView property</summary>
    Private m_TaskItemView As Object

    ''' <summary>TaskItemView property is used to select the Master detail view drawn on HomePage</summary>
    Public Property TaskItemView As Object
        Set(value As Object)
            If Me.ChangePropertyValue(Me.m_TaskItemView, value) Then
                Me.RaisePropertyChanged("TaskItemView")
            End If
        End Set
        Get
            Return m_TaskItemView
        End Get
    End Property
    Public ReadOnly Property Name_Label As String
        Get
            Return "Name :"
        End Get
    End Property
    Public ReadOnly Property Request_Label As String
        Get
            Return "Request :"
        End Get
    End Property
#End Region

#Region "All methods to populate collection based on task type"
    '''<summary>initiate creation of taskList</summary>
    Public Sub CreateXperiosTaskTypeCollectionAsync(TaskType As String)
        Try
            ' If XperiosTaskTypesList is Nothing or has no entry for TaskType, this line throws
            ' before assigning. The catch logs the exception and clears the selection.
            ' The registered Type must have a parameterless constructor and derive from
            ' TaskViewModelCollection.
            Me.SelectedTaskViewModelCollection = DirectCast(Activator.CreateInstance(XperiosTaskTypesList.Where(Function(x) x.TaskType = TaskType).FirstOrDefault.Type), Tortenix.Xperios.ViewModels.TaskViewModelCollection)
            ' The assignment above has already run the setter, which stopped any previous
            ' collection. The new instance gets this root and the shared display panel before
            ' StartTaskGetList runs, so it is fully wired when its fetch begins.
            Me.SelectedTaskViewModelCollection.SetRootViewModel(Me)
            Me.SelectedTaskViewModelCollection.SetDisplayPanelViewModel(Me.DisplayPanelViewModel)
            Me.SelectedTaskViewModelCollection.ComplexViewModel = False
            Me.SelectedTaskViewModelCollection.StartTaskGetList()
        Catch ex As Exception
            ' Setting Nothing goes through the setter, so if the failure happened after the new
            ' collection was assigned, that collection's fetch is stopped and its selection
            ' cleared before it is dropped.
            XperiosViewModel.LogError(ex, "CreateXperiosTaskTypeCollectionAsync", "")
            Me.SelectedTaskViewModelCollection = Nothing
        End Try
    End Sub

    ''' <summary>clear current set of results</summary>
    Public Sub ClearCurrentTaskType()
        ' Because it goes through the setter, the current collection's fetch is stopped and its
        ' selected item cleared before the reference is released. When nothing is selected,
        ' nothing is stopped.
        Me.SelectedTaskViewModelCollection = Nothing
    End Sub

    ''' <summary>Inform the Console that the list was updated and the Result List Control values and icon should be updated</summary>
    Public Sub ListChanged()
        ' These names are raised explicitly because neither has a notifying setter here. Callers
        ' should invoke this after the task list or its counts change so the result list control
        ' and its icon re-read them.
        Me.RaisePropertyChanged("CurrentTasksVisible")
        Me.RaisePropertyChanged("FilteredTaskTypesList")
    End Sub

    ''' <summary>clear the selected item from the current collection</summary>
    Public Sub ClearSelectedItem()
        ' Guard against Nothing, since the selection is empty before the first task type is
        ' opened, after ClearCurrentTaskType, and after a failed creation.
        If Me.SelectedTaskViewModelCollection IsNot Nothing Then
            Me.SelectedTaskViewModelCollection.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>Asynchronously defines all Xperios tasks and populates the XperiosTaskTypesList, updating the task count in the toolbar of the console upon completion.</summary>
    Public Async Function DefineXperiosTasksAsync() As Task
        ' The results are gathered locally and published in one assignment at the end, so
        ' XperiosTaskTypesList keeps its previous contents until the whole scan completes.
        Dim TaskTypesList As New List(Of XperiosTaskType)
        ' The query scans every assembly loaded in the current AppDomain and keeps only concrete
        ' classes that implement ITaskViewModelCollection. It is lazy, so the scan runs when the
        ' loop below enumerates it. GetLoadableTypes lets one broken assembly contribute its
        ' loadable types instead of aborting the scan.
        Dim taskCollectionTypes = AppDomain.CurrentDomain.GetAssemblies().
                                      SelectMany(Function(a) GetLoadableTypes(a)).
                                      Where(Function(t) GetType(ITaskViewModelCollection).IsAssignableFrom(t) AndAlso Not t.IsInterface AndAlso Not t.IsAbstract)
        Dim RolledUpTaskCount As Integer = 0
        For Each taskCollectionType In taskCollectionTypes

            Dim TaskViewModelColl As TaskViewModelCollection = Nothing
            ' Types that have no parameterless constructor, whose constructor throws, or that
            ' implement the interface without deriving from TaskViewModelCollection (so DirectCast
            ' fails) are skipped without logging.
            Try
                TaskViewModelColl = DirectCast(
                    System.Activator.CreateInstance(taskCollectionType), TaskViewModelCollection)
            Catch ex As Exception
                Continue For
            End Try
            Dim reply As ServerReplyContext
            ' Each count is awaited before the next type is created, so the server calls run one
            ' after another. A failed reply is logged, but the type is still considered below with
            ' whatever TaskCount it holds.
            reply = Await TaskViewModelColl.GetTaskCountAsync()
            If Not reply.Success Then
                Await XperiosViewModel.LogErrorAsync(reply.ErrorContext)
            End If
            Dim isAvail As String = TaskViewModelColl.TaskType

            ' An empty or Nothing TaskType means there is no permission key to check, so the type
            ' is always listed; otherwise MenuManager must grant read or execute. For example,
            ' permitted types with counts 2 and 5 give a rolled-up total of 7; if the second is
            ' denied, the total is 2 and only the first is listed.
            If String.IsNullOrEmpty(isAvail) OrElse MenuManager.CanReadOrExecute(isAvail) Then
                TaskTypesList.Add(New XperiosTaskType() With {.Type = taskCollectionType, .TaskType = TaskViewModelColl.TaskType, .TaskTypeDsc = TaskViewModelColl.TaskTypeDescription, .TaskCnt = TaskViewModelColl.TaskCount})
                RolledUpTaskCount = RolledUpTaskCount + TaskViewModelColl.TaskCount
            End If
        Next
        ' The combined count is shown on the hamburger menu item keyed "Tasks_Band". If no such
        ' item exists, the count is simply not displayed, but the list is still stored below.
        Dim HomePageItem As ToolBarItem = XperiosViewModel.ConsoleViewModel.HamburgerMenuItems.Where(Function(X) X.ToolBarItemKey = "Tasks_Band").FirstOrDefault
        If HomePageItem IsNot Nothing Then

            HomePageItem.ButtonCountInfo = CStr(RolledUpTaskCount)
        End If
        Me.XperiosTaskTypesList = TaskTypesList
    End Function

    ''' <summary>Returns the types of an assembly that could be loaded</summary>
    Private Shared Function GetLoadableTypes(a As System.Reflection.Assembly) As IEnumerable(Of Type)
        ' Only ReflectionTypeLoadException is caught. Its Types array holds Nothing for each type
        ' that failed to load, so filtering those out keeps the types that did load. Any other
        ' exception reaches the caller.
        Try
            Return a.GetTypes()
        Catch ex As System.Reflection.ReflectionTypeLoadException
            Return ex.Types.Where(Function(t) t IsNot Nothing)
        End Try
    End Function

#End Region
End Class
