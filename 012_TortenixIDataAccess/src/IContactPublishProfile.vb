' Declares the WCF contract for per-contact publish profiles. Profiles are saved one at a time or
' as a list, and read per contact. Two operations take a contact and a DocumentKey String: one
' returns the matching tblContactPublishProfile, the other returns an Integer publish method.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IContactPublishProfile

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContactPublishProfile(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblContactPublishProfile As tblContactPublishProfile)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContactPublishProfileList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblContactPublishProfile As List(Of tblContactPublishProfile))

    ''' <summary>
    ''' ContactID is Nullable(Of Guid), the only nullable key in this contract, so the caller may
    ''' send Nothing instead of a contact.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactPublishProfile(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Nullable(Of Guid)) As List(Of tblContactPublishProfile)

    ''' <summary>
    ''' Same parameters as ResolveDefaultPublishMethod, but this returns the whole profile record
    ''' while that returns only an Integer.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactPublishMethod(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid, ByVal DocumentKey As String) As tblContactPublishProfile

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ResolveDefaultPublishMethod(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid, ByVal DocumentKey As String) As Integer

End Interface
