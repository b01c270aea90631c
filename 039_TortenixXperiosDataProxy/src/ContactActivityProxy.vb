' Client-side proxy for the server's ContactActivity routes. Most methods turn their arguments
' into a query string and pass it, with a route, to a helper inherited from TortenixBaseProxy:
' GetModelListAsync, GetModelAsync, ExecuteAsync, PostModelAsync, PostObjectAsync,
' UpdateModelAsync or UpdateModelListAsync. The constructors set the API key, the master-database
' flag and the unauthorised-service flag on inherited members before any call is made. The mail
' methods build a ContactActivityModel through ContactActivityModel.CreateContactActivityModel and
' post it to SendStandardMail, and the shorter overloads forward to fuller ones. The update
' methods call AcceptAllChanges only after the server reports success, so on failure the models
' keep their pending changes and can be sent again.
Imports Azure.Messaging
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

''' <summary>
''' Holds no state of its own; every setting it uses lives in the base proxy, so one instance can
''' serve many calls with the same connection settings.
''' </summary>
Public Class ContactActivityProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Leaves every inherited setting at the base defaults, so the caller must set the API key and
  ''' flags itself if the defaults are not wanted.
  ''' </summary>
  Public Sub New()
    'no action needed
  End Sub

  ''' <summary>
  ''' The unauthorised-service flag defaults to True here but to False in the Boolean-only
  ''' constructor, so choosing an overload also changes that default.
  ''' </summary>
  Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    MyBase.New()
    ' The parameter has the same name as the member, so MyClass is what makes this assign the
    ' member; without it the parameter would be assigned to itself.
    MyClass.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
    ' Me is needed for the same reason, because the APIKey parameter shadows the inherited member.
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Sets no API key, so requests use whatever key the base proxy already holds.
  ''' </summary>
  Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    MyBase.New()
    MyClass.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
  End Sub

  Public Async Function SelectEmailItemsToProcessAsync(ByVal ContactActivity As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivity_SelectEmailItemsToProcessModel))
    ' A Guid interpolates in its hyphenated form, which needs no URL escaping.
    Dim qs As String = $"ContactActivity={ContactActivity}"
    Return Await GetModelListAsync(Of ContactActivity_SelectEmailItemsToProcessModel)("ContactActivity/SelectEmailItemsToProcess", qs).ConfigureAwait(False)
  End Function

  Public Async Function GetContactActivityModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
    ' Booleans interpolate as "True" or "False", and Take defaults to 10000 rows per page, so
    ' callers page by raising Offset by Take each time.
    Dim qs As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetModelListAsync(Of ContactActivityModel)("ContactActivity/GetContactActivityModelList", qs).ConfigureAwait(False)
  End Function

  Public Async Function GetContactActivityModelAsync(ByVal ContactActivity As Guid, ByVal ContactActivityDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ContactActivityModel))
    Dim qs As String = $"ContactActivity={ContactActivity}&ContactActivityDependantsMask={ContactActivityDependantsMask}"
    ' Uses the bare "ContactActivity" route with no action suffix for the single-model read; the
    ' dependants mask is passed through as a plain integer.
    Return Await GetModelAsync(Of ContactActivityModel)("ContactActivity", qs).ConfigureAwait(False)
  End Function

  Public Async Function GetContactActivityModelListByCampaignStageAsync(ByVal CampaignStage As Guid, ByVal ContactActivityDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
    Dim qs As String = $"CampaignStage={CampaignStage}&ContactActivityDependantsMask={ContactActivityDependantsMask}"
    Return Await GetModelListAsync(Of ContactActivityModel)("ContactActivity/GetContactActivityModelListByCampaignStage", qs).ConfigureAwait(False)
  End Function

  Public Async Function GetContactActivityModelListByUserIDAsync(ByVal UserID As Guid, ByVal ContactActivityDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
    Dim qs As String = $"UserID={UserID}&ContactActivityDependantsMask={ContactActivityDependantsMask}"
    Return Await GetModelListAsync(Of ContactActivityModel)("ContactActivity/GetContactActivityModelListByUserID", qs).ConfigureAwait(False)
  End Function

  Public Async Function GetContactActivityModelListByProviderMessageIDAsync(ByVal ProviderMessageID As String, ByVal ContactActivityDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
    ' The provider ID is free text, so it is escaped, and Nothing becomes an empty string first
    ' because Uri.EscapeDataString rejects Nothing; for example "a&b" becomes "a%26b", which keeps
    ' the & from splitting the query.
    Dim qs As String = $"ProviderMessageID={Uri.EscapeDataString(If(ProviderMessageID, ""))}&ContactActivityDependantsMask={ContactActivityDependantsMask}"
    Return Await GetModelListAsync(Of ContactActivityModel)("ContactActivity/GetContactActivityModelListByProviderMessageID", qs).ConfigureAwait(False)
  End Function

  Public Async Function UpdateContactActivityModelAsync(ByVal ContactActivityModel As ContactActivityModel) As Task(Of ServerReplyContext)
    ' The model's local change state is cleared only after a successful save; on failure it stays
    ' marked as changed so it can be resent.
    Dim rc As ServerReplyContext = Await UpdateModelAsync("ContactActivity", ContactActivityModel).ConfigureAwait(False)
    If rc.Success Then ContactActivityModel.AcceptAllChanges()
    Return rc
  End Function

  Public Async Function UpdateContactActivityModelListAsync(ByVal ContactActivityModels As List(Of ContactActivityModel)) As Task(Of ServerReplyContext)
    ' An empty list makes no server call and returns this freshly constructed context unchanged.
    Dim rc As New ServerReplyContext
    ' The list itself must not be Nothing, because Count is read before any check.
    If ContactActivityModels.Count > 0 Then
      ' Only added, modified or deleted models are sent; for example, of five models with two
      ' modified and one deleted, three go to the server. Or here is the non-short-circuit
      ' operator, so both checks always run.
      Dim changedModels As List(Of ContactActivityModel) = ContactActivityModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
      rc = Await UpdateModelListAsync("ContactActivity", changedModels).ConfigureAwait(False)
      If rc.Success Then
        ' Only the models that were sent are accepted, so unchanged models in the list are left
        ' alone.
        For Each changedModel In changedModels
          changedModel.AcceptAllChanges()
        Next
      End If
    End If
    Return rc
  End Function

  Public Async Function ProcessContactActivityAsync(ContactActivityType As ContactActivityModel.ContactActivityTypeEnum, ContactActivity As Guid) As Task(Of ServerReplyContext)
    ' Builds a CloudEvent whose source is the API key and whose type is "ContactActivity." plus
    ' the enum member name, for example "ContactActivity.SendSecureMessage"; the doubled braces
    ' produce a literal JSON text of the form {"id": "<guid>"}.
    Dim ce As New CloudEvent($"{GetAPIKey()}", $"ContactActivity.{ContactActivityType}", $"{{""id"": ""{ContactActivity}""}}")
    ' Posts the event with an empty query string, so the event body carries the activity ID.
    Return Await PostObjectAsync("ContactActivity/ProcessContactActivity", "", ce)
  End Function

  Public Async Function ProcessContactActivityItemAsync(ByVal ContactActivityType As ContactActivityModel.ContactActivityTypeEnum, ByVal ContactActivityItem As Guid) As Task(Of ServerReplyContext)
    ' The enum interpolates as its member name, not its number.
    Dim qs As String = $"ContactActivityType={ContactActivityType}&ContactActivityItem={ContactActivityItem}"
    Return Await ExecuteAsync("ContactActivity/ProcessContactActivityItem", qs)
  End Function

  ''' <summary>
  ''' Asks the server to e-mail the debtor the credit memo of the ledger (an invoice's TransID).
  ''' </summary>
  Public Async Function SendCreditMemoToUser(ByVal Debtor As Guid, ByVal Ledger As Guid) As Task(Of ServerReplyContext)
    Dim qs As String = $"Debtor={Debtor}&Ledger={Ledger}"
    Return Await ExecuteAsync("ContactActivity/SendCreditMemoToUser", qs)
  End Function

  ''' <summary>
  ''' Asks the server to e-mail the debtor the link to the ledger's due invoice (an invoice's TransID).
  ''' </summary>
  Public Async Function SendDueInvoiceEmailToUser(ByVal Debtor As Guid, ByVal Ledger As Guid) As Task(Of ServerReplyContext)
    Dim qs As String = $"Debtor={Debtor}&Ledger={Ledger}"
    Return Await ExecuteAsync("ContactActivity/SendDueInvoiceEmailToUser", qs)
  End Function

  Public Async Function CreateEmailAsync(ByVal UserID As Guid,
                                    ByVal FromEmail As String,
                                    ByVal ToEmail As String,
                                    ByVal Subject As String,
                                    ByVal MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum,
                                    ByVal ContactID As Guid,
                                    ByVal Recipient As Guid?,
                                    ByVal SubstitutionValues As String,
                                    ByVal LinkType As Integer,
                                    ByVal LinkID As Guid?,
                                    Optional ByVal ServiceType As Guid? = Nothing,
                                    Optional ByVal ScheduledDateTime As DateTime? = Nothing,
                                    Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As Task(Of ServerReplyContext)
    ' Forwards to the full overload with empty template content and empty substitution tags, so
    ' only the substitution values reach the server.
    Return Await CreateEmailAsync(UserID, FromEmail, ToEmail, Subject, MessageContentType, "", ContactID, Recipient, "", SubstitutionValues, LinkType, LinkID, ServiceType, ScheduledDateTime, Attachments)
  End Function

  Public Async Function SelectEmailTextSecureMessagesReceivedAsync(ByVal ContactID As Guid,
                                                                   ByVal Take As Integer,
                                                                   ByVal Offset As Integer,
                                                                   ByVal IncludeRead As Boolean) As Task(Of ServerModelListReplyContext(Of ContactActivity_SelectEmailTextSecureMessagesReceivedModel))
    ' Take and Offset page the received messages; IncludeRead set to False asks the server to
    ' leave read items out.
    Dim qs As String = $"ContactID={ContactID}&Take={Take}&Offset={Offset}&IncludeRead={IncludeRead}"
    Dim rc As ServerModelListReplyContext(Of ContactActivity_SelectEmailTextSecureMessagesReceivedModel) = Await GetModelListAsync(Of ContactActivity_SelectEmailTextSecureMessagesReceivedModel)("ContactActivity/SelectEmailTextSecureMessagesReceived", qs).ConfigureAwait(False)
    Return rc
  End Function

  Public Async Function CreateEmailAsync(ByVal UserID As Guid,
                                         ByVal FromEmail As String,
                                         ByVal ToEmail As String,
                                         ByVal Subject As String,
                                         ByVal MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum,
                                         ByVal EmailTemplateContent As String,
                                         ByVal ContactID As Guid,
                                         ByVal Recipient As Guid?,
                                         ByVal SubstitutionTags As String,
                                         ByVal SubstitutionValues As String,
                                         ByVal LinkType As Integer,
                                         ByVal LinkID As Guid?,
                                         ByVal ServiceType As Guid?,
                                         Optional ByVal ScheduledDateTime As DateTime? = Nothing,
                                         Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As Task(Of ServerReplyContext)
    ' All message details go into the posted model; only ServiceType travels in the query string.
    Dim model As ContactActivityModel = ContactActivityModel.CreateContactActivityModel(UserID, FromEmail, ToEmail, ContactID, Recipient, Subject, MessageContentType, EmailTemplateContent, SubstitutionTags, SubstitutionValues, LinkType, LinkID, ScheduledDateTime, Attachments)
    ' A ServiceType of Nothing interpolates as an empty string, giving "ServiceType=" with no
    ' value.
    Dim qs As String = $"ServiceType={ServiceType}"
    ' The typed reply is returned through its ServerReplyContext base, so callers of this overload
    ' do not get the returned model in a typed form.
    Dim rc As ServerObjectReplyContext(Of ContactActivityModel) = Await PostModelAsync("ContactActivity/SendStandardMail", qs, model)
    Return rc
  End Function

  Public Async Function CreateMailAsync(ByVal UserID As Guid,
                                        ByVal FromEmail As String,
                                        ByVal ToEmailList As List(Of CommunicationInfoModel),
                                        ByVal Subject As String,
                                        ByVal Content As String,
                                        Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As Task(Of ServerReplyContext)
    ' Rejects repeated attachment IDs before any server call; for example IDs A, B, A give two
    ' distinct values against three attachments, so an error context is returned at once.
    If Attachments IsNot Nothing Then
      Dim ids As Guid() = (From model In Attachments Select model.ContactActivityAttachment).ToArray
      If ids.Distinct.Count <> Attachments.Count Then
        Dim errorRC As New ServerReplyContext
        errorRC.SetError("Send Standard Mail", "Attachments must be unique", "")
        Return errorRC
      End If
    End If

    ' Takes a list of recipients instead of one address, and leaves contact, recipient, content
    ' type and substitution values unset.
    Dim cam As ContactActivityModel = ContactActivityModel.CreateContactActivityModel(UserID, FromEmail, ToEmailList, Nothing, Nothing, Subject, Nothing, Content, "", Nothing, Attachments)
    Dim qs As String = ""
    Dim rc As ServerObjectReplyContext(Of ContactActivityModel) = Await PostModelAsync("ContactActivity/SendStandardMail", qs, cam)
    Return rc
  End Function

  Public Async Function CreateMailAsync(ByVal UserID As Guid,
                                        ByVal FromEmail As String,
                                        ByVal ToEmail As String,
                                        ByVal Subject As String,
                                        ByVal Content As String,
                                        ByVal ContactID As Guid,
                                        ByVal Recipient As Guid?,
                                        Optional ByVal ScheduledDateTime As DateTime? = Nothing,
                                        Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As Task(Of ServerReplyContext)
    ' Same uniqueness check as the list overload, done locally so no request is sent when it
    ' fails.
    If Attachments IsNot Nothing Then
      Dim ids As Guid() = (From model In Attachments Select model.ContactActivityAttachment).ToArray
      If ids.Distinct.Count <> Attachments.Count Then
        Dim errorRC As New ServerReplyContext
        errorRC.SetError("Send Standard Mail", "Attachments must be unique", "")
        Return errorRC
      End If
    End If

    ' A single recipient with LinkType 0, no link ID and empty substitution values, so Content is
    ' sent as given and is not filled from a template.
    Dim cam As ContactActivityModel = ContactActivityModel.CreateContactActivityModel(UserID, FromEmail, ToEmail, ContactID, Recipient, Subject, Nothing, Content, "", "", 0, Nothing, ScheduledDateTime, Attachments)
    Dim qs As String = ""
    Dim rc As ServerObjectReplyContext(Of ContactActivityModel) = Await PostModelAsync("ContactActivity/SendStandardMail", qs, cam)
    Return rc
  End Function

  Public Async Function SendSecureMessagesAsync(ByVal FromContactID As Guid,
                                                ByVal FromEmail As String,
                                                ByVal ContactID As Guid,
                                                ByVal Recipient As Guid?,
                                                ByVal Subject As String,
                                                ByVal ToEmail As String,
                                                ByVal Message As String,
                                                Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As Task(Of ServerModelReplyContext(Of ContactActivityModel))
    ' Wraps the single recipient in a one-item list so that all the work happens in the list
    ' overload.
    Dim toContactList As New List(Of CommunicationInfoModel)
    Dim toContact = New CommunicationInfoModel() With {.ContactID = ContactID,
                                                       .Recipient = Recipient,
                                                       .Email = ToEmail}
    toContactList.Add(toContact)
    Return Await SendSecureMessagesAsync(FromContactID,
                                         FromEmail,
                                         toContactList,
                                         Subject,
                                         Message,
                                         Attachments)
  End Function

  Public Async Function SendSecureMessagesAsync(ByVal FromContactID As Guid,
                                                ByVal FromEmail As String,
                                                ByVal ToContactList As List(Of CommunicationInfoModel),
                                                ByVal Subject As String,
                                                ByVal Message As String,
                                                Optional ByVal Attachments As List(Of ContactActivityAttachmentModel) = Nothing) As Task(Of ServerModelReplyContext(Of ContactActivityModel))
    Dim rc As New ServerModelReplyContext(Of ContactActivityModel)()

    ' A missing list is reported as a failed reply, not as an exception.
    If ToContactList Is Nothing Then
      rc.Success = False
      rc.ErrorContext = New ErrorContext("Contact list not supplied", "", "")
      Return rc
    End If

    ' Content is left empty here and the message goes into PlainContent, and the type is set to
    ' SendSecureMessage before saving.
    Dim cam As ContactActivityModel = ContactActivityModel.CreateContactActivityModel(FromContactID, FromEmail, ToContactList, Nothing, Nothing, Subject, Nothing, "", "", Nothing, Attachments)
    cam.PlainContent = Message
    cam.ContactActivityType = ContactActivityModel.ContactActivityTypeEnum.SendSecureMessage
    ' Secure messages are saved through the update route, not posted to SendStandardMail; on
    ' success the model's changes have already been accepted.
    Dim rsc As ServerReplyContext = Await UpdateContactActivityModelAsync(cam)
    If Not rsc.Success Then
      rc.Success = False
      rc.ErrorContext = rsc.ErrorContext
    Else
      ' The model is attached only on success, so on failure callers get the error context and no
      ' model.
      rc.Model = cam
    End If

    Return rc
  End Function

  Public Async Function SelectEmailTextSecureMessagesSentAsync(ByVal ContactID As Guid,
                                                               ByVal Take As Integer,
                                                               ByVal Offset As Integer) As Task(Of ServerModelListReplyContext(Of ContactActivity_SelectEmailTextSecureMessagesSentModel))
    ' Same Take and Offset paging as the received-messages query, but with no read filter.
    Dim qs As String = $"ContactID={ContactID}&Take={Take}&Offset={Offset}"
    Dim rc As ServerModelListReplyContext(Of ContactActivity_SelectEmailTextSecureMessagesSentModel) = Await GetModelListAsync(Of ContactActivity_SelectEmailTextSecureMessagesSentModel)("ContactActivity/SelectEmailTextSecureMessagesSent", qs).ConfigureAwait(False)
    Return rc
  End Function

  Public Async Function SelectSMSToSendAsync(ByVal ContactActivity As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivity_SelectSMSToSendModel))
    Dim qs As String = $"ContactActivity={ContactActivity}"
    Return Await GetModelListAsync(Of ContactActivity_SelectSMSToSendModel)("ContactActivity/SelectSMSToSend", qs).ConfigureAwait(False)
  End Function

  Public Async Function SelectUnsentItemsSinceDateAsync(ByVal FromDate As Date) As Task(Of ServerModelListReplyContext(Of ContactActivity_SelectUnsentItemsSinceDateModel))
    ' Converts to UTC and formats with quoted literal separators, so culture settings cannot
    ' change the text; a local 10:00 at UTC+2 is sent as 08:00:00.000Z. A Date of Unspecified kind
    ' is treated as local time by ToUniversalTime.
    Dim qs As String = $"FromDate={FromDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}"
    Return Await GetModelListAsync(Of ContactActivity_SelectUnsentItemsSinceDateModel)("ContactActivity/SelectUnsentItemsSinceDate", qs).ConfigureAwait(False)
  End Function

  Public Async Function SMSActivityAsync() As Task(Of ServerModelListReplyContext(Of ContactActivity_SMSActivityModel))
    ' No filter parameters, so the query string is empty.
    Dim qs As String = $""
    Return Await GetModelListAsync(Of ContactActivity_SMSActivityModel)("ContactActivity/SMSActivity", qs).ConfigureAwait(False)
  End Function

  Public Async Function SMSLogAsync(ByVal FromDate As Date, ByVal ToDate As Date) As Task(Of ServerModelListReplyContext(Of ContactActivity_SMSLogModel))
    ' Both bounds use the same UTC millisecond format as SelectUnsentItemsSinceDateAsync, so the
    ' server compares them on one time base.
    Dim qs As String = $"FromDate={FromDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&ToDate={ToDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}"
    Return Await GetModelListAsync(Of ContactActivity_SMSLogModel)("ContactActivity/SMSLog", qs).ConfigureAwait(False)
  End Function

End Class
