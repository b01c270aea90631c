' Declares the WCF contract for contact lists and their members. A list is read by its own ID or,
' for one contact, as all its lists, and is offered as a lookup. Members are read either for a
' whole list or as the single member that pairs a given contact with a given list. Lists and
' members are each saved one record at a time under an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IContactList

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactList(ByVal ConnectionKey As ConnectionContext, ByVal ContactListID As Guid) As tblContactList

    ''' <summary>
    ''' Same name and signature as IContact.GetContactLists, so one class method can implement both
    ''' through a single Implements clause.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactLists(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As List(Of tblContactList)

    ''' <summary>
    ''' Returns a DataObjectLookupBase wrapper of dtoContactListLookup items rather than a bare
    ''' List, and takes no filter parameter.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ContactListLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoContactListLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContactList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblContactList As tblContactList)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactListMembers(ByVal ConnectionKey As ConnectionContext, ByVal ContactListID As Guid) As List(Of tblContactListMember)

    ''' <summary>
    ''' ContactID and ContactListID are both Guids, so passing them in the wrong order still
    ''' compiles.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactListMemberByContactList(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid, ByVal ContactListID As Guid) As tblContactListMember

    ''' <summary>
    ''' Despite its plural name, it takes one tblContactListMember per call.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContactListMembers(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblContactListMember As tblContactListMember)


End Interface
