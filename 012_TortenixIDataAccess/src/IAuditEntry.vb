Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IAuditEntry

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetAuditEntries(ByVal ConnectionKey As ConnectionContext, ByVal UserID As Nullable(Of Guid), ByVal RecordKey As String, ByVal RecordID As Nullable(Of Guid), ByVal FromDate As DateTime, ByVal ToDate As DateTime) As List(Of dtoAuditEntry)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateAuditEntry(ByVal ConnectionKey As ConnectionContext, ByVal tblAuditEntry As tblAuditEntry)

End Interface
