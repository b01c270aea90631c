' Declares the WCF service contract for resource repairs and the repairers that carry them out.
' Repairs can be read by their own id, by resource or by repairer, and written one at a time or as
' a list. Repairers have their own read, update and lookup operations. Every call takes a
' connection context first, and every update also takes an update context.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IResourceRepairs
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceRepair(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceRepairID As System.Guid) As DataObject.Models.tblResourceRepair

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceRepair(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceRepair As DataObject.Models.tblResourceRepair)

    ''' <summary>
    ''' Lists the repair models for one resource id; GetResourceRepairsForRepairer gives the same
    ''' model type filtered by repairer instead.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceRepairs(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceID As Guid) As List(Of DataObject.Models.tblResourceRepair)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceRepairsForRepairer(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal RepairerID As Guid) As List(Of DataObject.Models.tblResourceRepair)

    ''' <summary>
    ''' Batch form of UpdateResourceRepair, taking a list of repair models under one update context.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceRepairs(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceRepairs As List(Of DataObject.Models.tblResourceRepair))

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateRepairer(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblRepairer As DataObject.Models.tblRepairer)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetRepairer(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal Repairer As System.Guid) As DataObject.Models.tblRepairer

    ''' <summary>
    ''' Unlike the lookups in IResourceLocation and IResourceType, this one returns a plain List of
    ''' dtoRepairerLookup instead of a DataObjectLookupBase wrapper.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function RepairerLK(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoRepairerLookup)
End Interface
