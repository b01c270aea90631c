' Declares a WCF service contract of bulk read operations, each of which takes only a connection
' context and returns a full list of a dtoResourceSync type. It has no filter or paging parameter,
' so every call returns the whole set for that kind of record. The set spans centres, resources,
' groups, types, locations, repairs, repairers, schools, teachers and hire loans with their
' assignments and requirements. Nothing in the contract fixes an order between calls.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IResourceSync

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetCentres(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncCentre)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResources(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncResource)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceGroups(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncResourceGroup)

    ''' <summary>
    ''' Shares its name with the operation in IResourceHireLoan, but it takes no contact or hire
    ''' type and returns dtoResourceSyncResourceHireLoan items instead of table models.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoans(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncResourceHireLoan)

    ''' <summary>
    ''' Returns assignments for all loans at once, unlike
    ''' IResourceHireLoan.GetResourceHireLoanAssignments, which needs a loan id.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanAssignments(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncResourceHireLoanAssignment)

    ''' <summary>
    ''' Returns every requirement row as a dtoResourceSyncResourceHireLoanRequirement.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanRequirements(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncResourceHireLoanRequirement)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceLocations(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncResourceLocation)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceRepairs(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncResourceRepair)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceTypes(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncResourceType)

    ''' <summary>
    ''' Schools and teachers come through this contract as dtoResourceSync types, alongside the
    ''' resource data.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetSchools(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncSchool)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetTeachers(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncTeacher)

    ''' <summary>
    ''' Returns repairers as dtoResourceSyncRepairer, a different type from the dtoRepairerLookup
    ''' that IResourceRepairs.RepairerLK returns.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetRepairers(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of DataObject.dtoResourceSyncRepairer)

End Interface
