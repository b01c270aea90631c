' Lists pending refund approvals and opens one for authorisation inside the ledger screens.
' GetTaskCountAsync and GetTaskListAsync query DLRefundProxy, and the list step matches the reply
' against the existing task view models by TransID. ProcessTaskAsync resolves the refund to its
' debtor and invoice, rebuilds the ledger collection through InitialiseDataloadAsync, and finds
' the invoice and then the refund among its related transactions. It then hooks the refund view
' model into the task view. Closing the refund runs SaveCloseAction, which saves the ledger and
' contact activity collections and clears the desktop selection, so it relies on the collections
' ProcessTaskAsync set up.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Task collection for the "DLRefundAuthorise" task type. It implements IActivityServiceViewModel
''' so the hosted ledger and activity screens can reach their sibling collections through this
''' parent.
''' </summary>
Public Class RefundApprovalTaskViewModelCollection
    Inherits TaskViewModelCollection
    Implements IActivityServiceViewModel

#Region "ParentChild Methods and Properties Region"
#Region "Child Collections and Properties"
    ''' <summary>
    ''' The contact ledger collection avliable on the parent
    ''' </summary>
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            ' The notification is raised only when ChangePropertyValue reports that the field
            ' changed, so assigning the same collection again stays silent; every property setter
            ' in this class uses this pattern.
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    ''' <summary>
    ''' The diary collection avalible on the parent
    ''' </summary>
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value, "") Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    ''' <summary>
    ''' The Activiites for the parent
    ''' </summary>
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    ''' <summary>
    ''' Activity Plans
    ''' </summary>
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(m_ActivityPlanViewModelCollection, value, "") Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    ''' <summary>
    ''' Resource Assignments for the parent
    ''' </summary>
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value, "") Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property
    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    ''' <summary>
    ''' The pupil activties on the parent
    ''' </summary>
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
#End Region

#Region "Child Interface Properties By Child Type"
    ''' <summary>
    ''' All four view flags are constant False, so children hosted here are never treated as being
    ''' on a schedule, diary, finance or payment schedule view.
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
    ''' we want to ensure the the subscreens are cleared
    ''' </summary>
    Protected Friend Overrides Function ClearTaskCollection() As ServerReplyContext
        'we need to ensure these have no source on the parent
        ContactLedgerViewModelCollection = Nothing
        ' Only the ledger and contact activity collections are released; the diary, plan,
        ' assignment and pupil collections keep whatever they hold. The returned empty
        ' ServerReplyContext matches what the other methods return on their success path.
        ContactActivityViewModelCollection = Nothing

        Return New ServerReplyContext()
    End Function
#End Region
#End Region

#Region "Debtor Properties"
    ''' <summary>
    ''' Declared Overloads so this debtor property hides any base member of the same name;
    ''' ProcessTaskAsync fills it from the debtor model loaded for the selected refund.
    ''' </summary>
    Public Overloads Property DebtorViewModel As DebtorViewModel
        Get
            Return m_DebtorViewModel
        End Get
        Set(value As DebtorViewModel)
            If ChangePropertyValue(m_DebtorViewModel, value, "") Then
                RaisePropertyChanged("DebtorViewModel")
            End If
        End Set
    End Property
    Private m_DebtorViewModel As DebtorViewModel
#End Region

#Region "Properties"
    Public Overrides ReadOnly Property TaskType As String
        Get
            ' The same key is passed to the language lookup below, together with the English text
            ' "Refund Approvals".
            Return "DLRefundAuthorise"
        End Get
    End Property

    Public Overrides ReadOnly Property TaskTypeDescription As String
        Get
            Return XperiosLanguage.GetLanguageString("DLRefundAuthorise", "Refund Approvals")
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()

        'force the refresh of the help popup Text and visibility
        Me.HelpText = ""
        Me.HelpPopupEnabled = False

        ' Starting with an empty list lets the first GetTaskListAsync call search, add and
        ' RemoveAll without a null check.
        TaskViewModelList = New List(Of TaskViewModel)
    End Sub
#End Region

