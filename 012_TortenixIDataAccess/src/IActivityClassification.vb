Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IActivityClassification

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetActivityClassification(ByVal ConnectionKey As ConnectionContext, ByVal ActivityClassification As Guid) As tblActivityClassification

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateActivityClassification(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblActivityClassification As tblActivityClassification)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ActivityClassificationLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoActivityClassificationLookup)

End Interface
