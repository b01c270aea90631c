Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PupilActivityViewModelCollection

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

End Class
