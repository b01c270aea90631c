' Declares the WCF contract for contact documents: a record list per contact, the raw content of
' one document by its own ID, and saving a document record under an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IContactDocument

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactDocumentList(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As List(Of tblContactDocument)

    ''' <summary>
    ''' Returns the document body as a single Byte() in one reply, so the document size is bounded
    ''' by the binding's maximum received message size.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactDocument(ByVal ConnectionKey As ConnectionContext, ByVal ContactDocumentID As Guid) As Byte()

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContactDocument(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblContactDocument As tblContactDocument)

End Interface
