Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection

    ''' <summary>
    ''' Records an offer, acceptance or notice email of a pupil activity as a contact activity (the
    ''' mail path SendPupilActivityEmailAsync takes): to Email, about ContactID's activity
    ''' (ActivityID of ServiceType), kept against RecipientID. The template and link come from the
    ''' message (MessageContentID; OfferEmailTemplate), the subject from the template with the
    ''' narrative. Empty telephone, sender and reply addresses, portal link and business name take
    ''' the configuration's (and the current user's address for the sender). The substitution
    ''' values go in the order SendPupilActivityEmailAsync uses: salutation, on-behalf text,
    ''' narrative, close date (left out when empty), portal link, business name, reply address,
    ''' telephone, then AdditionalText when given. FromName is the sender's name, which the contact
    ''' activity does not keep. A Scheduled email waits for ScheduledDateTime.
    ''' </summary>
    Friend Async Function SendOfferEmailAsync(EnquiryTelNo As String, FromEmail As String, FromName As String, ReplyEmail As String, Email As String,
                                               Salutation As String, OnBehalfOf As String, Narrative As String,
                                               CloseDate As String, PortalLink As String, BusinessName As String, AdditionalText As String,
                                               MessageContentID As Integer, MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum, Scheduled As Boolean,
                                               ContactID As Guid?, ServiceType As Guid?, ActivityID As Guid?, RecipientID As Guid?, ScheduledDateTime As Date?) As Task(Of ServerReplyContext)

        Dim LinkType As CommunicationInfoModel.CommunicationLinkTypeEnum
        Dim Template = OfferEmailTemplate(MessageContentID, MessageContentType, LinkType)

        If EnquiryTelNo = "" Then EnquiryTelNo = XperiosViewModel.CurrentConfiguration.EnquiryTelNo
        If FromEmail = "" Then FromEmail = If(XperiosViewModel.CurrentConfiguration.FromEmail = "", CType(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail)
        If ReplyEmail = "" Then ReplyEmail = XperiosViewModel.CurrentConfiguration.ReplyEmail
        If PortalLink = "" Then PortalLink = WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)
        If BusinessName = "" Then BusinessName = XperiosViewModel.CurrentConfiguration.BusinessName

        Dim Values As New List(Of String) From {Salutation, OnBehalfOf, Narrative}
        If CloseDate <> "" Then Values.Add(CloseDate)
        Values.AddRange({PortalLink, BusinessName, ReplyEmail, EnquiryTelNo})
        If AdditionalText <> "" Then Values.Add(AdditionalText)

        Dim Subject As String = Template.GetEnumDescription() & " for " & Narrative

        Return Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, FromEmail, Email, Subject, Template, ContactID.GetValueOrDefault, RecipientID, ServiceType, String.Join("|", Values), LinkType, ActivityID, If(Scheduled, ScheduledDateTime, Nothing), Nothing)

    End Function

    ''' <summary>
    ''' The template and link of an offer email's message: the messages the pupil activities send
    ''' (tuition offer and schedule, group offer, hire acceptance request, acceptance and
    ''' assignment, study and event offers) take this program's templates; any other message
    ''' sends the kind it names.
    ''' </summary>
    Private Shared Function OfferEmailTemplate(MessageContentID As Integer, MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum, ByRef LinkType As CommunicationInfoModel.CommunicationLinkTypeEnum) As MessageContentTemplateModel.MessageContentTypeEnum
        Select Case MessageContentID
            Case 111013
                LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.TuitionOffer
                Return MessageContentTemplateModel.MessageContentTypeEnum.TuitionOffer
            Case 115100
                LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.TuitionScheduled
                Return MessageContentTemplateModel.MessageContentTypeEnum.TuitionScheduled
            Case 130004
                LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.GroupOffer
                Return MessageContentTemplateModel.MessageContentTypeEnum.GroupOffer
            Case 140009
                LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.HireRequestAcceptance
                Return MessageContentTemplateModel.MessageContentTypeEnum.HireRequestAcceptance
            Case 140038
                LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.HireAcceptance
                Return MessageContentTemplateModel.MessageContentTypeEnum.HireAcceptance
            Case 113003
                LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.HireAssignment
                Return MessageContentTemplateModel.MessageContentTypeEnum.HireAssignment
            Case 621031
                LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.StudyMemberInvite
                Return MessageContentTemplateModel.MessageContentTypeEnum.StudyOffer
            Case 100012
                LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.EventOffer
                Return MessageContentTemplateModel.MessageContentTypeEnum.EventOffer
            Case Else
                LinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.None
                Return MessageContentType
        End Select
    End Function

End Class
