' Declares a WCF service contract for configuration and database version checks. Configuration is
' read and saved as a dtoConfiguration. The database version is read whole or as three integer
' parts. A second set of three integer reads needs no connection.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Connector

<ServiceContract()>
Public Interface IConfigurationManager
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetConfiguration(ByVal ConnectionKey As ConnectionContext) As dtoConfiguration
    ''' <summary>
    ''' Takes a UserID Guid where the record saves in the other contracts take an UpdateContext.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateConfiguration(ByVal ConnectionKey As ConnectionContext, ByVal UserID As Guid, ByVal dtoConfiguration As dtoConfiguration)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetDatabaseVersion(ByVal ConnectionKey As ConnectionContext) As dtoDatabaseVersion
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetDatabaseMajor(ByVal ConnectionKey As ConnectionContext) As Integer
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetDatabaseMinor(ByVal ConnectionKey As ConnectionContext) As Integer
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetDatabaseRevision(ByVal ConnectionKey As ConnectionContext) As Integer
    ''' <summary>
    ''' errStr is ByRef, so WCF sends its final value back to the caller along with the Boolean
    ''' result. Read it after the call returns.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function ValidateConnection(ByVal ConnectionKey As ConnectionContext, ByRef errStr As String) As Boolean
    ''' <summary>
    ''' GetReqDatabaseMajor, Minor and Revision take no ConnectionContext, unlike GetDatabaseMajor,
    ''' Minor and Revision, so they can be called before any connection is set up.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetReqDatabaseMajor() As Integer
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetReqDatabaseMinor() As Integer
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetReqDatabaseRevision() As Integer
    ''' <summary>
    ''' Takes a Connection object directly and has no ConnectionContext. It is the only operation in
    ''' this contract with a Connection parameter.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub SetLocalCloudSQLConnection(ByVal connection As Connection)
End Interface
