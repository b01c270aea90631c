' Declares the WCF contract for contact activity records and their attachments. Activities are
' read per contact or per user and saved as a list. Attachment records, raw attachment content and
' shared attachments are fetched by separate operations. LogInvalidPublish sends the mail fields
' and the error text of a failed send to the service.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IContactActivity

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactActivity(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As List(Of tblContactActivity)

    ''' <summary>
    ''' Saves the whole list in one call and one message, so its size is bounded by the binding's
    ''' maximum received message size.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContactActivity(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblContactActivitys As List(Of tblContactActivity))

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactActivityAttachments(ByVal ConnectionKey As ConnectionContext, ByVal ContactActivityID As Guid) As List(Of tblContactActivityAttachment)

    ''' <summary>
    ''' Returns the content as one Byte() inside a single reply, so the largest attachment that can
    ''' be read is limited by the client binding's maximum received message size.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactActivityAttachment(ByVal ConnectionKey As ConnectionContext, ByVal ContactActivityAttachmentID As Guid) As Byte()

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactActivitySharedAttachment(ByVal ConnectionKey As ConnectionContext, ByVal ContactActivitySharedAttachmentID As Guid) As tblContactActivitySharedAttachment

    ''' <summary>
    ''' Takes six Strings (MailTo, MailCC, MailBCC, MailSubject, FromEmail, ErrorMessage) and two
    ''' Guids (ContactID, UserID). Swapping two of the same type still compiles, so passing the
    ''' arguments by name keeps them in the right place.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub LogInvalidPublish(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid, ByVal MailTo As String, ByVal MailCC As String, ByVal MailBCC As String, ByVal MailSubject As String, ByVal FromEmail As String, ByVal UserID As Guid, ByVal ErrorMessage As String)


    ''' <summary>
    ''' Keyed by UserID rather than ContactID, unlike GetContactActivity, although both return
    ''' List(Of tblContactActivity).
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactActivityList(ByVal ConnectionKey As ConnectionContext, ByVal UserID As Guid) As List(Of tblContactActivity)

End Interface
