' Removes or soft-deletes event-delegate rows in a local SQLite table and reads lookup models from
' it, working on either the base table or its "Master" copy depending on a flag. Each public
' method first calls ValidateLocalTable for the chosen database and returns its failure without
' running any SQL. Database exceptions are caught and turned into an ErrorContext that also
' records the command text. The lookup methods build their query from LookupSQL, map rows with
' ReadLookup and skip rows whose RecordDeleted flag is set, which is the flag the delete methods
' set when a record is not in sync.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' When RecordInSync is true the row is removed outright; otherwise only RecordDeleted is set
    ''' to 1, so the row stays in the table but the lookups in this class no longer return it.
    ''' </summary>
    Public Async Function DeleteEventDelegateToSyncAsync(RecordInSync As Boolean, EventDelegate As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateTableResponse.Success = False Then Return ValidateTableResponse.ToServerReplyContext
        Dim strSQL As String
        strSQL = "tblEventDelegate"
        ' For example, UseMasterDatabase = True makes the table name "tblEventDelegateMaster";
        ' False leaves "tblEventDelegate".
        If UseMasterDatabase Then strSQL = strSQL & "Master"
        ' The response is changed only in the Catch blocks, so a command that matches no rows
        ' still returns it untouched.
        Dim response As New ServerReplyContext
        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & strSQL & " where [EventDelegate] = @EventDelegate", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    ' The Guid is bound as its string form, so the column is matched as text.
                    cmd.Parameters.AddWithValue("@EventDelegate", EventDelegate.ToString())
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    ' Documenting the command attaches the failing SQL and its parameter to the
                    ' error for diagnosis.
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & strSQL & " Set RecordDeleted = 1 where [EventDelegate] = @EventDelegate", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@EventDelegate", EventDelegate.ToString())
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return response
    End Function

    ''' <summary>
    ''' Same two modes as the single-record delete, but all Guids are matched in one statement
    ''' through an IN list.
    ''' </summary>
    Public Async Function DeleteEventDelegateListToSyncAsync(RecordInSync As Boolean, syncEventDelegateGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateTableResponse.Success = False Then Return ValidateTableResponse.ToServerReplyContext
        Dim strSQL As String
        strSQL = "tblEventDelegate"
        If UseMasterDatabase Then strSQL = strSQL & "Master"

        Dim purgeString As String = ""
        'this does nothing if the list has no items
        For Each syncEventDelegateGuid In syncEventDelegateGuids
            ' A comma is added only before the second and later items; two Guids a and b give
            ' 'a','b'.
            If purgeString <> "" Then purgeString = purgeString & ","
            purgeString = purgeString & "'" & syncEventDelegateGuid.ToString & "'"
        Next

        Dim response As New ServerReplyContext
        If RecordInSync Then
            ' With an empty list the clause becomes In (), which SQLite accepts and which matches
            ' no rows. The Guids are written into the SQL as quoted literals rather than
            ' parameters.
            Using cmd As New SqliteCommand("Delete from " & strSQL & " where [EventDelegate] In (" & purgeString & ")", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & strSQL & " Set RecordDeleted = 1 where [EventDelegate] In (" & purgeString & ")", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return response

    End Function

    ''' <summary>
    ''' Returns every row that is not flagged deleted, optionally narrowed by a caller-supplied SQL
    ''' condition, as a list of lookup models.
    ''' </summary>
    Public Async Function EventDelegateLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))
        Dim response As New ServerLKModelListReplyContext(Of LKEventDelegateModel)
        Dim ValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim strSQL As String
        strSQL = "tblEventDelegate"
        If UseMasterDatabase Then strSQL = strSQL & "Master"

        ' Table validation ran earlier, but its result is only checked here, before any SQL is
        ' built.
        If Not ValidateTableResponse.Success Then
            response.Success = False
            response.ErrorContext = ValidateTableResponse.ErrorContext
            Return response
        End If

        Dim sqlString As String = ""

        Dim SortOrder As String = GetLookupListSortOrder()
        ' An empty sort order from GetLookupListSortOrder falls back to ordering by EventID on the
        ' chosen table.
        If SortOrder = "" Then SortOrder = "order by " & strSQL & ".EventID"


        sqlString = LookupSQL(UseMasterDatabase)
        ' With no predicate the query ends in "where tblEventDelegate.RecordDeleted = 0 order by
        ' tblEventDelegate.EventID". A given predicate is wrapped in parentheses so an OR inside
        ' it cannot bypass the RecordDeleted filter.
        If Predicate = "" Then
            sqlString = sqlString & " where " & strSQL & ".RecordDeleted = 0 " & SortOrder
        Else
            sqlString = sqlString & " where (" & Predicate & ") and " & strSQL & ".RecordDeleted = 0 " & SortOrder
        End If


        Using cmd As New SqliteCommand(sqlString, LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                Using reader As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                    While reader.Read
                        ' If reading fails partway, the Catch still returns this response, so
                        ' ModelList may hold the rows read before the failure.
                        response.ModelList.Add(ReadLookup(reader))
                    End While
                End Using

                Return response
            Catch ex As Exception
                response.Success = False
                response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return response
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Fetches the single lookup model for one EventDelegate Guid, ignoring rows flagged deleted.
    ''' </summary>
    Public Async Function EventDelegateLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKEventDelegateModel))
        Dim ValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateTableResponse.Success Then Return New ServerLKModelReplyContext(Of LKEventDelegateModel) With {.Success = False, .ErrorContext = ValidateTableResponse.ErrorContext}

        Dim strSQL As String
        strSQL = "tblEventDelegate"
        If UseMasterDatabase Then strSQL = strSQL & "Master"

        Dim response As New ServerLKModelReplyContext(Of LKEventDelegateModel)
        ' String.Format places the Guid text into the quoted {0} slot of the where clause.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where EventDelegate = '{0}' and " & strSQL & ".RecordDeleted=0 ", ID.ToString()), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                Using reader As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                    ' If several rows match, the last one read wins; if none match, Model keeps
                    ' the value it was created with.
                    While reader.Read
                        response.Model = ReadLookup(reader)
                    End While
                End Using

                Return response
            Catch ex As Exception
                response.Success = False
                response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return response
            End Try
        End Using
    End Function

End Class
