' Handles on-demand loading for an invoice view model. It caches a debtor lookup until the Debtor
' ID changes. Expander flags start background loads of the debtor, ledger transactions, card
' schedule, card transactions or invoice lines when toggled. Each setter notifies and loads only
' when ChangePropertyValue returns True. Loads run on a worker thread and are not awaited, so
' callers see results only later. The formatted nett value starts the ledger load too and returns
' Nothing until the ledger collection exists.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.Models

Partial Public Class DLInvoiceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Fields"

#End Region 'Fields

    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        ' Reloads when nothing is cached or the cached ID differs from Debtor, so changing Debtor
        ' invalidates the cache on the next call.
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
            Dim tmpRFN As New DebtorProxy
            Dim tmpReply = Await tmpRFN.DebtorLookupItemAsync(Debtor, False)
            ' On failure the cached lookup is left as it was, so an earlier debtor's lookup may
            ' remain and the next call tries again.
            If tmpReply.Success = False Then
                DisplayErrorMessage("Lookup Debtor", tmpReply.ErrorContext, Nothing)
            Else
                m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = tmpReply.Model}
                RaisePropertyChanged("Debtor_DebtorLK")
                RaisePropertyChanged("Debtor_DisplayName")
                LookupPopulated("Debtor_DebtorLK")
            End If
        End If
    End Function

    Public Property DebtorIsExpanded As Boolean
        Get
            Return m_DebtorIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DebtorIsExpanded, value) Then
                RaisePropertyChanged("DebtorIsExpanded")
                ' The debtor load starts only while DebtorViewModel is Nothing, so toggling after
                ' it is set starts no further load.
                If DebtorViewModel Is Nothing Then
                    Task.Run(
                    Async Function()
                        Await LoadDebtorAsync()
                    End Function)
                End If
            End If
        End Set
    End Property

    Public Property LedgerIsExpanded As Boolean
        Get
            Return m_LedgerIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_LedgerIsExpanded, value) Then
                RaisePropertyChanged("LedgerIsExpanded")
                ' The toolbar is refreshed through the parent collection's record card before the
                ' load is started.
                ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
                ' The load is not awaited, so focus is set below only when the ledger
                ' collection already exists. It reloads on every toggle, including collapse.
                Dim tmp = Task.Run(
                Async Function()
                    Await LoadAssociatedTransactionsAsync()
                End Function)

                If Me.Debtor_SelectLedgerViewModelCollection IsNot Nothing Then
                    ParentRecordCardViewModel.FocusedViewModel = Me.Debtor_SelectLedgerViewModelCollection.CurrentListViewModel
                End If
            End If
        End Set
    End Property

    Public Property PaymentScheduleIsExpanded As Boolean
        Get
            Return m_PaymentScheduleIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_PaymentScheduleIsExpanded, value) Then
                RaisePropertyChanged("PaymentScheduleIsExpanded")
                ' Unlike the debtor expander, this reloads on every change, collapse included.
                Dim tmp = Task.Run(
                Async Function()
                    Await LoadCardScheduleAsync()
                End Function)
            End If
        End Set
    End Property

    Public Property CardIsExpanded As Boolean
        Get
            Return m_CardIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_CardIsExpanded, value) Then
                RaisePropertyChanged("CardIsExpanded")
                ' Reloads on every change, collapse included, like the schedule expander.
                Dim tmp = Task.Run(
                Async Function()
                    Await LoadCardTransactionsAsync()
                End Function)
            End If

        End Set
    End Property

    Public Property InvoiceDetailIsExpanded As Boolean
        Get
            Return m_InvoiceDetailIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_InvoiceDetailIsExpanded, value) Then
                RaisePropertyChanged("InvoiceDetailIsExpanded")
                ' Lines load only while the list is empty, so toggling with lines present does not
                ' refresh them.
                If Me.DLInvoiceLineViewModelCollection.vmList.Count = 0 Then
                    Dim tmp = Task.Run(
                    Async Function()
                        Await LoadInvoiceLinesAsync()
                    End Function)
                End If
            End If

        End Set
    End Property

    Public ReadOnly Property NettTransValue_Formatted As String
        Get
            ' Returns Nothing while the load runs in the background, so a caller must read again
            ' once the collection exists.
            If Debtor_SelectLedgerViewModelCollection Is Nothing = True Then
                Dim tmp = Task.Run(
                Async Function()
                    Await LoadAssociatedTransactionsAsync()
                End Function)
                Return Nothing
            Else
                ' The "*" marker is added when any filtered ledger item is a payment with Status
                ' "P". For example, one such payment and NettTransValue 150 give "*" followed by
                ' 150 in the current culture's currency format.
                If Debtor_SelectLedgerViewModelCollection.vmFilteredList.Where(Function(x) x.TransType = TransTypeEnum.Payment And x.Status = "P").FirstOrDefault Is Nothing = False Then
                    Return "*" & String.Format("{0:c}", NettTransValue)
                Else
                    Return String.Format("{0:c}", NettTransValue)
                End If
            End If
        End Get
    End Property

End Class
