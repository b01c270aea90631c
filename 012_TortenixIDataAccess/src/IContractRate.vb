' Declares the WCF contract for contract rates: read one by Guid, save one or a list under an
' UpdateContext, and read all rates as a lookup wrapper.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IContractRate

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetContractRate(ByVal ConnectionKey As ConnectionContext, ByVal ContractRate As Guid) As tblContractRate

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContractRate(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblContractRate As tblContractRate)

    ''' <summary>
    ''' Takes no filter, so the lookup covers every rate the service returns, wrapped in
    ''' DataObjectLookupBase.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ContractRateLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoContractRateLookup)

    ''' <summary>
    ''' The list travels in one message, so the binding's maximum received message size bounds how
    ''' many rates fit in one call.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateContractRateList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listContractRate As List(Of tblContractRate))

End Interface
