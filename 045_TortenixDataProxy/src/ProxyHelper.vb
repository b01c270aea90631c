' Shared helpers for a data proxy layer. They hold process-wide settings, find each table's proxy
' class and its sync methods by reflection from a table name, convert values to and from the forms
' stored in SQLite, and turn exceptions and commands into readable records. Every reflection
' helper builds the type name "Tortenix.DataProxy." & TableName & "Proxy" and returns Nothing when
' that type is absent, so callers must check the result before using it. SetSQLiteNullable writes
' GUIDs and dates as text, and ReadSQLiteNullable parses GUID text back into a Guid.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Models
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports System.Text

Public Class ProxyHelper

    ''' <summary>
    ''' These settings are Shared, so every proxy in the process reads the same customer, database
    ''' and key values until a caller changes them.
    ''' </summary>
    Public Shared property CustomerNo as integer
    Public Shared property DatabaseName as string
    public Shared CustomerAPIKey As String
    public Shared MasterAPIKey As String
    
    Public Shared Property DataMgrInstance As DataMgrInstanceEnum = DataMgrInstanceEnum.LiveData
    Public Shared Property APIConnectorInstance As DataMgrInstanceEnum = DataMgrInstanceEnum.LiveData
    ' Read by the sync deletes before they run their commands; off unless a caller sets it.
    Public Shared Property LogSQL As Boolean

    ''' <summary>
    ''' Only DataMgrInstance is checked here: LiveData gives "L" and any other enum value gives "T".
    ''' </summary>
    Public Shared Function LiveOrTest() As String
        If DataMgrInstance = DataMgrInstanceEnum.LiveData Then
            Return "L"
        Else
            Return "T"
        End If
    End Function

    Public Shared Function GetProxyInstance(TableName As String) As Object
        ' Looks up "Tortenix.DataProxy." & TableName & "Proxy" in this assembly only, so
        ' "Customer" finds CustomerProxy. An unknown table gives Nothing rather than an error.
        Dim oType As Type = Assembly.GetExecutingAssembly.GetType("Tortenix.DataProxy." & TableName & "Proxy")
        If oType Is Nothing Then Return Nothing
        Return Activator.CreateInstance(oType)
    End Function

    ''' <summary>
    ''' Each GetProxy...Method function returns a MethodInfo typed as Object. The result is Nothing
    ''' when the proxy type or a public method with the built name is missing. For "Customer", the
    ''' to-sync lookup finds GetCustomerToSyncAsync on CustomerProxy.
    ''' </summary>
    Public Shared Function GetProxyGetValidateMethod(TableName As String) As Object
        Dim oType As Type = Assembly.GetExecutingAssembly.GetType("Tortenix.DataProxy." & TableName & "Proxy")
        If oType Is Nothing Then Return Nothing
        ' The method name here is fixed, unlike the sync lookups below, which put the table name
        ' inside the method name.
        Return oType.GetMethod("ValidateLocalTable")
    End Function
    
    Public Shared Function GetProxyGetToSyncMethod(TableName As String) As Object
        Dim oType As Type = Assembly.GetExecutingAssembly.GetType("Tortenix.DataProxy." & TableName & "Proxy")
        If oType Is Nothing Then Return Nothing
        Return oType.GetMethod("Get" & TableName & "ToSyncAsync")
    End Function

    Public Shared Function GetProxyGetAPPToSyncMethod(TableName As String) As Object
        Dim oType As Type = Assembly.GetExecutingAssembly.GetType("Tortenix.DataProxy." & TableName & "Proxy")
        If oType Is Nothing Then Return Nothing
        Return oType.GetMethod("Get" & TableName & "APPToSyncAsync")
    End Function

    Public Shared Function GetProxyUpdateListToSyncMethod(TableName As String) As Object
        Dim oType As Type = Assembly.GetExecutingAssembly.GetType("Tortenix.DataProxy." & TableName & "Proxy")
        If oType Is Nothing Then Return Nothing
        Return oType.GetMethod("Update" & TableName & "ListToSyncAsync")
    End Function

    Public Shared Function GetProxyDeleteToSyncMethod(TableName As String) As Object
        Dim oType As Type = Assembly.GetExecutingAssembly.GetType("Tortenix.DataProxy." & TableName & "Proxy")
        If oType Is Nothing Then Return Nothing
        Return oType.GetMethod("Delete" & TableName & "ToSyncAsync")
    End Function

    Public Shared Function GetErrorContext(ex As Exception, MethodName as String) as ErrorContext
        Return DrillDownException(ex, MethodName)
    End Function
    
    ''' <summary>
    ''' Builds a chain of ErrorContext records through InnerException, copying the same MethodName
    ''' to each level. The walk stops at the first inner exception whose message equals its
    ''' parent's, so that level and everything below it are left out.
    ''' </summary>
    Private Shared Function DrillDownException(Ex As Exception, MethodName as String) As ErrorContext
        dim oErrorContext as new ErrorContext
        
        oErrorContext.Message = Ex.Message
        oErrorContext.StackTrace = Ex.StackTrace
        oErrorContext.ExceptionString = Ex.ToString
        oErrorContext.MethodName = MethodName
        
        If Ex.InnerException IsNot Nothing AndAlso Ex.InnerException.Message <> Ex.Message Then
            oErrorContext.InnerErrorContext = DrillDownException(Ex.InnerException, MethodName)
        End If
        
        Return oErrorContext
    End Function

    Public Shared Function SetSQLiteNullable(Value As Object, VBDataType as string) as object
        ' Nothing becomes DBNull.Value so the parameter stores NULL. VBDataType must not be
        ' Nothing, because ToLower is called on it.
        If Value Is Nothing Then Return DBNull.Value
        Select Case VBDataType.ToLower
            Case "guid"
                Return Value.ToString
            Case "date", "datetime"
                ' Dates are stored as text to the minute, so a time of 14:05:59 is written as
                ' 14:05 and the seconds are lost.
                Return String.Format("{0:yyyy-MM-dd HH:mm}", Value)
            Case Else
                Return Value
        End Select
    End Function

    Public Shared Function ReadSQLiteNullable(Of T)(Value As Object, VBDataType as string) as object

        ' A NULL column gives "" for String, 0 for Integer and Decimal, and Nothing for any other
        ' T.
        If Value is DBNull.Value
            If GetType(T) is GetType(String) then
                Return ""
            elseIf GetType(T) is GetType(Integer) then
                Return 0
            elseIf GetType(T) is GetType(Decimal) then
                Return 0
            Else
                Return Nothing
            End If
        End If
        Select Case VBDataType.ToLower

            Case "guid"
                ' Guid.Parse throws a FormatException on text that is not a GUID.
                Dim oGuid As Guid = Guid.Parse(CStr(Value))
                If oGuid = Guid.Empty Then Return Nothing
                Return oGuid

            Case "datetime"
                ' Only the "datetime" tag treats empty text as no value. A "date" tag falls
                ' through to Case Else and is converted directly.
                If CStr(Value) = ""
                    Return Nothing
                else
                    Return CType(Value, T)
                End If
                
            Case Else
                Return CType(Value, T)
        End Select
    End Function

    ''' <summary>
    ''' Produces a multi-line text dump of the command for logging. A parameter whose Value is
    ''' Nothing prints "Nothing", while a DBNull value prints as empty text through its ToString.
    ''' </summary>
    Public Shared Function DocumentSQLiteCommand(cmd As SqliteCommand) As String
        Dim sb As New Text.StringBuilder

        sb.AppendLine("SQL Command Text:" & vbTab & cmd.CommandText)
        sb.AppendLine("SQL Command Type:" & vbTab & cmd.CommandType)
        sb.AppendLine("SQL Command Parameters")

        For Each oParm As SqliteParameter In cmd.Parameters
            If oParm.Value Is Nothing Then
                sb.AppendLine(String.Format("  Name: {0}", oParm.ParameterName))
                sb.AppendLine(String.Format("  Type: {0}", oParm.DbType.ToString))
                sb.AppendLine(String.Format("  Value: {0}", "Nothing"))
            Else
                sb.AppendLine(String.Format("  Name: {0}", oParm.ParameterName))
                sb.AppendLine(String.Format("  Type: {0}", oParm.DbType.ToString))
                sb.AppendLine(String.Format("  Value: {0}", oParm.Value.ToString))
            End If
            sb.AppendLine()
        Next

        Return sb.ToString
    End Function

End Class
