Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel

    Implements IExcelViewModel

#Region "Methods"

    ''' <summary>
    ''' Opens the reject-withdrawal dialog in the fly-in panel and returns at once. The reject
    ''' itself is done by the dialog, not here.
    ''' </summary>
    Private Async Function PrepareWithdrawalRejectPupilActivityAsync(PupilActivityViewModel As IPupilActivityViewModel) As Task(Of ServerReplyContext)

        ' With no current item, item 0 is loaded first so the dialog has a record to work on.
        If Me.CurrentListViewModel.ItemModelBase Is Nothing Then

            'ensure there is a currently selected item
            Await PupilActivityViewModel.GetItemAsync(0)

        End If

        ' The heading reads "Withdraw <PupilName> from <ActivityDsc>". Title is left empty.
        Dim RejectWithdrawalViewModel As New RejectWithdrawalViewModel(Me.RootViewModel, Me.ParentViewModel) With {
                                            .DialogName = "Withdraw " & PupilActivityViewModel.PupilName & " from " & PupilActivityViewModel.ActivityDsc,
                                            .Title = "",
                                            .PupilActivityViewModel = PupilActivityViewModel
                                        }

        ' Get dialog view for the RejectWithdrawalViewModel, create new DisplayPanelViewModel for flyinPanel,
        ' display the dialog (using the View and ViewModel properties of DisplayPanelViewModel).
        Dim poView = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucRejectWithdrawalRequest", RejectWithdrawalViewModel)
        Dim dvm As New DisplayPanelViewModel With {.View = poView, .ViewModel = RejectWithdrawalViewModel}
        ' Close and save both just hide the fly-in panel; any saving is the dialog's own work.
        RejectWithdrawalViewModel.CloseAction = AddressOf Me.DisplayContainerViewModel.HideFlyInPanel
        RejectWithdrawalViewModel.SaveAction = AddressOf Me.DisplayContainerViewModel.HideFlyInPanel
        Me.DisplayContainerViewModel.FlyinPanel = dvm
        Me.DisplayContainerViewModel.FlyinPanelShow = True
        ' Runs after the panel is shown so the toolbar reflects the dialog now on screen.
        RejectWithdrawalViewModel.ToolbarCoordinator.RefreshToolbarInline()

        ' This empty reply comes back before the user has chosen anything in the dialog.
        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Withdraws directly, without a dialog. Any open fly-in is hidden both before and after
    ''' the withdrawal.
    ''' </summary>
    Private Async Function PrepareWithdrawalPupilActivityAsync(PupilActivityViewModel As IPupilActivityViewModel) As Task(Of ServerReplyContext)
        'This method calls the WithdrawalAsync method        
        If Me.CurrentListViewModel.ItemModelBase Is Nothing Then

            'ensure there is a currently selected item
            Await PupilActivityViewModel.GetItemAsync()

        End If

        If Not Me.DisplayContainerViewModel Is Nothing AndAlso Not Me.DisplayContainerViewModel.FlyinPanel Is Nothing Then
            Call Me.DisplayContainerViewModel.HideFlyInPanel()
        End If

        ' Stays Nothing here, so the withdrawal below adds no folio item, changes no
        ' transaction date and posts no transaction.
        Dim PostTransactionViewModel As PostTransactionViewModel = Nothing

        Await Me.WithdrawalPupilActivityAsync(PostTransactionViewModel, PupilActivityViewModel)

        If Not Me.DisplayContainerViewModel Is Nothing AndAlso Not Me.DisplayContainerViewModel.PopupDisplayViewModel Is Nothing Then
            Me.DisplayContainerViewModel.PopupDisplayViewModel.Hide()
        End If
        If Not Me.DisplayContainerViewModel Is Nothing AndAlso Not Me.DisplayContainerViewModel.FlyinPanel Is Nothing Then
            Call Me.DisplayContainerViewModel.HideFlyInPanel()
        End If

    End Function

    ''' <summary>
    ''' Withdraws the pupil on the server, optionally with a transaction, then reloads the
    ''' contact activity lists.
    ''' </summary>
    Private Async Function WithdrawalPupilActivityAsync(PostTransactionViewModel As PostTransactionViewModel, PupilActivityViewModel As PupilActivityViewModel) As Task(Of ServerReplyContext)
        Dim ServerReplyContext As ServerReplyContext

        ' Read before the post and reload, so the message below does not depend on the state
        ' afterwards.
        Dim ActivityDsc As String = PupilActivityViewModel.ActivityDsc
        Dim ServiceName As String = PupilActivityViewModel.ServiceName

        ' For resource hire, every diary in the parent loses its hired resource and is checked
        ' again, so validation errors match the freed resource.
        If PupilActivityViewModel.IsResourceHireServiceType Then

            For Each dvm In Me.ParentViewModel.DiaryViewModelCollection

                dvm.DiaryModel.HiredResource = Nothing
                dvm.ClearErrors()
                dvm.Validate()

            Next

        End If

        Dim poItemModel = PupilActivityViewModel.PupilActivityModel

        ' Stays Nothing for every type except direct tuition.
        Dim TuitionProspectusItemID As Guid?

        ' The implicit cast below throws unless the direct-tuition flag is only set on a
        ' TuitionApplicantViewModel.
        If PupilActivityViewModel.IsDirectTuitionServiceType Then

            'if a delegate is being withdrawn then they should retain their pupil id
            'so that they can appear in the pupil drop down as available for use
            'in making a booking for another applicant

            Dim TuitionApplicantViewModel = DirectCast(PupilActivityViewModel, TuitionApplicantViewModel)

            'show folio transaction for withdrawal
            If Not PostTransactionViewModel Is Nothing Then Call Me.TuitionApplicantFolioItemViewModelCollection.AddTuitionApplicantFolioItemViewModel(TuitionApplicantViewModel, PostTransactionViewModel)

            'now set attendancestatus to excluded
            If TuitionApplicantViewModel.ActivityID.HasValue Then Call Me.TuitionApplicantFolioItemViewModelCollection.ChangeAttendanceStatusByActivityID(TuitionApplicantViewModel.ActivityID.Value, GeneralAttendanceStatusSwitchTypeEnum.Excluded)

            ' Passed to the reload so it can refresh the right prospectus item.
            TuitionProspectusItemID = TuitionApplicantViewModel.ProspectusItemID

        End If

        'withdraw client

        'note that there may not be any other "Post" happening in this method that would include the user selecting a date
        'or there may be;
        'at this point we dont know - it is only part way through as each activity type has its own methods that are 
        'called from the method that calls this one
        'but as a result, we change any debit TransactionDate
        'to the same as the ActivityDate

        If Not PostTransactionViewModel Is Nothing _
                            AndAlso PostTransactionViewModel.TransactionType = TransactionTypeEnum.Debit _
                            AndAlso PostTransactionViewModel.TransactionDate <> PostTransactionViewModel.ActivityDate Then

            ' Only debit transactions are moved, to the activity date. Credits keep the date
            ' they were given.
            PostTransactionViewModel.TransactionDate = PostTransactionViewModel.ActivityDate

        End If

        ' The ?. sends Nothing as the transaction when there is none.
        ServerReplyContext = Await Me.RootViewModel.WebProxy.PostAsync(Of ActivityModel)(
                                               Me.ContactWebProxyController,
                                               "WithdrawContactFromActivity",
                                               poItemModel,
                                               PostTransactionViewModel?.PostTransactionModel
                                                )

        Dim PupilActivityModel = DirectCast(ServerReplyContext.WebResult, PupilActivityModel)
        Me.RootViewModel.AddToMessagePanel(ActivityDsc & " has been withdrawn.", If(Me.ParentViewModel Is Nothing, Nothing, Me.ParentViewModel), System.Drawing.Color.Blue)

        ' Started without Await, so the transaction save below can begin before this reload
        ' finishes.
        Call Me.SaveAndReloadContactActivityViewModelCollectionsAsync(
            ServerReplyContext,
            TuitionProspectusItemID,
            ContactActivityTypeEnum.Withdraw)

        If Not PostTransactionViewModel Is Nothing Then

            ' Also not awaited. It runs only after the server withdrawal has returned.
            Call PostTransactionViewModel.SaveItemAsync()

        End If

    End Function

    ''' <summary>
    ''' Emails the payer a withdrawal or termination notice. Contact details come from the
    ''' service type, with fallbacks to company settings and the current user.
    ''' </summary>
    Private Async Function SendWithdrawalEmailAsync(PupilActivityViewModel As IPupilActivityViewModel) As Task
        ' Loads the debtor before the Debtor check below reads it.
        Await PupilActivityViewModel.LoadLookupDebtorAsync()

        Dim bSendWithdrawalEmail As Boolean
        Dim sWithdrawalEmailTxt As String

        Dim sTelNo As String = ""
        Dim sFromEmail As String
        Dim sEmailAddress As String
        Dim sFirstName As String
        Dim iContactReasonID As CommunicationInfoModel.CommunicationLinkTypeEnum
        Dim oContactReason As MessageContentTemplateModel.MessageContentTypeEnum
        Dim sReplyEmail As String

        'get some info depending on servicetype

        If PupilActivityViewModel.IsAuditionServiceType = True Then
            iContactReasonID = ContactActivityTypeEnum.AuditionWithdraw
            oContactReason = MessageContentTemplateModel.MessageContentTypeEnum.AuditionWithdrawal
            Dim AuditionApplicantViewModel As AuditionApplicantViewModel
            ' Each implicit cast in these branches throws unless the Is...ServiceType flag
            ' matches the concrete view model type.
            AuditionApplicantViewModel = PupilActivityViewModel
            ' Audition sets no enquiry number, so sTelNo stays "" and always falls back to the
            ' configuration.
            bSendWithdrawalEmail = AuditionApplicantViewModel.ServiceType_ServiceTypeLK.SendWithdrawalEmail
            sWithdrawalEmailTxt = AuditionApplicantViewModel.ServiceType_ServiceTypeLK.WithdrawalEmailText
            sFromEmail = AuditionApplicantViewModel.ServiceType_ServiceTypeLK.FromEmail
            sReplyEmail = AuditionApplicantViewModel.ServiceType_ServiceTypeLK.ReplyEmail

        ElseIf PupilActivityViewModel.IsExamSessionServiceType = True Then
            iContactReasonID = ContactActivityTypeEnum.ExamSessionWithdraw
            oContactReason = MessageContentTemplateModel.MessageContentTypeEnum.ExamSessionWithdrawal
            Dim ExamSessionApplicantViewModel As ExamSessionApplicantViewModel
            ExamSessionApplicantViewModel = PupilActivityViewModel
            bSendWithdrawalEmail = ExamSessionApplicantViewModel.ServiceType_ServiceTypeLK.SendWithdrawalEmail
            sWithdrawalEmailTxt = ExamSessionApplicantViewModel.ServiceType_ServiceTypeLK.WithdrawalEmailText
            sTelNo = ExamSessionApplicantViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo
            sFromEmail = ExamSessionApplicantViewModel.ServiceType_ServiceTypeLK.FromEmail
            sReplyEmail = ExamSessionApplicantViewModel.ServiceType_ServiceTypeLK.ReplyEmail

        ElseIf PupilActivityViewModel.IsGroupServiceType = True Then
            iContactReasonID = ContactActivityTypeEnum.GroupWithdraw
            oContactReason = MessageContentTemplateModel.MessageContentTypeEnum.GroupWithdrawal
            Dim GroupMemberViewModel As GroupMemberViewModel
            GroupMemberViewModel = PupilActivityViewModel
            sWithdrawalEmailTxt = GroupMemberViewModel.ServiceType_ServiceTypeLK.WithdrawalEmailText
            bSendWithdrawalEmail = GroupMemberViewModel.ServiceType_ServiceTypeLK.SendWithdrawalEmail
            sTelNo = GroupMemberViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo
            sFromEmail = GroupMemberViewModel.ServiceType_ServiceTypeLK.FromEmail
            sReplyEmail = GroupMemberViewModel.ServiceType_ServiceTypeLK.ReplyEmail

        ElseIf PupilActivityViewModel.IsStudyServiceType = True Then
            iContactReasonID = ContactActivityTypeEnum.StudyWithdraw
            oContactReason = MessageContentTemplateModel.MessageContentTypeEnum.StudyWithdrawal
            Dim StudyMemberViewModel As StudyMemberViewModel
            StudyMemberViewModel = PupilActivityViewModel
            sWithdrawalEmailTxt = StudyMemberViewModel.ServiceType_ServiceTypeLK.WithdrawalEmailText
            bSendWithdrawalEmail = StudyMemberViewModel.ServiceType_ServiceTypeLK.SendWithdrawalEmail
            sTelNo = StudyMemberViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo
            sFromEmail = StudyMemberViewModel.ServiceType_ServiceTypeLK.FromEmail
            sReplyEmail = StudyMemberViewModel.ServiceType_ServiceTypeLK.ReplyEmail

        ElseIf PupilActivityViewModel.IsDirectTuitionServiceType = True Then
            iContactReasonID = ContactActivityTypeEnum.TuitionWithdrawal
            oContactReason = MessageContentTemplateModel.MessageContentTypeEnum.TuitionWithdrawal
            Dim poDirectTuitionViewModel As TuitionApplicantViewModel
            poDirectTuitionViewModel = PupilActivityViewModel
            sWithdrawalEmailTxt = poDirectTuitionViewModel.ServiceType_ServiceTypeLK.WithdrawalEmailText
            bSendWithdrawalEmail = poDirectTuitionViewModel.ServiceType_ServiceTypeLK.SendWithdrawalEmail
            sTelNo = poDirectTuitionViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo
            sFromEmail = poDirectTuitionViewModel.ServiceType_ServiceTypeLK.FromEmail
            sReplyEmail = poDirectTuitionViewModel.ServiceType_ServiceTypeLK.ReplyEmail


        ElseIf PupilActivityViewModel.IsResourceHireServiceType = True Then
            ' Resource hire records the tuition withdrawal contact reason but uses the
            ' resource termination message template.
            iContactReasonID = ContactActivityTypeEnum.TuitionWithdrawal
            oContactReason = MessageContentTemplateModel.MessageContentTypeEnum.ResourceTermination
            Dim poResourceHireViewModel As HireViewModel
            poResourceHireViewModel = PupilActivityViewModel
            sWithdrawalEmailTxt = poResourceHireViewModel.ServiceType_ServiceTypeLK.WithdrawalEmailText
            bSendWithdrawalEmail = poResourceHireViewModel.ServiceType_ServiceTypeLK.SendWithdrawalEmail
            sTelNo = poResourceHireViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo
            sFromEmail = poResourceHireViewModel.ServiceType_ServiceTypeLK.FromEmail
            sReplyEmail = poResourceHireViewModel.ServiceType_ServiceTypeLK.ReplyEmail

        ElseIf PupilActivityViewModel.IsEventDelegateType = True Then
            iContactReasonID = ContactActivityTypeEnum.EventDelegateCancelBooking
            oContactReason = MessageContentTemplateModel.MessageContentTypeEnum.EventDelegateCancelBooking
            Dim EventDelegateViewModel As EventDelegateViewModel
            EventDelegateViewModel = PupilActivityViewModel
            sWithdrawalEmailTxt = EventDelegateViewModel.ServiceType_ServiceTypeLK.WithdrawalEmailText
            bSendWithdrawalEmail = EventDelegateViewModel.ServiceType_ServiceTypeLK.SendWithdrawalEmail
            sTelNo = EventDelegateViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo
            sFromEmail = EventDelegateViewModel.ServiceType_ServiceTypeLK.FromEmail
            sReplyEmail = EventDelegateViewModel.ServiceType_ServiceTypeLK.ReplyEmail

        Else

            ' Any other service type sends no email.
            Exit Function
        End If

        'only send email if set in customer/company configuration file
        If bSendWithdrawalEmail = True Then

            'get sent by name

            If PupilActivityViewModel.Debtor Is Nothing Then
                ' Without a debtor there is no one to email, so the method ends quietly.
                Exit Function

            Else
                'if no enquirytelno - try from current company/customer configuration file
                sTelNo = If(sTelNo = "", XperiosViewModel.CurrentConfiguration.EnquiryTelNo, sTelNo)

                'if no fromemail - try from current company/customer/user

                sFromEmail = If(sFromEmail = "",
                                        If(XperiosViewModel.CurrentConfiguration.FromEmail = "",
                                            DirectCast(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.Email,
                                            XperiosViewModel.CurrentConfiguration.FromEmail),
                                        sFromEmail)

                'if no replyemail - try from current customer configuration file

                sReplyEmail = If(sReplyEmail = "", XperiosViewModel.CurrentConfiguration.ReplyEmail, sReplyEmail)

                ' The debtor lookup must be loaded before its Email, FirstName, Title and
                ' LastName are read.
                Await PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.EnsureItemLoadedAsync(PupilActivityViewModel.DebtorViewModel.Debtor)
                Dim strOfBehalfOf = ""
                sEmailAddress = PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Email
                sFirstName = PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.FirstName
                ' A first name under two characters, such as "J" or "", is replaced by Title
                ' combined with LastName.
                If sFirstName.Length < 2 Then sFirstName = PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Title.CombineWithSpace(PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.LastName)

                ' A payer who is not the pupil gets " on behalf of <pupil FirstName> "
                ' appended, e.g. "withdrawal from <ActivityDsc> on behalf of <FirstName> ".
                If PupilActivityViewModel.Debtor <> PupilActivityViewModel.PupilID Then
                    strOfBehalfOf = " on behalf of " & PupilActivityViewModel.FirstName & " "
                End If

                'if has email address
                If sEmailAddress <> "" Then

                    'if a resourcehire activitytype - set activity title to TerminationOfHire
                    Dim ActivityTitle As String
                    ' Hire wording reads "termination of the hire of"; all other types read
                    ' "withdrawal from".
                    Dim sEnquiryText As String

                    If PupilActivityViewModel.IsResourceHireServiceType Then
                        ActivityTitle = "Termination of Hire for " & PupilActivityViewModel.ActivityDsc
                        sEnquiryText = "termination of the hire of " & PupilActivityViewModel.ActivityDsc & strOfBehalfOf
                    Else
                        ActivityTitle = "Withdrawal from " & PupilActivityViewModel.ActivityDsc
                        sEnquiryText = "withdrawal from " & PupilActivityViewModel.ActivityDsc & strOfBehalfOf
                    End If


                    ' Seven fields joined by "|", so each value's meaning is its position:
                    ' first name, enquiry text, email text, portal address, business name,
                    ' reply email, phone. Only the enquiry text has "|" replaced by "-". A "|"
                    ' in any other field adds an extra field.
                    Dim sParam = $"{sFirstName}|{sEnquiryText.Replace("|", "-")}|{sWithdrawalEmailTxt}|{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}|{XperiosViewModel.CurrentConfiguration.BusinessName}|{sReplyEmail}|{sTelNo}"

                    ' Records the email as a contact activity against both the pupil and the
                    ' debtor. The current user is recorded as sender.
                    Await Me.ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, sFromEmail, sEmailAddress, ActivityTitle, oContactReason, PupilActivityViewModel.PupilID, PupilActivityViewModel.Debtor, PupilActivityViewModel.ServiceType, sParam, iContactReasonID, PupilActivityViewModel.ActivityID, Nothing, Nothing)

                End If

            End If

        End If

    End Function

#End Region

End Class
