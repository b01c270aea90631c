' Client for the SQL service: each query method flattens a SqlCommand into a dtoSqlCommandObject
' and sends it with the connection context. That object carries the text, type, timeout and
' parameters, so the command's own connection and transaction play no part. Select and schema
' calls return a DataSet and hand a result string back by reference. FindRTFFields works on data
' already fetched, marking schema rows whose string columns hold RTF text.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject

Public Class SQLManager
    Inherits DashboardWCFClientBase(Of ISQLManager)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("SqlManager", "SQL"), {})
    End Function

    ''' <summary>
    ''' Any exception, including an unreachable service, is reported as False rather than thrown.
    ''' </summary>
    Public Function CheckDatabaseConnection() As Boolean
        Try
            Return Client.CheckDatabaseConnection(ConnectionKey)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ExecuteNonQuery(SqlCommand As SqlClient.SqlCommand) As String
        Dim DtoSqlCommandObject As New dtoSqlCommandObject With {.Commandtext = SqlCommand.CommandText, .Commandtype = SqlCommand.CommandType, .CommandTimeout = SqlCommand.CommandTimeout, .SQLParameters = getSqlParameters(SqlCommand)}
        Return Client.ExecuteNonQuery(ConnectionKey, DtoSqlCommandObject)
    End Function

    Public Function GetQuerySchemaInfo(SqlCommand As SqlClient.SqlCommand, TableCount As Integer?, ByRef ResultString As String) As DataSet
        Dim DtoSqlCommandObject As New dtoSqlCommandObject With {.Commandtext = SqlCommand.CommandText, .CommandTimeout = SqlCommand.CommandTimeout, .Commandtype = SqlCommand.CommandType, .SQLParameters = getSqlParameters(SqlCommand)}
        Dim ReturnData As DataSet = Nothing


        ' ResultString is passed by reference straight into the service call, so the caller sees
        ' its value after the call; TableCount may be Nothing and is passed as given.
        ReturnData = Client.GetQuerySchemaInfo(ConnectionKey, DtoSqlCommandObject, TableCount, ResultString)

        Return ReturnData
    End Function

    Public Function ExecuteSelectQuery(SqlCommand As SqlClient.SqlCommand, ByRef ResultString As String) As DataSet
        Dim DtoSqlCommandObject As New dtoSqlCommandObject With {.Commandtext = SqlCommand.CommandText, .CommandTimeout = SqlCommand.CommandTimeout, .Commandtype = SqlCommand.CommandType, .SQLParameters = getSqlParameters(SqlCommand)}
        Dim ReturnData As DataSet = Nothing


        ReturnData = Client.ExecuteSelectQuery(ConnectionKey, DtoSqlCommandObject, ResultString)

        Return ReturnData
    End Function

    Public Function ExecuteMultipleNonQuery(SqlCommands As SqlClient.SqlCommand()) As String
        Dim CommandList As New List(Of dtoSqlCommandObject)
        For Each SqlCommand As SqlClient.SqlCommand In SqlCommands
            CommandList.Add(New dtoSqlCommandObject With {.Commandtext = SqlCommand.CommandText, .Commandtype = SqlCommand.CommandType, .CommandTimeout = SqlCommand.CommandTimeout, .SQLParameters = getSqlParameters(SqlCommand)})
        Next
        ' The commands go out as one array, in input order, in a single service call.
        Return Client.ExecuteMultipleNonQuery(ConnectionKey, CommandList.ToArray)
    End Function

    ''' <param name="dsSchemaInfo">May be passed, and if so, it will be modified as flags will be set for RTF, however no tablename will be added.</param>
    Public Sub FindRTFFields(ds As DataSet, dsSchemaInfo As DataSet)

        ' Every schema row's isRTF is first reset to False, so each schema table needs that
        ' column; ds must be non-null whenever dsSchemaInfo is given.
        If dsSchemaInfo IsNot Nothing Then
            For Each schemaTable As DataTable In dsSchemaInfo.Tables
                For iRow As Integer = 0 To schemaTable.Rows.Count - 1
                    Dim schemaRow As DataRow = schemaTable.Rows(iRow)
                    schemaRow.Item("isRTF") = False
                Next
            Next
            ' See if we can add RTF column info to the schema info
            For itable As Integer = 0 To ds.Tables.Count - 1
                ' Data tables and schema tables are paired by index; a data table with no schema
                ' table at the same index is still walked, but nothing is flagged for it.
                Dim t As DataTable = ds.Tables(itable)

                Dim iRowCount As Short = 0
                For Each r As DataRow In t.Rows
                    If dsSchemaInfo.Tables.Count > itable Then
                        For iColumn As Integer = 0 To dsSchemaInfo.Tables(itable).Rows.Count - 1
                            Dim schemaRow As DataRow = dsSchemaInfo.Tables(itable).Rows(iColumn)
                            Try
                                ' A column already flagged is skipped for later rows; a non-null
                                ' string value beginning with "{\rtf" flags it. Errors for one
                                ' column, such as a missing ColumnOrdinal or an out-of-range
                                ' index, are ignored and the next column is tried.
                                If schemaRow.Item("isRTF") = False Then
                                    Dim iColIndex As Integer = schemaRow.Item("ColumnOrdinal")
                                    If schemaRow.Item("DataType") Is GetType(String) Then
                                        If Not r.Item(iColIndex) Is DBNull.Value Then
                                            If Mid(CStr(r.Item(iColIndex)), 1, 5) = "{\rtf" Then
                                                schemaRow.Item("isRTF") = True
                                            End If
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    End If
                    ' The count is checked after incrementing, so at most 51 rows per table are
                    ' sampled: after the 51st row iRowCount is 51, which exceeds 50.
                    iRowCount += 1
                    If iRowCount > 50 Then
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    Private Function getSqlParameters(sqlCommand As SqlClient.SqlCommand) As dtoTortenixSqlParameter()
        ' The array is sized to the parameter count and filled in collection order; only value,
        ' name and direction are copied, so size, type and precision are left behind.
        Dim retObjectArray As dtoTortenixSqlParameter() = Array.CreateInstance(GetType(dtoTortenixSqlParameter), sqlCommand.Parameters.Count)
        Dim iPos As Int16 = 0
        For Each p As SqlClient.SqlParameter In sqlCommand.Parameters
            With p
                Dim tortenixSQLParam As New dtoTortenixSqlParameter With {.Value = .Value, .ParameterName = .ParameterName, .Direction = .Direction}
                retObjectArray(iPos) = tortenixSQLParam
                iPos += 1
            End With
        Next
        Return retObjectArray
    End Function
End Class
