Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IProspectus

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProspectu(ByVal ConnectionKey As ConnectionContext, ByVal Prospectu As Guid) As tblProspectu

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateProspectu(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblProspectu As tblProspectu)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProspectusByContactID(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As List(Of tblProspectu)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProspectusSummaryByContactID(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As List(Of dtoProspectusSummary)

End Interface
