' Handles tblDiaryVenue records over WCF as a fetch by DiaryVenueID and a save. Both take a
' ConnectionContext, and the save also takes an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IDiaryVenue

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDiaryVenue(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal DiaryVenueID As Guid) As Models.tblDiaryVenue

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDiaryVenue(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, DiaryVenue As Models.tblDiaryVenue)


End Interface
