' Holds process-wide shared settings for a data proxy assembly and finds its per-table proxy
' classes and methods by reflection, building the names from a table name. DataProxyAssembly must
' be set before any lookup, because every lookup reads its name and calls GetType on it.
' Exceptions are turned into a chain of ErrorContext objects, and SQLite commands are written out
' as readable text.
Imports Tortenix.Xperios.Core

Partial Public Class ProxyHelper

  Public Shared Property DataProxyAssembly As Reflection.Assembly
  Public Shared Property CustomerNo As Integer
  Public Shared Property DatabaseName As String
  Public Shared CustomerAPIKey As String
  Public Shared MasterAPIKey As String
  Public Shared Property DatabaseConnectionLock As Object = New Object

  ''' <summary>
  ''' Throws NullReferenceException if DataProxyAssembly has not been set yet.
  ''' </summary>
  Private Shared Function GetDataProxyAssemblyName() As String

    Return DataProxyAssembly.GetName.Name

  End Function

  Public Shared Property DataMgrInstance As DataEnums.DataMgrInstanceEnum = DataEnums.DataMgrInstanceEnum.Live
  Public Shared Property APIConnectorInstance As DataEnums.DataMgrInstanceEnum = DataEnums.DataMgrInstanceEnum.Live

  ''' <summary>
  ''' Only DataMgrInstance is read, not APIConnectorInstance, and any value other than Live gives
  ''' "T".
  ''' </summary>
  Public Shared Function LiveOrTest() As String

    If DataMgrInstance <> DataEnums.DataMgrInstanceEnum.Live Then Return "T" Else Return "L"

  End Function

  ''' <summary>
  ''' Proxy types are found by full name: with an assembly named Data and TableName Order, this
  ''' looks up Data.OrderProxy. A missing type returns Nothing instead of throwing. A found type
  ''' needs a public parameterless constructor for CreateInstance to succeed.
  ''' </summary>
  Public Shared Function GetProxyInstance(TableName As String) As Object

    Dim tableType As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")

    If tableType Is Nothing Then Return Nothing
    Return Activator.CreateInstance(tableType)

  End Function

  Public Shared Function GetProxyGetValidateMethod(TableName As String) As Object

    Dim tableType As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")

    If tableType Is Nothing Then Return Nothing
    Return tableType.GetMethod("ValidateLocalTable")

  End Function

  ''' <summary>
  ''' For TableName Order this looks for a public method named GetOrderToSyncAsync. Like the other
  ''' lookups, it returns Nothing both when the proxy type is missing and when GetMethod finds no
  ''' such public method.
  ''' </summary>
  Public Shared Function GetProxyGetToSyncMethod(TableName As String) As Object

    Dim tableType As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")

    If tableType Is Nothing Then Return Nothing
    Return tableType.GetMethod("Get" & TableName & "ToSyncAsync")

  End Function

  Public Shared Function GetProxyUpdateListToSyncMethod(TableName As String) As Object

    Dim tableType As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")

    If tableType Is Nothing Then Return Nothing
    Return tableType.GetMethod("Update" & TableName & "ListToSyncAsync")

  End Function

  Public Shared Function GetProxyDeleteToSyncMethod(TableName As String) As Object

    Dim tableType As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")

    If tableType Is Nothing Then Return Nothing
    Return tableType.GetMethod("Delete" & TableName & "ToSyncAsync")

  End Function

  Public Shared Function GetProxyLookupMethod(TableName As String) As Object

    Dim tableType As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")

    If tableType Is Nothing Then Return Nothing
    Return tableType.GetMethod("Get" & TableName & "LookupAsync")

  End Function

  Public Shared Function GetErrorContext(ex As Exception, MethodName As String) As ErrorContext

    Return DrillDownException(ex, MethodName)

  End Function

  ''' <summary>
  ''' Recurses down InnerException and gives every level the same MethodName. The descent stops at
  ''' the first inner exception whose message equals its parent's, so that level and everything
  ''' below it are left out of the chain.
  ''' </summary>
  Private Shared Function DrillDownException(Ex As Exception, MethodName As String) As ErrorContext

    Dim lastError As ErrorContext = New ErrorContext
    lastError.Message = Ex.Message
    lastError.StackTrace = Ex.StackTrace
    lastError.ExceptionString = Ex.ToString
    lastError.MethodName = MethodName

    If Ex.InnerException IsNot Nothing Then

      If Ex.InnerException.Message <> Ex.Message Then lastError.InnerErrorContext = DrillDownException(Ex.InnerException, MethodName)

    End If

    Return lastError

  End Function

  Public Shared Function DocumentSQLiteCommand(cmd As Microsoft.Data.Sqlite.SqliteCommand) As String

    Dim sb As Text.StringBuilder = New Text.StringBuilder

    sb.AppendLine("SQL Command Text:" & vbTab & cmd.CommandText)
    sb.AppendLine("SQL Command Type:" & vbTab & cmd.CommandType)
    sb.AppendLine("SQL Command Parameters")

    For Each param As Microsoft.Data.Sqlite.SqliteParameter In cmd.Parameters

      ' Only a null Value takes this branch. DBNull.Value goes to the Else branch, where its
      ' ToString gives an empty string.
      If param.Value Is Nothing Then

        sb.AppendLine(String.Format("  Name: {0}", param.ParameterName))
        sb.AppendLine(String.Format("  Type: {0}", param.DbType.ToString))
        sb.AppendLine(String.Format("  Value: {0}", "Nothing"))

      Else

        sb.AppendLine(String.Format("  Name: {0}", param.ParameterName))
        sb.AppendLine(String.Format("  Type: {0}", param.DbType.ToString))
        sb.AppendLine(String.Format("  Value: {0}", param.Value.ToString))

      End If

      ' A blank line separates each parameter's block in the output.
      sb.AppendLine()

    Next

    Return sb.ToString

  End Function

End Class
