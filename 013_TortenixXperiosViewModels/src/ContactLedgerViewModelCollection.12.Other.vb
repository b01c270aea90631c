Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactLedgerViewModelCollection
            If ScheduleAction = DLInvoiceViewModelCollection.ScheduleActionEnum.ChangeToMonthlyPayments Then ' Changes Schedule line in MONTHLY payment couplets - yes its a word coined from http://en.wikipedia.org/wiki/List_of_collective_nouns

                Dim LastPaymentDate As Date
                If PaymentScheduleViewModel.InvoiceType = DLInvoiceViewModelCollection.InvoiceTypeEnum.WeeklyDirectDebit Then
                    ' The cutoff is term end minus FinalInstallmentDue plus one day. Example:
                    ' 31 July with 14 gives 16 July.
                    LastPaymentDate = PaymentScheduleViewModel.AcademicYearTerm_ToDate.AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                Else
                    Dim vm = (From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.AllocationClosed = False).OrderBy(Function(x) x.TermNo).LastOrDefault
                    If vm Is Nothing Then
                        ' With no open term, the cutoff is the first day of
                        ' StartAcademicYearMonth in the next year, moved back the same way.
                        ' Example: year 2024, month 9 and 14 give 17 August 2025.
                        LastPaymentDate = New Date(PaymentScheduleViewModel.AcademicYear_AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                    Else
                        LastPaymentDate = vm.ToDate.AddDays(-XperiosViewModel.CurrentConfiguration.FinalInstallmentDue - 1)
                    End If
                End If

                ' Clamps a past cutoff to now, so the count below rounds to zero and one
                ' payment takes the whole amount.
                If LastPaymentDate < Date.Now Then LastPaymentDate = Date.Now


                ' A new monthly plan starts four days out, or one month after the latest
                ' non-pending line if one exists.
                Dim ProposedStartDate As Date = Date.Now.Date.AddDays(4)
                Dim LastInstallment As PaymentScheduleLineViewModel = (From x In PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmList Where x.Status <> "P").OrderBy(Function(x) x.DueDate).LastOrDefault
                If LastInstallment IsNot Nothing Then ProposedStartDate = LastInstallment.ProcessDate.Value.AddMonths(1)


                Dim ts = LastPaymentDate - ProposedStartDate
                ' CInt rounds halves to even, and a month is taken as 30 days. Example: 150
                ' days gives 5 payments, 45 days gives 2, and 75 days also gives 2.
                NoOfPayments = CInt(ts.TotalDays / 30)

                ' Math.Round can leave a few pennies either way. Example: 100.00 over 3 gives
                ' 33.33 per month and leaves 0.01 for the remainder check. If the instalment
                ' was rounded up, that leftover is negative and reduces the final line.
                NewValueAvailable = Amount

                ' Round it to Pennies
                Dim PaymentPerMonth As Decimal = If(NoOfPayments = 0, NewValueAvailable, Math.Round(NewValueAvailable / NoOfPayments, 2))

                Dim Cnt As Integer = 0

                Dim CurrentDate As Date = DateTime.MinValue
                ' Status "S" lines are left out, so their value stays as it is and is not
                ' reallocated.
                Dim vmsList = PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.VmFilteredList.Where(Function(x) x.Status <> "S").OrderBy(Function(x) x.DueDate)
                For Each vm In vmsList

                    Cnt += 1
                    Await vm.EnsureItemLoadedAsync()
                    ' Once the amount is used up, the remaining lines are zeroed and marked
                    ' deleted.
                    If NewValueAvailable <> 0 Then
                        vm.Amount = PaymentPerMonth
                        NewValueAvailable -= PaymentPerMonth

                        If NewValueAvailable < (PaymentPerMonth).Percent(10, 2) Then         'Any remainder? 
                            vm.Amount += NewValueAvailable
                            NewValueAvailable = 0
                        End If

                        If Cnt = 1 Then      'Y would we want to do that eh?
                            CurrentDate = ProposedStartDate
                        Else
                            CurrentDate = CurrentDate.AddMonths(1)
                        End If

                        vm.DueDate = CurrentDate
                        vm.ScheduleDate = CurrentDate
                    Else
                        vm.Amount = 0
                        vm.ItemModel.MarkAsDeleted()
                    End If
                Next

                ' When the existing lines cannot absorb the amount, new pending lines are
                ' added. Cnt carries on from the loop above, so a new line only restarts at
                ' today plus 4 days when no existing line was visited.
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
                        CurrentDate = Date.Now.AddDays(4)
                    Else
                        CurrentDate = CurrentDate.AddMonths(1)
                    End If

                    ipm.DueDate = CurrentDate
                    ipm.ScheduleDate = CurrentDate

                    ' The collection is passed to this constructor; nothing else in the loop
                    ' adds the line, and the variable is not read again.
                    Dim vm As New PaymentScheduleLineViewModel(PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection, True, ipm, Nothing, False)

                Loop

                PaymentScheduleViewModel.InstallmentOption = "M"         'Set to Monthly Couplets

                PaymentScheduleViewModel.RaisePropertyChanged("ScheduledValue_Formatted")

                ' Refresh the collection
                PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)

                Await GetScheduledPaymentsValueAsync()

                Return New ServerReplyContext
            End If

            If ScheduleAction = DLInvoiceViewModelCollection.ScheduleActionEnum.ChangeToTermlyPayments Then ' CHANGES TERMLY payment couplets

                Dim LastPaymentDate As Date
                If PaymentScheduleViewModel.InvoiceType = DLInvoiceViewModelCollection.InvoiceTypeEnum.WeeklyDirectDebit Then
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

                ' One termly payment is made for each open term.
                NoOfPayments = (From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.AllocationClosed = False).Count
                ' If the configured current term is not in the lookup, a message is shown and
                ' the method returns before anything is changed.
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

                ' This guards the division when no term is open.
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

                        StartDate = (From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.AllocationClosed = False).FirstOrDefault.FromDate
                        If StartDate > LastPaymentDate Then StartDate = LastPaymentDate

                        vm.DueDate = StartDate
                        vm.ScheduleDate = StartDate

                        CurrentTerm += 1

                    Else
                        vm.Amount = 0
                        vm.ItemModel.MarkAsDeleted()
                    End If
                Next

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
                        StartDate = Date.Now.AddDays(4)
                    Else
                        StartDate = (From x In PaymentScheduleViewModel.AcademicYearTermLK Where x.AllocationClosed = False).FirstOrDefault.FromDate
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


End Class
