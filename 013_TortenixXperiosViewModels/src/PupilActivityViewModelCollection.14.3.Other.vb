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
    ''' For each study member, sends an offer and then the web link emails, choosing the debtor
    ''' first and the booker second as recipient.
    ''' </summary>
    Private Async Function PublishStudyMemberOfferEmailAsync(StudyMemberViewModelList As List(Of StudyMemberViewModel)) As Task

        'In this case send a system message instead of an email
        Dim Subject As String = "Selected for Principal's Late List"
        Dim Narrative As String = ""
        Dim HtmlEditFilename As String = "SendSystemMessage_ManualNote.html"

        For Each StudyMemberViewModel In StudyMemberViewModelList

            Dim SalutationUsed As String
            Dim Email As String

            'See if we have an email address
            If Not StudyMemberViewModel.DebtorViewModel Is Nothing AndAlso
            Not StudyMemberViewModel.DebtorID = StudyMemberViewModel.PupilID Then

                SalutationUsed = StudyMemberViewModel.DebtorViewModel.LKDebtorViewModel.FirstName
                Email = StudyMemberViewModel.DebtorViewModel.LKDebtorViewModel.Email

                If Email = "" Then

                    'just reset it to try and flag this off with the BookerEmail Address
                    Email = StudyMemberViewModel.BookerViewModel.LKBookerViewModel.Email

                    If Email = "" Then

                        ' With neither a debtor nor a booker address, this member is skipped
                        ' entirely.
                        Continue For

                    End If

                    'restore the pupil email address
                    SalutationUsed = StudyMemberViewModel.BookerViewModel.LKBookerViewModel.FirstName

                    'see if we can use the named Bookers
                    If SalutationUsed.Length < 2 Then SalutationUsed = StudyMemberViewModel.BookerViewModel.LKBookerViewModel.Title & " " & StudyMemberViewModel.BookerViewModel.LKBookerViewModel.LastName

                End If

            Else

                SalutationUsed = StudyMemberViewModel.BookerViewModel.LKBookerViewModel.FirstName
                Email = StudyMemberViewModel.BookerViewModel.LKBookerViewModel.Email

                ' A booker with no address means this member is skipped without sending or
                ' advancing progress.
                If Email = "" Then Continue For

                'see if we can use the named Bookers
                If SalutationUsed.Length < 2 Then SalutationUsed = StudyMemberViewModel.BookerViewModel.LKBookerViewModel.Title & " " & StudyMemberViewModel.BookerViewModel.LKBookerViewModel.LastName

            End If
            Dim StudyMemberSendOfferReplyContext = Await SendOfferEmailAsync(StudyMemberViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, StudyMemberViewModel.ServiceType_ServiceTypeLK.FromEmail, "", StudyMemberViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, SalutationUsed, "", Narrative, "", "", "", "", 621031, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, StudyMemberViewModel.DebtorID, StudyMemberViewModel.PupilID, StudyMemberViewModel.ActivityID, StudyMemberViewModel.DebtorID, Nothing)
            ' Progress advances once per member that reached sending. Members skipped by
            ' Continue For never advance it and get no web links.
            Me.RootViewModel.UpdateProgress += 1

            Dim WebLinkOfferReplyContext As ServerReplyContext

            ' Only Dev and Live assign the reply context. Any other DevFlag leaves it unset
            ' when IsSuccess is read below, so DevFlag is expected to be one of these two.
            Select Case BaseModel.DevFlag

                Case BaseModel.DevEnv.Dev
                    WebLinkOfferReplyContext = Await CreateWebLinkAsync(WebLinkContentIDEnum.DevStudyOfferLink, StudyMemberViewModel.StudyMemberID)

                Case BaseModel.DevEnv.Live
                    WebLinkOfferReplyContext = Await CreateWebLinkAsync(WebLinkContentIDEnum.ProdStudyOfferLink, StudyMemberViewModel.StudyMemberID)

            End Select

            ' The offer-link email goes only when the link was created. ActivityID must have a
            ' value, because .Value is read.
            If WebLinkOfferReplyContext.IsSuccess Then Await StudyMemberSendOfferReplyContext.WebLinkModel.PublishWebLinkRequestOfferEmailAsync(StudyMemberViewModel.DebtorID, StudyMemberViewModel.ActivityID.Value, StudyMemberViewModel.ServiceType, StudyMemberViewModel.ServiceType_ServiceTypeLK.SoftOfferPeriod, WebLinkOfferReplyContext.WebLinkModel, Nothing)

            ' This request email is sent whether or not the web link was created.
            Await StudyMemberSendOfferReplyContext.WebLinkModel.PublishWebLinkRequestEmailAsync(StudyMemberViewModel.DebtorID, StudyMemberViewModel.ActivityID.Value, StudyMemberViewModel.ServiceType, StudyMemberViewModel.ServiceType_ServiceTypeLK.SoftOfferPeriod, Nothing)

        Next

    End Function

End Class
