Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IProducts

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProductGroup(ByVal ConnectionKey As ConnectionContext, ByVal ProductGroup As Guid) As tblProductGroup

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProduct(ByVal ConnectionKey As ConnectionContext, ByVal Product As Guid) As tblProduct

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateProductGroup(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblProductGroup As tblProductGroup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateProduct(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblProduct As tblProduct)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ProductLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoProductLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ProductGroupLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoProductGroupLookup)

End Interface
