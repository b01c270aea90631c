' WCF service contract for the accounting parameter row. The row is chosen by the
' ConnectionContext alone, since no key is passed. Reads come in cached and uncached forms, and
' the update sends the full row together with an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IParameterAccounting

    ''' <summary>
    ''' The cached read wraps the row in dtoCacheItem, while GetParameterAccountingNoCaching returns
    ''' the bare tblParameterAccounting row.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetParameterAccounting(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As dtoCacheItem(Of tblParameterAccounting)

    ''' <summary>
    ''' This is a two-way operation, so the caller blocks until the service replies and receives any
    ''' fault it raises.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateParameterAccounting(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblParameterAccounting As Tortenix.DataObject.Models.tblParameterAccounting)

    ''' <summary>
    ''' Operation names are part of the contract, so this read keeps a distinct name rather than
    ''' overloading the cached one.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetParameterAccountingNoCaching(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As tblParameterAccounting

End Interface
