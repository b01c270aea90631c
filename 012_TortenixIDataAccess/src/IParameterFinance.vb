' WCF service contract for the finance parameter row, which is picked by the ConnectionContext
' since no key is passed. A cached read, an uncached read and a full-row update form the contract.
' The update also takes an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IParameterFinance

    ''' <summary>
    ''' The cached read wraps the row in dtoCacheItem, while GetParameterFinanceNoCaching returns
    ''' the bare tblParameterFinance row.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetParameterFinance(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As dtoCacheItem(Of tblParameterFinance)

    ''' <summary>
    ''' This is a two-way operation, so a fault raised while saving returns to the caller instead of
    ''' being dropped.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateParameterFinance(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblParameterFinance As Tortenix.DataObject.Models.tblParameterFinance)

    ''' <summary>
    ''' Separate from the cached read because WCF contracts cannot overload one operation name by
    ''' return type.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetParameterFinanceNoCaching(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As Tortenix.DataObject.Models.tblParameterFinance


End Interface
