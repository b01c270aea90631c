Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel

    Public Async Function PublishHireRequestAcceptanceEmailAsync(HireViewModel As HireViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String
        Dim MessageGuid As Guid
        Dim SalutationUsed As String

        If Not HireViewModel.Debtor Is Nothing Then

            ' When Debtor is set, DebtorViewModel and its lookup must already be loaded,
            ' because they are read without a check.
            Email = HireViewModel.DebtorViewModel.LKDebtorViewModel.Email
            SalutationUsed = HireViewModel.DebtorViewModel.LKDebtorViewModel.FirstName

            If SalutationUsed.Length < 2 Then SalutationUsed = HireViewModel.DebtorViewModel.LKDebtorViewModel.Title & " " & HireViewModel.DebtorViewModel.LKDebtorViewModel.LastName

        End If


        ' If Debtor is Nothing, Email is never assigned and compares equal to "", so no email
        ' is sent.
        If Not Email = "" Then

            Dim HireSendOfferReplyContext = Await SendOfferEmailAsync(HireViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, HireViewModel.ServiceType_ServiceTypeLK.FromEmail, "", HireViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, SalutationUsed, "", HireViewModel.Narrative, "", "", "", "", 140009, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, HireViewModel.ServiceType, HireViewModel.PupilID, HireViewModel.ActivityID, HireViewModel.ServiceType, Nothing)

        End If

    End Function

    ''' <summary>
    ''' Sends an assignment notice to the billing contact, only when Debtor is set.
    ''' </summary>
    Public Async Function PublishAssignmentEmailAsync(HireViewModel As HireViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String
        Dim MessageGuid As Guid
        Dim SalutationUsed As String

        If Not HireViewModel.Debtor Is Nothing Then

            Email = HireViewModel.BillingEmail
            SalutationUsed = HireViewModel.BillingFirstName

            ' The fallback takes the title from the debtor lookup but the surname from the
            ' billing details.
            If SalutationUsed.Length < 2 Then SalutationUsed = HireViewModel.DebtorViewModel.LKDebtorViewModel.Title & " " & HireViewModel.BillingLastName

        End If

        ' String.Format turns a Nothing narrative into "", so the email always receives a
        ' string.
        Dim Narrative As String = String.Format("{0}", HireViewModel.Narrative)

        If Not Email = "" Then

            Dim HireSendOfferReplyContext = Await SendOfferEmailAsync(HireViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, HireViewModel.ServiceType_ServiceTypeLK.FromEmail, "", HireViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, SalutationUsed, "", Narrative, "", "", "", "", 113003, MessageContentTemplateModel.MessageContentTypeEnum.SendNotificationEmail, False, HireViewModel.Debtor, HireViewModel.PupilID, HireViewModel.ActivityID, HireViewModel.ServiceType, Nothing)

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

    ''' <summary>
    ''' An event offer goes only when an address is held, a debtor is set and the delegate is
    ''' also the booker.
    ''' </summary>
    Public Async Function PublishEventOfferEmailAsync(EventDelegateViewModel As EventDelegateViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String = EventDelegateViewModel.Email
        Dim MessageGuid As Guid

        'In this case send EventDelegateViewModel to the correct pupil and EventDelegate and then the debtor depending on their availability

        If Not Email = "" AndAlso Not EventDelegateViewModel.Debtor Is Nothing AndAlso
            EventDelegateViewModel.Delegate = EventDelegateViewModel.Booker Then

            Dim EventDelegateSendOfferReplyContext = Await SendOfferEmailAsync(EventDelegateViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, EventDelegateViewModel.ServiceType_ServiceTypeLK.FromEmail, "", EventDelegateViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, EventDelegateViewModel.FirstName, "", EventDelegateViewModel.Narrative, "", "", "", "", 100012, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, EventDelegateViewModel.PupilID, EventDelegateViewModel.ServiceType, EventDelegateViewModel.ActivityID, EventDelegateViewModel.Debtor, Nothing)

        End If

    End Function

    ''' <summary>
    ''' Builds and records a withdrawal-rejected email for the booker, or for the debtor when
    ''' there is no booker, and advances progress once.
    ''' </summary>
    Public Async Function PublishWithdrawalRejectedEmailAsync(PupilActivityViewModel As IPupilActivityViewModel, RejectReason As String) As Task

        Dim ServiceTypeID As Integer
        Dim RecipientID As Guid
        Dim EnquiryTelNo As String
        Dim FromEmail As String
        Dim ReplyEmail As String
        Dim Email As String
        Dim SalutationUsed As String
        Dim Subject As String, By As String

        Dim MessageContentID As Integer

        EnquiryTelNo = If(PupilActivityViewModel.LKServiceTypeViewModel.EnquiryTelNo = "", XperiosViewModel.CurrentConfiguration.EnquiryTelNo, PupilActivityViewModel.LKServiceTypeViewModel.EnquiryTelNo)
        ' Later branches overwrite these three with the service type's own values, empty or
        ' not, so this fallback to the configuration and then to the current user's contact
        ' email only survives for auditions.
        FromEmail = If(PupilActivityViewModel.LKServiceTypeViewModel.FromEmail = "", If(XperiosViewModel.CurrentConfiguration.FromEmail = "", CType(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail), PupilActivityViewModel.LKServiceTypeViewModel.FromEmail)
        ReplyEmail = If(PupilActivityViewModel.LKServiceTypeViewModel.ReplyEmail = "", XperiosViewModel.CurrentConfiguration.ReplyEmail, PupilActivityViewModel.LKServiceTypeViewModel.ReplyEmail)

        Dim On_Behalf_Of As String = ""

        Subject = "Withdrawal Request Rejected for " & PupilActivityViewModel.Narrative

        ' The booker takes precedence over the debtor. One of the two must have a value,
        ' because Debtor.Value throws when the nullable is empty.
        If PupilActivityViewModel.Booker.HasValue Then

            RecipientID = PupilActivityViewModel.Booker.Value

            ' The booker lookup must be loaded before its view model is read below.
            Await PupilActivityViewModel.LoadLookupBookerAsync

            'Check the ContactMode
            Email = PupilActivityViewModel.BookerViewModel.LKBookerViewModel.Email
            SalutationUsed = PupilActivityViewModel.BookerViewModel.LKBookerViewModel.FirstName

            If SalutationUsed.Length < 2 Then SalutationUsed = PupilActivityViewModel.BookerViewModel.LKBookerViewModel.Title & " " & PupilActivityViewModel.BookerViewModel.LKBookerViewModel.LastName

            'Check if the date then on behalf off?
            If PupilActivityViewModel.Booker <> PupilActivityViewModel.PupilID Then

                'Change the salutationused to on behalf of pupil firstName 
                On_Behalf_Of = "on behalf of " & PupilActivityViewModel.FirstName & " "

            End If

        Else

            RecipientID = PupilActivityViewModel.Debtor.Value

            ' The debtor lookup must be loaded before its view model is read below.
            Await PupilActivityViewModel.LoadLookupDebtorAsync

            'Check the ContactMode
            Email = PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Email
            SalutationUsed = PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.FirstName

            If SalutationUsed.Length < 2 Then SalutationUsed = PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Title & " " & PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.LastName

            'Check if the date then on behalf off?
            If PupilActivityViewModel.Debtor <> PupilActivityViewModel.PupilID Then

                'Change the salutationused to on behalf of pupil firstName 
                On_Behalf_Of = "on behalf of " & PupilActivityViewModel.FirstName & " "

            End If

        End If

        ' The first matching flag wins, so the order of these checks matters. An unrecognised
        ' type leaves through Exit Function before any email is sent or progress is advanced.
        If PupilActivityViewModel.IsAuditionServiceType Then

            ServiceTypeID = ServiceTypeEnum.Audition
            Dim ContactMode As Boolean = CType(PupilActivityViewModel, AuditionApplicantViewModel).ServiceType_ServiceTypeLK.SendWithdrawalEmail

            MessageContentID = 111003

        ElseIf PupilActivityViewModel.IsExamSessionServiceType Then

            ServiceTypeID = ServiceTypeEnum.ExamSession

            With CType(PupilActivityViewModel, ExamSessionApplicantViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With
            MessageContentID = 113003

        ElseIf PupilActivityViewModel.IsGroupServiceType Then

            ServiceTypeID = ServiceTypeEnum.Group

            With CType(PupilActivityViewModel, GroupMemberViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = 130050

        ElseIf PupilActivityViewModel.IsStudyServiceType Then

            ServiceTypeID = ServiceTypeEnum.Study

            With CType(PupilActivityViewModel, StudyMemberViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = 110027

        ElseIf PupilActivityViewModel.IsDirectTuitionServiceType Then

            ServiceTypeID = ServiceTypeEnum.DirectTuition

            With CType(PupilActivityViewModel, TuitionApplicantViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = 115100

        ElseIf PupilActivityViewModel.IsResourceHireServiceType Then

            ServiceTypeID = ServiceTypeEnum.DirectTuition

            With CType(PupilActivityViewModel, HireViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = 140038

        ElseIf PupilActivityViewModel.IsEventDelegateType Then

            ServiceTypeID = ServiceTypeEnum.Event

            With CType(PupilActivityViewModel, HireViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = 112003

        Else

            Exit Function

        End If

        Dim DateToDisplay As String = String.Format("{0:dd-MMM-yy}", DateTime.Now.AddDays(5))

        'Send the email and see if the email is published

        If Email <> "" Then

            ' The link is the portal address followed by "/Admin/weblink/" and the customer
            ' ID, for example CustomerID 42 gives ".../Admin/weblink/42".
            Dim SignonLink As String = String.Format("{0}/Admin/weblink/{1}", WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix), XperiosViewModel.CurrentCustomerModel.CustomerID.ToString)
            ' The eight fields are joined with "|" in a fixed order: salutation, on-behalf
            ' text, narrative, reason, link, business name, reply address, telephone. A "|"
            ' inside any value, such as the reject reason, would shift every later field for
            ' anything that splits on "|".
            By = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}", SalutationUsed, On_Behalf_Of, PupilActivityViewModel.Narrative, RejectReason, SignonLink, XperiosViewModel.CurrentConfiguration.BusinessName, ReplyEmail, EnquiryTelNo)

            ' MessageContentID is cast straight to the template enum. PupilID must have a
            ' value, because .Value is read.
            Dim ActivityContactMessageContext = Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, FromEmail, Email, Subject, CType(MessageContentID, MessageContentTemplateModel.MessageContentTypeEnum), PupilActivityViewModel.PupilID.Value, RecipientID, PupilActivityViewModel.ServiceType, By, ServiceTypeID, PupilActivityViewModel.ActivityID, Nothing, Nothing)

        Else

            ' With no address, the user is told and no contact activity is recorded, but
            ' progress still advances below.
            BaseViewModel.DisplayMessage("Send Withdrawal Rejected", $"Please note an email informing {SalutationUsed} of the Withdrawal Rejected email cannot be sent as an email address is not held")

        End If

        ' Progress advances once for every call that reached a recognised service type,
        ' whether or not an email went out.
        Me.RootViewModel.UpdateProgress += 1

    End Function


End Class
