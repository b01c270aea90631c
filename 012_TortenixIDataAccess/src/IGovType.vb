' Declares the WCF contract for gov types. It reads one tblGovType by Guid, returns a
' dtoGovTypeLookup set, and saves one record or a list under an UpdateContext. Wire names are the
' method names, since none sets a Name.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IGovType

#Region "Gov Type CRUD"

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetGovType(ConnectionKey As ConnectionContext, GovType As Guid) As tblGovType

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GovTypeLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoGovTypeLookup)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGovType(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGovType As Models.tblGovType)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGovTypeList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGovType As List(Of tblGovType))
#End Region

End Interface
