' Declares the WCF contract for gov positions. It reads one tblGovPosition by Guid, returns a
' dtoGovPositionLookup set, and saves a single record or a list under an UpdateContext. With no
' explicit Name, each operation's wire name is its method name.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IGovPosition

#Region "Gov Position CRUD"

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetGovPosition(ConnectionKey As ConnectionContext, GovPosition As Guid) As tblGovPosition

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GovPositionLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoGovPositionLookup)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGovPosition(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGovPosition As Models.tblGovPosition)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGovPositionList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGovPosition As List(Of tblGovPosition))
#End Region

End Interface
