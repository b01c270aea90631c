Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IAsset

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetAsset(ByVal ConnectionKey As ConnectionContext, ByVal Asset As Guid) As tblAsset

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateAsset(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblAsset As tblAsset)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function AssetLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoAssetLookup)

End Interface
