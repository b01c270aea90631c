' Declares the WCF contract for gov finish reasons. It reads one tblGovFinishReason by Guid,
' returns a dtoGovFinishReasonLookup set, and saves one or many records under an UpdateContext.
' Wire names follow method names because no Name is set.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IGovFinishReason

#Region "Gov Finish Reason CRUD"

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetGovFinishReason(ConnectionKey As ConnectionContext, GovFinishReason As Guid) As tblGovFinishReason

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GovFinishReasonLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoGovFinishReasonLookup)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGovFinishReason(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGovFinishReason As Models.tblGovFinishReason)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGovFinishReasonList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGovFinishReason As List(Of tblGovFinishReason))
#End Region

End Interface
