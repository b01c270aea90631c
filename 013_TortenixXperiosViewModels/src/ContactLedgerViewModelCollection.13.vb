' Maintains the payment schedules behind a contact's ledger: it moves unpaid schedule dates,
' changes schedule and line status, totals scheduled payments for the debtor and builds debtor
' notices. Each method that changes data sets RootViewModel.Modified so the edits are saved later.
' Date shifts and status changes can end by sending a notice, and the changed-schedule notice is
' sent only when the configuration's SendPaymentScheduleChangedEmail flag is set. Schedule and
' line view models must be loaded before they are edited, so each method loads them first.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection, IExcelViewModel


    Public Async Function ReSchedulePaymentDatesAsync(PaymentScheduleViewModel As PaymentScheduleViewModel, SendMail As Boolean) As Task(Of ServerReplyContext)

        ' The earliest line not yet taken (status "S", which the held notice lists as Paid) sets
        ' the shift, so paid lines never affect or receive it.
        Dim FirstLine As PaymentScheduleLineViewModel = PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList.Where(Function(x) x.Status <> "S").OrderBy(Function(x) x.ScheduleDate).FirstOrDefault()
        If FirstLine Is Nothing Then
            ' With no unpaid line there is nothing to move, and no email is sent.
            Return New ServerReplyContext()
        End If

        ' Dates are moved only when the earliest unpaid line is already in the past; a schedule
        ' still ahead is left alone.
        If FirstLine.ScheduleDate < DateTime.Now Then

            Dim calendarDiff As TimeSpan = DateTime.Now - FirstLine.ScheduleDate
            Dim daysdiff As Integer = calendarDiff.Days + 5

            ' Every unpaid line gets the same shift, so the spacing between them is unchanged.
            For Each Item In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList.Where(Function(x) x.Status <> "S").OrderBy(Function(y) y.ScheduleDate)
                Await Item.EnsureItemLoadedAsync()
                Item.ScheduleDate = Item.ScheduleDate.AddDays(daysdiff)
            Next
            ' The list is rebuilt to show the new dates while keeping the selected line.
            PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        End If

        ' The email needs both the caller's request and the configuration flag;
        ' ReleasePaymentScheduleAsync always asks for it.
        If SendMail AndAlso XperiosViewModel.CurrentConfiguration.SendPaymentScheduleChangedEmail Then
            Await SendPaymentScheduleChangedEmailAsync(PaymentScheduleViewModel)
        End If

        Return New ServerReplyContext()
    End Function

    Private Async Function GetScheduledPaymentsValueAsync() As Task
        ' 1. DebtorViewModel is Nothing - you must not call this before DebtorViewModel is available,
        ' 2. Invoices are not yet loaded,
        ' 3. PaymentSchedules are not yet loaded,
        ' 4. Types of schedule (Deferred or Recurring) are not yet parsed.

        If DebtorViewModel Is Nothing Then Return

        ' Starts at zero, so a debtor with no held or active schedules gets ScheduledPayments of
        ' 0.
        Dim value As Decimal = 0

        ' Only invoices passing CreditOrInvoiceProvision that already point at a schedule have
        ' that schedule loaded before the totals are read.
        For Each invoice As DLInvoiceViewModel In InvoiceList.Where(AddressOf CreditOrInvoiceProvision)
            If invoice.PaymentSchedule IsNot Nothing Then
                Await invoice.LoadPaymentScheduleAsync()
            End If
        Next


        ' Only deferred or recurring schedules count, and of those only held ("H") or active ("A")
        ' ones; lines are loaded first so the sum sees them.
        For Each schedule As PaymentScheduleViewModel In PaymentScheduleViewModelCollection.VmList.Where(AddressOf DeferredOrRecurring)
            If schedule.Status = "H" Or schedule.Status = "A" Then
                Await schedule.LoadPaymentScheduleLinesAsync()
                ' Suspended and disabled lines are excluded, and each remaining line adds the
                ' figure SumAmount gives.
                value += schedule.PaymentScheduleLineViewModelCollection.VmList.Where(AddressOf ExcludeSuspendedAndDisabled).Sum(AddressOf SumAmount)
            End If
        Next

        ' The total replaces the debtor's previous value rather than adding to it.
        DebtorViewModel.ScheduledPayments = value
    End Function

    Private Async Function SendPaymentScheduleHeldEmailAsync(PaymentScheduleViewModel As PaymentScheduleViewModel) As Task(Of ServerReplyContext)
        Dim sEmailAddress As String = PaymentScheduleViewModel.Debtor_Email
        Dim sNameEmail As String
        Dim sScheduled As String
        Dim sRequresUs As String
        Dim sEnquiriesTel As String
        Dim sFromEmailAddress As String

        ' A debtor without an email address gets no notice, and the method still returns a new
        ' reply.
        If sEmailAddress = "" Then
            Return New ServerReplyContext()
        End If

        sNameEmail = PaymentScheduleViewModel.DebtorEmailName
        sScheduled = ""
        sRequresUs = ""
        ' Lines without loaded data or marked for deletion are left out, and the rest are listed
        ' in date order.
        For Each Item In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList.Where(Function(X) X.ItemModel IsNot Nothing AndAlso X.ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Deleted).OrderBy(Function(y) y.ScheduleDate)
            ' Each line adds a break, the date as day, short month and two-digit year, and the
            ' amount in the current culture's currency format.
            sScheduled = sScheduled & "<br>" & String.Format("{0:dd-MMM-yy}", Item.ScheduleDate) & "  " & String.Format("{0:c}", Item.Amount)
            If Item.Status = "S" Then
                sScheduled = sScheduled & " - Paid"
            End If
        Next


        sRequresUs = "Your payment schedule is currently suspended and payments will not be taken"
        sRequresUs = sRequresUs & "<br>" & "For futher details please log onto our portal and view your transactions"
        sEnquiriesTel = XperiosViewModel.CurrentConfiguration.EnquiryTelNo
        ' The sender is the individual or organisation reply address by debtor type, then the
        ' configured FromEmail, then the current user's own email.
        If PaymentScheduleViewModel.Debtor_Individual Then
            If XperiosViewModel.CurrentConfiguration.FinanceReplyEmailIndividual <> "" Then
                sFromEmailAddress = XperiosViewModel.CurrentConfiguration.FinanceReplyEmailIndividual
            Else
                If XperiosViewModel.CurrentConfiguration.FromEmail = "" Then
                    sFromEmailAddress = XperiosViewModel.CurrentUserModel.ContactModel.Email
                Else
                    sFromEmailAddress = XperiosViewModel.CurrentConfiguration.FromEmail
                End If
            End If
        Else
            If XperiosViewModel.CurrentConfiguration.FinanceReplyEmailOrganisation <> "" Then
                sFromEmailAddress = XperiosViewModel.CurrentConfiguration.FinanceReplyEmailOrganisation
            Else
                If XperiosViewModel.CurrentConfiguration.FromEmail = "" Then
                    sFromEmailAddress = XperiosViewModel.CurrentUserModel.ContactModel.Email
                Else
                    sFromEmailAddress = XperiosViewModel.CurrentConfiguration.FromEmail
                End If
            End If
        End If
        Dim sFromEmailAddressText As String = sFromEmailAddress
        Dim UserContactID As Guid = XperiosViewModel.CurrentUserModel.ContactModel.ContactID
        Dim sSubject As String = "Change of Payment Schedule for fees at " & XperiosViewModel.CurrentConfiguration.BusinessName
        ' The body is seven fields joined by "|" in this order: name, schedule lines, suspension
        ' notice, portal address, business name, enquiry phone, sender address.
        Dim sMessage As String = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}", sNameEmail, sScheduled, sRequresUs, WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), XperiosViewModel.CurrentCustomerModel.CustomerPrefix), XperiosViewModel.CurrentConfiguration.BusinessName, sEnquiriesTel, sFromEmailAddressText)

        ' The notice is recorded as a contact activity of type PaymentScheduleDisabled, sent as
        ' the current user and linked to the debtor and the schedule.
        Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(UserContactID, sFromEmailAddress, sEmailAddress, sSubject, MessageContentTemplateModel.MessageContentTypeEnum.PaymentScheduleDisabled, PaymentScheduleViewModel.Debtor, Nothing, Nothing, sMessage, 100002, PaymentScheduleViewModel.PaymentSchedule, Nothing, Nothing)

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Param "AdvanceSchedule" moves the selected line a day later; any other value moves it a day
    ''' earlier.
    ''' </summary>
    Public Async Function AdvanceRetreatPaymentScheduleAsync(Param As String, DLInvoiceViewModel As DLInvoiceViewModel) As Task(Of ServerReplyContext)
        Dim SelectedPaymentScheduleViewModel As PaymentScheduleViewModel
        ' The invoice's PaymentSchedule must match a schedule in its own collection, because the
        ' next line reads the result directly.
        SelectedPaymentScheduleViewModel = DLInvoiceViewModel.PaymentScheduleViewModelCollection.VmList.Where(Function(x) x.PaymentSchedule = DLInvoiceViewModel.PaymentSchedule).FirstOrDefault()

        Dim CurrentScheduleLineViewModel As PaymentScheduleLineViewModel = SelectedPaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.CurrentListViewModel
        ' A missing selection or an already taken line shows an error and changes nothing.
        If CurrentScheduleLineViewModel Is Nothing OrElse CurrentScheduleLineViewModel.Status = "S" Then
            BaseViewModel.DisplayErrorMessage("Advance/Retreat Schedule Dates", "Selected Payment is already processed", True)
            Return New ServerReplyContext
        End If

        Dim NewScheduleDate As Date = CurrentScheduleLineViewModel.ScheduleDate
        If Param = "AdvanceSchedule" Then
            NewScheduleDate = NewScheduleDate.AddDays(1)
        Else
            ' A retreat never moves the date to today or earlier; a line dated today or before
            ' keeps its date.
            If NewScheduleDate.Date > Now.Date Then
                NewScheduleDate = NewScheduleDate.AddDays(-1)
            End If
        End If

        Dim MonthOffset As Integer = 0
        ' The selected line and every later line are set one month apart from the new date, e.g. a
        ' line moved one day later has the next line one month after that and the one after two
        ' months later.
        For Each ScheduleLineViewModel As PaymentScheduleLineViewModel In SelectedPaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList.Where(Function(x) x.ScheduleDate >= CurrentScheduleLineViewModel.ScheduleDate).OrderBy(Function(x) x.ScheduleDate)
            If ScheduleLineViewModel.ItemModel Is Nothing Then
                Await ScheduleLineViewModel.GetItemAsync(0)
            End If
            ScheduleLineViewModel.ScheduleDate = NewScheduleDate.AddMonths(MonthOffset)
            ' DueDate follows ScheduleDate, so both stay equal after the move.
            ScheduleLineViewModel.DueDate = ScheduleLineViewModel.ScheduleDate
            MonthOffset += 1
        Next

        ' Marks the root as changed so the new dates are saved.
        Me.RootViewModel.Modified = True

        If XperiosViewModel.CurrentConfiguration.SendPaymentScheduleChangedEmail Then
            Await Me.SendPaymentScheduleChangedEmailAsync(SelectedPaymentScheduleViewModel)
        End If

        Return New ServerReplyContext
    End Function
    Public Async Function ApplyActionToPaymentScheduleAsync(DLInvoiceViewModel As DLInvoiceViewModel, ScheduleAction As DLInvoiceViewModelCollection.ScheduleActionEnum) As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext

        ' Lookups are loaded before the schedule is built, since the allocation depends on them.
        Await Me.LoadLookupsAsync()

        ' The invoice is allocated across the list with the chosen action, and the email follows
        ' the configuration flag.
        result = Await Me.CreateOrAddToPaymentScheduleAsync(DLInvoiceViewModel, DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateAcrossList, XperiosViewModel.CurrentConfiguration.SendPaymentScheduleChangedEmail, ScheduleAction)

        ' A failed allocation returns its error and leaves the root unmodified.
        If Not result.Success Then
            result.SetError("Apply Action to Payment Schedule", result, "")
            Return result.ToServerReplyContext
        End If

        Me.RootViewModel.Modified = True

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The HoldSchedule tool: the schedule is held ("H"), so no payment is taken, and the debtor is
    ''' sent the held notice.
    ''' </summary>
    Private Async Function HoldPaymentScheduleAsync(PaymentScheduleViewModel As PaymentScheduleViewModel) As Task(Of ServerReplyContext)
        ' A failed load is returned as is, and the status is not changed.
        Dim lSR = Await PaymentScheduleViewModel.EnsureItemLoadedAsync()
        If Not lSR.Success Then Return lSR
        PaymentScheduleViewModel.Status = "H"
        RootViewModel.Modified = True
        ' The result of the held notice becomes the method's result.
        Return Await SendPaymentScheduleHeldEmailAsync(PaymentScheduleViewModel)
    End Function

    ''' <summary>
    ''' The ReleaseSchedule tool: the schedule is active ("A") again and its unpaid dates that have
    ''' passed are moved on (ReSchedulePaymentDatesAsync, which sends the changed notice).
    ''' </summary>
    Private Async Function ReleasePaymentScheduleAsync(PaymentScheduleViewModel As PaymentScheduleViewModel) As Task(Of ServerReplyContext)
        Dim lSR = Await PaymentScheduleViewModel.EnsureItemLoadedAsync()
        If Not lSR.Success Then Return lSR
        PaymentScheduleViewModel.Status = "A"
        RootViewModel.Modified = True
        ' Passing True asks for the changed notice, which is still subject to the configuration
        ' flag.
        Return Await ReSchedulePaymentDatesAsync(PaymentScheduleViewModel, True)
    End Function

    ''' <summary>
    ''' The ResetSchedule tool, offered for a failed ("F") line after four attempts: the line is
    ''' pending ("P") again with its attempts cleared, so it is taken once more.
    ''' </summary>
    Private Async Function ResetPaymentScheduleLineAsync(PaymentScheduleLineViewModel As PaymentScheduleLineViewModel) As Task(Of ServerReplyContext)
        Dim lSR = Await PaymentScheduleLineViewModel.EnsureItemLoadedAsync()
        If Not lSR.Success Then Return lSR
        PaymentScheduleLineViewModel.Status = "P"
        ' Clearing Attempts with the status means the line's earlier failures do not carry over.
        PaymentScheduleLineViewModel.Attempts = 0
        RootViewModel.Modified = True
        Return New ServerReplyContext
    End Function

End Class
