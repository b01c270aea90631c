' Declares the WCF service contract for resource types: a read by id, a lookup wrapped in
' DataObjectLookupBase, and single and list updates. Each operation receives a connection context
' first, and both updates also take an update context.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IResourceType
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceType(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceType As DataObject.Models.tblResourceType)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceType(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceType As System.Guid) As DataObject.Models.tblResourceType

    ''' <summary>
    ''' The lookup comes back as DataObjectLookupBase of dtoResourceTypeLookup, the same wrapper
    ''' ResourceLocationLK uses.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function ResourceTypeLK(ByVal ConnectionKey As DataObject.ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoResourceTypeLookup)

    ''' <summary>
    ''' Writes a whole list of type models in one call, unlike UpdateResourceType, which sends a
    ''' single model.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceTypeList(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceTypes As List(Of DataObject.Models.tblResourceType))

End Interface
