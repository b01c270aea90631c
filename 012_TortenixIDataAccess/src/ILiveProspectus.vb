' A WCF service contract for reading and saving prospectus records, fetching a prospectus lookup,
' and reading prospectus activities by venue and activity rates by activity. Every operation takes
' a ConnectionContext first, and only UpdateProspectu takes an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface ILiveProspectus

    ''' <summary>
    ''' The singular model type is tblLiveProspectu, and the operation name follows it.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetProspectu(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal ProspectusID As Guid) As Tortenix.DataObject.Models.tblLiveProspectu

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetProspectusActivity(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal ProspectusActivityID As Guid) As tblLiveProspectusActivity


    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateProspectu(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblLiveProspectu As Tortenix.DataObject.Models.tblLiveProspectu)


    ''' <summary>
    ''' Returns lookup DTOs wrapped in DataObjectLookupBase rather than tblLiveProspectu rows.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function ProspectuLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoProspectusLookup)

    ''' <summary>
    ''' Filters by VenueID and returns dtoLiveProspectusActivities DTOs, not
    ''' tblLiveProspectusActivity rows.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetProspectusActivitiesByVenue(ByVal ConnectionKey As ConnectionContext, ByVal VenueID As Guid) As List(Of dtoLiveProspectusActivities)

    ''' <summary>
    ''' HireAvailable is ByRef. WCF sends its value back in the reply, so after the call the
    ''' client's variable holds the service's value alongside the returned rate list.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetActivityRatesByProspectusActivity(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ProspectusActivityID As Guid, ByRef HireAvailable As Boolean) As List(Of dtoLiveProspectusActivityRates)

End Interface
