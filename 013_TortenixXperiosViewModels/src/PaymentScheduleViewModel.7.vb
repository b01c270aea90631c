' View model logic for one payment schedule: it totals the schedule's lines, lists the invoices
' tied to it, builds a greeting name for the debtor, and fetches the schedule itself. Loading goes
' through GetItemAsync. That method skips the fetch when no update is needed and loads lookups
' only when the view model has no parent collection. It then pulls the model through
' PaymentScheduleProxy and clears Modified last. The totals and invoice list read sibling
' collections, so they reflect whatever those collections currently hold.
Imports System.ComponentModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel.Design

Imports Tortenix.Xperios.Client
Partial Public Class PaymentScheduleViewModel
    Inherits ListModifyItemBaseViewModel


    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            ' An explicit Hide or Show wins. Notspecified resolves to visible in every view mode.
            ' Any other result hides the item.
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Maintain, TortenixCoreEnums.XperiosViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A plain flag with no change notification, so bindings are not refreshed when it is set.
    ''' </summary>
    Public Property InvoicesForPaymentScheduleLoaded As Boolean
        Get
            Return _InvoicesForPaymentScheduleLoaded
        End Get
        Set(value As Boolean)
            _InvoicesForPaymentScheduleLoaded = value
        End Set
    End Property


    Public ReadOnly Property ScheduledValue_Formatted As String
        Get
            ' The "c" format uses the current culture's currency symbol and decimals.
            Return $"{ScheduledValue:c}"
        End Get
    End Property

    Public ReadOnly Property ScheduledValue As Decimal
        Get
            ' Without a line collection the total is 0.
            If PaymentScheduleLineViewModelCollection IsNot Nothing Then

                ' Only lines of this schedule count. Lines with status "S" are excluded, as are
                ' lines whose item model is flagged deleted, while lines with no item model are
                ' included. For example, lines of 100, 50 with status "S", and 30 deleted sum to
                ' 100.
                Return PaymentScheduleLineViewModelCollection.VmList.
                    Where(Function(x) x.PaymentSchedule = PaymentSchedule AndAlso x.Status <> "S" AndAlso (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted)).
                    Sum(Function(x) x.Amount)
            End If
            Return 0
        End Get
    End Property


    Public ReadOnly Property ScheduledValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ScheduledValue_Label", "Scheduled")
        End Get
    End Property


    Public ReadOnly Property ScheduledValue_Visible As Boolean
        Get
            Return True
        End Get
    End Property


    Public Property PaymentScheduleLineViewModelCollection As PaymentScheduleLineViewModelCollection
        Get
            Return m_PaymentScheduleLineViewModelCollection
        End Get
        Set(value As PaymentScheduleLineViewModelCollection)
            ' Change notification is raised only when ChangePropertyValue reports that the stored
            ' value actually changed.
            If ChangePropertyValue(m_PaymentScheduleLineViewModelCollection, value, "") Then
                RaisePropertyChanged("PaymentScheduleLineViewModelCollection")
            End If
        End Set
    End Property



    Public ReadOnly Property ReschedulePayments_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ReschedulePayments_Label", "Reschedule Card Payments")
        End Get
    End Property

    Public ReadOnly Property Note_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property

    Public ReadOnly Property LastCardPaymentStatus As String
        Get
            ' Returns the status of the earliest-dated line whose status is not "P", or Nothing
            ' when every line is "P" or there are none.
            Return PaymentScheduleLineViewModelCollection.VmList.
                Where(Function(x) x.Status <> "P").
                OrderBy(Function(x) x.ScheduleDate).
                FirstOrDefault?.Status
        End Get
    End Property

    Public ReadOnly Property Invoices_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Invoices", "Invoices")
        End Get
    End Property
    Public ReadOnly Property InvoicesNoList_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoicesNoList_ToolTip", "List of Invoices Covered by this Schedule")
        End Get
    End Property


    Public ReadOnly Property InvoicesNoList As String
        Get
            Dim Separator = ", "
            ' Takes the parent ledger's invoices linked to this schedule, orders them by TransNo
            ' and joins their numbers with ", ". The result is an empty string when none match.
            Return String.Join(Separator, ParentCollection.ContactLedgerViewModelCollection.InvoiceList.Where(Function(x As DLInvoiceViewModel) x.PaymentSchedule.HasValue AndAlso x.PaymentSchedule = PaymentSchedule).OrderBy(Function(x) x.TransNo).Select(Function(x) x.TransNo))


        End Get
    End Property
    Public ReadOnly Property DebtorEmailName As String
        Get
            Dim DebtorName As String = $"{Debtor_Title} {Debtor_FirstName} {Debtor_LastName}"
            ' A first name of three or more characters replaces the full title-first-last form.
            ' Shorter first names keep the full form.
            If Debtor_FirstName.Length > 2 Then
                DebtorName = Debtor_FirstName
            End If
            Return DebtorName
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The fetch runs only when no model is held yet, with mask 0. Otherwise an empty reply is
        ' returned.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' This schedule's own PaymentSchedule value serves as the ID.
        Return Await GetItemAsync(PaymentSchedule, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty reply is returned and the current model is kept.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim Reply = Await New PaymentScheduleProxy(UseMaster, False).GetPaymentScheduleModelAsync(ID)
        If Reply.Success Then
            ' The proxy can succeed without a model, so that case is turned into a failure
            ' carrying a not-found error.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext($"PaymentSchedule with ID {ID} not found", "", "")
                Return Reply.ToServerReplyContext
            End If
            ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared after linked tables and AfterGetItemAsync so the freshly loaded item starts
            ' unmodified, whatever the earlier steps set.
            Modified = False
        End If
        Return Reply.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Loads nothing and returns an empty reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
End Class
