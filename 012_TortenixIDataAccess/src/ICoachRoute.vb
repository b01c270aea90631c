' Declares a WCF service contract for tblCoachRoute records. It offers a fetch by Guid, separate
' lookup sets for routes and route stops, and single or list saves.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ICoachRoute
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCoachRoute(ByVal ConnectionKey As ConnectionContext, ByVal CoachRoute As Guid) As tblCoachRoute
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function CoachRouteLK(ByVal ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoCoachRouteLookup)
    ''' <summary>
    ''' CoachRouteStopLK takes only the connection, so no argument narrows the
    ''' dtoCoachRouteStopLookup set to one route.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function CoachRouteStopLK(ByVal ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoCoachRouteStopLookup)
    ''' <summary>
    ''' Saves one tblCoachRoute. UpdateCoachRouteList below takes a List with the same
    ''' ConnectionContext and UpdateContext.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCoachRoute(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCoachRoute As tblCoachRoute)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCoachRouteList(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listCoachRoute As List(Of tblCoachRoute))
End Interface
