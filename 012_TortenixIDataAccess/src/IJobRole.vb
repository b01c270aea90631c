' Declares a WCF contract for job roles: one read by Guid, a single-row save that also takes an
' UpdateContext, and a lookup over all roles.
Option Strict On
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IJobRole

    ''' <summary>
    ''' The parameter named JobRole is the Guid key of the row to read.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetJobRole(ConnectionKey As ConnectionContext, ByVal JobRole As System.Guid) As Tortenix.DataObject.Models.tblJobRole

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateJobRole(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblJobRole As Tortenix.DataObject.Models.tblJobRole)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function JobRoleLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of Tortenix.DataObject.dtoJobRoleLookup)

End Interface
