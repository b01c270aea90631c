' Loads the parts shown alongside an invoice (its lines, debtor, card schedule, the ledger
' transactions it paid and its card transactions) and cycles the invoice status. Each loader
' awaits a collection's lookup call. On failure it reports through
' BaseViewModel.DisplayErrorMessage. On success it raises PropertyChanged so bound views refresh,
' often setting a visibility flag from whether any rows came back. The schedule,
' associated-transaction and card-transaction loaders fetch only while their collection is
' Nothing; later calls return an empty ServerReplyContext without another request.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models

Partial Public Class DLInvoiceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Load Sub Resources Methods"
    Private Async Function LoadInvoiceLinesAsync() As Task(Of ServerReplyContext)
        ' Invoice lines are looked up by ID, while the schedule and transaction loaders key on
        ' TransID.
        Dim request As ServerReplyContext = Await Me.DLInvoiceLineViewModelCollection.GetLookupItems(ID)
        If Not request.Success Then
            BaseViewModel.DisplayErrorMessage("Load Invoice Lines", request.ErrorContext, Nothing)
            ' InvoiceLinesLoaded is left untouched on failure, so it becomes True only after a
            ' successful load.
            Return request.ToServerReplyContext()
        End If
        Me.RaisePropertyChanged("DLInvoiceLineViewModelCollection")
        ' The notification is raised on the collection itself so controls bound to its filtered
        ' list redraw, not just those bound to the collection property.
        Me.DLInvoiceLineViewModelCollection.RaisePropertyChanged("vmFilteredList")
        Me.InvoiceLinesLoaded = True
        Return New ServerReplyContext
    End Function

    Private Async Function LoadDebtorAsync() As Task
        ' A new debtor view model is built on every call. Its lookup view model must be loaded and
        ' assigned before LoadLookups runs.
        Me.m_DebtorViewModel = New DebtorViewModel(True, Me.ParentRecordCardViewModel, Me.ParentContainerViewModel, Me)
        Await Me.EnsureDebtor_DebtorLKLoaded()
        Me.m_DebtorViewModel.LKViewModel = Me.Debtor_DebtorLK
        Await Me.m_DebtorViewModel.LoadLookups()
        Dim newLKContactViewmodel = New LKContactViewModel()
        Dim tmp = newLKContactViewmodel.GetItem(Me.Debtor)
        ' The contact lookup is replaced with a fresh instance after GetItem has been called on it
        ' with the invoice's Debtor.
        Me.m_DebtorViewModel.ContactViewModel.LKViewModel = newLKContactViewmodel
        Me.RaisePropertyChanged("DebtorViewModel")
    End Function

    Public Async Function LoadCardScheduleAsync() As Task(Of ServerReplyContext)
        If Me.CardScheduleViewModelCollection Is Nothing Then
            ' The collection is stored before the request runs, so even after a failed load it is
            ' no longer Nothing and later calls skip the fetch.
            Me.CardScheduleViewModelCollection = New CardScheduleViewModelCollection(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel, Me, True)
            Dim request As ServerReplyContext = Await Me.CardScheduleViewModelCollection.GetLookupItemsByInvoiceTransID(Me.TransID)
            If Not request.Success Then
                BaseViewModel.DisplayErrorMessage("Load Card Schedule", request.ErrorContext, Nothing)
                Return request.ToServerReplyContext()
            End If

            ' For example, zero schedule rows hide the payment schedule, and three rows load the
            ' current item's schedule lines and show it.
            If Me.CardScheduleViewModelCollection.vmFilteredList.Count = 0 Then 'If no schedule lines are loaded then the user has to add a schedule. Show the information if needed!
                Me.PaymentScheduleVisible = False
            Else
                Dim linesRequest As ServerReplyContext = Await Me.CardScheduleViewModelCollection.CurrentListViewModel.LoadLookupCardScheduleLines()
                Me.PaymentScheduleVisible = True
            End If
            Me.RaisePropertyChanged("CardScheduleViewModelCollection")
            ' The toolbar is refreshed only when a parent record card exists, since the schedule
            ' can change which toolbar actions apply.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing Then
                Me.ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
            End If
            Return request.ToServerReplyContext()
        End If
        Return New ServerReplyContext
    End Function

    Public Async Function LoadAssociatedTransactionsAsync() As Task(Of ServerReplyContext)
        If Me.Debtor_SelectLedgerViewModelCollection Is Nothing Then
            ' Unlike the schedule loader, the collection is kept in a local and stored only on
            ' success, so a failed load is retried on the next call.
            Dim newCollection As New Debtor_SelectLedgerViewModelCollection(Me.ParentCollection.ParentRecordCardViewModel, Me.ParentCollection.ParentContainerViewModel, Me)
            Dim request As ServerModelListReplyContext(Of Debtor_SelectLedgerModel) = Await newCollection.GetLookupItemsByPaidInvoiceTransID(Me.TransID)
            If request.Success Then
                Me.Debtor_SelectLedgerViewModelCollection = newCollection
                If request.ModelList.Count = 0 Then
                    Me.ShowAllocatedTransactions = False
                Else
                    Me.ShowAllocatedTransactions = True
                End If
                Me.RaisePropertyChanged("Debtor_SelectLedgerViewModelCollection")
                ' Summary values are recomputed once the allocated transactions are in place.
                Me.RefreshSummaryValues()
            Else
                BaseViewModel.DisplayErrorMessage("Load Associated Transactions", request.ErrorContext, Nothing)
            End If

            Return request.ToServerReplyContext()
        End If
        Return New ServerReplyContext
    End Function

    Public Async Function LoadCardTransactionsAsync() As Task(Of ServerReplyContext)
        If Me.CardTransactionViewModelCollection Is Nothing Then
            Me.CardTransactionViewModelCollection = New CardTransactionViewModelCollection(Me.ParentCollection.ParentRecordCardViewModel, Me.ParentCollection.ParentContainerViewModel, Me, True)
            Dim request As ServerReplyContext = Await Me.CardTransactionViewModelCollection.GetLookupItemsByInvoiceTransID(Me.TransID)
            If Not request.Success Then
                BaseViewModel.DisplayErrorMessage("Load Card Transactions", request.ErrorContext, Nothing)
            Else
                ' Visibility is decided from vmList, the unfiltered list, rather than
                ' vmFilteredList.
                If Me.CardTransactionViewModelCollection.vmList.Count = 0 Then
                    Me.CardTransactionsVisible = False
                Else
                    Me.CardTransactionsVisible = True
                End If
                Me.RaisePropertyChanged("CardTransactionViewModelCollection")
            End If
            Return request.ToServerReplyContext()
        End If
        Return New ServerReplyContext
    End Function
#End Region


    Public Async Function ToggleInvoiceStatus() As Task

        ' The item is fetched first when no model is loaded yet, so Status has a value to cycle.
        If Me.ItemModel Is Nothing Then
            Await Me.GetItem(1)
        End If
        Dim NewStatus As String = Me.Status
        ' Status cycles N to D, D to R, and R back to N. Any other value, including Nothing, falls
        ' through every case and leaves Status unchanged.
        Select Case NewStatus 'Toggles between D, R, N where D=DONE, R=REMOVED, N=NOTHING
            Case "N"
                Me.Status = "D"
            Case "D"
                Me.Status = "R"
            Case "R"
                Me.Status = "N"
        End Select
    End Function
End Class
