' Keeps error-log records in two places: a local SQLite table and a remote service reached through
' the base proxy's HTTP helpers. The local half checks and rebuilds the table schema, upserts and
' deletes rows inside one transaction per call, and reads joined lookup rows through the shared
' LookupSQL text and ReadLookup mapper. The remote half builds query strings and hands them to the
' inherited Get, Post and Update helpers. UseMasterDatabase is shared state that every local
' method reads to pick "tblErrorLog" or "tblErrorLogMaster", so set it before any call.
' RecordInSync decides whether a local write is recorded as already matching the server or as a
' pending change.
Imports System.Data.Common
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ErrorLogProxy
    Inherits TortenixBaseProxy
    Implements IErrorLogProxy

#Region " New "


    ''' <summary>
    ''' Leaves APIKey, UseMasterDatabase and UseUnauthorisedAPIService at whatever the base class
    ''' gives them, so local calls use "tblErrorLog" unless UseMasterDatabase is set later.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Defaults UseUnauthorisedAPIService to True here but to False in the Boolean-only overload,
    ''' so the two overloads differ when callers omit that argument.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so any remote call made through an instance built this way relies on
    ''' whatever key the base class already holds.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region


#Region " Local Database SQLite Functions "

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the current model version. It
    ''' returns False when the table had to be dropped and recreated, so callers can tell that any
    ''' rows it held are gone. Early returns on lookup failure carry the failing reply's error.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        ' Compared with the version stored for the table; raising it forces every existing local
        ' copy to be dropped and rebuilt on the next call.
        Const _CurrentModelVersion As Integer = 1

        Dim _Response As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim _TableName As String = "tblErrorLog"
        If Me.UseMasterDatabase Then _TableName &= "Master"

        Using _DBC As New DatabaseConnection
            '				Check if table is present. If the table is present then there is not further action required
            Dim _rsVersion = LocalDatabase.GetLocalObjectVersionNo(_TableName, _DBC.Connection)
            ' A failed version lookup is turned into a Boolean reply with ReplyObject False before
            ' the existence check runs.
            If Not _rsVersion.Success Then Return _rsVersion.AsServerObjectReplyContext(False)

            Dim _rsTableExists = LocalDatabase.TableExists(_TableName, _DBC.Connection)
            If Not _rsTableExists.Success Then Return _rsTableExists

            ' Rebuilds when the stored version differs or the table is missing. For example,
            ' stored version 0 against current 1 drops the existing table and creates it again,
            ' while version 1 with the table present skips the whole block and leaves ReplyObject
            ' True.
            If _rsVersion.ReplyObject <> _CurrentModelVersion OrElse
               _rsTableExists.ReplyObject = False Then
                '               Else since this table comes from a different schema build a create table statement
                If _rsTableExists.ReplyObject Then
                    '                   Drop table if it exists
                    Dim _dropTableReply = LocalDatabase.ExecuteLocalSQL($"Drop table {_TableName}", _DBC.Connection)
                    ' Stops before any create statement runs, so a failed drop leaves the old
                    ' table in place.
                    If Not _dropTableReply.Success Then
                        _Response.Success = False
                        _Response.ErrorContext = _dropTableReply.ErrorContext
                        Return _Response
                    End If
                End If
                '               Create table because it wasn't already present.
                Dim _SQL = ErrorLogModel.GetCreateSQLite(UseMasterDatabase)
                ' GetCreateSQLite returns several statements, and they run in order. A failure
                ' part way through returns at once, which can leave the table created with only
                ' part of what follows.
                For Each _s In _SQL
                    Dim _createReply = LocalDatabase.ExecuteLocalSQL(_s, _DBC.Connection)
                    If Not _createReply.Success Then
                        _Response.Success = False
                        _Response.ErrorContext = _createReply.ErrorContext
                        Return _Response
                    End If
                Next

                ' False here means "freshly created", not an error; Success is left as it was.
                _Response.ReplyObject = False

            End If

        End Using


        Return _Response

    End Function

    ''' <summary>
    ''' Column names must match the aliases produced by LookupSQL. ErrorLog is stored as text and
    ''' parsed back with Guid.Parse, so a malformed value throws here and ends the enclosing lookup
    ''' through its catch. ZendevioID may be null and goes through ReadSQLiteNullable instead of a
    ''' direct cast.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKErrorLogModel

        Dim m As New LKErrorLogModel With {
            .ErrorLog = Guid.Parse(sdr.Item("ErrorLog")),
            .ErrorLogDsc = sdr.Item("ErrorLogDsc"),
            .Message = sdr.Item("Message"),
            .StaceTrace = sdr.Item("StaceTrace"),
            .MethodName = sdr.Item("MethodName"),
            .AdditionalInformation = sdr.Item("AdditionalInformation"),
            .DateTimeStamp = sdr.Item("DateTimeStamp"),
            .ZendevioID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("ZendevioID"), "Guid"),
            .Archive = sdr.Item("Archive"),
            .FirstName = sdr.Item("FirstName"),
            .LastName = sdr.Item("LastName")
            }

        Return m

    End Function
    ''' <summary>
    ''' Ends with whitespace and no where or order clause, so callers append their own filter and
    ''' sort. The left join keeps error rows with no matching contact, and ifnull turns the missing
    ''' names into empty strings, so ReadLookup never receives DBNull for FirstName or LastName.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim m As String =
        "Select" & vbTab & "tblErrorLog.ErrorLog," & vbCrLf &
        vbTab & vbTab & vbTab & "tblErrorLog.ErrorLogDsc," & vbCrLf &
        vbTab & vbTab & vbTab & "tblErrorLog.Message," & vbCrLf &
        vbTab & vbTab & vbTab & "tblErrorLog.StaceTrace," & vbCrLf &
        vbTab & vbTab & vbTab & "tblErrorLog.MethodName," & vbCrLf &
        vbTab & vbTab & vbTab & "tblErrorLog.AdditionalInformation," & vbCrLf &
        vbTab & vbTab & vbTab & "tblErrorLog.DateTimeStamp," & vbCrLf &
        vbTab & vbTab & vbTab & "tblErrorLog.ZendevioID," & vbCrLf &
        vbTab & vbTab & vbTab & "tblErrorLog.Archive," & vbCrLf &
        vbTab & vbTab & vbTab & "ifnull(FirstName,'') as FirstName," & vbCrLf &
        vbTab & vbTab & vbTab & "ifnull(LastName,'') as LastName" & vbCrLf &
        vbTab & vbTab & vbTab & "FROM" & vbTab & "tblErrorLog" & vbCrLf &
        vbTab & vbTab & vbTab & "left join tblContact on ZendevioContactID=ZendevioID" & vbCrLf &
        vbTab & vbTab

        ' The master flag is passed along with the text, since the table names above are written
        ' for the non-master table.
        Return TransformLookupSQL(m, UseMasterDatabase)

    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list, so it follows the same transaction and upsert
    ''' rules as the list version.
    ''' </summary>
    Public Async Function UpdateErrorLogToSyncAsync(ByVal RecordInSync As Boolean, ByVal ErrorLogModel As ErrorLogModel) As Task(Of ServerReplyContext)
        Return Await UpdateErrorLogListToSyncAsync(RecordInSync, New List(Of ErrorLogModel) From {ErrorLogModel})
    End Function
    ''' <summary>
    ''' Upserts every model inside one transaction on one connection. Each row is checked for
    ''' existence and then updated or inserted. A failure on any row returns before Commit, so
    ''' either the whole batch is written or none of it is. An empty list runs no statements and
    ''' commits an empty transaction.
    ''' </summary>
    Public Async Function UpdateErrorLogListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ErrorLogModels As List(Of ErrorLogModel)) As Task(Of ServerReplyContext)

        Dim _response As New ServerReplyContext

        Dim _TableName As String = "tblErrorLog"
        If Me.UseMasterDatabase Then _TableName &= "Master"

        Using _DBC As New DatabaseConnection
            Using _DBT As SqliteTransaction = _DBC.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for each model, which is why
                    ' each one's parameters are cleared before every row.
                    Using _SQLiteCommandExists As New SqliteCommand($"Select {"[ErrorLog]"} from {_TableName} where ErrorLog = @ErrorLog", _DBC.Connection, _DBT)
                        _SQLiteCommandExists.CommandType = CommandType.Text

                        Using _SQLiteCommandUpdate As New SqliteCommand($"Update {_TableName} Set [ErrorLog] = @ErrorLog,[ErrorLogDsc] = @ErrorLogDsc,[Message] = @Message,[StaceTrace] = @StaceTrace,[MethodName] = @MethodName,[AdditionalInformation] = @AdditionalInformation,[DateTimeStamp] = @DateTimeStamp,[ZendevioID] = @ZendevioID,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ErrorLog]= @ErrorLog", _DBC.Connection, _DBT)
                            _SQLiteCommandUpdate.CommandType = CommandType.Text
                            Using _SQLiteCommandInsert As New SqliteCommand($"Insert into {_TableName}([ErrorLog],[ErrorLogDsc],[Message],[StaceTrace],[MethodName],[AdditionalInformation],[DateTimeStamp],[ZendevioID],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ErrorLog,@ErrorLogDsc,@Message,@StaceTrace,@MethodName,@AdditionalInformation,@DateTimeStamp,@ZendevioID,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", _DBC.Connection, _DBT)
                                _SQLiteCommandInsert.CommandType = CommandType.Text
                                For Each _ErrorLogModel In ErrorLogModels
                                    Dim _Exists As Boolean = False

                                    ' Without Clear, the second row would add a second "@ErrorLog"
                                    ' to the same command.
                                    _SQLiteCommandExists.Parameters.Clear()
                                    ' Keys are written and matched as Guid.ToString text. Every
                                    ' method here uses the same conversion so lookups and deletes
                                    ' find the rows written by this method.
                                    _SQLiteCommandExists.Parameters.AddWithValue("@ErrorLog", _ErrorLogModel.ErrorLog.ToString())

                                    Try
                                        ' Any returned row marks the key as present; the loop only
                                        ' drains the reader, and its row values are not used.
                                        Using _sdr = Await _SQLiteCommandExists.ExecuteReaderAsync
                                            While _sdr.Read
                                                _Exists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        _response.Success = False
                                        _response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        _response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLiteCommandExists)

                                        Return _response
                                    End Try


                                    ' The update leaves RecordDeleted untouched, so a soft-deleted
                                    ' row stays hidden from lookups even after it is rewritten;
                                    ' only the insert sets the flag to 0.
                                    If _Exists Then
                                        _SQLiteCommandUpdate.Parameters.Clear()

                                        Try
                                            _SQLiteCommandUpdate.Parameters.AddWithValue("@ErrorLog", _ErrorLogModel.ErrorLog.ToString())
                                            _SQLiteCommandUpdate.Parameters.AddWithValue("@ErrorLogDsc", _ErrorLogModel.ErrorLogDsc)
                                            _SQLiteCommandUpdate.Parameters.AddWithValue("@Message", _ErrorLogModel.Message)
                                            _SQLiteCommandUpdate.Parameters.AddWithValue("@StaceTrace", _ErrorLogModel.StaceTrace)
                                            _SQLiteCommandUpdate.Parameters.AddWithValue("@MethodName", _ErrorLogModel.MethodName)
                                            _SQLiteCommandUpdate.Parameters.AddWithValue("@AdditionalInformation", _ErrorLogModel.AdditionalInformation)
                                            ' Stored as local-time text in "yyyy-MM-dd
                                            ' HH:mm:ss.fff" form, for example a time part of
                                            ' "14:05:09.123". ToLocalTime treats an Unspecified
                                            ' kind as UTC and shifts it, while a Local value
                                            ' passes through unchanged.
                                            _SQLiteCommandUpdate.Parameters.AddWithValue("@DateTimeStamp", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _ErrorLogModel.DateTimeStamp.ToLocalTime))
                                            _SQLiteCommandUpdate.Parameters.AddWithValue("@ZendevioID", CoreFunctions.SetSQLiteNullable(_ErrorLogModel.ZendevioID, "Guid"))
                                            _SQLiteCommandUpdate.Parameters.AddWithValue("@Archive", _ErrorLogModel.Archive)

                                            ' In sync means the row matches the server.
                                            ' ModifiedDateTime is cleared and LastSyncDateTime set
                                            ' to now. Otherwise ModifiedDateTime is set to now to
                                            ' mark a local change, and LastSyncDateTime keeps the
                                            ' model's own value.
                                            If RecordInSync Then
                                                _SQLiteCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                _SQLiteCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now()))
                                            Else
                                                _SQLiteCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now()))
                                                _SQLiteCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _ErrorLogModel.LastSyncDateTime))
                                            End If


                                            ' An exception here is caught per row, and the return
                                            ' below leaves the transaction uncommitted.
                                            Await _SQLiteCommandUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            _response.Success = False
                                            _response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            _response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLiteCommandUpdate)

                                            Return _response

                                        End Try

                                    Else

                                        '                                       Insert table because it wasn't already present.
                                        Try
                                            ' Mirrors the update's parameter list, plus a literal
                                            ' RecordDeleted of 0 in the statement, so new rows are
                                            ' visible to lookups at once.
                                            _SQLiteCommandInsert.Parameters.Clear()
                                            _SQLiteCommandInsert.Parameters.AddWithValue("@ErrorLog", _ErrorLogModel.ErrorLog.ToString())
                                            _SQLiteCommandInsert.Parameters.AddWithValue("@ErrorLogDsc", _ErrorLogModel.ErrorLogDsc)
                                            _SQLiteCommandInsert.Parameters.AddWithValue("@Message", _ErrorLogModel.Message)
                                            _SQLiteCommandInsert.Parameters.AddWithValue("@StaceTrace", _ErrorLogModel.StaceTrace)
                                            _SQLiteCommandInsert.Parameters.AddWithValue("@MethodName", _ErrorLogModel.MethodName)
                                            _SQLiteCommandInsert.Parameters.AddWithValue("@AdditionalInformation", _ErrorLogModel.AdditionalInformation)
                                            _SQLiteCommandInsert.Parameters.AddWithValue("@DateTimeStamp", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _ErrorLogModel.DateTimeStamp.ToLocalTime))
                                            _SQLiteCommandInsert.Parameters.AddWithValue("@ZendevioID", CoreFunctions.SetSQLiteNullable(_ErrorLogModel.ZendevioID, "Guid"))
                                            _SQLiteCommandInsert.Parameters.AddWithValue("@Archive", _ErrorLogModel.Archive)

                                            ' Uses the same in-sync rule as the update branch, so
                                            ' inserted and updated rows carry matching timestamp
                                            ' semantics.
                                            If RecordInSync Then
                                                _SQLiteCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                _SQLiteCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now()))
                                            Else
                                                _SQLiteCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now()))
                                                _SQLiteCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _ErrorLogModel.LastSyncDateTime))
                                            End If

                                            Await _SQLiteCommandInsert.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            _response.Success = False
                                            _response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            _response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLiteCommandInsert)

                                            ' As with the update, this return rolls back every
                                            ' row already written in this batch.
                                            Return _response
                                        End Try


                                    End If

                                Next

                            End Using
                        End Using

                    End Using


                Catch ex As Exception
                    ' Errors outside the per-row handlers land here and return before Commit,
                    ' so whatever the loop had written by then is rolled back.
                    _response.Success = False
                    ' Reports the connection string rather than a command, because the failing
                    ' step here may not belong to any single command.
                    _response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _response.ErrorContext.AdditionalInformation = $"Connection String : {_DBC.Connection.ConnectionString}"
                    Return _response
                End Try

                ' Reached only when every row succeeded; leaving the Using block without this call
                ' discards the batch.
                _DBT.Commit()

            End Using
        End Using


        Return _response

    End Function
    ''' <summary>
    ''' When RecordInSync is True the row is removed outright. Otherwise it is only flagged with
    ''' RecordDeleted = 1, so it stays in the table but drops out of every lookup. A failure is
    ''' recorded in the reply without an early return, so the Commit below still runs.
    ''' </summary>
    Public Async Function DeleteErrorLogToSyncAsync(ByVal RecordInSync As Boolean, ByVal ErrorLog As Guid) As Task(Of ServerReplyContext)

        Dim _response As New ServerReplyContext

        ' Follows the same master-table naming rule as the other local methods.
        Dim _TableName As String = "tblErrorLog"
        If Me.UseMasterDatabase Then _TableName &= "Master"

        Using _DBC As New DatabaseConnection
            Using _DBT As SqliteTransaction = _DBC.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using _SQLiteCommandDelete As New SqliteCommand($"Delete from {_TableName} where [ErrorLog] = @ErrorLog", _DBC.Connection, _DBT)
                        _SQLiteCommandDelete.CommandType = CommandType.Text
                        Try
                            ' The key is compared as Guid.ToString text, the same form the upsert
                            ' stores.
                            _SQLiteCommandDelete.Parameters.AddWithValue("@ErrorLog", ErrorLog.ToString())
                            Await _SQLiteCommandDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            _response.Success = False
                            _response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            _response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLiteCommandDelete)

                        End Try

                    End Using

                Else

                    ' The flag update touches only RecordDeleted, leaving ModifiedDateTime and
                    ' LastSyncDateTime as they were.
                    Using _SQLiteCommandDelete As New SqliteCommand($"Update {_TableName} Set RecordDeleted = 1 where [ErrorLog] = @ErrorLog", _DBC.Connection, _DBT)
                        _SQLiteCommandDelete.CommandType = CommandType.Text
                        Try
                            _SQLiteCommandDelete.Parameters.AddWithValue("@ErrorLog", ErrorLog.ToString())
                            Await _SQLiteCommandDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            _response.Success = False
                            _response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            _response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLiteCommandDelete)

                        End Try

                    End Using

                End If

                ' Runs on both branches; with a single statement, a caught failure means nothing
                ' was changed to commit.
                _DBT.Commit()

            End Using
        End Using

        Return _response

    End Function
    ''' <summary>
    ''' Performs the same hard-or-soft delete as DeleteErrorLogToSyncAsync, but for many keys in one
    ''' statement. The keys are written straight into the SQL text instead of being bound as
    ''' parameters.
    ''' </summary>
    Public Async Function DeleteErrorLogListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncErrorLogGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim _response As New ServerReplyContext

        Dim _TableName As String = "tblErrorLog"
        If Me.UseMasterDatabase Then _TableName &= "Master"

        ' Builds a quoted, comma-separated list. For example, two keys g1 and g2 become
        ' "'g1','g2'", where each is the Guid.ToString form stored by the upsert.
        Dim _Identifiers As String = ""
        For Each _g As Guid In syncErrorLogGuids
            If _Identifiers <> "" Then _Identifiers &= ","
            _Identifiers &= "'" & _g.ToString & "'"
        Next

        Using _DBC As New DatabaseConnection
            Using _DBT As SqliteTransaction = _DBC.Connection.BeginTransaction(True)

                If RecordInSync Then
                    ' Uses one statement for all keys, so either every listed row is deleted or,
                    ' on failure, none is.
                    Using _SQLiteCommandDelete As New SqliteCommand($"Delete from {_TableName} where [ErrorLog] In ({_Identifiers})", _DBC.Connection, _DBT)
                        _SQLiteCommandDelete.CommandType = CommandType.Text
                        Try
                            Await _SQLiteCommandDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            _response.Success = False
                            _response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            _response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLiteCommandDelete)

                        End Try

                    End Using

                Else

                    ' The soft-delete branch flags every listed row, and the lookups then skip
                    ' them through their RecordDeleted = 0 filter.
                    Using _SQLiteCommandDelete As New SqliteCommand($"Update {_TableName} Set RecordDeleted = 1 where [ErrorLog] In ({_Identifiers})", _DBC.Connection, _DBT)
                        _SQLiteCommandDelete.CommandType = CommandType.Text
                        Try
                            Await _SQLiteCommandDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            _response.Success = False
                            _response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            _response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLiteCommandDelete)

                        End Try

                    End Using

                End If

                ' As in the single delete, this commit follows a caught failure as well as a
                ' success.
                _DBT.Commit()

            End Using
        End Using


        Return _response

    End Function


    ''' <summary>
    ''' Appends a where clause and sort to LookupSQL, reads every row through ReadLookup, and sets
    ''' ModelList only when the whole read succeeds. An empty Predicate returns all rows that are
    ''' not deleted.
    ''' </summary>
    Public Async Function ErrorLogLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKErrorLogModel))

        Dim _response As New ServerLKModelListReplyContext(Of LKErrorLogModel)
        Dim _ModelList As New List(Of LKErrorLogModel)

        Dim _TableName As String = "tblErrorLog"
        If Me.UseMasterDatabase Then _TableName &= "Master"

        Dim _SQL As String = ""
        ' An empty sort order from the base class falls back to sorting by description.
        Dim _Sortorder As String = Me.GetLookupListSortOrder()
        If _Sortorder = "" Then _Sortorder = "order by " & _TableName & ".ErrorLogDsc"

        _SQL = Me.LookupSQL

        If Predicate = "" Then
            _SQL &= " where " & _TableName & ".RecordDeleted = 0 " & _Sortorder
        Else
            ' The caller's predicate is wrapped in parentheses so an OR inside it cannot bypass
            ' the deleted filter. For example, "a or b" becomes "where (a or b) and
            ' tblErrorLog.RecordDeleted = 0 order by ...".
            _SQL &= " where (" & Predicate & ") and " & _TableName & ".RecordDeleted = 0 " & _Sortorder
        End If

        Using _DBC As New DatabaseConnection

            Using _SQLiteCommand As New SqliteCommand(_SQL, _DBC.Connection)
                Try
                    _SQLiteCommand.CommandType = CommandType.Text

                    ' The reader is read to the end before ModelList is assigned, so a failure
                    ' part way through leaves ModelList unset instead of holding a partial list.
                    Using sdr As SqliteDataReader = Await _SQLiteCommand.ExecuteReaderAsync
                        While sdr.Read
                            _ModelList.Add(ReadLookup(sdr))

                        End While
                    End Using

                    ' Reached only after every row has been mapped.
                    _response.ModelList = _ModelList

                Catch ex As Exception
                    _response.Success = False
                    _response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLiteCommand)

                End Try

            End Using
        End Using

        Return _response

    End Function
    ''' <summary>
    ''' Filters on one key and returns the first match; a missing or soft-deleted row gives a
    ''' successful reply whose Model is Nothing.
    ''' </summary>
    Public Async Function ErrorLogLookupItemAsync(ByVal ErrorLog As Guid) As Task(Of ServerLKModelReplyContext(Of LKErrorLogModel))

        Dim _response As New ServerLKModelReplyContext(Of LKErrorLogModel)

        Dim _TableName As String = If(Me.UseMasterDatabase,
            "tblErrorLogMaster",
            "tblErrorLog")

        ' The Guid is formatted into the predicate in quotes, matching the text form stored in the
        ' ErrorLog column.
        Dim _Predicate As String = String.Format(_TableName & ".ErrorLog = '{0}'", ErrorLog)

        Dim _reply = Await ErrorLogLookupAsync(_Predicate)
        If _reply.Success Then
            _response.Model = _reply.ModelList.FirstOrDefault
        Else
            ' Copies the list call's error onto the single-item reply, so callers see one error
            ' shape from either method.
            _response.SetError(_reply.ErrorContext, "")
        End If

        Return _response

    End Function
    ''' <summary>
    ''' Uses the same key filter as ErrorLogLookupItemAsync but returns the whole list reply instead
    ''' of the first model.
    ''' </summary>
    Public Async Function ErrorLogLookupByErrorLogAsync(ByVal ErrorLog As Guid) As Task(Of ServerLKModelListReplyContext(Of LKErrorLogModel))

        Dim _TableName As String = If(Me.UseMasterDatabase,
            "tblErrorLogMaster",
            "tblErrorLog")

        Dim _Predicate As String = $"{_TableName}.ErrorLog = '{ErrorLog}'"

        Return Await ErrorLogLookupAsync(_Predicate)

    End Function

    ''' <summary>
    ''' Posts the error to the remote ErrorLog/WriteErrorLog endpoint. It changes the caller's
    ''' ErrorContext first, so the same object passed twice has the version text appended twice.
    ''' </summary>
    Public Async Function WriteErrorLogAsync(ByVal ErrorContext As ErrorContext, ByVal UserID As Guid?) As Task(Of ServerReplyContext) _
        Implements IErrorLogProxy.WriteErrorLogAsync

        Dim _Query As String = ""

        With ErrorContext
            .MethodName &= " Version : " & Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString

            ' Builds a query fragment that starts with "&"; a null UserID sends no user at all.
            If UserID.HasValue Then _Query = String.Format("&UserID={0}", UserID.ToString)
            ' Clears the nested context on the caller's object, so only the top-level error is
            ' posted.
            ErrorContext.InnerErrorContext = Nothing
            Return Await PostObjectAsync("ErrorLog/WriteErrorLog", _Query, ErrorContext)

        End With

    End Function

    ''' <summary>
    ''' Pages through the remote list. Booleans appear in the query as "True" or "False", and Take
    ''' defaults to 10000 rows per call.
    ''' </summary>
    Public Async Function GetErrorLogModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ErrorLogModel))

        Dim _Query As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run off the caller's context, so the result
        ' is returned without marshalling back.
        Dim _response = Await GetModelListAsync(Of ErrorLogModel)("ErrorLog/GetErrorLogModelList", _Query).ConfigureAwait(False)

        Return _response

    End Function
    ''' <summary>
    ''' Fetches one model by key from the base "ErrorLog" route; the key is sent in Guid.ToString
    ''' form.
    ''' </summary>
    Public Async Function GetErrorLogModelAsync(ByVal ErrorLog As Guid) As Task(Of ServerModelReplyContext(Of ErrorLogModel))

        Dim _Query As String = $"ErrorLog={ErrorLog}"
        Dim _response = Await GetModelAsync(Of ErrorLogModel)("ErrorLog", _Query).ConfigureAwait(False)

        Return _response

    End Function
    ''' <summary>
    ''' Uses the same key query as GetErrorLogModelAsync but a list endpoint, so the reply holds a
    ''' list rather than one model.
    ''' </summary>
    Public Async Function GetErrorLogModelListByErrorLogAsync(ByVal ErrorLog As Guid) As Task(Of ServerModelListReplyContext(Of ErrorLogModel))

        Dim _Query As String = $"ErrorLog={ErrorLog}"
        Dim _response = Await GetModelListAsync(Of ErrorLogModel)("ErrorLog/GetErrorLogModelListByErrorLog", _Query).ConfigureAwait(False)

        Return _response

    End Function

    ''' <summary>
    ''' Accepts the model's changes only after the server reports success; on failure the change
    ''' state is kept, so the model still reads as changed.
    ''' </summary>
    Public Async Function UpdateErrorLogModelAsync(ByVal ErrorLogModel As ErrorLogModel) As Task(Of ServerReplyContext)

        Dim _response = Await UpdateModelAsync(Of ErrorLogModel)("ErrorLog", ErrorLogModel).ConfigureAwait(False)

        If _response.Success Then
            ErrorLogModel.AcceptAllChanges()
        End If
        Return _response
    End Function
    ''' <summary>
    ''' Sends only models marked added, modified or deleted, then accepts changes only on those sent
    ''' models. An empty input list returns a new reply without any remote call. A non-empty list
    ''' with nothing changed still calls the server with an empty list.
    ''' </summary>
    Public Async Function UpdateErrorLogModelListAsync(ByVal ErrorLogModels As List(Of ErrorLogModel)) As Task(Of ServerReplyContext)

        Dim _response As ServerReplyContext
        If ErrorLogModels.Count > 0 Then

            ' Uses Or rather than OrElse, so both flags are read for every model.
            Dim _UpdateModels = ErrorLogModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim _r = Await UpdateModelListAsync(Of ErrorLogModel)("ErrorLog", _UpdateModels).ConfigureAwait(False)

            ' Clears the change flags only after success, so a failed batch keeps every model
            ' marked for the next attempt.
            If _r.Success Then
                For Each _m In _UpdateModels
                    _m.AcceptAllChanges()
                Next
            End If
            _response = _r
        Else
            _response = New ServerReplyContext
        End If

        Return _response

    End Function


    ''' <summary>
    ''' Passes every paging and filter argument through unchanged to the shared sync helper, with
    ''' "ErrorLog" as the entity route.
    ''' </summary>
    Public Async Function GetErrorLogToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ErrorLogModel))

        Return Await GetToSyncAsync(Of ErrorLogModel)("ErrorLog", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function


#End Region

End Class
