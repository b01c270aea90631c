' Removes service type rows from a local SQLite table and reads the remaining rows back as lookup
' models. Each method first calls ValidateLocalTable, then targets tblServiceType, or
' tblServiceTypeMaster when UseMasterDatabase is set, and runs one command on the shared
' LocalDatabase connection, which this code neither opens nor closes. The delete methods either
' remove rows outright or set RecordDeleted = 1. The lookup methods filter on RecordDeleted = 0,
' so a flagged row drops out of lookups but stays in the table. Exceptions are caught and returned
' in the reply object, with the command text attached.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models
Imports Newtonsoft.Json

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy
#Region "Synchronization Functions"
    ''' <summary>
    ''' RecordInSync picks the path: True physically deletes the row, False only sets RecordDeleted
    ''' = 1. A failed table check returns before any command runs.
    ''' </summary>
    Public Async Function DeleteServiceTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal ServiceType As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ret As ServerReplyContext
        Dim tmp As ServerObjectReplyContext(Of Boolean)

        tmp = ValidateLocalTable(UseMasterDatabase)
        If tmp.Success = False Then Return tmp.ToServerReplyContext

        Dim TableName As String
        TableName = "tblServiceType"

        ' With UseMasterDatabase set, the name becomes "tblServiceTypeMaster", so both tables must
        ' share the same columns.
        If UseMasterDatabase Then TableName += "Master"

        ret = New ServerReplyContext
        If RecordInSync Then
            Using cmd As SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [ServiceType] = @ServiceType", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try

                    ' The key is bound as Guid.ToString text, so only rows whose ServiceType is
                    ' stored in that same text form match.
                    cmd.Parameters.AddWithValue("@ServiceType", ServiceType.ToString)
                    Await cmd.ExecuteNonQueryAsync()

                Catch ex As Exception
                    ret.Success = False
                    ' Success is only ever set to False here; on success the reply keeps whatever
                    ' state its constructor gives it.
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The command text is attached to the error so a caller can see the statement
                    ' that failed.
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        Else
            ' This soft delete keeps the row in the table, and the lookup methods below then
            ' exclude it.
            Using cmd As SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ServiceType] = @ServiceType", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@ServiceType", ServiceType.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        End If

        Return ret
    End Function

    ''' <summary>
    ''' Works like DeleteServiceTypeToSyncAsync, but removes or flags every listed key in one
    ''' statement instead of one call per key.
    ''' </summary>
    Public Async Function DeleteServiceTypeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncServiceTypeGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ret As ServerReplyContext
        Dim tmp As ServerObjectReplyContext(Of Boolean)

        tmp = ValidateLocalTable(UseMasterDatabase)
        If tmp.Success = False Then Return tmp.ToServerReplyContext

        Dim TableName As String
        TableName = "tblServiceType"

        If UseMasterDatabase Then TableName += "Master"

        ' The list is built by joining quoted keys with commas: for two GUIDs a and b the result
        ' is 'a','b'. For an empty list the string stays empty and the statement ends in "In ()".
        Dim InGuids As String = ""
        For Each it In syncServiceTypeGuids
            If InGuids <> "" Then InGuids += ","
            InGuids += "'" & it.ToString & "'"
        Next

        ret = New ServerReplyContext
        If RecordInSync Then
            ' No parameters are bound here; the keys are already written into the SQL text.
            Using cmd As SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [ServiceType] In (" + InGuids + ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        Else
            Using cmd As SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ServiceType] In (" + InGuids + ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        End If

        Return ret
    End Function
#End Region

    ''' <summary>
    ''' Returns all rows not flagged as deleted, optionally narrowed by a caller-supplied SQL
    ''' condition, each mapped through ReadLookup.
    ''' </summary>
    Public Async Function ServiceTypeLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))
        Dim ret As New ServerLKModelListReplyContext(Of LKServiceTypeModel)
        Dim tmp As ServerObjectReplyContext(Of Boolean)

        ' This method does not return early on a failed check; the result is checked at the If
        ' below instead.
        tmp = ValidateLocalTable(UseMasterDatabase)

        Dim TableName As String
        TableName = "tblServiceType"

        If UseMasterDatabase Then TableName += "Master"

        If tmp.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            ' When GetLookupListSortOrder gives an empty string, results are ordered by the
            ' table's ServiceTypeDsc column.
            If sqlsort = "" Then sqlsort = "order by " & TableName & ".ServiceTypeDsc"
            sql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sql += " where " & TableName & ".RecordDeleted = 0 " & sqlsort
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the RecordDeleted filter.
                sql += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sqlsort
            End If

            Using cmd As SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            ret.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    Return ret
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ret
                End Try
            End Using
        Else
            ' On a failed table check, the validation error is passed through and ModelList stays
            ' empty.
            ret.Success = False
            ret.ErrorContext = tmp.ErrorContext
            Return ret
        End If

    End Function


    ''' <summary>
    ''' Looks up one row by key through the same LookupSQL and ReadLookup used for the list.
    ''' </summary>
    Public Async Function ServiceTypeLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKServiceTypeModel))
        Dim ret As ServerLKModelReplyContext(Of LKServiceTypeModel)
        Dim tmp As ServerObjectReplyContext(Of Boolean)

        tmp = ValidateLocalTable(UseMasterDatabase)
        If tmp.Success = False Then Return New ServerLKModelReplyContext(Of LKServiceTypeModel) With {.Success = False, .ErrorContext = tmp.ErrorContext}

        Dim TableName As String
        TableName = "tblServiceType"

        If UseMasterDatabase Then TableName += "Master"

        ret = New ServerLKModelReplyContext(Of LKServiceTypeModel)
        ' The key is formatted into the SQL as a quoted string and the deleted-row filter is
        ' added, so a flagged row is reported the same way as a missing one.
        Using cmd As SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) + " where ServiceType = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    While rdr.Read
                        ' If several rows matched, each read overwrites Model and the last one
                        ' wins. If no row matches, this method never assigns Model.
                        ret.Model = ReadLookup(rdr)
                    End While
                End Using
                Return ret
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ret
            End Try
        End Using

    End Function


End Class
