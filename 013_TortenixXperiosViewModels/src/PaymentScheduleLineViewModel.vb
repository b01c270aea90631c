' Wraps a single payment schedule line, loading it through PaymentScheduleLineProxy, saving it
' back and then pushing a copy of its fields to the sync store. Card transactions and
' activity-journal entries are not kept here: they are read from collections owned by
' ParentCollection and filtered to this line's ID. Those lazy loads require ParentCollection to be
' set. Each is guarded by a flag (CardTransactionsLoaded, EmailDataLoaded) so repeat calls reuse
' what is already loaded. Selecting a card transaction loads the debtor's ledger transactions if
' needed, then picks that transaction's first receipt.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PaymentScheduleLineViewModel
    Inherits ListModifyItemBaseViewModel

    'Declarations
    '#BEGINREGION "Declarations"
    Dim EmailDataLoaded As Boolean = False

    Private m_PaymentSchedule_PaymentScheduleLK As LKPaymentScheduleViewModel
    'Declarations
    '#BEGINREGION "Declarations_ContactActivityJournal"
    Dim CardTransactionsLoaded As Boolean = False

    'Declarations
    '#ENDREGION

    'Panel Properties
    '#BEGINREGION "Properties"
    Public Property NoticeContactActivityItem As Contact_ActivityJournalViewModel
        Get
            Return m_NoticeContactActivityItem
        End Get
        Set(value As Contact_ActivityJournalViewModel)
            ' The change notification fires only when ChangePropertyValue reports that the stored
            ' field was actually replaced, so assigning the same item again raises nothing.
            If ChangePropertyValue(Of Contact_ActivityJournalViewModel)(m_NoticeContactActivityItem, value, "") Then
                RaisePropertyChanged("NoticeContactActivityItem")
            End If
        End Set
    End Property

    Dim m_NoticeContactActivityItem As Contact_ActivityJournalViewModel

    Public Property FailContactActivityItem As Contact_ActivityJournalViewModel
        Get
            Return m_FailContactActivityItem
        End Get
        Set(value As Contact_ActivityJournalViewModel)
            If ChangePropertyValue(Of Contact_ActivityJournalViewModel)(m_FailContactActivityItem, value, "") Then
                RaisePropertyChanged("FailContactActivityItem")
            End If
        End Set
    End Property

    Dim m_FailContactActivityItem As Contact_ActivityJournalViewModel

    Public Property SuccessContactActivityItem As Contact_ActivityJournalViewModel
        Get
            Return m_SuccessContactActivityItem
        End Get
        Set(value As Contact_ActivityJournalViewModel)
            If ChangePropertyValue(Of Contact_ActivityJournalViewModel)(m_SuccessContactActivityItem, value, "") Then
                RaisePropertyChanged("SuccessContactActivityItem")
            End If
        End Set
    End Property

    Dim m_SuccessContactActivityItem As Contact_ActivityJournalViewModel

    ''' <summary>
    ''' All lines of the parent collection share this one card transaction collection from the
    ''' contact ledger collection, so loads made for one line are visible to the others.
    ''' </summary>
    ReadOnly Property CardTransactionViewModelCollection As CardTransactionViewModelCollection
        Get
            Return ParentCollection.ContactLedgerViewModelCollection.CardTransactionViewModelCollection
        End Get
    End Property

    ReadOnly Property CardTransactionsVisible As Boolean
        Get
            ' Rebuilds the filtered list on every read, so this is True as soon as at least one
            ' shared transaction points at this line.
            Return CardTransactionList.Count() > 0
        End Get
    End Property

    ReadOnly Property CardTransactionList As List(Of CardTransactionViewModel)
        Get
            ' Returns a new list on each access, so bound views only see changes after a
            ' "CardTransactionList" notification, as raised in GetCardTransactionViewModelAsync.
            Return CardTransactionViewModelCollection.VmList.Where(Function(x) x.PaymentScheduleLine = PaymentScheduleLine).ToList()
        End Get
    End Property

    Public Property CurrentCardTransactionViewModel As CardTransactionViewModel
        Get
            Return m_CurrentCardTransactionViewModel
        End Get
        Set(value As CardTransactionViewModel)
            If ChangePropertyValue(Of CardTransactionViewModel)(m_CurrentCardTransactionViewModel, value, "") Then
                RaisePropertyChanged("CurrentCardTransactionViewModel")

                ' Clearing the selection to Nothing skips the receipt refresh entirely.
                If CurrentCardTransactionViewModel IsNot Nothing Then
                    If ParentCollection.ContactLedgerViewModelCollection.AllTransactionsForDebtorLoaded = False Then
                        ' When the debtor's transactions are not yet loaded, the load runs on a
                        ' background task and the setter returns at once, so the receipt list is
                        ' refreshed only after that load finishes.
                        Task.Run(
                                Async Function()
                                    Await ParentCollection.ContactLedgerViewModelCollection.GetLookupTransactionsByDebtorAsync(CType(ParentCollection.ParentViewModel, PaymentScheduleViewModel).Debtor, False)
                                    CurrentCardTransactionViewModel.RaisePropertyChanged("DLReceiptList") 'This Only Needs To Be Loaded If A Reconciliation Button Is Pressed
                                    ' FirstOrDefault selects the first receipt, or Nothing when
                                    ' the list is empty.
                                    CurrentCardTransactionViewModel.CurrentDLReceipt = CurrentCardTransactionViewModel.DLReceiptList.FirstOrDefault
                                End Function
                            )
                    Else
                        ' Transactions are already present, so the receipt list is refreshed and
                        ' its first entry selected synchronously.
                        CurrentCardTransactionViewModel.RaisePropertyChanged("DLReceiptList") 'This Only Needs To Be Loaded If A Reconciliation Button Is Pressed
                        CurrentCardTransactionViewModel.CurrentDLReceipt = CurrentCardTransactionViewModel.DLReceiptList.FirstOrDefault
                    End If

                End If

            End If
        End Set
    End Property

    Private m_CurrentCardTransactionViewModel As CardTransactionViewModel

    '#ENDREGION

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Contacts the server only when no model is held yet; otherwise it returns a new reply
        ' without any call.
        If ItemModel Is Nothing Then
            Return Await Me.GetItemAsync
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads using this line's own ID, PaymentScheduleLine.
        Return Await GetItemAsync(PaymentScheduleLine, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of PaymentScheduleLineModel)
        Dim PaymentScheduleLineProxy As PaymentScheduleLineProxy

        Try
            Me.IncludeDependantsMask = IncludeDependantsMask

            ' When no update is required, execution falls through to the empty reply at the end of
            ' the method.
            If Await UpdateRequiredAsync() Then

                ' A standalone instance loads its own lookups, while one inside a collection
                ' relies on the collection.
                If ParentCollection Is Nothing Then
                    Await LoadLookupsAsync()
                End If

                'Do something before the DC call
                Me.BeforeGetItem()

                'Call the DataProxy Get
                PaymentScheduleLineProxy = New PaymentScheduleLineProxy(UseMaster:=Me.UseMaster)

                ServerReply = Await PaymentScheduleLineProxy.GetPaymentScheduleLineModelAsync(ID)

                If ServerReply.Success = True Then

                    ' A successful call that returns no model is turned into a failure with a "not
                    ' found" error, so callers never receive success with a missing item.
                    If ServerReply.Model Is Nothing Then
                        ServerReply.ResultInformation = ""
                        ServerReply.Success = False
                        ServerReply.ErrorContext = New ErrorContext($"PaymentScheduleLine with ID {ID} not found", "", "")
                        Return ServerReply.ToServerReplyContext()
                    End If

                    ' The model is stored before the linked-table and after-get steps run, so both
                    ' of them work on the new data.
                    Me.ItemModel = ServerReply.Model

                    'Get Any Linked Items

                    Dim LoadLinkedTablesResult As ServerReplyContext = Await LoadLinkedTablesAsync()
                    ' An early failure return leaves Modified as it was.
                    If LoadLinkedTablesResult.Success = False Then Return LoadLinkedTablesResult

                    'Do Something After the DC Call
                    Dim AfterGetItemResult As ServerReplyContext = Await AfterGetItemAsync()
                    If AfterGetItemResult.Success = False Then Return AfterGetItemResult

                    ' Modified is cleared only after every step succeeds, so freshly loaded values
                    ' are not counted as user edits.
                    Modified = False
                End If

                ' On a failed server call this returns the proxy's failure unchanged, and
                ' ItemModel keeps its previous value.
                Return ServerReply.ToServerReplyContext

            End If
        Catch ex As Exception
            ' Rethrows the original exception with its stack trace intact.
            Throw
        End Try
        Return New ServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Completes at once with a new reply and loads nothing.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Runs four steps in order: before-update code, the proxy update, after-update code, then the
    ''' sync copy. Each step runs only if the previous one succeeded, and Result holds the first
    ''' failure met.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim PaymentScheduleLineProxy As PaymentScheduleLineProxy
        Dim Result As ServerReplyContext

        'Before Update Code
        Result = Await BeforeUpdateUserCodeAsync()
        If Result.Success Then
            PaymentScheduleLineProxy = New PaymentScheduleLineProxy(Me.UseMaster)

            Result = Await PaymentScheduleLineProxy.UpdatePaymentScheduleLineModelAsync(ItemModel)
            If Result.Success Then
                'After Update Code = Caution as it does not occur in transaction (Audit, SaveNotes etc
                Result = Await AfterUpdateUserCodeAsync()
                If Result.Success Then
                    Modified = False
                    ' The sync step returns no result, so the value returned is the after-update
                    ' reply.
                    Await UpdateLKDataAsync(PaymentScheduleLineProxy)
                End If
            End If
        End If
        Return Result
    End Function

    Public Async Function UpdateLKDataAsync(PaymentScheduleLineProxy As PaymentScheduleLineProxy) As Task
        ' An added or modified line sends a full copy of its current field values to sync. A
        ' deleted line sends only its ID, and a line in neither state sends nothing.
        If ItemModel.WasAddedOrModified Then
            Dim PaymentScheduleLineLK = New PaymentScheduleLineModel With {
            .PaymentScheduleLine = PaymentScheduleLine,
            .PaymentSchedule = PaymentSchedule,
            .DueDate = DueDate,
            .ScheduleDate = ScheduleDate,
            .ProcessDate = ProcessDate,
            .Amount = Amount,
            .Status = Status,
            .Notes = Notes,
            .Attempts = Attempts,
            .NotificationEmailSent = NotificationEmailSent
        }
            Await PaymentScheduleLineProxy.UpdatePaymentScheduleLineToSyncAsync(True, PaymentScheduleLineLK)
        ElseIf ItemModel.WasDeleted Then
            Await PaymentScheduleLineProxy.DeletePaymentScheduleLineToSyncAsync(True, PaymentScheduleLine)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Call Any Lookups here that may be relevant when this ViewModel is created stand alone (not in a parent ViewModelCollection)
        'This is the code where you can use a Seperate Stored Procedure to load all lookups at once 
        '(rather than using the viewmodal collection load methods, when this ViewModel is instantiated in a List)

        LookupsLoaded = True

        Return Await Task.FromResult(True)
    End Function

    Public Async Function EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync() As Task
        Dim PaymentScheduleProxy = New PaymentScheduleProxy()
        ' An unsuccessful lookup leaves PaymentSchedule_PaymentScheduleLK as it was.
        Dim Response = Await PaymentScheduleProxy.PaymentScheduleLookupItemAsync(PaymentSchedule)
        If Response.Success = True Then PaymentSchedule_PaymentScheduleLK = New LKPaymentScheduleViewModel With {.LKPaymentScheduleModel = Response.Model}
    End Function

    Public Async Function GetCardTransactionViewModelAsync() As Task
        Dim Result As ServerReplyContext

        ' The flag is set only after a successful load, so a failure shows an error, keeps the
        ' current selection and is retried on the next call.
        If CardTransactionsLoaded = False Then
            Result = Await CardTransactionViewModelCollection.GetLookupByPaymentScheduleLineAsync(PaymentScheduleLine, False)
            If Result.Success = False Then
                BaseViewModel.DisplayErrorMessage("LoadAsync Card Transactions", Result.ErrorContext, True, Nothing)
                Exit Function
            Else
                CardTransactionsLoaded = True
            End If
        End If

        ' Both notifications are needed because CardTransactionList and CardTransactionsVisible
        ' are computed on every read.
        RaisePropertyChanged("CardTransactionList")
        RaisePropertyChanged("CardTransactionsVisible")

        ' Selects the first transaction for this line, or Nothing when there is none. Assigning it
        ' runs the setter's receipt loading.
        CurrentCardTransactionViewModel = CardTransactionList.FirstOrDefault
    End Function

    Public Async Function GetEmailDataAsync() As Task

        Dim Response As ServerReplyContext

        ' The flag is set at the end even when the load fails, so a failed load is not retried by
        ' later calls.
        If EmailDataLoaded = False Then
            ' The journal collection is created once per parent collection and shared by all its
            ' lines. It must be initialised before its first load.
            If ParentCollection.Contact_ActivityJournalViewModelCollection Is Nothing Then
                ParentCollection.Contact_ActivityJournalViewModelCollection = New Contact_ActivityJournalViewModelCollection(Me, Me)
                Await ParentCollection.Contact_ActivityJournalViewModelCollection.InitialiseDataloadAsync()
            End If

            ' Loads the journal entries linked to this line's ID.
            Response = Await ParentCollection.Contact_ActivityJournalViewModelCollection.InitialLoadForLinkIDAsync(PaymentScheduleLine)

            If Response.Success Then
                ' Each of these three queries keeps the newest entry of one link type for this
                ' line, or Nothing if there is none. For example, with an earlier and a later
                ' RequestSchedulePayment entry, sorting by DateStamp descending puts the later one
                ' first, and that one becomes the notice item.
                NoticeContactActivityItem = ParentCollection.Contact_ActivityJournalViewModelCollection.VmList.Where(Function(x) x.LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.RequestSchedulePayment AndAlso (x.LinkID = PaymentScheduleLine)).OrderByDescending(Function(x) x.DateStamp).FirstOrDefault()
                FailContactActivityItem = ParentCollection.Contact_ActivityJournalViewModelCollection.VmList.Where(Function(x) x.LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.PaymentScheduleFailure AndAlso (x.LinkID = PaymentScheduleLine)).OrderByDescending(Function(x) x.DateStamp).FirstOrDefault()
                SuccessContactActivityItem = ParentCollection.Contact_ActivityJournalViewModelCollection.VmList.Where(Function(x) x.LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.PaymentScheduleSuccess AndAlso (x.LinkID = PaymentScheduleLine)).OrderByDescending(Function(x) x.DateStamp).FirstOrDefault()
            End If

            EmailDataLoaded = True
        End If

    End Function
End Class
