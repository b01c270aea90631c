' Declares the WCF operations for employee records: fetch one by Guid, get a lookup of
' dtoEmployeeLookup, and save one record or a list. Each call takes a ConnectionContext, and each
' save also needs an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IEmployee

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEmployee(ConnectionKey As ConnectionContext, Employee As Guid) As tblEmployee

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EmployeeLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEmployeeLookup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEmployee(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEmployee As tblEmployee)

    ''' <summary>
    ''' The list form lets several employees be saved in one request, alongside the single-record
    ''' UpdateEmployee.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEmployeeList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listEmployee As List(Of tblEmployee))

    ''' <summary>
    ''' Has the same parameter and return types as GetEmployee, a Guid in and a tblEmployee out, so
    ''' the two differ only by operation name on the wire.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function CheckEmployee(ConnectionKey As ConnectionContext, Employee As Guid) As tblEmployee

End Interface
