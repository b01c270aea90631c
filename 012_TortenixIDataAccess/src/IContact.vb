' Declares the WCF service contract through which clients read, look up, save and merge contact
' records. Every operation takes a ConnectionContext first. UpdateContact, UpdateListOfContacts,
' UpdateContactAssociation and MergeContacts also take an UpdateContext, while
' CreateOrUpdateContact and ContactDoManualMerge do not. No operation is marked one-way, so each
' call, the Sub operations included, is request-reply: the caller waits until it completes and
' receives any fault it raises. Single reads return tbl entity classes, lookups return dto
' classes, and the manual merge pair returns reply-context wrappers.
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

''' <summary>
''' ServiceContract and OperationContract are given no Name, so the interface name and each method
''' name become the names on the wire, and renaming either breaks clients built from the service
''' metadata.
''' </summary>
<ServiceContract>
Public Interface IContact

    ''' <summary>
    ''' Parameter names such as ConnectionKey and ContactID become element names in the request
    ''' message, so renaming a parameter also changes the wire contract.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContact(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As tblContact

    ''' <summary>
    ''' Has the same signature and return type as GetContact and GetCRMContact, so the contract
    ''' tells the three apart only by their operation names.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetCRMAccount(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As tblContact

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetCRMContact(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As tblContact

    ''' <summary>
    ''' The only single-contact read keyed by a String rather than a Guid. The contract sets no
    ''' format for PhoneNo and does not rule out Nothing.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetIPPhoneContact(ByVal ConnectionKey As ConnectionContext, ByVal PhoneNo as String) As tblContact


    ''' <summary>
    ''' Has the same name and signature as IContactList.GetContactLists, so one class method can
    ''' implement both by listing the two interfaces in a single Implements clause.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactLists(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As List(Of tblContactList)

    ''' <summary>
    ''' A Sub without IsOneWay, so the client still waits for the reply and sees a fault if the
    ''' update fails.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContact(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblContact As tblContact)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactCategory(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As Integer

    ''' <summary>
    ''' The whole list travels in one message, so a long list is bounded by the binding's maximum
    ''' received message size.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateListOfContacts(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listContact As List(Of tblContact))

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactName(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As String

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactTitleName(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As String

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactFullName(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As String

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactAssociationsForParentContactRecord(ByVal ConnectionKey As ConnectionContext, ByVal ParentContactID As Guid) As List(Of tblContactAssociation)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactAssociationsForChildContactRecord(ByVal ConnectionKey As ConnectionContext, ByVal ChildContactID As Guid) As List(Of tblContact)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function SelectDebtorsForBatchLiveAccess(ByVal ConnectionKey As ConnectionContext) As List(Of tblContact)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function SelectTeachersForBatchLiveAccess(ByVal ConnectionKey As ConnectionContext) As List(Of tblContact)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContactAssociation(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblContactAssociation As tblContactAssociation)

    ''' <summary>
    ''' Takes no UpdateContext and returns a Boolean, so the caller reads the outcome from the
    ''' result instead of only from the absence of a fault.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function CreateOrUpdateContact(ByVal ConnectionKey As ConnectionContext, ByVal tblContact As tblContact) As Boolean

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function CheckContact(ByVal ConnectionKey As ConnectionContext, ByVal tblContact As tblContact) As tblContact

    ''' <summary>
    ''' CompareValue is typed Object, so its runtime value must be a type the data contract
    ''' serializer knows, such as a String, number, Guid or Date; any other type fails to serialize
    ''' unless it is registered as a known type. CompareColumnName is a free String that the
    ''' contract itself does not restrict.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ContactLookup(ByVal ConnectionKey As ConnectionContext, ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of dtoContactLookup)

    ''' <summary>
    ''' Takes the same parameters as ContactLookup, so the same Object serialization rule applies to
    ''' CompareValue.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ContactNonIndividualLookup(ByVal ConnectionKey As ConnectionContext, ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of dtoContactLookup)

    ''' <summary>
    ''' Same parameter shape as ContactLookup, but the result items are dtoAccountLookup instead of
    ''' dtoContactLookup.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function AccountLookup(ByVal ConnectionKey As ConnectionContext, ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of dtoAccountLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetParentContact(ByVal ConnectionKey As ConnectionContext, ByVal ParentID As Guid) As dtoContactRelatedLookup

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetChildContacts(ByVal ConnectionKey As ConnectionContext, ByVal ID As Guid) As List(Of dtoContactRelatedLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function AccountContactLK(ByVal ConnectionKey As ConnectionContext, ByVal Includearchive As Boolean, ByVal ParentID As Guid) As List(Of dtoContactLookup)

    ''' <summary>
    ''' Takes only the connection and has no filter parameter, so the caller cannot narrow the set
    ''' of Guids it gets back.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetDuplicateContactIds(ByVal ConnectionKey As ConnectionContext) As List(Of Guid)

    ''' <summary>
    ''' Takes a whole tblContact rather than an ID, so the contact being checked does not have to be
    ''' saved first.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactDuplicates(ByVal ConnectionKey As ConnectionContext, ByVal tblContactCheck As tblContact) As List(Of tblContact)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactAndAllContactTypes(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As tblContact

    ''' <summary>
    ''' ContactToKeep and ContactToMerge are both Guids, so swapping them still compiles; only the
    ''' parameter names keep the arguments in the right order.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub MergeContacts(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal ContactToKeep As Guid, ByVal ContactToMerge As Guid)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ContactMerge(ByVal ConnectionKey As ConnectionContext) As Integer

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function FindAddressByPostCode(ByVal ConnectionKey As ConnectionContext, ByVal PostCode As String) As List(Of dtoAddress)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContactByZendevioContactID(ByVal ConnectionKey As ConnectionContext, ByVal ZendevioContactID As Guid) As tblContact



    ''' <summary>
    ''' Returns a ServerObjectListReplyContext wrapping dtoContactMergeSet items instead of a bare
    ''' List, unlike the other list reads here.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ContactGetManualMerge(ByVal ConnectionKey As ConnectionContext) As ServerObjectListReplyContext(Of dtoContactMergeSet)


    ''' <summary>
    ''' PrimaryContactID and MatchedContactID share the Guid type, so their order is guarded only by
    ''' name. Unlike MergeContacts, this operation takes no UpdateContext and returns a
    ''' ServerReplyContext.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ContactDoManualMerge(ByVal ConnectionKey As ConnectionContext, ByVal PrimaryContactID As Guid, ByVal MatchedContactID As Guid) As ServerReplyContext


End Interface
