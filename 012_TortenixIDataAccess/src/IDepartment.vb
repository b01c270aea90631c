' Offers tblDepartment records over WCF through a fetch by Guid, single and list saves, and a
' lookup. Each operation takes a ConnectionContext, and the saves also need an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IDepartment

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDepartment(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal Department As Guid) As Models.tblDepartment

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDepartment(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, tblDepartment As Models.tblDepartment)

    ''' <summary>
    ''' Takes no key and returns a DataObjectLookupBase of dtoDepartmentLookup items rather than
    ''' tblDepartment records.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function DepartmentLK(ByVal ConnectionKey As DataObject.ConnectionContext) As DataObjectLookupBase(Of dtoDepartmentLookup)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDepartmentList(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, listDepartment As List(Of Models.tblDepartment))

End Interface
