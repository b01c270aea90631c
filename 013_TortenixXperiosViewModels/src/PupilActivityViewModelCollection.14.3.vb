' Sends emails about pupil activities such as hires, event places and withdrawals. The hire and
' event-delegate methods take a recipient address and salutation from the view model and its
' lookups, then pass a fixed template number and message type to SendOfferEmailAsync.
' SendPupilActivityEmailAsync and PublishWithdrawalRejectedEmailAsync work differently: they work
' out the telephone, sender and reply details with fallbacks to the current configuration, join
' the template values into one pipe-separated string and record it through
' ContactActivityViewModelCollection.AddContactActivityViewModelAsync. A salutation falls back
' from the first name to title plus last name whenever the first name has fewer than two
' characters. No email goes out when the chosen address is empty.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel

    ''' <summary>
    ''' Emails the hire's debtor, using the address and names held on the debtor lookup, and sends
    ''' nothing when the hire has no debtor.
    ''' </summary>
    Public Async Function PublishHireRequestAcceptanceEmailAsync(HireViewModel As HireViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String
        Dim MessageGuid As Guid
        Dim SalutationUsed As String

        ' Without a debtor, Email stays Nothing. VB's = operator treats Nothing as equal to "", so
        ' the send below is skipped rather than failing.
        If Not HireViewModel.Debtor Is Nothing Then

            ' When Debtor is set, DebtorViewModel and its lookup are read without a check, so
            ' they are loaded first.
            Await HireViewModel.LoadLookupDebtorAsync()
            Email = HireViewModel.DebtorViewModel.LKDebtorViewModel.Email
            SalutationUsed = HireViewModel.DebtorViewModel.LKDebtorViewModel.FirstName

            ' For example, a first name "J" with title "Ms" and last name "Lee" gives the
            ' salutation "Ms Lee". An exactly two-letter first name is kept.
            If SalutationUsed.Length < 2 Then SalutationUsed = HireViewModel.DebtorViewModel.LKDebtorViewModel.Title & " " & HireViewModel.DebtorViewModel.LKDebtorViewModel.LastName

        End If


        If Not Email = "" Then

            ' Uses template 140009 with the SendOfferEmail type. The hire's service type lookup
            ' supplies the enquiry telephone, sender and reply addresses, and the unused text
            ' slots are filled with empty strings.
            Dim HireSendOfferReplyContext = Await SendOfferEmailAsync(HireViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, HireViewModel.ServiceType_ServiceTypeLK.FromEmail, "", HireViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, SalutationUsed, "", HireViewModel.Narrative, "", "", "", "", 140009, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, HireViewModel.PupilID, HireViewModel.ServiceType, HireViewModel.ActivityID, HireViewModel.Debtor, Nothing)

        End If

    End Function

    ''' <summary>
    ''' Unlike the request acceptance, this reads the hire's billing email and first name directly.
    ''' It loads no debtor lookup and applies no short-name fallback, so a one-letter first name is
    ''' used as it is.
    ''' </summary>
    Public Async Function PublishHireAcceptanceEmailAsync(HireViewModel As HireViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String = HireViewModel.BillingEmail
        Dim MessageGuid As Guid

        'In this case send HireViewModel to the correct pupil and resource and then the debtor depending on their availability

        If Not Email = "" Then

            ' Uses template 140038 with the SendScheduledEmail type. The other arguments follow
            ' the same positional layout as the other hire emails.
            Dim HireSendOfferReplyContext = Await SendOfferEmailAsync(HireViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, HireViewModel.ServiceType_ServiceTypeLK.FromEmail, "", HireViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, HireViewModel.FirstName, "", HireViewModel.Narrative, "", "", "", "", 140038, MessageContentTemplateModel.MessageContentTypeEnum.SendScheduledEmail, False, HireViewModel.PupilID, HireViewModel.ServiceType, HireViewModel.ActivityID, HireViewModel.Debtor, Nothing)

        End If

    End Function

    ''' <summary>
    ''' Uses the billing fields, but only when a debtor is set. With no debtor, Email stays Nothing
    ''' and the send is skipped.
    ''' </summary>
    Public Async Function PublishAssignmentEmailAsync(HireViewModel As HireViewModel) As Task
        'see if an email address is held and if so
        Dim Email As String
        Dim MessageGuid As Guid
        Dim SalutationUsed As String

        If Not HireViewModel.Debtor Is Nothing Then

            ' The billing details are the debtor's, read from its lookup, which is loaded first.
            Await HireViewModel.LoadLookupDebtorAsync()
            Email = HireViewModel.BillingEmail
            SalutationUsed = HireViewModel.BillingFirstName

            ' The fallback combines the debtor lookup's title with the billing last name. For
            ' example, billing first name "A", title "Dr" and billing last name "Khan" give "Dr
            ' Khan".
            If SalutationUsed.Length < 2 Then SalutationUsed = HireViewModel.DebtorViewModel.LKDebtorViewModel.Title & " " & HireViewModel.BillingLastName

        End If

        ' String.Format writes a Nothing narrative as an empty string, so the value passed on is
        ' never Nothing.
        Dim Narrative As String = String.Format("{0}", HireViewModel.Narrative)

        If Not Email = "" Then

            ' Uses template 113003 with the SendNotificationEmail type.
            Dim HireSendOfferReplyContext = Await SendOfferEmailAsync(HireViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, HireViewModel.ServiceType_ServiceTypeLK.FromEmail, "", HireViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, SalutationUsed, "", Narrative, "", "", "", "", 113003, MessageContentTemplateModel.MessageContentTypeEnum.SendNotificationEmail, False, HireViewModel.PupilID, HireViewModel.ServiceType, HireViewModel.ActivityID, HireViewModel.Debtor, Nothing)

        End If


    End Function

    ''' <summary>
    ''' Emails the event delegate only when three things hold: an address is held, a debtor is set,
    ''' and the delegate equals the booker.
    ''' </summary>
    Public Async Function PublishEventOfferEmailAsync(EventDelegateViewModel As EventDelegateViewModel) As Task
        'see if an email address is held and if so
        ' The delegate's own address is read from the pupil lookup, which is loaded first.
        Await EventDelegateViewModel.EnsurePupilID_PupilLKLoadedAsync()
        ' The address is read after the pupil lookup has been loaded, so the delegate's own email
        ' comes from that lookup.
        Dim Email As String = EventDelegateViewModel.Email
        Dim MessageGuid As Guid

        'In this case send EventDelegateViewModel to the correct pupil and EventDelegate and then the debtor depending on their availability

        If Not Email = "" AndAlso Not EventDelegateViewModel.Debtor Is Nothing AndAlso
            EventDelegateViewModel.Delegate = EventDelegateViewModel.Booker Then

            ' Uses template 100012 with the SendOfferEmail type and the delegate's first name as
            ' the salutation, with no short-name fallback.
            Dim EventDelegateSendOfferReplyContext = Await SendOfferEmailAsync(EventDelegateViewModel.ServiceType_ServiceTypeLK.EnquiryTelNo, EventDelegateViewModel.ServiceType_ServiceTypeLK.FromEmail, "", EventDelegateViewModel.ServiceType_ServiceTypeLK.ReplyEmail, Email, EventDelegateViewModel.FirstName, "", EventDelegateViewModel.Narrative, "", "", "", "", 100012, MessageContentTemplateModel.MessageContentTypeEnum.SendOfferEmail, False, EventDelegateViewModel.PupilID, EventDelegateViewModel.ServiceType, EventDelegateViewModel.ActivityID, EventDelegateViewModel.Debtor, Nothing)

        End If

    End Function

    ''' <summary>
    ''' Records an email to the debtor (ToDebtor) or the booker of a pupil activity as a contact
    ''' activity, with the values in the order PublishWithdrawalRejectedEmailAsync uses:
    ''' salutation, on-behalf text, narrative, close date (left out when Nothing), portal link,
    ''' business name, reply address, telephone. Returns False when the recipient holds no address.
    ''' </summary>
    Friend Async Function SendPupilActivityEmailAsync(PupilActivityViewModel As IPupilActivityViewModel, ToDebtor As Boolean, Subject As String, MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum, LinkType As CommunicationInfoModel.CommunicationLinkTypeEnum, CloseDate As String) As Task(Of Boolean)

        Dim RecipientID As Guid
        Dim Email As String
        Dim SalutationUsed As String
        Dim On_Behalf_Of As String = ""

        ' Each contact value is the service type lookup's own value when it is non-empty;
        ' otherwise the current configuration's value is used.
        Dim EnquiryTelNo As String = If(PupilActivityViewModel.LKServiceTypeViewModel.EnquiryTelNo = "", XperiosViewModel.CurrentConfiguration.EnquiryTelNo, PupilActivityViewModel.LKServiceTypeViewModel.EnquiryTelNo)
        ' The sender address falls back twice: service type, then configuration, then the current
        ' user's contact email. That last step casts CurrentUserModel to ContactBaseModel, and
        ' CType throws if the object is not one.
        Dim FromEmail As String = If(PupilActivityViewModel.LKServiceTypeViewModel.FromEmail = "", If(XperiosViewModel.CurrentConfiguration.FromEmail = "", CType(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail), PupilActivityViewModel.LKServiceTypeViewModel.FromEmail)
        Dim ReplyEmail As String = If(PupilActivityViewModel.LKServiceTypeViewModel.ReplyEmail = "", XperiosViewModel.CurrentConfiguration.ReplyEmail, PupilActivityViewModel.LKServiceTypeViewModel.ReplyEmail)

        If ToDebtor Then

            ' Reading .Value needs the Debtor to be set when ToDebtor is True. An empty nullable
            ' throws here, before any lookup is loaded.
            RecipientID = PupilActivityViewModel.Debtor.Value

            Await PupilActivityViewModel.LoadLookupDebtorAsync

            Email = PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Email
            SalutationUsed = PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.FirstName

            If SalutationUsed.Length < 2 Then SalutationUsed = PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Title & " " & PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.LastName

        Else

            ' Likewise, Booker must be set when ToDebtor is False.
            RecipientID = PupilActivityViewModel.Booker.Value

            Await PupilActivityViewModel.LoadLookupBookerAsync

            Email = PupilActivityViewModel.BookerViewModel.LKBookerViewModel.Email
            SalutationUsed = PupilActivityViewModel.BookerViewModel.LKBookerViewModel.FirstName

            If SalutationUsed.Length < 2 Then SalutationUsed = PupilActivityViewModel.BookerViewModel.LKBookerViewModel.Title & " " & PupilActivityViewModel.BookerViewModel.LKBookerViewModel.LastName

        End If

        ' An empty or Nothing address records nothing, and the caller gets False so it can react.
        If Email = "" Then Return False

        ' When the recipient is not the pupil, the on-behalf text names the pupil. For example, a
        ' pupil first name "Amy" gives "on behalf of Amy ", with the trailing space kept.
        If RecipientID <> PupilActivityViewModel.PupilID Then On_Behalf_Of = "on behalf of " & PupilActivityViewModel.FirstName & " "

        ' The portal address depends on whether the proxy is on live or test and on the current
        ' customer's prefix.
        Dim PortalLink As String = WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)

        ' A CloseDate of Nothing gives seven fields; any other value gives eight, with CloseDate
        ' fourth after the narrative. An empty-string CloseDate still counts as present and adds
        ' an empty field.
        Dim By As String = If(CloseDate Is Nothing,
            String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}", SalutationUsed, On_Behalf_Of, PupilActivityViewModel.Narrative, PortalLink, XperiosViewModel.CurrentConfiguration.BusinessName, ReplyEmail, EnquiryTelNo),
            String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}", SalutationUsed, On_Behalf_Of, PupilActivityViewModel.Narrative, CloseDate, PortalLink, XperiosViewModel.CurrentConfiguration.BusinessName, ReplyEmail, EnquiryTelNo))

        ' The record carries the current user, the sender and recipient addresses, the subject and
        ' the template type. It also carries the pupil, recipient, service type and activity IDs,
        ' the packed values and LinkType. PupilID.Value requires a pupil to be set.
        Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, FromEmail, Email, Subject, MessageContentType, PupilActivityViewModel.PupilID.Value, RecipientID, PupilActivityViewModel.ServiceType, By, LinkType, PupilActivityViewModel.ActivityID, Nothing, Nothing)

        ' True means an activity was recorded for the recipient.
        Return True

    End Function


    ''' <summary>
    ''' Tells the booker, or the debtor when no booker is set, that a withdrawal request was
    ''' rejected. The template and contact details are chosen by service type, and a message is
    ''' shown instead when no address is held.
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

        ' These are the same fallbacks as in SendPupilActivityEmailAsync. The audition branch
        ' keeps them, while the other service type branches below replace them.
        EnquiryTelNo = If(PupilActivityViewModel.LKServiceTypeViewModel.EnquiryTelNo = "", XperiosViewModel.CurrentConfiguration.EnquiryTelNo, PupilActivityViewModel.LKServiceTypeViewModel.EnquiryTelNo)
        FromEmail = If(PupilActivityViewModel.LKServiceTypeViewModel.FromEmail = "", If(XperiosViewModel.CurrentConfiguration.FromEmail = "", CType(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail), PupilActivityViewModel.LKServiceTypeViewModel.FromEmail)
        ReplyEmail = If(PupilActivityViewModel.LKServiceTypeViewModel.ReplyEmail = "", XperiosViewModel.CurrentConfiguration.ReplyEmail, PupilActivityViewModel.LKServiceTypeViewModel.ReplyEmail)

        Dim On_Behalf_Of As String = ""

        ' For example, a narrative "Piano Grade 3" gives "Withdrawal Request Rejected for Piano
        ' Grade 3".
        Subject = "Withdrawal Request Rejected for " & PupilActivityViewModel.Narrative

        ' The booker is preferred whenever one is set. Only without a booker does the email go to
        ' the debtor.
        If PupilActivityViewModel.Booker.HasValue Then

            RecipientID = PupilActivityViewModel.Booker.Value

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

            ' Debtor.Value throws when neither a booker nor a debtor is set.
            RecipientID = PupilActivityViewModel.Debtor.Value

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

        ' The checks run in order and the first matching flag wins. Each branch casts to the view
        ' model type it names, so the flag and the runtime type must agree or CType throws.
        If PupilActivityViewModel.IsAuditionServiceType Then

            ' Audition keeps the fallback telephone, sender and reply values worked out above.
            ServiceTypeID = ServiceTypeEnum.Audition
            Dim ContactMode As Boolean = CType(PupilActivityViewModel, AuditionApplicantViewModel).ServiceType_ServiceTypeLK.SendWithdrawalEmail

            MessageContentID = MessageContentTemplateModel.MessageContentTypeEnum.AuditionWithdrawalRejected

        ElseIf PupilActivityViewModel.IsExamSessionServiceType Then

            ServiceTypeID = ServiceTypeEnum.ExamSession

            With CType(PupilActivityViewModel, ExamSessionApplicantViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                ' From here on, the three contact values come directly from the cast view model's
                ' service type lookup, replacing the earlier values even when the lookup's are
                ' empty.
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With
            MessageContentID = MessageContentTemplateModel.MessageContentTypeEnum.ExamWithdrawalRejected

        ElseIf PupilActivityViewModel.IsGroupServiceType Then

            ServiceTypeID = ServiceTypeEnum.Group

            With CType(PupilActivityViewModel, GroupMemberViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                ' As for exam sessions, the group's service type lookup overrides all three
                ' contact values.
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = MessageContentTemplateModel.MessageContentTypeEnum.GroupWithdrawalRejected

        ElseIf PupilActivityViewModel.IsStudyServiceType Then

            ServiceTypeID = ServiceTypeEnum.Study

            With CType(PupilActivityViewModel, StudyMemberViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                ' The study's service type lookup overrides all three contact values in the same
                ' way.
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = MessageContentTemplateModel.MessageContentTypeEnum.StudyWithdrawalRejected

        ElseIf PupilActivityViewModel.IsDirectTuitionServiceType Then

            ServiceTypeID = ServiceTypeEnum.DirectTuition

            With CType(PupilActivityViewModel, TuitionApplicantViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                ' The tuition applicant's service type lookup overrides all three contact values.
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = MessageContentTemplateModel.MessageContentTypeEnum.TuitionWithdrawalRejected

        ElseIf PupilActivityViewModel.IsResourceHireServiceType Then

            ServiceTypeID = ServiceTypeEnum.DirectTuition

            With CType(PupilActivityViewModel, HireViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                ' The hire's lookup supplies the contact values, and the message type is
                ' HireWithdrawalRejected.
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = MessageContentTemplateModel.MessageContentTypeEnum.HireWithdrawalRejected

        ElseIf PupilActivityViewModel.IsEventDelegateType Then

            ServiceTypeID = ServiceTypeEnum.Event

            With CType(PupilActivityViewModel, EventDelegateViewModel)

                Dim ContactMode As Boolean = .ServiceType_ServiceTypeLK.SendWithdrawalEmail
                ' The event delegate's lookup supplies the contact values, and the service type
                ' number is Event.
                EnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail

            End With

            MessageContentID = MessageContentTemplateModel.MessageContentTypeEnum.EventWithdrawalRejected

        Else

            ' An unmatched service type leaves before any email or message, and progress is not
            ' advanced.
            Exit Function

        End If

        Dim DateToDisplay As String = String.Format("{0:dd-MMM-yy}", DateTime.Now.AddDays(5))

        'Send the email and see if the email is published

        If Email <> "" Then

            ' The sign-on link is the portal address, then "/Admin/weblink/", then the customer ID
            ' as text.
            Dim SignonLink As String = String.Format("{0}/Admin/weblink/{1}", WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix), XperiosViewModel.CurrentCustomerModel.CustomerID.ToString)
            ' There are always eight fields. RejectReason takes the slot
            ' SendPupilActivityEmailAsync uses for the close date, and SignonLink takes the portal
            ' link slot.
            By = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}", SalutationUsed, On_Behalf_Of, PupilActivityViewModel.Narrative, RejectReason, SignonLink, XperiosViewModel.CurrentConfiguration.BusinessName, ReplyEmail, EnquiryTelNo)

            ' ServiceTypeID goes in the argument position where SendPupilActivityEmailAsync passes
            ' its link type, and MessageContentID is cast back to the message content enum.
            Dim ActivityContactMessageContext = Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUserModel.UserID, FromEmail, Email, Subject, CType(MessageContentID, MessageContentTemplateModel.MessageContentTypeEnum), PupilActivityViewModel.PupilID.Value, RecipientID, PupilActivityViewModel.ServiceType, By, ServiceTypeID, PupilActivityViewModel.ActivityID, Nothing, Nothing)

        Else

            ' With no address, the user is told instead, and the message names the salutation
            ' chosen above.
            BaseViewModel.DisplayMessage("Send Withdrawal Rejected", $"Please note an email informing {SalutationUsed} of the Withdrawal Rejected email cannot be sent as an email address is not held")

        End If

        ' Progress advances once for every call that matched a service type, whether an email was
        ' recorded or only the message was shown.
        Me.RootViewModel.UpdateProgress += 1

    End Function


End Class
