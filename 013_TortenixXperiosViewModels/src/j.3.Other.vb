Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection

    ''' <summary>
    ''' Publish the SendOfferEmail method via the use by relevant webapps.
    ''' this routine will be called multiple times and equate to the number of proposed pupils
    ''' in the case of pupil activities, there will be at least one record
    ''' </summary>
    Public Async Function PublishTuitionOfferEmailAsync(TuitionApplicantViewModel As TuitionApplicantViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String = TuitionApplicantViewModel.Email
        Dim MessageGuid As Guid

        ' An offer goes only when an address is held and a debtor is set. The activity and
        ' debtor IDs are passed with it.
        If Not Email = "" AndAlso Not TuitionApplicantViewModel.Debtor Is Nothing Then

            Dim TuitionApplicantSendOfferReplyContext = Await SendOfferEmailAsync(TuitionApplicantViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, TuitionApplicantViewModel.ServiceType_ServiceTypeLK.FromEmail, "", TuitionApplicantViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, TuitionApplicantViewModel.FirstName, "", TuitionApplicantViewModel.Narrative, "", "", "", "", 111013, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, TuitionApplicantViewModel.PupilID, TuitionApplicantViewModel.ServiceType, TuitionApplicantViewModel.ActivityID, TuitionApplicantViewModel.DebtorCustomerUserID, Nothing)

        ElseIf Not Email = "" AndAlso Not TuitionApplicantViewModel.Booker Is Nothing AndAlso
            TuitionApplicantViewModel.PupilID = TuitionApplicantViewModel.Booker Then

            ' When there is no debtor but the pupil is their own booker, the offer still goes,
            ' but without the activity or debtor IDs.
            Dim TuitionApplicantSendOfferReplyContext = Await SendOfferEmailAsync(TuitionApplicantViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, TuitionApplicantViewModel.ServiceType_ServiceTypeLK.FromEmail, "", TuitionApplicantViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, TuitionApplicantViewModel.FirstName, "", TuitionApplicantViewModel.Narrative, "", "", "", "", 111013, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, TuitionApplicantViewModel.PupilID, TuitionApplicantViewModel.ServiceType, Nothing, Nothing, Nothing)

        End If

    End Function

    ''' <summary>
    ''' Publish the SendOfferEmail method via the use by relevant webapps.
    ''' this routine will be called multiple times and equate to the number of proposed pupils
    ''' in the case of pupil activities, there will be at least one record
    ''' </summary>
    Public Async Function PublishTuitionScheduledEmailAsync(TuitionApplicantViewModel As TuitionApplicantViewModel) As Task
        'see if an email address is held and if so

        If TuitionApplicantViewModel.Debtor Is Nothing Then Exit Function

        ' Any applicant without a debtor was already turned away above, even if an address is
        ' held.
        Dim Email As String = TuitionApplicantViewModel.Email
        Dim MessageGuid As Guid

        If Not Email = "" Then

            Dim TuitionApplicantSendOfferReplyContext = Await SendOfferEmailAsync(TuitionApplicantViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, TuitionApplicantViewModel.ServiceType_ServiceTypeLK.FromEmail, "", TuitionApplicantViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, TuitionApplicantViewModel.FirstName, "", TuitionApplicantViewModel.Narrative, "", "", "", "", 115100, MessageContentTemplateModel.MessageContentTypeEnum.SendScheduledEmail, False, TuitionApplicantViewModel.PupilID, TuitionApplicantViewModel.ServiceType, TuitionApplicantViewModel.ActivityID, TuitionApplicantViewModel.DebtorCustomerUserID, Nothing)

        End If

    End Function

    ''' <summary>
    ''' Sends a group offer to the member's own address, only when an address is held and the
    ''' debtor view model is loaded.
    ''' </summary>
    Public Async Function PublishGroupMemberOfferEmailAsync(GroupMemberViewModel As GroupMemberViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String = GroupMemberViewModel.Email
        Dim MessageGuid As Guid

        'In this case send GroupMemberViewModel to the correct pupil and resource and then the debtor depending on their availability

        If Not Email = "" AndAlso Not GroupMemberViewModel.DebtorViewModel Is Nothing Then

            Dim GroupMemberSendOfferReplyContext = Await SendOfferEmailAsync(GroupMemberViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, GroupMemberViewModel.ServiceType_ServiceTypeLK.FromEmail, "", GroupMemberViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, GroupMemberViewModel.FirstName, "", GroupMemberViewModel.Narrative, "", "", "", "", 130004, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, GroupMemberViewModel.PupilID, GroupMemberViewModel.ServiceType, GroupMemberViewModel.ActivityID, GroupMemberViewModel.DebtorID, Nothing)

        End If

    End Function

    ''' <summary>
    ''' Sends an acceptance to the debtor if loaded, otherwise to the pupil, using a salutation
    ''' built from that contact's lookup.
    ''' </summary>
    Public Async Function PublishGroupMemberAcceptanceEmailAsync(GroupMemberViewModel As GroupMemberViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String
        Dim MessageGuid As Guid
        Dim SalutationUsed As String

        ' The debtor is preferred over the pupil. If neither view model is loaded, Email stays
        ' Nothing, which VB compares equal to "", so nothing is sent.
        If Not GroupMemberViewModel.DebtorViewModel Is Nothing Then

            Email = GroupMemberViewModel.DebtorViewModel.LKDebtorViewModel.Email
            SalutationUsed = GroupMemberViewModel.DebtorViewModel.LKDebtorViewModel.FirstName

            ' A first name shorter than 2 characters, such as an initial or an empty string,
            ' is replaced by title and surname, for example "Mr" & " " & "Smith" gives "Mr
            ' Smith". FirstName must not be Nothing, because its Length is read.
            If SalutationUsed.Length < 2 Then SalutationUsed = GroupMemberViewModel.DebtorViewModel.LKDebtorViewModel.Title & " " & GroupMemberViewModel.DebtorViewModel.LKDebtorViewModel.LastName

        ElseIf Not GroupMemberViewModel.PupilViewModel Is Nothing Then

            Email = GroupMemberViewModel.PupilViewModel.LKPupilViewModel.Email
            SalutationUsed = GroupMemberViewModel.PupilViewModel.LKPupilViewModel.FirstName

            If SalutationUsed.Length < 2 Then SalutationUsed = GroupMemberViewModel.PupilViewModel.LKPupilViewModel.Title & " " & GroupMemberViewModel.PupilViewModel.LKPupilViewModel.LastName

        End If

        If Not Email = "" Then

            Dim GroupMemberSendOfferReplyContext = Await SendOfferEmailAsync(GroupMemberViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, GroupMemberViewModel.ServiceType_ServiceTypeLK.FromEmail, "", GroupMemberViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, SalutationUsed, "", GroupMemberViewModel.Narrative, "", "", "", "", 130004, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, GroupMemberViewModel.DebtorID, GroupMemberViewModel.ServiceType, GroupMemberViewModel.ActivityID, GroupMemberViewModel.DebtorID, Nothing)

        End If

    End Function

    Public Async Function PublishHireOfferEmailAsync(HireViewModel As HireViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String = HireViewModel.Email
        Dim MessageGuid As Guid

        'In this case send HireViewModel to the correct pupil and resource and then the debtor depending on their availability

        If Not Email = "" AndAlso Not HireViewModel.Debtor Is Nothing Then

            Dim HireSendOfferReplyContext = Await SendOfferEmailAsync(HireViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, HireViewModel.ServiceType_ServiceTypeLK.FromEmail, "", HireViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, HireViewModel.FirstName, "", HireViewModel.Narrative, "", "", "", "", 140009, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, HireViewModel.PupilID, HireViewModel.ServiceType, HireViewModel.ActivityID, HireViewModel.Debtor, Nothing)

        End If

    End Function

    ''' <summary>
    ''' Sends to the billing address with no debtor check. An empty billing address sends
    ''' nothing.
    ''' </summary>
    Public Async Function PublishHireAcceptanceEmailAsync(HireViewModel As HireViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String = HireViewModel.BillingEmail
        Dim MessageGuid As Guid

        'In this case send HireViewModel to the correct pupil and resource and then the debtor depending on their availability

        If Not Email = "" Then

            Dim HireSendOfferReplyContext = Await SendOfferEmailAsync(HireViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, HireViewModel.ServiceType_ServiceTypeLK.FromEmail, "", HireViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, HireViewModel.FirstName, "", HireViewModel.Narrative, "", "", "", "", 140038, MessageContentTemplateModel.MessageContentTypeEnum.SendScheduledEmail, False, HireViewModel.ServiceType, HireViewModel.PupilID, HireViewModel.ActivityID, HireViewModel.ServiceType, Nothing)

        End If

    End Function


End Class
