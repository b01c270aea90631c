' Builds the task for authorising withdrawal requests. It counts and lists pending requests from
' seven activity proxies: tuition, events, audition, study member, exam session, group member and
' hire. It keeps the task view model list in step with what the server returns and opens a chosen
' request in a pupil-activity editor. GetTaskCountAsync and GetTaskListAsync both stop at the
' first proxy whose reply fails and return that reply. ProcessTaskAsync first runs
' InitialiseDataloadAsync, which builds the six companion collections held in the backing fields,
' then loads the item matching the task's activity type. ClearTaskCollection sets those
' collections back to Nothing.
Imports Tortenix.Xperios.Client

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class WithdrawalRequestTaskViewModelCollection
  Inherits TaskViewModelCollection
  Implements IActivityServiceViewModel

  ''' <summary>
  ''' Backing fields for the six companion collections. They stay Nothing until
  ''' InitialiseDataloadAsync assigns them and return to Nothing in ClearTaskCollection.
  ''' </summary>
  Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
  Private m_DiaryViewModelCollection As DiaryViewModelCollection
  Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
  Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
  Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
  Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

  Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
    Get
      Return m_ContactLedgerViewModelCollection
    End Get
    Set(value As ContactLedgerViewModelCollection)
      ' The change notification is raised only when ChangePropertyValue returns True. The same
      ' pattern is used by every companion collection property below.
      If Me.ChangePropertyValue(m_ContactLedgerViewModelCollection, value, "") Then RaisePropertyChanged("ContactLedgerViewModelCollection")
    End Set
  End Property

  Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
    Get
      Return m_DiaryViewModelCollection
    End Get
    Set(value As DiaryViewModelCollection)
      If Me.ChangePropertyValue(m_DiaryViewModelCollection, value, "") Then RaisePropertyChanged("DiaryViewModelCollection")
    End Set
  End Property

  Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
    Get
      Return m_ContactActivityViewModelCollection
    End Get
    Set(value As ContactActivityViewModelCollection)
      If Me.ChangePropertyValue(m_ContactActivityViewModelCollection, value, "") Then RaisePropertyChanged("ContactActivityViewModelCollection")
    End Set
  End Property

  Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
    Get
      Return m_ActivityPlanViewModelCollection
    End Get
    Set(value As ActivityPlanViewModelCollection)
      If Me.ChangePropertyValue(m_ActivityPlanViewModelCollection, value, "") Then RaisePropertyChanged("ActivityPlanViewModelCollection")
    End Set
  End Property

  Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
    Get
      Return m_PupilActivityViewModelCollection
    End Get
    Set(value As PupilActivityViewModelCollection)
      If Me.ChangePropertyValue(m_PupilActivityViewModelCollection, value, "") Then RaisePropertyChanged("PupilActivityViewModelCollection")
    End Set
  End Property

  Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
    Get
      Return m_ResourceAssignmentViewModelCollection
    End Get
    Set(value As ResourceAssignmentViewModelCollection)
      If Me.ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value, "") Then RaisePropertyChanged("ResourceAssignmentViewModelCollection")
    End Set
  End Property

  Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
    Get
      ' Nothing converts to False for a Boolean, so this flag always reads False for this task.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
    Get
      ' Nothing converts to False here, so the diary view flag is always False.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
    Get
      ' Always False, because Nothing becomes False for a Boolean return.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
    Get
      ' Always False, because Nothing becomes False for a Boolean return.
      Return Nothing
    End Get
  End Property

  Protected Friend Overrides Function ClearTaskCollection() As ServerReplyContext

    ' Each assignment goes through its property setter, so bound views get a change notification
    ' for every collection that was not already Nothing.
    ContactLedgerViewModelCollection = Nothing
    PupilActivityViewModelCollection = Nothing

    DiaryViewModelCollection = Nothing
    ContactActivityViewModelCollection = Nothing
    ActivityPlanViewModelCollection = Nothing
    ResourceAssignmentViewModelCollection = Nothing

    ' No server call is made, so the returned ServerReplyContext is a fresh object rather than the
    ' result of any work.
    Return New ServerReplyContext

  End Function

  Public Overrides ReadOnly Property TaskType As String
    Get
      ' Fixed key identifying this task type. The same text is used as the language key in
      ' TaskTypeDescription.
      Return "AuthoriseWithdrawals"
    End Get
  End Property

  Public Overrides ReadOnly Property TaskTypeDescription As String
    Get
      ' Looks up the display name by the key "AuthoriseWithdrawals", passing the English text as
      ' the second argument.
      Return XperiosLanguage.GetLanguageString("AuthoriseWithdrawals", "Authorise Withdrawal Requests")
    End Get
  End Property

  Public Sub New()
    HelpText = ""
    HelpPopupEnabled = True

    ' GetTaskListAsync searches, adds to and prunes this list, so it must exist before the first
    ' refresh.
    TaskViewModelList = New List(Of TaskViewModel)

  End Sub

  Public Overrides Async Function GetTaskCountAsync() As Task(Of ServerReplyContext)

    ' Running total across all seven proxies. Me.TaskCount is written only after every proxy has
    ' answered successfully, so a failure leaves the previous count in place.
    Dim TaskCount As Integer = 0

    '//Tuition
    Using trntTuitionApplicant As New TuitionApplicantProxy

      Dim svrReply As ServerObjectReplyContext(Of Integer) = Await trntTuitionApplicant.SelectWithdrawalRequestsCountAsync()
      ' On failure the Return leaves the Using block, so the proxy is still disposed and the later
      ' proxies are never queried. For example, if tuition reports 2 and events fails, the method
      ' returns the events reply and the 2 is discarded.
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else TaskCount += svrReply.ReplyObject

    End Using

    '// Events
    Using trntEventDelegate As New EventDelegateProxy

      Dim svrReply As ServerObjectReplyContext(Of Integer) = Await trntEventDelegate.SelectWithdrawalRequestsCountAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else TaskCount += svrReply.ReplyObject

    End Using

    '// Audition
    Using proxy As New AuditionApplicantProxy

      Dim svrReply As ServerObjectReplyContext(Of Integer) = Await proxy.SelectWithdrawalRequestsCountAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else TaskCount += svrReply.ReplyObject

    End Using

    '//StudyMember
    Using trnt As New StudyMemberProxy

      Dim svrReply As ServerObjectReplyContext(Of Integer) = Await trnt.SelectWithdrawalRequestsCountAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else TaskCount += svrReply.ReplyObject

    End Using

    '//Exam Session
    Using trntExamSession As New ExamSessionApplicantProxy

      Dim svrReply As ServerObjectReplyContext(Of Integer) = Await trntExamSession.SelectWithdrawalRequestsCountAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else TaskCount += svrReply.ReplyObject

    End Using

    '//GroupMember
    Using trnt As New GroupMemberProxy

      Dim svrReply As ServerObjectReplyContext(Of Integer) = Await trnt.SelectWithdrawalRequestsCountAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else TaskCount += svrReply.ReplyObject

    End Using

    '//Hire
    Using trntHire As New HireProxy

      Dim svrReply As ServerObjectReplyContext(Of Integer) = Await trntHire.SelectWithdrawalRequestsCountAsync()
      ' Hire is the last of the seven sources. If all succeed with, say, 2, 1, 0, 3, 0, 1 and 4,
      ' the stored count is 11.
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else TaskCount += svrReply.ReplyObject

    End Using

    Me.TaskCount = TaskCount

    Return New ServerReplyContext

  End Function

  Public Overrides Async Function GetTaskListAsync() As Task(Of ServerReplyContext)

    ' Collects task models from every source before any view models are touched, so a failing
    ' source leaves TaskViewModelList unchanged.
    Dim lstTaskModel As New List(Of WithdrawalRequest_TaskModel)

    '//Tuition
    Using trntTuitionApplicant As New TuitionApplicantProxy

      Dim svrReply As ServerModelListReplyContext(Of WithdrawalRequest_TaskModel) = Await trntTuitionApplicant.SelectWithdrawalRequestTasksAsync()
      ' AddRange appends in proxy order: tuition, audition, events, exam session, group member,
      ' hire, then study member. Duplicate IDs across sources are handled later, in the merge
      ' loop.
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else lstTaskModel.AddRange(svrReply.ModelList)

    End Using

    '//Audition
    Using proxy As New AuditionApplicantProxy

      Dim svrReply As ServerModelListReplyContext(Of WithdrawalRequest_TaskModel) = Await proxy.SelectWithdrawalRequestTasksAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else lstTaskModel.AddRange(svrReply.ModelList)

    End Using

    '//Events
    Using trntEventDelegate As New EventDelegateProxy

      Dim svrReply As ServerModelListReplyContext(Of WithdrawalRequest_TaskModel) = Await trntEventDelegate.SelectWithdrawalRequestTasksAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else lstTaskModel.AddRange(svrReply.ModelList)

    End Using

    '//Exam Session
    Using trntExamSession As New ExamSessionApplicantProxy

      Dim svrReply As ServerModelListReplyContext(Of WithdrawalRequest_TaskModel) = Await trntExamSession.SelectWithdrawalRequestTasksAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else lstTaskModel.AddRange(svrReply.ModelList)

    End Using

    '//GroupMember
    Using trnt As New GroupMemberProxy

      Dim svrReply As ServerModelListReplyContext(Of WithdrawalRequest_TaskModel) = Await trnt.SelectWithdrawalRequestTasksAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else lstTaskModel.AddRange(svrReply.ModelList)

    End Using

    '//Hire
    Using trntHire As New HireProxy

      Dim svrReply As ServerModelListReplyContext(Of WithdrawalRequest_TaskModel) = Await trntHire.SelectWithdrawalRequestTasksAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else lstTaskModel.AddRange(svrReply.ModelList)

    End Using

    '//StudyMember
    Using trnt As New StudyMemberProxy

      Dim svrReply As ServerModelListReplyContext(Of WithdrawalRequest_TaskModel) = Await trnt.SelectWithdrawalRequestTasksAsync()
      If svrReply.Success = False Then Return svrReply.ToServerReplyContext Else lstTaskModel.AddRange(svrReply.ModelList)

    End Using

    '// Remove Duplicates & Add/Update TaskViewModelList
    Dim lstID As New List(Of Guid)
    ' Each returned model's ID is recorded in lstID, and a view model is created only when no
    ' entry with that ID is already in the list. If two models share an ID, the first one creates
    ' the entry and the second one finds it and is skipped.
    For Each objTaskModel As WithdrawalRequest_TaskModel In lstTaskModel

      ' Pupil first and last names joined by a single space. This text becomes the second half of
      ' the task label.
      Dim GuardianContactLabel As String = objTaskModel.PupilFirstName & " " & objTaskModel.PupilLastName

      lstID.Add(objTaskModel.ID)

      ' Linear search by ID over the current list. An entry that already exists is left exactly as
      ' it was, and none of its fields are refreshed from the new model.
      Dim MatchingTaskViewModel As TaskViewModel = TaskViewModelList.Where(Function(x) x.ID = objTaskModel.ID).FirstOrDefault

      If MatchingTaskViewModel Is Nothing Then

        Dim TaskDescription As String = objTaskModel.PupilActivityDsc

        ' The label is the leave request date as a short date string, a space, then the pupil's
        ' name. PupilActivityType is kept because ProcessTaskAsync uses it to choose which item
        ' view model to open.
        MatchingTaskViewModel = New WithdrawalRequestTaskViewModel With {.ParentCollection = Me, .Visible = True,
                                                                         .ID = objTaskModel.ID,
                                                                       .Label = objTaskModel.LeaveRequestDate.ToShortDateString() & " " & GuardianContactLabel,
                                                                       .Description = TaskDescription,
                                                                       .PupilActivityType = objTaskModel.PupilActivityType,
                                                                       .LeaveRequestDate = objTaskModel.LeaveRequestDate,
                                                                       .PupilActivityID = objTaskModel.PupilActivityID}

        TaskViewModelList.Add(MatchingTaskViewModel)


      End If

    Next

    ' Prunes entries the server no longer returned. If the list held A and B and the server
    ' returned B and C, A is removed, B is kept as it was and C has just been added.
    TaskViewModelList.RemoveAll(Function(x) lstID.Contains(x.ID) = False)

    ' Runs after both the additions and the pruning, so the refresh sees the final state of the
    ' list.
    Me.RefreshList()

    Return New ServerReplyContext

  End Function

  Public Overrides Async Function ProcessTaskAsync(TaskViewModel As ITaskViewModel) As Task

    Dim svrReply As New ServerReplyContext

    Try

      ' Rebuilds all six companion collections on every call. The code below needs
      ' PupilActivityViewModelCollection to be in place.
      svrReply = Await Me.InitialiseDataloadAsync
      ' Shows the error and ends the method. The returned Task still completes normally, and no
      ' item is opened.
      If svrReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrReply.ErrorContext, True, Nothing) : Exit Function

      ' Lets the pupil-activity collection refer back to the task being processed.
      PupilActivityViewModelCollection.CommonTaskViewModel = TaskViewModel

      Dim ListItemViewModel As IPupilActivityViewModel

      ' CType throws if the task is not a WithdrawalRequestTaskViewModel. The outer Catch would
      ' then report it under "Display Task".
      Select Case CType(TaskViewModel, WithdrawalRequestTaskViewModel).PupilActivityType

        Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Audition
          ' Each item view model is created against the shared PupilActivityViewModelCollection
          ' and then loaded by the task's ID. Audition, events, study member and the Else branch
          ' do not call InitialiseDataloadAsync on the item first.
          Dim viewmodel As AuditionApplicantViewModel = New AuditionApplicantViewModel(PupilActivityViewModelCollection, True, Nothing, Nothing, False)
          svrReply = Await viewmodel.GetItemAsync(TaskViewModel.ID, Nothing)
          If svrReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrReply.ErrorContext, True, Nothing) : Exit Function
          ListItemViewModel = viewmodel

        Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Events
          Dim viewmodel As EventDelegateViewModel = New EventDelegateViewModel(PupilActivityViewModelCollection, True, Nothing, Nothing, False)
          svrReply = Await viewmodel.GetItemAsync(TaskViewModel.ID, Nothing)
          If svrReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrReply.ErrorContext, True, Nothing) : Exit Function
          ListItemViewModel = viewmodel

        Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.ExamSession
          Dim viewmodel As ExamSessionApplicantViewModel = New ExamSessionApplicantViewModel(PupilActivityViewModelCollection, True, Nothing, Nothing, False)
          ' Exam session, group member and hire items run their own InitialiseDataloadAsync before
          ' GetItemAsync. The result of that call is not checked.
          Await viewmodel.InitialiseDataloadAsync()
          svrReply = Await viewmodel.GetItemAsync(TaskViewModel.ID, Nothing)
          If svrReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrReply.ErrorContext, True, Nothing) : Exit Function
          ListItemViewModel = viewmodel

        Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.GroupMember
          Dim viewmodel As GroupMemberViewModel = New GroupMemberViewModel(PupilActivityViewModelCollection, True, Nothing, Nothing, False)
          Await viewmodel.InitialiseDataloadAsync()
          svrReply = Await viewmodel.GetItemAsync(TaskViewModel.ID, Nothing)
          If svrReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrReply.ErrorContext, True, Nothing) : Exit Function

          Using trntGroupMember As New GroupMemberProxy
            ' The group member lookup model is fetched by the same task ID. Its failure aborts the
            ' task even though the item itself has already loaded.
            Dim svrLKGroupMemberReply As ServerLKModelReplyContext(Of LKGroupMemberModel) = Await trntGroupMember.GroupMemberLookupItemAsync(TaskViewModel.ID)
            If svrLKGroupMemberReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrLKGroupMemberReply.ErrorContext, True, Nothing) : Exit Function
            viewmodel.LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = svrLKGroupMemberReply.Model}
          End Using

          ListItemViewModel = viewmodel

        Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Hire

          Dim LKHireViewModel As LKHireViewModel = Nothing
          Using HireProxy As New HireProxy
            ' This first hire lookup is allowed to fail: LKHireViewModel then stays Nothing and is
            ' passed to the constructor as such.
            Dim svrLKHire As ServerLKModelReplyContext(Of LKHireModel) = Await HireProxy.HireLookupItemAsync(TaskViewModel.ID)
            If svrLKHire.Success = True Then
              LKHireViewModel = New LKHireViewModel With {.LKHireModel = svrLKHire.Model}
            End If
          End Using

          Dim HireViewModel As HireViewModel = New HireViewModel(PupilActivityViewModelCollection, True, Nothing, LKHireViewModel, False)
          Await HireViewModel.InitialiseDataloadAsync()
          svrReply = Await HireViewModel.GetItemAsync(TaskViewModel.ID, Nothing)
          If svrReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrReply.ErrorContext, True, Nothing) : Exit Function

          Using trntHire As New HireProxy
            ' The lookup is fetched again after loading, and this time a failure aborts. On
            ' success LKViewModel is replaced with a new LKHireViewModel built from the second
            ' reply.
            Dim svrLKHireReply As ServerLKModelReplyContext(Of LKHireModel) = Await trntHire.HireLookupItemAsync(TaskViewModel.ID)
            If svrLKHireReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrLKHireReply.ErrorContext, True, Nothing) : Exit Function
            HireViewModel.LKViewModel = New LKHireViewModel With {.LKHireModel = svrLKHireReply.Model}
          End Using

          ListItemViewModel = HireViewModel


        Case WithdrawalRequest_TaskModel.PupilActivityTypeEnum.StudyMember
          Dim viewmodel As StudyMemberViewModel = New StudyMemberViewModel(PupilActivityViewModelCollection, True, Nothing, Nothing, False)
          svrReply = Await viewmodel.GetItemAsync(TaskViewModel.ID, Nothing)
          If svrReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrReply.ErrorContext, True, Nothing) : Exit Function
          ListItemViewModel = viewmodel

        ' Else covers tuition and any activity type not matched above, so those types also open as
        ' a tuition applicant.
        Case Else
          Dim viewmodel As TuitionApplicantViewModel = New TuitionApplicantViewModel(PupilActivityViewModelCollection, True, Nothing, Nothing, False)
          svrReply = Await viewmodel.GetItemAsync(TaskViewModel.ID, Nothing)
          If svrReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrReply.ErrorContext, True, Nothing) : Exit Function
          ' Set after GetItemAsync succeeds, so the tuition section opens collapsed.
          viewmodel.TuitionIsExpanded = False
          ListItemViewModel = viewmodel

          Using trntTuitionApplicant As New TuitionApplicantProxy
            Dim svrLKTuitionApplicantReply As ServerLKModelReplyContext(Of LKTuitionApplicantModel) = Await trntTuitionApplicant.TuitionApplicantLookupItemAsync(TaskViewModel.ID)
            ' ListItemViewModel is already assigned at this point, but a failed lookup still exits
            ' before anything is shown.
            If svrLKTuitionApplicantReply.Success = False Then BaseViewModel.DisplayErrorMessage("Process Withdrawal Request", svrLKTuitionApplicantReply.ErrorContext, True, Nothing) : Exit Function
            viewmodel.LKViewModel = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = svrLKTuitionApplicantReply.Model}
          End Using

      End Select

      ' Runs after the Select Case for whichever item view model was chosen. The lookup lists load
      ' before the invoice lookup.
      Await ListItemViewModel.LoadLookupsAsync()

      Await ListItemViewModel.LoadLookupDLInvoiceAsync()

      '//Add Debt widget
      PupilActivityViewModelCollection.ShowDebtor = True

      ' The debtor flag is set before the item becomes current, so the collection has it when it
      ' takes on the item.
      Await PupilActivityViewModelCollection.SetCurrentListItemAsync(ListItemViewModel)

      ' Attaches the pupil-activity collection to the task item area, using the view key
      ' "ucLeaveRequestAuthorise".
      Me.HookupTaskItem("ucLeaveRequestAuthorise", PupilActivityViewModelCollection)

      ' On close, the desktop task selection is cleared and the task item view is removed.
      PupilActivityViewModelCollection.CloseAction = Sub()
                                                       XperiosViewModel.DesktopTasksViewModel.ClearSelectedItem()
                                                       XperiosViewModel.DesktopTasksViewModel.TaskItemView = Nothing
                                                     End Sub


    Catch ex As Exception
      ' Catches anything not already reported through a server reply, including the cast failure
      ' above.
      BaseViewModel.DisplayErrorMessage("Display Task", ex, True)
    End Try

  End Function

  Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

    ' Each collection receives Me for both of its first two arguments. Any failing reply returns
    ' straight away, and the collections built before that point stay assigned.
    Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
    Dim svrReply As ServerReplyContext = Await Me.ContactLedgerViewModelCollection.InitialiseDataloadAsync
    If svrReply.Success = False Then Return svrReply

    ' The view mode is set to WithdrawalRequest, and DefineMenuToolBar runs before
    ' InitViewModelAsync.
    Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False) With {.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.WithdrawalRequest}
    Me.PupilActivityViewModelCollection.DefineMenuToolBar()
    svrReply = Await Me.PupilActivityViewModelCollection.InitViewModelAsync()
    If svrReply.Success = False Then Return svrReply

    Me.DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False)
    svrReply = Await Me.DiaryViewModelCollection.InitialiseDataloadAsync()
    If svrReply.Success = False Then Return svrReply

    Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
    svrReply = Await Me.ContactActivityViewModelCollection.InitialiseDataloadAsync
    If svrReply.Success = False Then Return svrReply

    Me.ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Me, Me, False)
    ' The reply from ActivityPlanViewModelCollection is not captured, so its outcome does not
    ' affect whether loading continues.
    Await Me.ActivityPlanViewModelCollection.InitialiseDataloadAsync

    Me.ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)
    svrReply = Await Me.ResourceAssignmentViewModelCollection.InitialiseDataloadAsync
    If svrReply.Success = False Then Return svrReply

    ' Reaching this line means every checked step succeeded, and the value returned is the
    ' resource assignment collection's reply.
    Return svrReply

  End Function

End Class
