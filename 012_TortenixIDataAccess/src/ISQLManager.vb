' Declares the WCF service contract for running SQL commands described by dtoSqlCommandObject and
' for checking the database connection. Non-queries return a String, while selects and schema
' reads return a System.Data.DataSet plus a ByRef String. In WCF the ByRef String is carried back
' in the reply message, so callers get both values from one call.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface ISQLManager
    ''' <summary>
    ''' Sends one command object and gets a String back instead of a row count.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function ExecuteNonQuery(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal SQLCommandObject As Manager.DataObject.dtoSqlCommandObject) As String

    ''' <summary>
    ''' ResultString is ByRef, so WCF sends its final value back to the caller next to the returned
    ''' DataSet.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function ExecuteSelectQuery(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal SQLCommandObject As Manager.DataObject.dtoSqlCommandObject, ByRef ResultString As String) As System.Data.DataSet

    ''' <summary>
    ''' Takes an array of command objects in one call and returns one String for the whole batch.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function ExecuteMultipleNonQuery(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal SQLCommandObject() As Manager.DataObject.dtoSqlCommandObject) As String

    ''' <summary>
    ''' TableCount is Nullable(Of Integer), so callers may send no value. As with
    ''' ExecuteSelectQuery, ResultString is returned by reference beside the DataSet.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetQuerySchemaInfo(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal SQLCommandObject As Manager.DataObject.dtoSqlCommandObject, ByVal TableCount As System.Nullable(Of Integer), ByRef ResultString As String) As System.Data.DataSet

    ''' <summary>
    ''' Takes only the connection context and reports the outcome as a Boolean.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function CheckDatabaseConnection(ByVal ConnectionKey As DataObject.ConnectionContext) As Boolean

End Interface
