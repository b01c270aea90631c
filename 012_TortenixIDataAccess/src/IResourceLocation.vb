' Declares the WCF service contract for resource locations, with each member exposed as an
' operation through System.ServiceModel. It offers a single-record read, a lookup and single and
' list updates. Each call starts with a connection context, and both writes also take an update
' context.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IResourceLocation

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceLocation(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceLocation As System.Guid) As DataObject.Models.tblResourceLocation

    ''' <summary>
    ''' Returns the locations wrapped in DataObjectLookupBase of dtoResourceLocationLookup rather
    ''' than as table models.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function ResourceLocationLK(ByVal ConnectionKey As DataObject.ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoResourceLocationLookup)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceLocation(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceLocation As DataObject.Models.tblResourceLocation)

    ''' <summary>
    ''' List counterpart of UpdateResourceLocation, sending several location models in one call.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceLocationList(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceLocations As List(Of DataObject.Models.tblResourceLocation))

End Interface
