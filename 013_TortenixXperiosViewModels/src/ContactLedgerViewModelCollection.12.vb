' Rebuilds the instalment lines of one payment schedule so they match what its invoices still owe,
' working on the line view models in the schedule's line collection. The owed amount is the sum of
' Outstanding over the invoices in InvoiceList linked to the schedule. A zero or negative total
' closes out pending lines. The monthly and termly actions re-spread the total over new dates, and
' the other actions move the gap between the owed and scheduled values across existing lines.
' Every path except the termly refusal ends by refreshing the line collection and awaiting
' GetScheduledPaymentsValueAsync; only the final shared path also reschedules dates and requests a
' toolbar refresh.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection, IExcelViewModel

    ''' <summary>
    ''' Returns a new ServerReplyContext on every path; the result is left in the line view models
    ''' and in their models' deleted flags. SendEmail is only handed on to
    ''' ReSchedulePaymentDatesAsync, and PaymentScheduleAllocation is only read on the final shared
    ''' path.
    ''' </summary>
    Public Async Function AmendPaymentScheduleAsync(PaymentScheduleViewModel As PaymentScheduleViewModel, PaymentScheduleAllocation As DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum, SendEmail As Boolean, ScheduleAction As DLInvoiceViewModelCollection.ScheduleActionEnum) As Task(Of ServerReplyContext)

        ' The Using block disposes the toolbar scope on every exit, including the early returns
        ' and any exception from the awaited calls.
        Using scope = ToolbarCoordinator.BeginScope
            Dim NoOfPayments As Integer

            ' The deferred query is enumerated by the Sum below; invoices are matched to the
            ' schedule by PaymentSchedule equality.
            Dim lvm = From x In InvoiceList.Cast(Of DLInvoiceViewModel)() Where x.PaymentSchedule.Equals(PaymentScheduleViewModel.PaymentSchedule)
            Dim Amount As Decimal = lvm.Sum(Function(x As DLInvoiceViewModel) x.Outstanding)

            ' Nothing or a credit is owed, so the schedule is marked "E" and pending lines are
            ' cleared.
            If Amount <= 0 Then
                PaymentScheduleViewModel.Status = "E"

                ' Only pending ("P") lines are touched, earliest ScheduleDate first.
                Dim InvoiceItemsToDelete = PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList.Where(Function(x) x.Status = "P")

                For Each itm In InvoiceItemsToDelete.OrderBy(Function(x) x.ScheduleDate)

                    Await itm.EnsureItemLoadedAsync()
                    ' A line that no card transaction refers to is deleted outright; a line tied
                    ' to a card transaction is kept, and only a negative amount on it is lifted to
                    ' zero.
                    If Me.CardTransactionViewModelCollection.VmList.Any(Function(x) x.PaymentScheduleLine.Equals(itm.PaymentScheduleLine)) = False Then
                        itm.ItemModel.MarkAllAsDeleted()
                    Else
                        If itm.Amount < 0 Then itm.Amount = 0

                    End If

                Next


                ' Refresh the collection
                PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)

                Await GetScheduledPaymentsValueAsync()

                Return New ServerReplyContext
            End If

            ' The scheduled total before any change; only the final shared path uses it, to get
            ' the excess of scheduled over owed.
            Dim ScheduleValue As Decimal = PaymentScheduleViewModel.ScheduledValue
            Dim NewValueAvailable As Decimal = 0

            ' Monthly: spread the whole owed amount evenly from a start date up to a cut-off,
            ' reusing existing non-"S" lines before adding new ones.
            If ScheduleAction = DLInvoiceViewModelCollection.ScheduleActionEnum.ChangeToMonthlyPayments Then ' Changes Schedule line in MONTHLY payment couplets - yes its a word coined from http://en.wikipedia.org/wiki/List_of_collective_nouns

                Dim LastPaymentDate As Date
                ' The cut-off is FinalInstallmentDue + 1 days before an end date. For weekly
                ' direct debit that end date is the term's end; otherwise it is the end of the
                ' last term still open for allocation, or, failing that, the first day of
                ' StartAcademicYearMonth in the following academic year.
                If PaymentScheduleViewModel.InvoiceType = PaymentScheduleModel.InvoiceTypeEnum.WeeklyDirectDebit Then
                    LastPaymentDate = PaymentScheduleViewModel.AcademicYearTerm_ToDate.AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                Else
                    Dim vm = (From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.AllocationClosed = False).OrderBy(Function(x) x.TermNo).LastOrDefault
                    If vm Is Nothing Then
                        LastPaymentDate = New Date(PaymentScheduleViewModel.AcademicYear_AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                    Else
                        LastPaymentDate = vm.ToDate.AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                    End If
                End If

                ' A past cut-off is moved to now; the span to the start date is then slightly
                ' negative, and Math.Max below turns it into zero payments.
                If LastPaymentDate < Date.Now Then LastPaymentDate = Date.Now


                Dim ProposedStartDate As Date = Date.Now.Date.AddDays(4)
                ' The start is four days out, or one month after the ProcessDate of the latest
                ' non-pending line by DueDate.
                Dim LastInstallment As PaymentScheduleLineViewModel = (From x In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList Where x.Status <> "P").OrderBy(Function(x) x.DueDate).LastOrDefault
                If LastInstallment IsNot Nothing Then ProposedStartDate = LastInstallment.ProcessDate.Value.AddMonths(1)


                Dim ts = LastPaymentDate - ProposedStartDate
                ' Counts 30-day periods, with CInt rounding to the nearest whole number: a 95-day
                ' span gives 3.17, so 3 payments of Amount / 3. Zero payments means one line
                ' carrying the full amount.
                NoOfPayments = Math.Max(0, CInt(ts.TotalDays / 30))

                NewValueAvailable = Amount

                ' Round it to Pennies
                Dim PaymentPerMonth As Decimal = If(NoOfPayments = 0, NewValueAvailable, Math.Round(NewValueAvailable / NoOfPayments, 2))

                ' Cnt counts every line visited, so Cnt = 1 marks the first line, and lines keep
                ' value only while amount remains, so that first line is the first one dated.
                Dim Cnt As Integer = 0

                Dim CurrentDate As Date = DateTime.MinValue
                ' Existing lines not in status "S" are reused in DueDate order, taken from the
                ' filtered list rather than VmList.
                Dim vmsList = PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmFilteredList.Where(Function(x) x.Status <> "S").OrderBy(Function(x) x.DueDate)
                For Each vm In vmsList

                    Cnt += 1
                    Await vm.EnsureItemLoadedAsync()
                    If NewValueAvailable <> 0 Then
                        vm.Amount = PaymentPerMonth
                        NewValueAvailable -= PaymentPerMonth

                        ' The leftover after subtracting is folded into this line once it falls
                        ' below the instalment's Percent(10, 2) threshold. A negative leftover
                        ' from rounding up is taken the same way. Example: 100 over 3 gives 33.33
                        ' each, and the third line takes the 0.01 left.
                        If NewValueAvailable < (PaymentPerMonth).Percent(10, 2) Then         'Any remainder? 
                            vm.Amount += NewValueAvailable
                            NewValueAvailable = 0
                        End If

                        ' The first dated line starts at ProposedStartDate, and each later one
                        ' falls a calendar month after the previous one.
                        If Cnt = 1 Then      'Y would we want to do that eh?
                            CurrentDate = ProposedStartDate
                        Else
                            CurrentDate = CurrentDate.AddMonths(1)
                        End If

                        vm.DueDate = CurrentDate
                        vm.ScheduleDate = CurrentDate
                    Else
                        ' Once the amount is used up, surplus lines are zeroed and marked with
                        ' MarkAsDeleted, whereas the other paths use MarkAllAsDeleted.
                        vm.Amount = 0
                        vm.ItemModel.MarkAsDeleted()
                    End If
                Next

                ' More is owed than the existing lines could take, so pending lines are added,
                ' each flagged DirtyNew with a fresh GUID and carrying one instalment.
                Do While NewValueAvailable > 0
                    Cnt += 1

                    Dim ipm As New PaymentScheduleLineModel
                    ipm.PaymentScheduleLine = Guid.NewGuid
                    ipm.PaymentSchedule = PaymentScheduleViewModel.PaymentSchedule
                    ipm.Notes = ""
                    ipm.Attempts = 0
                    ipm.Status = "P"
                    ipm.ObjectState = DataEnums.ObjectStateEnum.DirtyNew

                    ipm.Amount = PaymentPerMonth

                    NewValueAvailable -= PaymentPerMonth

                    If NewValueAvailable < (PaymentPerMonth).Percent(10, 2) Then         'Any remainder? 
                        ipm.Amount += NewValueAvailable
                        NewValueAvailable = 0
                    End If

                    If Cnt = 1 Then      'Y would we want to do that eh?
                        ' Cnt is 1 here only when no existing line was visited; the date then
                        ' comes from Date.Now, time of day included.
                        CurrentDate = Date.Now.AddDays(4)
                    Else
                        CurrentDate = CurrentDate.AddMonths(1)
                    End If

                    ipm.DueDate = CurrentDate
                    ipm.ScheduleDate = CurrentDate

                    ' The new model is wrapped in a line view model given the schedule's line
                    ' collection; the refresh below rebuilds that collection's list.
                    Dim vm As New PaymentScheduleLineViewModel(PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection, True, ipm, Nothing, False)

                Loop

                ' Recording "M" lets later reads of the schedule know it is on monthly
                ' instalments.
                PaymentScheduleViewModel.InstallmentOption = "M"         'Set to Monthly Couplets

                ' Raised so bound views re-read the formatted scheduled total after the line
                ' amounts change.
                PaymentScheduleViewModel.RaisePropertyChanged("ScheduledValue_Formatted")

                ' Refresh the collection
                PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)

                Await GetScheduledPaymentsValueAsync()

                Return New ServerReplyContext
            End If

            ' Termly: one instalment per term still open for allocation, each dated at a term's
            ' FromDate and capped at the same cut-off as the monthly path.
            If ScheduleAction = DLInvoiceViewModelCollection.ScheduleActionEnum.ChangeToTermlyPayments Then ' CHANGES TERMLY payment couplets

                Dim LastPaymentDate As Date
                If PaymentScheduleViewModel.InvoiceType = PaymentScheduleModel.InvoiceTypeEnum.WeeklyDirectDebit Then
                    LastPaymentDate = PaymentScheduleViewModel.AcademicYearTerm_ToDate.AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                Else
                    Dim vm = (From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.AllocationClosed = False).OrderBy(Function(x) x.TermNo).LastOrDefault
                    If vm Is Nothing Then
                        LastPaymentDate = New Date(PaymentScheduleViewModel.AcademicYear_AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                    Else
                        LastPaymentDate = vm.ToDate.AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                    End If
                End If


                If LastPaymentDate < Date.Now Then LastPaymentDate = Date.Now

                ' The payment count is the number of open terms, whatever the current term is;
                ' zero is raised to one below so the division is defined.
                NoOfPayments = (From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.AllocationClosed = False).Count
                ' Without a term matching CurrentAcademicYearTerm, the plan is refused with a
                ' message and no line is changed.
                Dim ThisTerm = (From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.TermNo = XperiosViewModel.CurrentConfiguration.CurrentAcademicYearTerm).FirstOrDefault

                Dim CurrentTerm As Byte = 0
                If ThisTerm IsNot Nothing Then
                    CurrentTerm = ThisTerm.TermNo
                Else
                    BaseViewModel.DisplayMessage("Change to Term Payments", "It is not possible to change this to a Termly plan as the debt is from a previous year")
                    Return New ServerReplyContext
                    ' No. We cannot change this...
                End If

                NewValueAvailable = Amount

                If NoOfPayments = 0 Then NoOfPayments = 1
                ' Round it to Pennies
                Dim PaymentPerTerm As Decimal = Math.Round(NewValueAvailable / NoOfPayments, 2)

                Dim Cnt As Integer = 0

                Dim StartDate As Date = Nothing
                Dim vmsList = PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmFilteredList.Where(Function(x) x.Status <> "S").OrderBy(Function(x) x.DueDate)

                For Each vm In vmsList

                    Cnt += 1
                    Await vm.EnsureItemLoadedAsync()
                    If NewValueAvailable <> 0 Then
                        vm.Amount = PaymentPerTerm
                        NewValueAvailable -= PaymentPerTerm

                        If NewValueAvailable < (PaymentPerTerm).Percent(10, 2) Then         'Any remainder? 
                            vm.Amount += NewValueAvailable
                            NewValueAvailable = 0
                        End If

                        ' The date is the FromDate of the first open term numbered at or after
                        ' CurrentTerm, else the cut-off, and never later than the cut-off.
                        ' Example: current term 2 with terms 2 and 3 open dates the first line at
                        ' term 2's start and the second at term 3's.
                        StartDate = If((From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.AllocationClosed = False AndAlso x.TermNo >= CurrentTerm Order By x.TermNo).FirstOrDefault?.FromDate, LastPaymentDate)
                        If StartDate > LastPaymentDate Then StartDate = LastPaymentDate

                        vm.DueDate = StartDate
                        vm.ScheduleDate = StartDate

                        ' CurrentTerm is a Byte and steps once per dated line, so the next line
                        ' looks for the following term.
                        CurrentTerm += 1

                    Else
                        vm.Amount = 0
                        vm.ItemModel.MarkAsDeleted()
                    End If
                Next

                ' New termly lines use the term lookup without the cut-off cap applied to reused
                ' lines.
                Do While NewValueAvailable > 0

                    Cnt += 1

                    'This is designed to create a new couplet
                    Dim ipm As New PaymentScheduleLineModel

                    ipm.PaymentScheduleLine = Guid.NewGuid
                    ipm.PaymentSchedule = PaymentScheduleViewModel.PaymentSchedule

                    ipm.Notes = ""
                    ipm.Attempts = 0
                    ipm.Status = "P"
                    ipm.ObjectState = DataEnums.ObjectStateEnum.DirtyNew

                    ipm.Amount = PaymentPerTerm

                    NewValueAvailable -= PaymentPerTerm

                    If NewValueAvailable < (PaymentPerTerm).Percent(10, 2) Then         'Any remainder? 
                        ipm.Amount += NewValueAvailable
                        NewValueAvailable = 0
                    End If

                    If Cnt = 1 Then      'Y would we want to do that eh?
                        ' With no existing line, the first new line starts four days from now
                        ' instead of at a term start.
                        StartDate = Date.Now.AddDays(4)
                    Else
                        StartDate = If((From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.AllocationClosed = False AndAlso x.TermNo >= CurrentTerm Order By x.TermNo).FirstOrDefault?.FromDate, LastPaymentDate)
                    End If

                    ipm.DueDate = StartDate
                    ipm.ScheduleDate = StartDate

                    'This is designed to create a new couplet
                    Dim vm As New PaymentScheduleLineViewModel(PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection, True, ipm, Nothing, False)

                    CurrentTerm += 1

                Loop

                PaymentScheduleViewModel.InstallmentOption = "T"         'Set to Termly Couplets

                PaymentScheduleViewModel.RaisePropertyChanged("ScheduledValue_Formatted")

                ' Refresh the collection
                PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)

                Await GetScheduledPaymentsValueAsync()

                Return New ServerReplyContext
            End If

            ' For the remaining actions, NewValueAvailable becomes the excess of the scheduled
            ' total over what is owed, and is negative when more is owed. Example: scheduled 100
            ' and owed 110 gives -10.
            Dim RequiredValue As Decimal = Amount - ScheduleValue

            NewValueAvailable = RequiredValue * -1

            ' Active lines are those not in status "S" whose model is absent or not deleted.
            NoOfPayments = (From x In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList Where x.Status <> "S" AndAlso (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted)).Count

            ' With no active lines, the count is the number of 30-day periods between today and
            ' the start of the next academic year less FinalInstallmentDue + 1 days. Only
            ' ExtendNoOfPayments then adds one and raises a non-positive result to one.
            If NoOfPayments = 0 Then
                ' here then t means that the PaymentSchedule's lines have been reduced in number

                Dim LPD As New Date(PaymentScheduleViewModel.AcademicYear_AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
                LPD = LPD.AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                Dim ts = LPD - Date.Now.Date
                NoOfPayments = CInt(ts.TotalDays / 30)

                If ScheduleAction = DLInvoiceViewModelCollection.ScheduleActionEnum.ExtendNoOfPayments Then
                    ' We need to / could extend  the payment plan as it has expired?

                    NoOfPayments += 1

                    If NoOfPayments < 1 Then
                        NoOfPayments = 1
                    End If

                End If
            ElseIf ScheduleAction = DLInvoiceViewModelCollection.ScheduleActionEnum.ExtendNoOfPayments Then
                NoOfPayments += 1
            ElseIf ScheduleAction = DLInvoiceViewModelCollection.ScheduleActionEnum.ReduceNoOfPayments Then
                ' Reduce never goes below one payment.
                If NoOfPayments > 1 Then
                    NoOfPayments -= 1
                End If
            ElseIf ScheduleAction = DLInvoiceViewModelCollection.ScheduleActionEnum.ChangeToMonthlyPayments Then
                'This changes the value of NoOfPayments to insert Monthly payment dates rather or rebalance delayed payments

                Dim LPD As New Date(PaymentScheduleViewModel.AcademicYear_AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
                LPD = LPD.AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)

                Dim vm = (From x In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList
                    Where x.Status <> "S" AndAlso (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted)
                    Order By x.DueDate).FirstOrDefault

                Dim StartDate As Date = Date.Now.Date

                If vm IsNot Nothing Then
                    StartDate = vm.ScheduleDate
                End If

                If StartDate < New Date(PaymentScheduleViewModel.AcademicYear_AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1) Then
                    StartDate = New Date(PaymentScheduleViewModel.AcademicYear_AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
                End If

                Dim ts = LPD - StartDate
                NoOfPayments = CInt(ts.TotalDays / 30)

            End If

            ' Every action that reaches this point leaves the schedule in status "A".
            PaymentScheduleViewModel.Status = "A"

            Dim DeleteCnt As Integer = 0

            Select Case PaymentScheduleAllocation

                Case DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateFromStartOfList

                    For Each itm In (From x In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList
                        Where x.Status <> "S"
                        Order By x.DueDate)

                        Await itm.EnsureItemLoadedAsync()
                        DeleteCnt += 1

                        ' Earliest lines come first. A line fully covered by the excess is
                        ' deleted, and the rest of the excess comes off the next line. A negative
                        ' excess instead adds the shortfall to the first line.
                        If NewValueAvailable >= itm.Amount Then

                            itm.ItemModel.MarkAllAsDeleted()
                            NewValueAvailable -= itm.Amount
                        Else

                            itm.Amount -= NewValueAvailable
                            NewValueAvailable = 0

                            ' A line left under 5 is deleted and its amount pushed on to the next
                            ' line as negative excess, unless it is at or past the NoOfPayments-th
                            ' line visited. Example: an excess of 30 on lines of 20, 12 and 50
                            ' with three payments deletes the 20, leaves 2 on the second line and
                            ' deletes it, and the third becomes 52.
                            If itm.Amount < 5 And DeleteCnt < NoOfPayments Then

                                NewValueAvailable = itm.Amount * -1
                                itm.ItemModel.MarkAllAsDeleted()

                            End If

                        End If

                    Next

                Case DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateFromEndOfList

                    For Each itm In (From x In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList
                        Where x.Status <> "S"
                        Order By x.DueDate Descending)

                        Await itm.EnsureItemLoadedAsync()
                        DeleteCnt += 1

                        ' Latest lines come first. Because the test is > rather than >=, an exact
                        ' match leaves a zero line, which the under-5 test deletes if it comes
                        ' before the NoOfPayments-th line visited.
                        If NewValueAvailable > itm.Amount Then

                            itm.ItemModel.MarkAllAsDeleted()

                            NewValueAvailable -= itm.Amount
                        Else

                            itm.Amount -= NewValueAvailable
                            NewValueAvailable = 0

                            If itm.Amount < 5 And DeleteCnt < NoOfPayments Then

                                NewValueAvailable = itm.Amount * -1
                                itm.ItemModel.MarkAllAsDeleted()

                            End If
                        End If
                    Next

                Case DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateAcrossList
                    ' Now available to reduce the payment plan across the board

                    If NoOfPayments <= 0 Then
                        Exit Select
                    End If
                    ' Re-spreads the whole owed amount, not the excess, over NoOfPayments active
                    ' lines.
                    NewValueAvailable = Amount

                    Dim NewRequirement As Decimal = Math.Round(NewValueAvailable / NoOfPayments, 2)
                    ' The count is cut until each instalment is at least 5 or only one payment is
                    ' left. Example: 12 over 4 gives 3, then 4 over 3, then 6 over 2.
                    Do While (NewRequirement < 5) AndAlso NoOfPayments > 1
                        NoOfPayments -= 1
                        NewRequirement = Math.Round(NewValueAvailable / NoOfPayments, 2)
                    Loop

                    ' Next, get the next item
                    Dim NextItem = (From x In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList Where x.Status <> "S" AndAlso (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted) Order By x.DueDate).FirstOrDefault

                    ' The start is the earliest active line's schedule date, moved to three days
                    ' out if it is past or if there is no such line, and never before the first
                    ' day of the academic year's start month.
                    Dim StartDate As Date = Date.Now.Date.AddDays(3)

                    If NextItem IsNot Nothing Then

                        StartDate = NextItem.ScheduleDate

                        If StartDate < Now.Date Then StartDate = Now.Date.AddDays(3)

                    End If

                    If StartDate < New Date(PaymentScheduleViewModel.AcademicYear_AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1) Then
                        StartDate = New Date(PaymentScheduleViewModel.AcademicYear_AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
                    End If

                    For Each itm In (From x In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList Where x.Status <> "S" AndAlso (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted) Order By x.DueDate)

                        Await itm.EnsureItemLoadedAsync()


                        If NewValueAvailable > 0 Then


                            itm.Amount = NewRequirement

                            ' The monthly action re-dates every used line from StartDate; other
                            ' actions only move lines whose schedule date has already passed.
                            If ScheduleAction = DLInvoiceViewModelCollection.ScheduleActionEnum.ChangeToMonthlyPayments Then

                                itm.ScheduleDate = StartDate
                                itm.DueDate = StartDate

                            Else

                                If itm.ScheduleDate < Now.Date Then itm.ScheduleDate = StartDate

                            End If

                            NewValueAvailable -= NewRequirement

                            ' A leftover under 5, including a negative one from rounding up, goes
                            ' into this line. Example: 100 over 3 lines of 33.33 leaves 0.01 after
                            ' the third line, which ends at 33.34.
                            If NewValueAvailable < 5 Then         'Any Scraps of pennies?  
                                itm.Amount += NewValueAvailable
                                NewValueAvailable = 0
                            End If

                        Else
                            ' Lines past the point where the amount runs out are zeroed and
                            ' deleted.
                            itm.Amount = 0
                            itm.ItemModel.MarkAllAsDeleted()
                        End If

                        ' Each line sets the next date a month after its own schedule date, zeroed
                        ' lines included, so added lines follow the last line visited.
                        StartDate = itm.ScheduleDate.AddMonths(1)

                    Next

                    ' Added lines never start within three days of today.
                    If StartDate <= Date.Now.Date.AddDays(3) Then StartDate = Date.Now.Date.AddDays(3)

                    ' Lines still needed are added a month apart, each at NewRequirement, with the
                    ' final one absorbing any leftover under 5.
                    Do While NewValueAvailable > 0
                        Dim itm As New PaymentScheduleLineModel

                        itm.Amount = NewRequirement
                        itm.Attempts = 0

                        itm.PaymentSchedule = PaymentScheduleViewModel.PaymentSchedule

                        itm.DueDate = StartDate
                        itm.ScheduleDate = StartDate
                        itm.PaymentScheduleLine = Guid.NewGuid

                        itm.Status = "P"

                        NewValueAvailable -= NewRequirement

                        If NewValueAvailable < 5 Then         'Any Scraps of pennies? 

                            itm.Amount += NewValueAvailable
                            NewValueAvailable = 0
                        End If

                        ' Unlike on the monthly and termly paths, each new line gets a matching
                        ' LKPaymentScheduleLineModel with the same key, amount, status and dates.
                        Dim itmL As New LKPaymentScheduleLineModel
                        itmL.Amount = itm.Amount
                        itmL.Status = "P"
                        itmL.PaymentScheduleLine = itm.PaymentScheduleLine
                        itmL.Attempts = 0
                        itmL.PaymentSchedule = PaymentScheduleViewModel.PaymentSchedule
                        itmL.DueDate = StartDate
                        itmL.ScheduleDate = StartDate

                        Dim vm As New PaymentScheduleLineViewModel(PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection, True, itm, New LKPaymentScheduleLineViewModel With {.LKPaymentScheduleLineModel = itmL}, False)

                        StartDate = StartDate.AddMonths(1)

                    Loop
            End Select

            ' Here totals are recomputed before the collection refresh, the reverse of the earlier
            ' paths.
            Await GetScheduledPaymentsValueAsync()

            ' Refresh the collection
            PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)

            PaymentScheduleViewModel.RaisePropertyChanged("ScheduledValue_Formatted")

            ' Only this path reschedules dates and passes SendEmail on.
            Await ReSchedulePaymentDatesAsync(PaymentScheduleViewModel, SendEmail)

            ' The toolbar refresh is requested only after the rescheduling has finished.
            ToolbarCoordinator.RequestToolbarRefresh()

            Return New ServerReplyContext
        End Using
    End Function

End Class
