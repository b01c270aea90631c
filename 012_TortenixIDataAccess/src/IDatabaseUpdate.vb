' Declares the WCF contract for database versioning: major and minor updates driven by a client
' script path and a test flag, a version check, registration and population. Every operation
' except GetNextDatabaseVersion takes a ConnectionContext. GetNextDatabaseVersion instead names
' its target by CustomerNo and explicit major, minor and revision numbers, and returns only a
' Boolean rather than a DatabaseUpdateResult.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IDatabaseUpdate

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function ProcessMajorUpdate(
    ConnectionKey As ConnectionContext,
    ByVal ClientScriptPath As String,
    ByVal isTest As Boolean,
    ByVal updateMajor As Integer,
    ByVal updateMinor As Integer,
    ByVal updateRevision As Integer
    ) As DatabaseUpdateResult

    ''' <summary>
    ''' Unlike ProcessMajorUpdate, this carries no version numbers, and IncludeIndexes is its only
    ''' extra switch.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function ProcessMinorUpdate(
    ConnectionKey As ConnectionContext,
    ByVal ClientScriptPath As String,
    ByVal isTest As Boolean,
    ByVal IncludeIndexes As Boolean
    ) As DatabaseUpdateResult

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetNextDatabaseVersion(
    ByVal ClientScriptPath As String,
    ByVal IsTest As Boolean,
    ByVal CustomerNo As Integer,
    ByVal DatabaseMajor As Integer,
    ByVal DatabaseMinor As Integer,
    ByVal DatabaseRevision As Integer
    ) As Boolean

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function RegisterDatabase(ConnectionKey As ConnectionContext, isTest As Boolean) As DatabaseUpdateResult

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function PopulateDatabase(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext) As DatabaseUpdateResult

End Interface
