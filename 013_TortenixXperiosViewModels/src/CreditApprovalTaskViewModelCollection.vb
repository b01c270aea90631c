' Supplies the credit-approval task list: it asks the adjustment proxy for pending authorisations,
' keeps one CreditApprovalTaskViewModel per transaction ID in TaskViewModelList, and exposes the
' activity-service collections that IActivityServiceViewModel requires. GetTaskCountAsync and
' GetTaskListAsync each pass back the proxy's reply as a ServerReplyContext when it fails, and
' return an empty one when it succeeds. InitialiseDataloadAsync builds the contact ledger
' collection with this object as both owner arguments, and ClearTaskCollection sets it back to
' Nothing together with the contact activity collection. The settable properties raise
' PropertyChanged only when ChangePropertyValue reports that the stored value changed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class CreditApprovalTaskViewModelCollection
    Inherits TaskViewModelCollection
    Implements IActivityServiceViewModel

#Region "Object Properties"

#Region "Properties: Items"

    ''' <summary>
    ''' Ledger collection that InitialiseDataloadAsync creates and ClearTaskCollection sets to
    ''' Nothing; ProcessTaskAsync reads its VmList, so it must be loaded before a task is processed.
    ''' </summary>
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            ' PropertyChanged is raised only when ChangePropertyValue returns True, so assigning
            ' the value it already holds notifies no binding.
            If ChangePropertyValue(Of ContactLedgerViewModelCollection)(m_ContactLedgerViewModelCollection, value) = True Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property

    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(Of DiaryViewModelCollection)(m_DiaryViewModelCollection, value) = True Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property

    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(Of ContactActivityViewModelCollection)(m_ContactActivityViewModelCollection, value) = True Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property

    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(Of ActivityPlanViewModelCollection)(m_ActivityPlanViewModelCollection, value) = True Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(Of PupilActivityViewModelCollection)(m_PupilActivityViewModelCollection, value) = True Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property

    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(Of ResourceAssignmentViewModelCollection)(m_ResourceAssignmentViewModelCollection, value) = True Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region "Properties: Navigation Flags"
    ''' <summary>
    ''' The four navigation flags are fixed at False, so this collection never reports being on a
    ''' schedule, diary, finance or payment schedule view.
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
#End Region

#Region "TaskCollection Methods"
    ''' <summary>
    ''' Releases the ledger and contact activity collections so that the next
    ''' InitialiseDataloadAsync rebuilds them; the diary, activity plan, pupil activity, resource
    ''' assignment and debtor properties keep their values.
    ''' </summary>
    Protected Friend Overrides Function ClearTaskCollection() As ServerReplyContext
        Me.ContactLedgerViewModelCollection = Nothing
        Me.ContactActivityViewModelCollection = Nothing
        ' A new, empty ServerReplyContext is the same value the other methods return on success.
        Return New ServerReplyContext
    End Function
#End Region

