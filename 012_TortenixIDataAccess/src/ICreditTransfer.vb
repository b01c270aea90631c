' Declares the WCF contract for credit transfers: read one by its TransID Guid, or save one or a
' list of them under an UpdateContext; there is no lookup operation.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface ICreditTransfer

    ''' <summary>
    ''' Keyed by TransID, the only read in this contract, so a transfer can be fetched only when its
    ''' Guid is already known.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetCreditTransfer(ByVal ConnectionKey As ConnectionContext, ByVal TransID As Guid) As tblCreditTransfer

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateCreditTransfer(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblCreditTransfer As tblCreditTransfer)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateCreditTransferList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listCreditTransfer As List(Of tblCreditTransfer))

End Interface
