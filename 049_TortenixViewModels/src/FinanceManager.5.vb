' Shifts a card payment schedule forward when its next unpaid instalment is overdue, and queues a
' notification email to the debtor. ReSchedulePaymentsAsync moves the unpaid lines, records the
' moved schedule in ModifiedCardScheduleViewModelCollection, then builds the schedule text.
' SendPaymentScheduleHeldEmail builds the same text for a suspended schedule. Both fetch resolved
' templates through EmailTemplateProxy and add a contact activity to
' ContactActivityViewModelCollection. That collection, like the modified-schedule collection, is
' created on first use and then shared between calls.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Core.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.Core.BusinessLogic
Imports Zendevio.Models

Partial Public Class FinanceManager

    ''' <summary>
    ''' Returns the template lookup's reply if that lookup fails. Otherwise it returns a new
    ''' ServerReplyContext, whether or not an email was queued.
    ''' </summary>
    Public Async Function ReSchedulePaymentsAsync(UpdateableViewModel As IUpdateableViewModel,
                                              CardScheduleViewModel As CardScheduleViewModel,
                                              EmailAddress As String,
                                              DebtorName As String) As Task(Of ServerReplyContext)

        'move any future scheduled payments to now + 5 days
        Dim nextScheduleLine = (From x In CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList Where x.Status <> "S" Order By x.ScheduleDate).FirstOrDefault
        ' Stays zero, and nothing moves, when there are no unpaid lines or when the earliest
        ' unpaid line is not yet due.
        Dim daysToMove As Integer
        If nextScheduleLine IsNot Nothing AndAlso nextScheduleLine.ScheduleDate < Date.Now Then
            ' TimeSpan.Days drops the part-day. For example, if the earliest unpaid line was due 3
            ' days 6 hours ago, daysToMove is 3 + 5 = 8, so that line lands 4 days 18 hours from
            ' now.
            daysToMove = (Date.Now - nextScheduleLine.ScheduleDate).Days + 5

            ' Created lazily so repeated calls add to one shared collection of modified schedules.
            If ModifiedCardScheduleViewModelCollection Is Nothing Then
                ModifiedCardScheduleViewModelCollection = New Tortenix.ViewModels.CardScheduleViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, UpdateableViewModel, True)
            End If
            Dim modvm As CardScheduleViewModel
            ' The modified collection gets a view model over the same ItemModel as the original
            ' schedule. It is given its own fresh line collection to hold only the moved lines.
            modvm = ModifiedCardScheduleViewModelCollection.Add(CardScheduleViewModel.ItemModel)
            modvm.CardScheduleLineViewModelCollection = New Tortenix.ViewModels.CardScheduleLineViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, modvm, True)
            ' Every unpaid line moves by the same daysToMove, so the gaps between instalments are
            ' kept. Lines with status "S" keep their dates.
            For Each sl In (From x In CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList Where x.Status <> "S" Order By x.ScheduleDate)
                ' Loads the line's item before its date is changed and its ItemModel is copied
                ' into the modified collection.
                Await sl.EnsureItemLoaded()
                sl.ScheduleDate = sl.ScheduleDate.AddDays(daysToMove)
                modvm.CardScheduleLineViewModelCollection.Add(sl.ItemModel)
            Next
            ' Signals bound views to re-read the filtered list so they show the new dates.
            CardScheduleViewModel.CardScheduleLineViewModelCollection.RaisePropertyChanged("vmFilteredList")
        End If

        Dim schedulelisthtml As String = ""
        Dim scheduleliststr As String = ""
        ' Lines without an ItemModel and lines marked Deleted are left out of the email. Sorting
        ' by date makes the first unpaid line found the next payment.
        For Each sl In (From x In CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList Where x.ItemModel IsNot Nothing AndAlso Not x.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Order By x.ScheduleDate)
            schedulelisthtml &= "<br>" & String.Format("{0:dd-MMM-yy}", sl.ScheduleDate) & "  " & String.Format("{0:c}", sl.Amount)
            If sl.Status = "S" Then schedulelisthtml &= " - Paid"
            ' Only the first unpaid line in date order sets this sentence. A non-empty
            ' scheduleliststr stops later lines from replacing it.
            If scheduleliststr = "" And Not sl.Status = "S" Then scheduleliststr = String.Format("Your next scheduled payment of {0:c} will be taken shortly after {1:dd-MMM-yy} using your card ending ****{2}", sl.Amount, sl.ScheduleDate, CardScheduleViewModel.Last4Digits)
        Next
        ' Reached when every listed line is paid or no lines were listed.
        If scheduleliststr = "" Then scheduleliststr = "There are no more scheduled payments due"
        scheduleliststr &= "<br><br>The above changes were made as a result of a change to your outstanding balance"
        scheduleliststr &= "<br>For futher details please log onto our portal and view your transactions"

        Dim enquirytel As String = EnsembleViewModel.CurrentConfiguration.EnquiryTelNo
        ' Falls back to the current user's contact email when no sender address is configured.
        Dim fromemail As String = IIf(EnsembleViewModel.CurrentConfiguration.FromEmail = "", EnsembleViewModel.CurrentUser.ContactModel.Email, EnsembleViewModel.CurrentConfiguration.FromEmail)
        Dim replyemail As String = EnsembleViewModel.CurrentConfiguration.ReplyEmail
        Dim bodyhtml As String = ""
        Dim bodytxt As String = ""
        Using db As New EmailTemplateProxy
            ' Fetches the HTML and plain-text bodies of the configured template. Both bodies are
            ' used together, as a pair.
            Dim sr As ServerObjectReplyContext(Of EmailTemplatePair) = Await db.GetResolvedEmailTemplatesAsync(EmailTemplateModel.EmailTemplateTypeEnum.Suspension, EnsembleViewModel.CurrentConfiguration.EmailTemplateScheduledPaymentAmended, False)
            ' On failure the proxy's reply, given a title naming this step, is returned unchanged,
            ' and no activity is added.
            If Not sr.Success Then
                sr.ErrorContext.Title = "Send Payment Schedule Amended Email - Get email templates"
                Return sr
            End If
            bodyhtml = sr.ReplyObject.EmailTemplateHTML
            bodytxt = sr.ReplyObject.EmailTemplatePlain
        End Using

        ' Shared with SendPaymentScheduleHeldEmail and created on first use.
        If ContactActivityViewModelCollection Is Nothing Then
            ContactActivityViewModelCollection = New Tortenix.ViewModels.ContactActivityViewModelCollection(Me.ContainingUpdateableViewModel,
                                                                                            Me.ParentContainerViewModel,
                                                                                            UpdateableViewModel, True)
        End If

        ' With an empty address the schedule changes above still stand, but no email activity is
        ' queued.
        If Not EmailAddress = "" Then
            Dim subject As String = "Change of Payment Schedule for fees at " & EnsembleViewModel.CurrentConfiguration.BusinessName
            ' Names and values are matched by position in their pipe-separated lists, so the seven
            ' entries in pairvalues must stay in the same order as these tokens.
            Dim pairnames As String = "{BusinessName}|{DebtorName}|{ScheduleList}|{NextPayment}|{WebPortalAddress}|{BusinessTelNo}|{BusinessEmailAddress}"
            Dim pairvalues As String = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}", EnsembleViewModel.CurrentConfiguration.BusinessName, DebtorName, schedulelisthtml, scheduleliststr, WebPortalAddress(Tortenix.DataProxy.ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix), enquirytel, replyemail)

            Dim cominfo As New CommunicationInfo With {
                .ContactID = CardScheduleViewModel.Debtor,
                .Email = EmailAddress,
                .FirstName = CardScheduleViewModel.Debtor_FirstName,
                .ContactName = CardScheduleViewModel.Debtor_LastName,
                .Individual = True,
                .Mobile = CardScheduleViewModel.Debtor_Mobile1,
                .Title = CardScheduleViewModel.Debtor_Title,
                .LinkType = CommunicationInfo.CommunicationLinkTypeEnum.CardSchedule,
                .LinkID = CardScheduleViewModel.CardSchedule}

            ' Sends the bodies with the token names and values to the contact activity collection.
            ' The sender is the current user, and the activity is linked to this card schedule.
            Me.ContactActivityViewModelCollection.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID, fromemail, cominfo, subject, bodytxt, bodyhtml, pairnames, pairvalues, Nothing)
        End If

        ' Success is reported as a new, default reply context.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Builds the same email as ReSchedulePaymentsAsync but leaves all schedule dates as they are.
    ''' It also reuses the same template, subject and error title.
    ''' </summary>
    Public Async Function SendPaymentScheduleHeldEmail(UpdateableViewModel As IUpdateableViewModel,
                                              CardScheduleViewModel As CardScheduleViewModel,
                                              EmailAddress As String,
                                              DebtorName As String) As Task(Of ServerReplyContext)

        ' Lists every non-deleted line with its paid marker, as the rescheduling method does.
        ' Here, though, no next-payment sentence is taken from the lines.
        Dim schedulelisthtml As String = ""
        Dim scheduleliststr As String = ""
        For Each sl In (From x In CardScheduleViewModel.CardScheduleLineViewModelCollection.vmList Where x.ItemModel IsNot Nothing AndAlso Not x.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Order By x.ScheduleDate)
            schedulelisthtml &= "<br>" & String.Format("{0:dd-MMM-yy}", sl.ScheduleDate) & "  " & String.Format("{0:c}", sl.Amount)
            If sl.Status = "S" Then schedulelisthtml &= " - Paid"
        Next
        ' The NextPayment token is always filled with this fixed suspension message.
        scheduleliststr = "Your payment schedule is currently suspended and payments will not be taken"
        scheduleliststr &= "<br>For futher details please log onto our portal and view your transactions"

        Dim enquirytel As String = EnsembleViewModel.CurrentConfiguration.EnquiryTelNo
        Dim fromemail As String = IIf(EnsembleViewModel.CurrentConfiguration.FromEmail = "", EnsembleViewModel.CurrentUser.ContactModel.Email, EnsembleViewModel.CurrentConfiguration.FromEmail)
        Dim replyemail As String = EnsembleViewModel.CurrentConfiguration.ReplyEmail
        Dim bodyhtml As String = ""
        Dim bodytxt As String = ""
        Using db As New EmailTemplateProxy
            ' The same template type and configured template as ReSchedulePaymentsAsync are used,
            ' so the held notice differs only in its token values.
            Dim sr As ServerObjectReplyContext(Of EmailTemplatePair) = Await db.GetResolvedEmailTemplatesAsync(EmailTemplateModel.EmailTemplateTypeEnum.Suspension, EnsembleViewModel.CurrentConfiguration.EmailTemplateScheduledPaymentAmended, False)
            If Not sr.Success Then
                sr.ErrorContext.Title = "Send Payment Schedule Amended Email - Get email templates"
                Return sr
            End If
            bodyhtml = sr.ReplyObject.EmailTemplateHTML
            bodytxt = sr.ReplyObject.EmailTemplatePlain
        End Using

        If ContactActivityViewModelCollection Is Nothing Then
            ContactActivityViewModelCollection = New Tortenix.ViewModels.ContactActivityViewModelCollection(Me.ContainingUpdateableViewModel,
                                                                                            Me.ParentContainerViewModel,
                                                                                            UpdateableViewModel, True)
        End If

        ' No activity is queued for an empty address, yet the method still returns a new reply
        ' context.
        If Not EmailAddress = "" Then
            Dim subject As String = "Change of Payment Schedule for fees at " & EnsembleViewModel.CurrentConfiguration.BusinessName
            Dim pairnames As String = "{BusinessName}|{DebtorName}|{ScheduleList}|{NextPayment}|{WebPortalAddress}|{BusinessTelNo}|{BusinessEmailAddress}"
            Dim pairvalues As String = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}", EnsembleViewModel.CurrentConfiguration.BusinessName, DebtorName, schedulelisthtml, scheduleliststr, WebPortalAddress(Tortenix.DataProxy.ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix), enquirytel, replyemail)

            Dim cominfo As New CommunicationInfo With {
                .ContactID = CardScheduleViewModel.Debtor,
                .Email = EmailAddress,
                .FirstName = CardScheduleViewModel.Debtor_FirstName,
                .ContactName = CardScheduleViewModel.Debtor_LastName,
                .Individual = True,
                .Mobile = CardScheduleViewModel.Debtor_Mobile1,
                .Title = CardScheduleViewModel.Debtor_Title,
                .LinkType = CommunicationInfo.CommunicationLinkTypeEnum.CardSchedule,
                .LinkID = CardScheduleViewModel.CardSchedule}

            Me.ContactActivityViewModelCollection.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID, fromemail, cominfo, subject, bodytxt, bodyhtml, pairnames, pairvalues, Nothing)
        End If

        ' The return value is the same as when an email was queued, so callers cannot tell the two
        ' cases apart from the reply.
        Return New ServerReplyContext

    End Function


End Class
