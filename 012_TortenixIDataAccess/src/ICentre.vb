' Declares a WCF service contract for tblCentre records. Besides a fetch by Guid and single or
' list saves, it offers two lookup sets and an extract driven by a dtoExtractCentreParameters
' object. It also returns a dtoLiveVenueLookup list of centres with a prospectus, and a fetch by
' centre name.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ICentre
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCentre(ByVal ConnectionKey As ConnectionContext, ByVal CentreID As Guid) As tblCentre
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function CentreLK(ByVal ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoCentreLookup)
    ''' <summary>
    ''' CentreRoomLK returns a DataObjectLookupBase of dtoVenueRoomLookup and takes no centre Guid,
    ''' so its arguments do not scope it to one centre.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function CentreRoomLK(ByVal ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoVenueRoomLookup)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCentre(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCentre As tblCentre)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCentreList(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listCentre As List(Of tblCentre))
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCentreExtract(ByVal ConnectionKey As ConnectionContext, byVal dtoExtractCentreParameters as dtoExtractCentreParameters) as dtoExtactResult
    ''' <summary>
    ''' CheckCentre has exactly the same parameters and return type as GetCentre, so callers cannot
    ''' tell the two apart by signature.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function CheckCentre(ByVal ConnectionKey As ConnectionContext, ByVal CentreID As Guid) As tblCentre
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCentresWithProspectus(ByVal ConnectionKey As ConnectionContext) As List(Of dtoLiveVenueLookup)
    ''' <summary>
    ''' Finds a centre by a CentreName string instead of its Guid key, and returns a single
    ''' tblCentre rather than a list.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCentreByName(ByVal ConnectionKey As ConnectionContext, Byval CentreName as string) As tblCentre
End Interface