#End Region
#Region "Task Server Query methods"
    Private m_DebtorViewModel As DebtorViewModel
    Public Property DebtorViewModel As DebtorViewModel
        Get
            Return m_DebtorViewModel
        End Get
        Set(value As DebtorViewModel)
            If ChangePropertyValue(Of DebtorViewModel)(m_DebtorViewModel, value) = True Then
                RaisePropertyChanged("DebtorViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Type key for this task list; the same key looks up the localised description below, which
    ''' falls back to "Credit Approvals".
    ''' </summary>
    Public Overrides ReadOnly Property TaskType As String
        Get
            Return "DLCreditAuthorise"
        End Get
    End Property

    Public Overrides ReadOnly Property TaskTypeDescription As String
        Get
            Return XperiosLanguage.GetLanguageString("DLCreditAuthorise", "Credit Approvals")
        End Get
    End Property

    Public Sub New()
        HelpText = ""
        HelpPopupEnabled = False
        ' The list must exist before GetTaskListAsync runs, because that method searches and
        ' extends it rather than replacing it.
        TaskViewModelList = New List(Of TaskViewModel)
    End Sub


    Public Overrides Async Function GetTaskCountAsync() As Task(Of ServerReplyContext)
        Using adjdp As New DLAdjustmentProxy
            Dim response = Await adjdp.SelectAuthoriseTaskCountAsync
            ' On failure the proxy reply is converted and returned, and TaskCount keeps its
            ' previous value.
            If response.Success = False Then
                Return response.ToServerReplyContext
            End If
            Me.TaskCount = response.ReplyObject
            Return New ServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Reconciles TaskViewModelList with the server's pending authorisations. Existing entries,
    ''' matched by TransID, are kept so their state survives a refresh, new ones are added, and
    ''' entries the server no longer lists are removed.
    ''' </summary>
    Public Overrides Async Function GetTaskListAsync() As Task(Of ServerReplyContext)
        Using cssdp As New DLAdjustmentProxy
            Dim response = Await cssdp.SelectAuthoriseTaskAsync()
            If response.Success = False Then
                Return response.ToServerReplyContext
            End If
            ' Collects every TransID in this reply for the removal pass after the loop.
            Dim TaskIDs As List(Of Guid) = New List(Of Guid)
            For Each rp In response.ModelList
                TaskIDs.Add(rp.TransID)
                Dim TaskViewModel As TaskViewModel = TaskViewModelList.Where(Function(x) x.ID = rp.TransID).FirstOrDefault
                If TaskViewModel Is Nothing Then
                    Dim sDescription = ""
                    ' Individuals are described by an optional title, then first name and last
                    ' name, each followed by a space; other contacts use ContactName alone.
                    If rp.Individual = True Then
                        If rp.Title <> "" Then
                            sDescription = rp.Title & " "
                        End If
                        sDescription = sDescription & rp.FirstName & " "
                        sDescription = sDescription & rp.LastName & " "
                    Else
                        sDescription = rp.ContactName
                    End If
                    ' The adjustment reason goes on a second line. For example, an individual with
                    ' an empty title gives FirstName, a space, LastName, a space, a CRLF, then
                    ' AdjReason.
                    sDescription = sDescription & vbCrLf & rp.AdjReason

                    ' The label pads TransNo to at least seven digits, so 42 shows as 0000042,
                    ' followed by TransValue in the current culture's currency format.
                    TaskViewModel = New CreditApprovalTaskViewModel With {
                    .ParentCollection = Me,
                    .Visible = True,
                    .ID = rp.TransID,
                    .Label = String.Format("Adjustment No: {0:000000#}  {1:c}", rp.TransNo, rp.TransValue),
                    .Description = sDescription,
                    .RefreshRequired = False
                }
                    ' A zero TransNo means no adjustment number can be shown yet, so the entry is
                    ' flagged for its label to be rewritten on a later refresh.
                    If rp.TransNo = 0 Then
                        TaskViewModel.RefreshRequired = True
                    End If
                    TaskViewModelList.Add(TaskViewModel)
                Else
                    ' For existing entries only the label is revisited, and only once a non-zero
                    ' TransNo arrives; the description and the other fields keep what was set at
                    ' creation.
                    If TaskViewModel.RefreshRequired = True Then
                        If rp.TransNo <> 0 Then
                            TaskViewModel.Label = String.Format("Adjustment No: {0:000000#}  {1:c}", rp.TransNo, rp.TransValue)
                        End If
                    End If
                End If
            Next
            ' Drops every entry whose ID was absent from this reply; an empty reply therefore
            ' empties the list.
            TaskViewModelList.RemoveAll(Function(x) TaskIDs.Contains(x.ID) = False)
            ' RefreshList is called only after the list has been fully reconciled.
            RefreshList()
            Return New ServerReplyContext
        End Using
    End Function

    Public Overrides Async Function ProcessTaskAsync(TaskViewModel As ITaskViewModel) As Task
        ' Looks up the ledger entry whose TransID matches the task's ID, giving Nothing when none
        ' matches; ContactLedgerViewModelCollection must already have been set by
        ' InitialiseDataloadAsync.
        Dim ContactLedgerViewModel As ContactLedgerViewModel = ContactLedgerViewModelCollection.VmList.Where(Function(x) x.TransID = TaskViewModel.ID).FirstOrDefault
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' This collection is passed as both constructor arguments, with False as the third.
        ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        Dim response = Await ContactLedgerViewModelCollection.InitialiseDataloadAsync
        ' A failed ledger load returns its reply at once, before the contact activity collection
        ' is created.
        If response.Success = False Then
            Return response
        End If

        ' The contact activity collection is created with ComplexViewModel set to False and is not
        ' loaded here.
        ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False) With {
        .ComplexViewModel = False
    }

        ' Returns the ledger load's successful reply.
        Return response

    End Function
#End Region

End Class
