Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class FinanceManager

#Region "Card Schedule Methods"


#End Region


    'This subroutine adjusts the payemnt schedule. If the outstanding amount is greater than the value required to be paid by the schedule, this simply expands the schedule by 
    'adding extra periods onto the end of the schedule
    'If the value is less than the outstanding amount then either 
    '1) The schedule is split into two with payments to be paid by the card for those amount to be paid by the card, and
    ' the difference to be collected by cash and hence dishonourable payments adjusted
    '2) The difference is just deducted from the payments to be made. Any payments set to value less than £5 have that amount deducted and the record marked as deleted.
    Public Async Function ChangePaymentScheduleAsync(ByVal UpdateableViewModel As IUpdateableViewModel,
                                                     ByVal CardScheduleViewModel As CardScheduleViewModel,
                                                     ByVal AdjustByValue As Decimal,
                                                     ByVal OutstandingAmount As Decimal,
                                                     ByVal CardScheduleAllocation As CardScheduleAllocationEnum,
                                                     ByVal EmailAddress As String,
                                                     ByVal DebtorName As String) As Task(Of ServerReplyContext)

        ' Created on first use and kept on the instance, so repeated calls add further schedules
        ' to the same collection.
        If ModifiedCardScheduleViewModelCollection Is Nothing Then ModifiedCardScheduleViewModelCollection = New CardScheduleViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, UpdateableViewModel, True)
        Dim NewCardSchedule = ModifiedCardScheduleViewModelCollection.Add(CardScheduleViewModel.ItemModel)
        ' A fresh line collection, so only the unpaid lines handled below go into it. Paid lines
        ' (status S) are never added.
        NewCardSchedule.CardScheduleLineViewModelCollection = New CardScheduleLineViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, NewCardSchedule, True)

        ' TotalDue moves by AdjustByValue in every branch below, even when the allocation loop
        ' adjusts nothing.
        NewCardSchedule.TotalDue += AdjustByValue

        'if the difference we get between what is paid and what is to be paid is more than either of the payment amounts then clear all other periods and make 1 payment for the outstanding amount
        If -AdjustByValue >= OutstandingAmount Then
            ' Reached when the reduction covers the whole outstanding amount. Every unpaid line is
            ' deleted and paid lines stay as they are.
            NewCardSchedule.Status = "E"

            'delete all existing schedule lines
            For Each SCLine In CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList.Where(Function(x) x.Status <> "S").OrderBy(Function(x) x.ScheduleDate)
                ' The item model is marked for delete and added to NewCardSchedule, so it must be
                ' loaded first.
                Await SCLine.EnsureItemLoaded()
                SCLine.ItemModel.MarkAllAsDeleted()
                Dim AdjNewCardScheduleLine = NewCardSchedule.CardScheduleLineViewModelCollection.Add(SCLine.ItemModel)
            Next

            'otherwise if we are increasing the balance
        Else
            ' The reduction as a positive amount. A positive AdjustByValue makes this negative,
            ' and the branches below then add to line amounts instead.
            Dim RemainingValue As Decimal = -AdjustByValue
            ' Counts the same unpaid lines the loops visit, so CurrentPeriod equals PeriodCtr only
            ' on the last line visited. The under-5 rule relies on this.
            Dim PeriodCtr As Integer = CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList.Where(Function(x) x.Status <> "S").Count
            Dim CurrentPeriod As Integer = 0
            Select Case CardScheduleAllocation
                Case CardScheduleAllocationEnum.AllocateFromStartOfList
                    'once the difference has been reached, any other schedule lines will need to be deleted
                    For Each CardScheduleLine In CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList.Where(Function(x) x.Status <> "S").OrderBy(Function(x) x.ScheduleDate)
                        Await CardScheduleLine.EnsureItemLoaded()

                        CurrentPeriod += 1
                        'if we are still calculating the difference
                        If RemainingValue >= CardScheduleLine.Amount Then
                            'delete the schedule line
                            CardScheduleLine.ItemModel.MarkAllAsDeleted()
                            RemainingValue -= CardScheduleLine.Amount
                        Else
                            'if the difference has now been reached then reduce the mount of the schedule line by the difference
                            Dim AdjNewCardScheduleLine = CardScheduleLine
                            ' Lines after the one that absorbs the difference pass through here
                            ' with RemainingValue at 0 and keep their amount. They can still be
                            ' folded by the under-5 rule.
                            AdjNewCardScheduleLine.Amount -= RemainingValue
                            RemainingValue = 0
                            'however, if the line to be adjusted is less than £5 then delete the schedule line 
                            If CardScheduleLine.Amount < 5 And CurrentPeriod < PeriodCtr Then 'if periods to follow
                                'add the value of the schedule line onto what is being adjusted so that the sum will be higher
                                RemainingValue = -CardScheduleLine.Amount
                                CardScheduleLine.ItemModel.MarkAllAsDeleted()
                            End If
                        End If

                        'add whatever schedule line (adjusted or not, or deleted) to the NewCardSchedule
                        NewCardSchedule.CardScheduleLineViewModelCollection.Add(CardScheduleLine.ItemModel)

                    Next
                ' Walks the latest date first, so a folded small amount moves to an earlier-dated
                ' line. Here the test is > rather than >=. A line equal to the remainder drops to
                ' 0 and is deleted by the under-5 rule only when more lines follow.
                Case CardScheduleAllocationEnum.AllocateFromEndOfList

                    'once the difference has been reached, any other schedule lines will need to be deleted
                    For Each CardScheduleLine In CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList.Where(Function(x) x.Status <> "S").OrderByDescending(Function(x) x.ScheduleDate)
                        Await CardScheduleLine.EnsureItemLoaded()
                        CurrentPeriod += 1
                        'if we are still calculating the difference
                        If RemainingValue > CardScheduleLine.Amount Then
                            'delete the schedule line
                            CardScheduleLine.ItemModel.MarkAllAsDeleted()
                            RemainingValue -= CardScheduleLine.Amount
                        Else
                            'if the difference has now been reached then reduce the mount of the schedule line by the difference
                            Dim AdjNewCardScheduleLine = CardScheduleLine
                            AdjNewCardScheduleLine.Amount -= RemainingValue
                            RemainingValue = 0
                            'however, if the line to be adjusted is less than £5 then delete the schedule line 
                            If CardScheduleLine.Amount < 5 And CurrentPeriod < PeriodCtr Then 'if periods to follow
                                'add the value of the schedule line onto what is being adjusted so that the sum will be higher
                                RemainingValue = -CardScheduleLine.Amount
                                CardScheduleLine.ItemModel.MarkAllAsDeleted()
                            End If
                        End If

                        'now get the adjusted schedule line from the VM
                        NewCardSchedule.CardScheduleLineViewModelCollection.Add(CardScheduleLine.ItemModel)

                    Next

                Case CardScheduleAllocationEnum.AllocateAcrossList
                    ' With no unpaid lines nothing is spread, but TotalDue has already been
                    ' changed.
                    If PeriodCtr > 0 Then
                        ' Decimal.Round uses banker's rounding by default. For example, 10 over 3
                        ' lines gives 3.33 per line.
                        Dim NewAmountPerPeriod = Decimal.Round(RemainingValue / PeriodCtr, 2)
                        'once the difference has been reached, any other schedule lines will need to be deleted
                        For Each CardScheduleLine In CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList.Where(Function(x) x.Status <> "S").OrderBy(Function(x) x.Amount).ThenBy(Function(x) x.ScheduleDate)
                            Await CardScheduleLine.EnsureItemLoaded()
                            CurrentPeriod += 1
                            ' Lines are visited smallest first, so the last and largest line takes
                            ' whatever is left and rounding residue lands there. Continuing the
                            ' example, it gets 10 - 6.66 = 3.34. This mode has no under-5 folding.
                            If CurrentPeriod < PeriodCtr Then
                                'if we are still calculating the difference
                                Dim AdjNewCardScheduleLine = CardScheduleLine
                                If NewAmountPerPeriod > AdjNewCardScheduleLine.Amount Then
                                    'the share exceeds this line, so delete it and spread the rest over the lines that follow
                                    RemainingValue -= AdjNewCardScheduleLine.Amount
                                    CardScheduleLine.ItemModel.MarkAllAsDeleted()
                                    NewAmountPerPeriod = Decimal.Round(RemainingValue / (PeriodCtr - CurrentPeriod), 2)
                                Else
                                    AdjNewCardScheduleLine.Amount -= NewAmountPerPeriod
                                    RemainingValue -= NewAmountPerPeriod
                                End If
                            Else
                                'if the difference has now been reached then reduce the mount of the schedule line by the difference
                                Dim AdjNewCardScheduleLine = CardScheduleLine
                                AdjNewCardScheduleLine.Amount -= RemainingValue
                            End If

                            'get the schedule line that has been modified 
                            NewCardSchedule.CardScheduleLineViewModelCollection.Add(CardScheduleLine.ItemModel)

                        Next
                    End If

            End Select

        End If

        ' Amounts were changed on the line view models of the original collection, so its bound
        ' views are refreshed. The summary below reads those same lines.
        CardScheduleViewModel.CardScheduleLineViewModelCollection.RaisePropertyChanged("vmFilteredList")

        'now gather information as to the changes that have taken place in the payment schedule and use this as the replacement values
        Dim ScheduleList As String = ""
        Dim NextPayment As String = ""
        ' Paid lines stay in the list and are tagged as paid. Lines with no item model, or marked
        ' for delete, are left out.
        For Each CardScheduleLine In CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList.Where(Function(x) x.ItemModel IsNot Nothing AndAlso x.ItemModel.ObjectState <> ObjectStateEnum.MarkedForDelete).OrderBy(Function(x) x.ScheduleDate)
            ' Every entry starts with a break, so the list opens on a new line in the HTML. The
            ' "c" format takes its currency symbol from the current culture.
            ScheduleList &= "<br>" & String.Format("{0:dd-MMM-yy}", CardScheduleLine.ScheduleDate) &
                    "  " & String.Format("{0:c}", CardScheduleLine.Amount)
            If CardScheduleLine.Status = "S" Then
                ScheduleList &= " - Paid"
            End If
            ' Lines are in date order, so this picks the earliest unpaid line still in the
            ' schedule.
            If NextPayment = "" And Not CardScheduleLine.Status = "S" Then
                NextPayment = String.Format("Your next scheduled payment of {0:c} will be taken shortly after {1:dd-MMM-yy} using your card ending ****{2}",
                                            CardScheduleLine.Amount, CardScheduleLine.ScheduleDate, CardScheduleViewModel.Last4Digits)
            End If
        Next
        ' Applies when every remaining line is paid or none remain.
        If NextPayment = "" Then NextPayment = "There are no more scheduled payments due"
        NextPayment &= "<br><br>The above changes were made as a result of a change to your outstanding balance"
        NextPayment &= "<br>For futher details please log onto our portal and view your transactions"

        'send email to the debtor record if they have an email address.
        'We use the registered users email address
        Dim FromTelNo = EnsembleViewModel.CurrentConfiguration.EnquiryTelNo
        ' IIf evaluates both arguments, so CurrentUser.ContactModel is read even when FromEmail is
        ' set and must not be Nothing.
        Dim FromEmailAddress = IIf(EnsembleViewModel.CurrentConfiguration.FromEmail = "", EnsembleViewModel.CurrentUser.ContactModel.Email, EnsembleViewModel.CurrentConfiguration.FromEmail)
        Dim ReplyEmailAddress = EnsembleViewModel.CurrentConfiguration.ReplyEmail
        Dim Subject As String
        Dim ContentHTML As String
        Dim ContentPlain As String

        ContentHTML = ""
        ContentPlain = ""

        Using EmailTemplateProxy As New EmailTemplateProxy
            ' If the template cannot be resolved, the error is returned here. The schedule changes
            ' above have already been made in memory and no email is queued.
            Dim tpResult = Await EmailTemplateProxy.GetResolvedEmailTemplatesAsync(EmailTemplateModel.EmailTemplateTypeEnum.ScheduledPaymentAmended, EnsembleViewModel.CurrentConfiguration.EmailTemplateScheduledPaymentAmended, False)
            If Not tpResult.Success Then
                tpResult.ErrorContext.Title = "Send Payment Schedule Amended Email - Get email templates"
                Return tpResult
            Else
                ContentHTML = tpResult.ReplyObject.EmailTemplateHTML
                ContentPlain = tpResult.ReplyObject.EmailTemplatePlain
            End If
        End Using

        ' Created even when there is no email address, so it always exists after this call.
        If ContactActivityViewModelCollection Is Nothing Then ContactActivityViewModelCollection = New ContactActivityViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, UpdateableViewModel, True)
        ' With no address, the schedule changes stand and no email activity is added.
        If EmailAddress <> "" Then
            Subject = "Change of Payment Schedule for fees at " & EnsembleViewModel.CurrentConfiguration.BusinessName
            'Replace values for
            '{Debtor}
            '{ScheduleList}
            '{NextPayment}
            '{WebPortalAddress}
            '{BusinessTelNo}
            '{BusinessEmailAddress}
            Dim FieldValues As String = "{BusinessName}|{DebtorName}|{ScheduleList}|{NextPayment}|{WebPortalAddress}|{BusinessTelNo}|{BusinessEmailAddress}"
            ' Must stay in the same order and count as FieldValues, one value per pipe-separated
            ' placeholder.
            Dim ReplacementValues As String = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}",
                                                            EnsembleViewModel.CurrentConfiguration.BusinessName,
                                                            DebtorName,
                                                            ScheduleList,
                                                            NextPayment,
                                                            WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix),
                                                            FromTelNo,
                                                            ReplyEmailAddress)
            ' Describes the debtor as recipient, using the address passed in, and links the
            ' activity to this card schedule.
            Dim FromCommunicationInfo As New CommunicationInfo With {.ContactID = CardScheduleViewModel.Debtor,
                                                                        .Email = EmailAddress,
                                                                        .FirstName = CardScheduleViewModel.Debtor_FirstName,
                                                                        .ContactName = CardScheduleViewModel.Debtor_LastName,
                                                                        .Individual = True,
                                                                        .Mobile = CardScheduleViewModel.Debtor_Mobile1,
                                                                        .Title = CardScheduleViewModel.Debtor_Title,
                                                                        .LinkType = CommunicationInfo.CommunicationLinkTypeEnum.CardSchedule,
                                                                        .LinkID = CardScheduleViewModel.CardSchedule}
            ContactActivityViewModelCollection.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID,
                                                                           FromEmailAddress,
                                                                           FromCommunicationInfo,
                                                                           Subject,
                                                                           ContentPlain,
                                                                           ContentHTML,
                                                                           FieldValues,
                                                                           ReplacementValues,
                                                                           Nothing)
        End If

        ' Only a template failure returns an error reply; every other path returns this new
        ' context.
        Return New ServerReplyContext

    End Function

End Class
