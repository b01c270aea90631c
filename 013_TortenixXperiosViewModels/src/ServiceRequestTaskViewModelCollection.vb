' Lists service request tasks. It gets the task count and the task list through
' ServiceRequestProxy, and it keeps TaskViewModelList in step with each reply by adding new IDs
' and dropping IDs that are no longer returned. A selected task is opened in a ServiceRequestView.
' The class implements IActivityServiceViewModel so that it can act as parent to child
' collections. Of the six child collections, only ContactActivityViewModelCollection is created
' here: InitialiseDataloadAsync creates it and ClearTaskCollection releases it. ProcessTaskAsync
' calls InitialiseDataloadAsync itself before it loads the selected request.
Imports Tortenix.Xperios.Api.Reference
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.Common
Imports Tortenix.Xperios.Models.ServiceCatalogue

Public Class ServiceRequestTaskViewModelCollection
    Inherits TaskViewModelCollection
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' Backing fields for the six IActivityServiceViewModel collections; each property setter
    ''' raises PropertyChanged only when ChangePropertyValue returns True.
    ''' </summary>
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return Me.m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If Me.ChangePropertyValue(Of ContactLedgerViewModelCollection)(Me.m_ContactLedgerViewModelCollection, value, "") Then
                Me.RaisePropertyChanged(NameOf(Me.ContactLedgerViewModelCollection))
            End If
        End Set
    End Property
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return Me.m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If Me.ChangePropertyValue(Of DiaryViewModelCollection)(Me.m_DiaryViewModelCollection, value, "") Then
                Me.RaisePropertyChanged(NameOf(Me.DiaryViewModelCollection))
            End If
        End Set
    End Property
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return Me.m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If Me.ChangePropertyValue(Of ContactActivityViewModelCollection)(Me.m_ContactActivityViewModelCollection, value, "") Then
                Me.RaisePropertyChanged(NameOf(Me.ContactActivityViewModelCollection))
            End If
        End Set
    End Property
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return Me.m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If Me.ChangePropertyValue(Of ActivityPlanViewModelCollection)(Me.m_ActivityPlanViewModelCollection, value, "") Then
                Me.RaisePropertyChanged(NameOf(Me.ActivityPlanViewModelCollection))
            End If
        End Set
    End Property
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return Me.m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If Me.ChangePropertyValue(Of PupilActivityViewModelCollection)(Me.m_PupilActivityViewModelCollection, value, "") Then
                Me.RaisePropertyChanged(NameOf(Me.PupilActivityViewModelCollection))
            End If
        End Set
    End Property
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return Me.m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If Me.ChangePropertyValue(Of ResourceAssignmentViewModelCollection)(Me.m_ResourceAssignmentViewModelCollection, value, "") Then
                Me.RaisePropertyChanged(NameOf(Me.ResourceAssignmentViewModelCollection))
            End If
        End Set
    End Property
    ''' <summary>
    ''' The four view-context flags are fixed at False, so consumers of the interface never see this
    ''' collection as being on the schedule, diary, finance or payment schedule views.
    ''' </summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Does no I/O. It replaces ContactActivityViewModelCollection with a new non-complex instance
    ''' built with this object as both arguments, and returns a completed task holding a new
    ''' ServerReplyContext; calling it again discards the earlier child collection.
    ''' </summary>
    Public Overrides Function InitialiseDataloadAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me) With {.ComplexViewModel = False}

        Return System.Threading.Tasks.Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Releases the child collection through the property setter, so the usual change check and
    ''' notification still apply.
    ''' </summary>
    Protected Friend Overrides Function ClearTaskCollection() As ServerReplyContext

        Me.ContactActivityViewModelCollection = Nothing

        Return New ServerReplyContext()

    End Function
    Public Overrides ReadOnly Property TaskType As String
        Get
            Return "ServiceRequest"
        End Get
    End Property
    ''' <summary>
    ''' TaskType is a fixed key, while the description is a language lookup with "Service Requests"
    ''' as the fallback text.
    ''' </summary>
    Public Overrides ReadOnly Property TaskTypeDescription As String
        Get
            Return XperiosLanguage.GetLanguageString("ServiceRequest", "Service Requests")
        End Get
    End Property
    ''' <summary>
    ''' Starts with an empty TaskViewModelList so GetTaskListAsync can match and append without a
    ''' null check.
    ''' </summary>
    Public Sub New()
        Me.HelpText = ""
        Me.HelpPopupEnabled = False
        Me.TaskViewModelList = New List(Of TaskViewModel)()
    End Sub

    Public Overrides Async Function GetTaskCountAsync() As Threading.Tasks.Task(Of ServerReplyContext)

        ' Load Db
        Dim serviceReply = Await New DataProxy.ServiceRequestProxy().SelectTaskCountAsync()
        ' On a failed reply the error is converted and returned, and TaskCount keeps its previous
        ' value.
        If serviceReply.Success = False Then
            Return serviceReply.ToServerReplyContext()
        End If

        Me.TaskCount = serviceReply.ReplyObject

        Return New ServerReplyContext()

    End Function

    Public Overrides Async Function GetTaskListAsync() As Threading.Tasks.Task(Of ServerReplyContext)

        Dim serviceReply = Await New DataProxy.ServiceRequestProxy().SelectTasksAsync
        ' A failed reply returns before the list is touched, so the tasks already shown stay as
        ' they were.
        If serviceReply.Success = False Then
            Return serviceReply.ToServerReplyContext()
        End If

        ' Gathers every ID in this reply so that entries missing from it can be removed after the
        ' loop.
        Dim knownContactIdList As New List(Of Guid)
        For Each sourceRecord In serviceReply.ModelList

            knownContactIdList.Add(sourceRecord.ID)

            ' Entries are matched by ID, and existing ones are left untouched; only IDs not yet in
            ' the list create a new view model.
            Dim targetRecord = Me.TaskViewModelList.Where(Function(x) x.ID = sourceRecord.ID).FirstOrDefault
            If targetRecord Is Nothing Then

                Dim Label = ""
                Label = sourceRecord.ServiceTypeDsc

                ' The contact name becomes Label, the service type description becomes
                ' Description, and ParentCollection links the item back to this collection.
                targetRecord = New ServiceRequestTaskViewModel With
                        {
                            .ParentCollection = Me,
                            .Visible = True,
                            .ID = sourceRecord.ID,
                            .Label = sourceRecord.ContactName,
                            .Description = Label,
                            .RefreshRequired = False,
                            .ServiceTypeCategory = sourceRecord.ServiceTypeCategory
                        }

                Me.TaskViewModelList.Add(targetRecord)

            End If

        Next

        ' Removes entries whose IDs were not in this reply. Example: the list holds A and B and
        ' the server returns B and C; C is appended in the loop, then A is removed here, leaving B
        ' and C.
        Me.TaskViewModelList.RemoveAll(Function(x) knownContactIdList.Contains(x.ID) = False)

        ' Called only after both the additions and the removals, so the refresh sees the final set
        ' of tasks.
        Me.RefreshList()

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Opens the selected task. It recreates the child collection, loads the service request with
    ''' the task's ID into a new ServiceRequestViewModelCollection, and hooks it up as the
    ''' ServiceRequestView. A failed load is shown to the user and ends the method, and exceptions
    ''' are caught and displayed rather than passed on.
    ''' </summary>
    Public Overrides Async Function ProcessTaskAsync(TaskViewModel As ITaskViewModel) As System.Threading.Tasks.Task

        Dim replyContext As New ServerReplyContext
        Dim serviceRequestVmList As ServiceRequestViewModel = Nothing

        Try
            ' The reply from InitialiseDataloadAsync is replaced by the GetItemAsync reply further
            ' down without being checked.
            replyContext = Await Me.InitialiseDataloadAsync

            Dim serviceRequestCollection As New ServiceRequestViewModelCollection(Me, Me, False)
            Await serviceRequestCollection.InitialiseDataloadAsync()

            replyContext = Await serviceRequestCollection.GetItemAsync(TaskViewModel.ID)
            If replyContext.Success = False Then
                BaseViewModel.DisplayErrorMessage("Process Service Request", replyContext.ErrorContext, True, Nothing)
                Return
            End If

            ' Takes the first entry of VmList as the loaded request, relying on a successful
            ' GetItemAsync to have filled it.
            serviceRequestVmList = serviceRequestCollection.VmList(0)

            ' Hookup Contact View
            Me.HookupTaskItem("ServiceRequestView", serviceRequestVmList)

            ' Closing the request view clears the selected item in DesktopTasksViewModel and sets
            ' its TaskItemView to Nothing.
            serviceRequestVmList.CloseAction = Sub()
                                                   XperiosViewModel.DesktopTasksViewModel.ClearSelectedItem()
                                                   XperiosViewModel.DesktopTasksViewModel.TaskItemView = Nothing
                                               End Sub

        Catch ex As Exception
            ' Any exception from loading or hookup is shown in an error message, so the returned
            ' task completes without faulting.
            BaseViewModel.DisplayErrorMessage("Display Task", ex, True)
        End Try


    End Function

End Class