#Region "Methods"
    Public Overrides Async Function GetTaskCountAsync() As Threading.Tasks.Task(Of Core.ServerReplyContext)
        ' On failure the reply is converted and returned, and TaskCount keeps its previous value;
        ' on success the count from the server replaces it.
        Dim ciCountReply = Await New DLRefundProxy().SelectRefundTasksCountAsync()
        If ciCountReply.Success = False Then
            Return ciCountReply.ToServerReplyContext
        Else
            TaskCount = ciCountReply.ReplyObject
        End If

        Return New ServerReplyContext
    End Function
    Public Overrides Async Function GetTaskListAsync() As Threading.Tasks.Task(Of Core.ServerReplyContext)
        ' On failure the current task list is left untouched and the converted error reply is
        ' returned.
        Dim ciReply = Await New DLRefundProxy().SelectRefundTasksAsync()
        If ciReply.Success = False Then
            Return ciReply.ToServerReplyContext
        Else
            'so we only want to process those not currently recored on the current list
            Dim newTaskIDs = New List(Of Guid)
            ' Every ID from the reply is collected so that after the loop RemoveAll can drop tasks
            ' the server no longer returns, while tasks already on the list are reused instead of
            ' rebuilt.
            For Each item In ciReply.ModelList
                newTaskIDs.Add(item.TransID)

                Dim thisTask = TaskViewModelList.Where(Function(x) x.ID = item.TransID).FirstOrDefault
                If thisTask Is Nothing Then
                    Dim labelText = ""
                    Dim description = ""
                    ' For an individual the label is built from its parts, each followed by a
                    ' space; Title "T", FirstName "F", LastName "L" gives "T F L ", and an empty
                    ' title is skipped. Other contacts use ContactName as it is.
                    If item.Individual = True Then
                        If item.Title <> "" Then
                            labelText = $"{item.Title} "
                        End If
                        labelText = $"{labelText}{item.FirstName} "
                        labelText = $"{labelText}{item.LastName} "
                    Else
                        labelText = item.ContactName
                    End If
                    description = $"{labelText}{vbCrLf}{item.Narrative}"
                    thisTask = New TaskViewModel With {.ParentCollection = Me, .Visible = True}
                    thisTask.ID = item.TransID
                    ' The "000000#" format pads the transaction number to at least seven digits,
                    ' so 42 shows as "0000042", and TransValue is shown in the current culture's
                    ' currency format.
                    thisTask.Label = $"Refund No: {item.TransNo:000000#}  {item.TransValue:c}"
                    thisTask.Description = description
                    TaskViewModelList.Add(thisTask)
                End If

            Next
            'finally we need ot tidy up any from the list that no longer exist.
            TaskViewModelList.RemoveAll(Function(x) Not newTaskIDs.Contains(x.ID))

            'now apply sorting, filtering and group binding and notifiy the UI of the new items
            RefreshList()
        End If

        Return New ServerReplyContext
    End Function
    Public Overrides Async Function ProcessTaskAsync(ByVal TaskViewModel As ITaskViewModel) As System.Threading.Tasks.Task

        Try

            ' This first replaces the ledger and activity collections with new instances, so
            ' nothing from a previously opened task carries over. Its reply is checked only after
            ' the debtor has been loaded.
            Dim initReply = Await InitialiseDataloadAsync()

            Dim refundTaskID = Guid.Empty
            Dim invoiceTransID = Guid.Empty
            Using dlproxy = New DLRefundProxy
                ' The lookup is keyed by the task ID, which GetTaskListAsync set to the refund's
                ' TransID. It yields the debtor ID, stored in refundTaskID, and the invoice the
                ' refund belongs to.
                Dim lkReply = Await dlproxy.DLRefundLookupItemAsync(TaskViewModel.ID)
                If lkReply.Success = False Then
                    DisplayErrorMessage("ProcessTask", lkReply.ErrorContext, True, Nothing)
                    ' On any failed server reply the method shows the error and leaves without
                    ' hooking up a view.
                    Exit Function
                Else
                    refundTaskID = lkReply.Model.Debtor
                    invoiceTransID = lkReply.Model.InvoiceTransID
                End If
            End Using

            Using debtproxy = New DebtorProxy()
                Dim dbReply = Await debtproxy.GetDebtorModelAsync(refundTaskID, False)
                If dbReply.Success = False Then
                    DisplayErrorMessage("ProcessTask", dbReply.ErrorContext, True, Nothing)
                    Exit Function
                Else
                    ' The debtor model is wrapped in a new view model each time a task is
                    ' processed.
                    DebtorViewModel = New DebtorViewModel With {.ItemModel = dbReply.Model}
                End If
            End Using

            Await ContactLedgerViewModelCollection.LoadLookupsAsync

            If initReply.Success = False Then
                DisplayErrorMessage("Init ContactLedger", initReply.ErrorContext, True, Nothing)
                Exit Function
            End If

            ' Clearing DebtorInvoicesLoaded before the call below makes the ledger load the
            ' debtor's invoices again instead of treating them as already loaded.
            Dim ClReply = New ServerReplyContext
            'just use the standard process
            ContactLedgerViewModelCollection.DebtorInvoicesLoaded = False
            'the collection will have an invoice master vm and a number of payment vms.
            'to get the payment we want to extend the invoice view model with the payment vms
            'to do this we are reloading the dl invoices
            ClReply = Await ContactLedgerViewModelCollection.GetLookupTransactionsByDebtorAsync(refundTaskID, True)
            If ClReply.Success = False Then
                DisplayErrorMessage("ProcessTask", ClReply.ErrorContext, True, Nothing)
                Exit Function
            End If

            ' The invoice is chosen by both transaction type and the InvoiceTransID from the
            ' lookup and cast to DLInvoiceViewModel. If none matches, vmInvoice is Nothing, the
            ' next member call throws, and the Catch reports it under "Display Task".
            Dim vmInvoice = DirectCast(ContactLedgerViewModelCollection.VmList.Where(Function(x) x.TransType = DLTransTypeEnum.TRANSTYPE_INVOICE AndAlso x.TransID = invoiceTransID).FirstOrDefault, DLInvoiceViewModel)
            Await ContactLedgerViewModelCollection.SetCurrentListItemAsync(vmInvoice)

            'extend the related transactions
            Await vmInvoice.EnsureAssociatedTransactionsLoadedAsync()
            ' Associated transactions are loaded before the section is expanded, so
            ' RelatedTransactions is populated when the refund is searched for below.
            vmInvoice.RelatedTransactionsIsExpanded = True
            'load the cards
            Await vmInvoice.LoadCardTransactionsAsync()
            'once the list is populated, use the filter to set the related transaction view model
            Dim vmPayment = DirectCast(vmInvoice.RelatedTransactions.Where(Function(x) x.TransID = TaskViewModel.ID).FirstOrDefault, DLRefundViewModel)
            'Set the current and related transaction on the invoice view model
            'setting the current transaction will automatically extend it into the list
            vmInvoice.CurrentRelatedTransaction = vmPayment

            ' The refund's view model is found by the task ID, which is its own TransID. It gets
            ' the concrete task view model so it can act on the task list entry; the cast requires
            ' the passed task to be a TaskViewModel.
            vmPayment.CommonTaskViewModel = DirectCast(TaskViewModel, TaskViewModel)

            'usetask to ensure that it is loaded in the priority mode
            vmPayment.UseAs = DLRefundViewModel.UseAsEnum.DLRefundAuthorise
            Await vmPayment.EnsureItemLoadedAsync()

            ' The toolbar is defined only after the item has loaded in authorise mode. The view is
            ' then hosted under the "DLRefundAuthoriseView" key, and the close action is attached
            ' after hosting.
            vmPayment.DefineMenuToolBar()
            HookupTaskItem("DLRefundAuthoriseView", vmPayment)
            'the payment has its own close function
            vmPayment.CloseAction = AddressOf RefundCloseAction
        Catch ex As Exception
            ' Any exception from the steps above, including casts or missing view models, ends
            ' processing here and is shown to the user.
            DisplayErrorMessage("Display Task", ex, True)
        End Try
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' Both owner arguments are this collection, which makes its IActivityServiceViewModel
        ' properties available to the ledger. Each call discards the previous ledger collection.
        ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        Dim initReply = Await ContactLedgerViewModelCollection.InitialiseDataloadAsync()
        If initReply.Success = False Then Return initReply

        ' The activity collection is created but not initialised here; only the ledger's reply
        ' decides the result.
        ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False) With {.ComplexViewModel = False}
        'load the lookups
        Await ContactLedgerViewModelCollection.LoadLookupsAsync

        ' ProcessTaskAsync loads the ledger lookups again after this, so they are loaded twice per
        ' opened task.
        Return initReply
    End Function

    Private Sub RefundCloseAction()
        ' SaveCloseAction is started without being awaited, so this close handler returns before
        ' the updates finish.
        Call SaveCloseAction()
    End Sub
    Private Async Function SaveCloseAction() As Task
        'now update the invoice list
        Dim updatereply = Await ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateApproveUpdate)
        If updatereply.Success = False Then
            DisplayErrorMessage("Update Refund Authorisation - Credit", updatereply.ErrorContext, True, Nothing)
        End If
        'and any changes to the contact activities of the same
        Dim carupdatereply = Await ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateApproveUpdate)
        If carupdatereply.Success = False Then
            DisplayErrorMessage("Update Refund Authorisation- Contact Activity", carupdatereply.ErrorContext, True, Nothing)
        End If

        'clear current item
        XperiosViewModel.DesktopTasksViewModel.ClearSelectedItem()
        ' Clearing TaskItemView removes the hosted refund view from the desktop after the
        ' selection is cleared.
        XperiosViewModel.DesktopTasksViewModel.TaskItemView = Nothing
    End Function
#End Region

#Region "IActivityServiceChild"
#End Region

End Class
