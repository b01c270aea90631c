' Holds process-wide settings and helpers for a data proxy layer: shared properties record the
' proxy assembly, customer, database and instance mode, and lookups resolve per-table proxy types
' by name. Every lookup builds the type name from the assembly's simple name, a dot, the table
' name and the suffix Proxy, then either creates an instance or fetches a public method whose name
' is derived from the table. DataProxyAssembly must be assigned before any lookup, since each one
' dereferences it. Two diagnostic helpers turn an exception chain into nested error contexts and
' render a SQLite command as text.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core

Public Class ProxyHelper

    ' --- Members ---

    Public Shared Property DataProxyAssembly As Reflection.Assembly
    Public Shared Property CustomerNo As Integer
    Public Shared Property DatabaseName As String
    Public Shared CustomerAPIKey As String
    Public Shared MasterAPIKey As String
    Public Shared ZendevioAPIKey As String
    ''' <summary>
    ''' One object created at type initialization, so every caller that locks on it contends for the
    ''' same instance.
    ''' </summary>
    Public Shared Property DatabaseConnectionLock As Object = New Object
    ''' <summary>
    ''' Supplies the namespace prefix for the type lookups, so proxy types are only found in a
    ''' namespace equal to the assembly's simple name.
    ''' </summary>
    Private Shared Function GetDataProxyAssemblyName() As String
        Return DataProxyAssembly.GetName().Name
    End Function
    Public Shared Property DataMgrInstance As DataEnums.DataMgrInstanceEnum = DataEnums.DataMgrInstanceEnum.Both
    Public Shared Property APIConnectorInstance As DataEnums.DataMgrInstanceEnum = DataEnums.DataMgrInstanceEnum.Both
    ''' <summary>
    ''' Returns T whenever DataMgrInstance is anything other than Both, and L only for the default
    ''' Both.
    ''' </summary>
    Public Shared Function LiveOrTest() As String
        If DataMgrInstance <> DataEnums.DataMgrInstanceEnum.Both Then Return "T"
        Return "L"
    End Function

    ' --- Shared Methods ---

    Public Shared Function GetProxyInstance(TableName As String) As Object
        'Normal form is:  New FeesProxy()
        Dim Proxy As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")
        ' Yields Nothing when no such type exists; for example, TableName Fees looks up the type
        ' named by the assembly name followed by .FeesProxy. CreateInstance then needs a public
        ' parameterless constructor.
        If Proxy Is Nothing Then Return Nothing
        Return Activator.CreateInstance(Proxy)
    End Function

    ''' <summary>
    ''' Returns the MethodInfo typed as Object, or Nothing if the type or a public
    ''' ValidateLocalTable method is absent, so callers must cast and invoke it themselves.
    ''' </summary>
    Public Shared Function GetProxyGetValidateMethod(TableName As String) As Object
        'Required form is:  Shared Function ValidateLocalTable as Boolean
        Dim Proxy As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")
        If Proxy Is Nothing Then Return Nothing
        ' GetMethod by name alone throws when the type declares overloads of that name.
        Dim GetMethod As Reflection.MethodInfo = Proxy.GetMethod("ValidateLocalTable")
        Return GetMethod
    End Function

    ''' <summary>
    ''' For TableName Fees this resolves GetFeesToSyncAsync on FeesProxy. The next three lookups
    ''' follow the same pattern with Update…ListToSyncAsync, Delete…ToSyncAsync and Get…LookupAsync.
    ''' </summary>
    Public Shared Function GetProxyGetToSyncMethod(TableName As String) As Object
        Dim Proxy As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")
        If Proxy Is Nothing Then Return Nothing
        Dim GetMethod As Reflection.MethodInfo = Proxy.GetMethod("Get" & TableName & "ToSyncAsync")
        Return GetMethod
    End Function

    Public Shared Function GetProxyUpdateListToSyncMethod(TableName As String) As Object
        Dim Proxy As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")
        If Proxy Is Nothing Then Return Nothing
        Dim GetMethod As Reflection.MethodInfo = Proxy.GetMethod("Update" & TableName & "ListToSyncAsync")
        Return GetMethod
    End Function

    Public Shared Function GetProxyDeleteToSyncMethod(TableName As String) As Object
        Dim Proxy As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")
        If Proxy Is Nothing Then Return Nothing
        Dim GetMethod As Reflection.MethodInfo = Proxy.GetMethod("Delete" & TableName & "ToSyncAsync")
        Return GetMethod
    End Function

    Public Shared Function GetProxyLookupMethod(TableName As String) As Object
        Dim Proxy As Type = DataProxyAssembly.GetType(GetDataProxyAssemblyName() & "." & TableName & "Proxy")
        If Proxy Is Nothing Then Return Nothing
        Dim GetMethod As Reflection.MethodInfo = Proxy.GetMethod("Get" & TableName & "LookupAsync")
        Return GetMethod
    End Function

    Public Shared Function GetErrorContext(ex As Exception, MethodName As String) As Core.ErrorContext
        Return DrillDownException(ex, MethodName)
    End Function

    Private Shared Function DrillDownException(Ex As Exception, MethodName As String) As Core.ErrorContext
        Dim EC As New Core.ErrorContext With {.Message = Ex.Message, .StackTrace = Ex.StackTrace,
                                         .ExceptionString = Ex.ToString, .MethodName = MethodName}
        ' Recurses down the inner chain but stops at the first inner exception whose message
        ' equals its parent's, dropping it and everything below it. Each level keeps the same
        ' MethodName.
        If Ex.InnerException IsNot Nothing AndAlso Ex.InnerException.Message <> Ex.Message Then EC.InnerErrorContext = DrillDownException(Ex.InnerException, MethodName)
        Return EC
    End Function

    Public Shared Function DocumentSQLiteCommand(cmd As SqliteCommand) As String
        Dim Sb As New System.Text.StringBuilder
        Sb.AppendLine("SQL Command Text:" & vbTab & cmd.CommandText)
        Sb.AppendLine("SQL Command Type:" & vbTab & cmd.CommandType)
        Sb.AppendLine("SQL Command Parameters")
        ' Each parameter prints its name, DbType and value, followed by a blank line. A null Value
        ' prints the word Nothing instead of calling ToString on it.
        For Each Prm As SqliteParameter In cmd.Parameters
            If Prm.Value Is Nothing Then
                Sb.AppendLine($"  Name: {Prm.ParameterName}")
                Sb.AppendLine($"  Type: {Prm.DbType.ToString}")
                Sb.AppendLine($"  Value: {"Nothing"}")
            Else
                Sb.AppendLine($"  Name: {Prm.ParameterName}")
                Sb.AppendLine($"  Type: {Prm.DbType.ToString}")
                Sb.AppendLine($"  Value: {Prm.Value.ToString}")
            End If
            Sb.AppendLine()
        Next
        Return Sb.ToString
    End Function

End Class
