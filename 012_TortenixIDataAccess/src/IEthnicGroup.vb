' Declares the WCF operations for ethnic group records. A group can be fetched by Guid, resolved
' from an EMS code, listed for lookups, saved singly or as a list, and transferred from one group
' Guid to another. Every write takes an UpdateContext beside the ConnectionContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IEthnicGroup

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEthnicGroup(ConnectionKey As ConnectionContext, EthnicGroup As Guid) As tblEthnicGroup

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEthnicGroup(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEthnicGroup As tblEthnicGroup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EthnicGroupLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEthnicGroupLookup)

    ''' <summary>
    ''' The result is a nullable Guid, so the contract allows no value at all, and a caller must
    ''' check HasValue before using it.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEthnicGroupFromEMSCode(ConnectionKey As ConnectionContext, EMSCode As String) As Guid?

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEthnicGroupList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listEthnicGroup As List(Of tblEthnicGroup))

    ''' <summary>
    ''' Takes two group Guids and returns nothing, so the caller learns of a failure only through a
    ''' fault from this request-reply call.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub TransferEthnicGroup(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, TransferFrom As Guid, TransferTo As Guid)

End Interface
