' Deletes and reads Event rows in the local SQLite database, using either the tblEvent table or
' tblEventMaster when UseMasterDatabase is set. Every method first calls ValidateLocalTable and,
' on failure, returns a failed reply without running any SQL. The two delete methods either remove
' rows outright or mark them with RecordDeleted = 1. The lookup methods append a where clause to
' the text from LookupSQL, keep only rows with RecordDeleted = 0, and map each row through
' ReadLookup. Database exceptions are caught and returned in the reply's ErrorContext, with the
' command described in AdditionalInformation.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy.LocalDatabase


Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization

Imports Microsoft.Data.Sqlite

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    '''   This method deletes the associated Event data.
    ''' </summary>
    Public Async Function DeleteEventToSyncAsync(ByVal RecordInSync As Boolean, ByVal EventID As Guid, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        ' Validation comes first so that a failed scope check returns before any table name or
        ' command is built.
        Dim ScopeValidation = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ScopeValidation.Success Then Return ScopeValidation.ToServerReplyContext


        ' The table name is derived the same way in every method: "tblEvent", or "tblEventMaster"
        ' when UseMasterDatabase is True.
        Dim lctblName As String = "tblEvent"
        If UseMasterDatabase Then lctblName &= "Master"

        ' Only the catch blocks change this reply, so a successful run returns whatever state a
        ' new ServerReplyContext starts with.
        Dim DeleteReplyContext = New ServerReplyContext

        ' True removes the row. False keeps the row but sets RecordDeleted = 1, and both lookup
        ' methods in this class then exclude it.
        If RecordInSync = True Then
            Using DeleteCommand As New SqliteCommand("Delete from " & lctblName & " where [EventID] = @EventID", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = Data.CommandType.Text

                Try
                    ' The Guid is bound as its ToString text, so a row matches only if its stored
                    ' EventID uses that same text form.
                    DeleteCommand.Parameters.AddWithValue("@EventID", EventID.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync

                Catch ex As Exception
                    DeleteReplyContext.Success = False
                    ' The error context records the exception together with the signature of the
                    ' current method. AdditionalInformation then adds a description of the failing
                    ' command.
                    DeleteReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    DeleteReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            ' This soft-delete branch mirrors the delete branch, with the same parameter binding
            ' and error handling.
            Using DeleteCommand As New SqliteCommand("Update " & lctblName & " Set RecordDeleted = 1 where [EventID] = @EventID", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = Data.CommandType.Text

                Try
                    DeleteCommand.Parameters.AddWithValue("@EventID", EventID.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync

                Catch ex As Exception
                    DeleteReplyContext.Success = False
                    DeleteReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    DeleteReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        End If

        Return DeleteReplyContext
    End Function

    Public Async Function DeleteEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncEventIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim ScopeValidation = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ScopeValidation.Success Then Return ScopeValidation.ToServerReplyContext


        Dim lctblName As String = "tblEvent"
        If UseMasterDatabase Then lctblName &= "Master"

        ' Builds a comma-separated list of quoted IDs for the IN clause. For example, Guids a and
        ' b give "'a','b'", and an empty list gives an empty string.
        Dim SyncEventIDs As String = ""
        For Each SyncEventIDGuid In syncEventIDGuids
            If SyncEventIDs <> "" Then SyncEventIDs &= ","
            SyncEventIDs &= "'" & SyncEventIDGuid.ToString & "'"
        Next

        Dim DeleteReplyContext = New ServerReplyContext
        If RecordInSync = True Then
            ' The IDs are written directly into the SQL text, so this command has no parameters.
            Using DeleteCommand As New SqliteCommand("Delete from " & lctblName & " where [EventID] In (" & SyncEventIDs & ")", LocalDatabase.LocalDatabaseConnection)
                If ProxyHelper.LogSQL Then
                    DeleteCommand.CommandType = Data.CommandType.Text
                End If

                Try
                    ' One statement covers every ID, so a failure is reported once for the whole
                    ' batch.
                    Await DeleteCommand.ExecuteNonQueryAsync

                Catch ex As Exception
                    DeleteReplyContext.Success = False
                    DeleteReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    DeleteReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Using DeleteCommand As New SqliteCommand("Update " & lctblName & " Set RecordDeleted = 1 where [EventID] In (" & SyncEventIDs & ")", LocalDatabase.LocalDatabaseConnection)
                If ProxyHelper.LogSQL Then
                    DeleteCommand.CommandType = Data.CommandType.Text
                End If

                Try
                    Await DeleteCommand.ExecuteNonQueryAsync

                Catch ex As Exception
                    DeleteReplyContext.Success = False
                    DeleteReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    DeleteReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        End If

        Return DeleteReplyContext
    End Function

    ''' <summary>
    ''' Returns every non-deleted event as a lookup model. A non-empty Predicate is inserted into
    ''' the where clause as raw SQL.
    ''' </summary>
    Public Async Function EventLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKEventModel))
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKEventModel)
        Dim ScopeValidation = Me.ValidateLocalTable(UseMasterDatabase)

        Dim lctblName As String = "tblEvent"
        If UseMasterDatabase Then lctblName &= "Master"

        If ScopeValidation.Success Then
            Dim lcLookupSQL As String = ""
            ' The class-level lookup sort order is used when it is set. When it is empty, the list
            ' falls back to ordering by EventDsc.
            Dim OrderByClause = Me.GetLookupListSortOrder()
            If OrderByClause = "" Then OrderByClause = "order by " & lctblName & ".EventDsc"
            lcLookupSQL = Me.LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                lcLookupSQL &= " where " & lctblName & ".RecordDeleted = 0 " & OrderByClause
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the RecordDeleted filter. For example, "A or B" becomes "where (A or B) and
                ' tblEvent.RecordDeleted = 0 order by ...".
                lcLookupSQL &= " where (" & Predicate & ") and " & lctblName & ".RecordDeleted = 0 " & OrderByClause
            End If

            Using LookupCommand As New SqliteCommand(lcLookupSQL, LocalDatabase.LocalDatabaseConnection)

                Try
                    LookupCommand.CommandType = Data.CommandType.Text

                    Using rdr As SqliteDataReader = Await LookupCommand.ExecuteReaderAsync
                        While rdr.Read
                            ' Rows are added in the order given by the order-by clause.
                            ReplyContext.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCommand)
                End Try
            End Using

            ' After an exception, the reply still holds any rows read before the failure, but its
            ' Success is False.
            Return ReplyContext

        Else
            ' When validation fails, the reply has an empty list and carries the validation's
            ' error context.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ScopeValidation.ErrorContext
        End If

        Return ReplyContext
    End Function


    Public Async Function EventLookupItemAsync(ByVal ID As Guid,
                                          Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKEventModel))

        Dim ScopeValidation = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ScopeValidation.Success Then Return New ServerLKModelReplyContext(Of LKEventModel) With {.Success = False, .ErrorContext = ScopeValidation.ErrorContext}

        Dim lctblName As String = "tblEvent"
        If UseMasterDatabase Then lctblName &= "Master"

        Dim LookupReplyContext As New ServerLKModelReplyContext(Of LKEventModel)
        ' The ID is formatted into the SQL text through {0}, and deleted rows are filtered out
        ' here as well.
        Using LookupCommand As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where EventID = '{0}' and " & lctblName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

            Try
                LookupCommand.CommandType = Data.CommandType.Text

                Using rdr As SqliteDataReader = Await LookupCommand.ExecuteReaderAsync
                    ' If several rows match, the last one read wins. If none match, Model is left
                    ' at its initial value.
                    While rdr.Read
                        LookupReplyContext.Model = ReadLookup(rdr)
                    End While
                End Using
                Return LookupReplyContext
            Catch ex As Exception
                LookupReplyContext.Success = False
                LookupReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                LookupReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCommand)
                ' Both paths return from inside the Using block, so the command is disposed either
                ' way.
                Return LookupReplyContext
            End Try
        End Using
    End Function

End Class
