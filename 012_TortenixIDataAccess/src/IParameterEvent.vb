' WCF service contract for the event parameter row, selected by the ConnectionContext alone. It
' offers a cached read, an uncached read and an update that takes an UpdateContext with the row.
' The operation names do not follow one word order.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IParameterEvent

    ''' <summary>
    ''' The cached read wraps the row in dtoCacheItem. The uncached read is named
    ''' GetEventParameterNoCaching, not GetParameterEventNoCaching.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetParameterEvent(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As dtoCacheItem(Of tblParameterEvent)

    ''' <summary>
    ''' WCF uses parameter names as element names in the request message, so renaming
    ''' tblEventParameter changes the wire format clients must send.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateParameterEvent(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblEventParameter As Tortenix.DataObject.Models.tblParameterEvent)

    ''' <summary>
    ''' Clients must call this exact name, because the operation name is fixed by the method name in
    ''' the contract.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetEventParameterNoCaching(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As Tortenix.DataObject.Models.tblParameterEvent


End Interface
