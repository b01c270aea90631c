Imports System.ServiceModel
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataObject.TortenixBing

' Service contracts of the Tortenix manager services (customers and licences, updates, mail, SMS,
' support tickets, help, route lookup), as the clients of this part call them.
Namespace Global.Tortenix.Manager.IDataAccess

    <ServiceContract()>
    Public Interface ITortenixManager
        <OperationContract()>
        Function ConnectionAvailable() As Boolean
    End Interface

    <ServiceContract()>
    Public Interface ITortenixCustomer
        <OperationContract()>
        Function GetCustomers(ByVal AccessKey As String) As dtoCustomer()
        <OperationContract()>
        Function GetCustomersExtended(ByVal AccessKey As String) As dtoCustomerExtended()
        <OperationContract()>
        Function InsertCustomer(ByVal BusinessName As String, ByVal EmailAddress As String, ByVal ProductId As Integer, ByVal Password As String, ByVal CloudEnabled As Boolean, ByVal PromotionCode As String) As Integer
        <OperationContract()>
        Function GetCustomerXML(ByVal ConnectionNo As Integer, ByVal ConnectionPassword As String) As System.Xml.Linq.XElement
        <OperationContract()>
        Function UpdateCustomer(ByVal dtoCustomer As dtoCustomer) As Boolean
        <OperationContract()>
        Function UpdateCustomerExtended(ByVal dtoCustomer As dtoCustomerExtended) As Boolean
        <OperationContract()>
        Function DeleteCustomer(ByVal dtoCustomer As dtoCustomer) As Boolean
        <OperationContract()>
        Function RegisterCloudCustomer(ByVal BusinessName As String, ByVal EmailAddress As String, ByVal ProductId As Integer, ByVal Password As String, ByVal CloudEnabled As Boolean, ByVal PromotionCode As String) As Integer
        <OperationContract()>
        Function GetCustomerDatabaseList(ByVal AccessKey As String) As List(Of dtoCustomerDatabase)
        <OperationContract()>
        Function GetCloudCustomerDatabaseVersionString(ByVal CustomerNo As Integer) As String
        <OperationContract()>
        Function GetCustomerConnectionKey(ByVal CustomerNo As Integer, ByVal Password As String) As Guid
        <OperationContract()>
        Function GetZendevioContactID(ByVal CustomerNo As Integer) As Guid
        <OperationContract()>
        Function GetZendevioContactIDForLiveParent(ByVal CustomerNo As Integer) As Guid
        <OperationContract()>
        Function GetCustomerConnectionKeyByZendevioID(ByVal ZendevioContactID As Guid, ByVal Password As String) As Guid
    End Interface

    <ServiceContract()>
    Public Interface ITortenixUpdate
        <OperationContract()>
        Function GetManifest(ByVal ReleaseLevel As String) As dtoTortenixUpdateItem()
        <OperationContract()>
        Function GetAssemblyChunk(ByVal ReleaseLevel As String, ByVal FileName As String, ByVal Offset As Long, ByVal BufferSize As Integer) As Byte()
        <OperationContract()>
        Function GetFileHash(ByVal ReleaseLevel As String, ByVal FileName As String) As String
    End Interface

    <ServiceContract()>
    Public Interface ITortenixBing
        <OperationContract()>
        Function GetRouteDetails(ByVal PostCodeFrom As String, ByVal PostCodeTo As String) As BingResponse
    End Interface

    <ServiceContract()>
    Public Interface ITortenixHelp
        <OperationContract()>
        Function GetHelpFile(ByVal HelpName As String, ByVal PageName As String) As Byte()
        <OperationContract()>
        Function GetHelpVersionDate(ByVal HelpName As String) As DateTime
        <OperationContract()>
        Function GetHelpImageList(ByVal HelpName As String, ByVal SubFolder As String) As String()
    End Interface

    <ServiceContract()>
    Public Interface ITortenixMail
        <OperationContract()>
        Function Queuemail(ByVal CustomerNo As Integer, ByVal TortenixMail As dtoTortenixMail, ByVal ContactActivity As Guid, ByVal Priority As Integer, ByVal AccessKey As String) As dtoTortenixMailQueueResult
        <OperationContract()>
        Function QueueSenderVerificationEmailRequest(ByVal CustomerNo As Integer, ByVal VerificationEmailAddress As String, ByVal AccessKey As String) As String
        <OperationContract()>
        Function ResendVerificationEmail(ByVal CustomerNo As Integer, ByVal VerificationEmailAddress As String, ByVal AccessKey As String) As String
        <OperationContract()>
        Function IsSenderEmailVerified(ByVal CustomerNo As Integer, ByVal VerificationEmailAddress As String) As String
    End Interface

    <ServiceContract()>
    Public Interface ITortenixSMS
        <OperationContract()>
        Function GetSMSPrices() As dtoSMSPrices
        <OperationContract()>
        Sub PurchaseSMS(ByVal CustomerID As Integer, ByVal NoOfMsgs As Integer, ByVal PONumber As String, ByVal PurchaseRef As String)
        <OperationContract()>
        Function GetPurchaseLog(ByVal CustomerID As Integer) As dtoSMSPurchaseLog()
        <OperationContract()>
        Function QueueSMS(ByVal CustomerID As Integer, ByVal TelNo As String, ByVal SMSMessage As String, ByRef errorMsg As String) As Boolean
        <OperationContract()>
        Function QueueMultiplySMS(ByVal CustomerID As Integer, ByVal TelNo() As String, ByVal SMSMessage As String, ByRef ErrorMsg As String) As Boolean
        <OperationContract()>
        Function QueueSMSWithReplyEmail(ByVal CustomerID As Integer, ByVal LocalMessageId As Guid, ByVal TelNo As String, ByVal SMSMessage As String, ByVal ReplyEMail As String) As dtoSMSResult
        <OperationContract()>
        Function QueueMultiplySMSWithReplyEmail(ByVal CustomerID As Integer, ByVal TelNoAndMessageIds As Dictionary(Of Guid, String), ByVal SMSMessage As String, ByVal ReplyEMail As String) As dtoSMSResult()
        <OperationContract()>
        Function GetNoOfAvalableMessages(ByVal CustomerID As Integer) As Integer
        <OperationContract()>
        Function GetSMSDeliveryNotifications(ByVal CustomerNo As Integer, ByVal FromDate As DateTime) As dtoSMSDeliveryNotification()
        <OperationContract()>
        Function GetSMSReplies(ByVal CustomerNo As Integer, ByVal FromDate As DateTime) As dtoSMSReply()
    End Interface

    <ServiceContract()>
    Public Interface ITortenixSupportTickets
        <OperationContract()>
        Function InsertSupportTicket(ByVal dtoSupportTicket As dtoSupportTicket) As Integer
        <OperationContract()>
        Function InsertSupportTicketExtended(ByVal dtoSupportTicketExtended As dtoSupportTicketExtended) As Integer
        <OperationContract()>
        Sub UpdateSupportTicket(ByVal dtoSupportTicket As dtoSupportTicket)
        <OperationContract()>
        Sub UpdateSupportTicketExtended(ByVal dtoSupportTicket As dtoSupportTicketExtended)
        <OperationContract()>
        Sub InsertSupportTicketAttachment(ByVal dtoSupportTicketAttachment As dtoSupportTicketAttachment)
        <OperationContract()>
        Sub InsertSupportTicketEventPlusAttachments(ByVal dtoSupportTicketEvent As dtoSupportTicketEvent, ByVal listOfSupportTicketAttachments As List(Of dtoSupportTicketAttachment))
        <OperationContract()>
        Sub InsertSupportTicketEventPlusAttachmentsExtended(ByVal dtoSupportTicketEvent As dtoSupportTicketEventExtended, ByVal listOfSupportTicketAttachments As List(Of dtoSupportTicketAttachment))
        <OperationContract()>
        Sub InsertSupportTicketEvent(ByVal dtoSupportTicketEvent As dtoSupportTicketEvent)
        <OperationContract()>
        Sub InsertSupportTicketEventExtended(ByVal dtoSupportTicketEvent As dtoSupportTicketEventExtended)
        <OperationContract()>
        Function InsertSupportTicketPlusEventPlusAttachment(ByVal dtoSupportTicket As dtoSupportTicket, ByVal dtoSupportTicketEvent As dtoSupportTicketEvent, ByVal listOfSupportTicketAttachments As List(Of dtoSupportTicketAttachment)) As Integer
        <OperationContract()>
        Function InsertSupportTicketPlusEventPlusAttachmentExtended(ByVal dtoSupportTicket As dtoSupportTicketExtended, ByVal dtoSupportTicketEvent As dtoSupportTicketEventExtended, ByVal listOfSupportTicketAttachments As List(Of dtoSupportTicketAttachment)) As Integer
        <OperationContract()>
        Function GetSupportTickets(ByVal CustomerNo As Integer, ByVal IncludeClosed As Boolean, ByVal IncludeWithSupport As Boolean, ByVal IncludeWithUser As Boolean, ByVal IncludeWithDeveloper As Boolean, ByVal UpdatedSince As Date, ByVal FromDate As Date) As dtoSupportTicket()
        <OperationContract()>
        Function GetSupportTicketsExtended(ByVal CustomerNo As Integer, ByVal IncludeClosed As Boolean, ByVal IncludeWithSupport As Boolean, ByVal IncludeWithUser As Boolean, ByVal IncludeWithDeveloper As Boolean, ByVal UpdatedSince As Date, ByVal FromDate As Date) As dtoSupportTicketExtended()
        <OperationContract()>
        Function GetSupportTicketsAttachments(ByVal TicketEventID As Guid) As dtoSupportTicketAttachment()
        <OperationContract()>
        Function GetSupportTicketEvents(ByVal TicketId As Guid, ByVal RequestType As String) As dtoSupportTicketEvent()
        <OperationContract()>
        Function GetSupportTicketEventsExtended(ByVal TicketId As Guid, ByVal RequestType As String) As dtoSupportTicketEventExtended()
        <OperationContract()>
        Function CheckSupportTicketStatus(ByVal CustomerNo As Integer, ByVal LoginName As String, ByVal TicketStatus As String) As Boolean
        <OperationContract()>
        Function SearchSupportTickets(ByVal CustomerNo As Integer, ByVal TicketNo As Integer, ByVal IssueSummary As String, ByVal IssueDetail As String) As dtoSupportTicket()
        <OperationContract()>
        Function SearchSupportTicketsExtended(ByVal CustomerNo As Integer, ByVal TicketNo As Integer, ByVal IssueSummary As String, ByVal IssueDetail As String) As dtoSupportTicketExtended()
        <OperationContract()>
        Function SearchCallRequests() As dtoSupportTicketExtended()
        <OperationContract()>
        Function ListStatusChangedTickets(ByVal CustomerNo As Integer, ByVal LoginName As String) As Guid()
    End Interface

End Namespace
