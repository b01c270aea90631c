' WCF service contract for the portal parameter row, chosen by the ConnectionContext alone.
' Callers read it cached or uncached. They save it by sending the whole row with an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IParameterPortal

    ''' <summary>
    ''' The cached read wraps the row in dtoCacheItem, while GetParameterPortalNoCaching returns the
    ''' bare tblParameterPortal row.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetParameterPortal(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As dtoCacheItem(Of tblParameterPortal)

    ''' <summary>
    ''' The caller waits for the reply because this is not marked one-way, so save failures surface
    ''' to it.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateParameterPortal(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblParameterPortal As Tortenix.DataObject.Models.tblParameterPortal)


    ''' <summary>
    ''' The operation name is part of the wire contract, so renaming this method breaks existing
    ''' clients.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetParameterPortalNoCaching(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As Tortenix.DataObject.Models.tblParameterPortal

End Interface
