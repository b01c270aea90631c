Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IBadDebt

    ''' <summary>
    ''' Transaction numbers (TrxNumber) of the external bad debts already held.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function getExternalBadDebtTrxNos(ByVal ConnectionKey As ConnectionContext) As List(Of String)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub AmendBadDebtList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listExternalBadDebtAmend As List(Of tblExternalBadDebt))

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub InsertBadDebtList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listExternalBadDebtInsert As List(Of tblExternalBadDebt))

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub SetDebtorDate(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listExternalBadDebt As List(Of tblExternalBadDebt))

End Interface
