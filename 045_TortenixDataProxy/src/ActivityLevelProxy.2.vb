' Moves ActivityLevel records between a remote service and a local SQLite table. The list,
' single-item and update calls pass an endpoint name plus a query string or model to inherited
' helpers. The sync and lookup calls first run ValidateLocalTable, which may create the table.
' They then work on tblActivityLevel, or on tblActivityLevelMaster when the master flag is set.
' Upserts check whether a row exists with a select, then run an update or an insert; deletes
' either remove rows or set RecordDeleted = 1; lookups read only rows with RecordDeleted = 0
' through LookupSQL and ReadLookup. Exceptions caught here are returned in the reply's error
' context, usually with the failing command documented.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Partial Public Class ActivityLevelProxy

    ''' <summary>
    ''' Builds the query string from the three paging values, e.g. False, 0, 50 gives
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=50". It passes that string with the endpoint
    ''' path to the inherited GetListAsync.
    ''' </summary>
    Public Async Function GetActivityLevelListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As _
    Task(Of ServerModelListReplyContext(Of ActivityLevelModel))
        Dim _Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ActivityLevelModel)("ActivityLevel/GetActivityLevelListAsync", _Params, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetActivityLevelAsync(ActivityLevel As Guid, Optional UseMaster As Boolean = False) As _
    Task(Of ServerModelReplyContext(Of ActivityLevelModel))
        ' The Guid goes in through its default ToString, the hyphenated 36-character form.
        Dim _Params As String = $"ActivityLevel={ActivityLevel}"
        Return Await GetAsync(Of ActivityLevelModel)("ActivityLevel", _Params, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdateActivityLevelAsync(ActivityLevelModel As ActivityLevelModel, Optional UseMaster As Boolean = False) As _
    Task(Of ServerReplyContext)
        Dim _Reply = Await UpdateAsync(Of ActivityLevelModel)("ActivityLevel", ActivityLevelModel, UseMaster).ConfigureAwait(False)
        ' The model's tracked changes are accepted only after a successful update, so a failed
        ' call leaves them pending on the model.
        If _Reply.Success = True Then ActivityLevelModel.AcceptAllChanges()
        Return _Reply
    End Function
    Public Async Function GetActivityLevelToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncActivityLevelModel))

        Dim _Reply As ServerLKModelListReplyContext(Of syncActivityLevelModel)
        ' A failed validation becomes an empty list reply carrying the validation error. On
        ' success, ReplyObject is passed on to GetToSyncAsync; it is False when the table was just
        ' created and True otherwise.
        Dim _ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If _ValidateReply.Success = False Then
            _Reply = New ServerLKModelListReplyContext(Of syncActivityLevelModel)
            _Reply.SetError(_ValidateReply.ErrorContext, "")
            Return _Reply
        End If
        _Reply = Await GetToSyncAsync(Of syncActivityLevelModel)("ActivityLevel", _ValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Return _Reply

    End Function
    Public Async Function UpdateActivityLevelToSyncAsync(RecordInSync As Boolean, syncActivityLevelModel As syncActivityLevelModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list so a single code path handles both the single
        ' and the batch case.
        Return Await UpdateActivityLevelListToSyncAsync(RecordInSync, New List(Of syncActivityLevelModel) From {syncActivityLevelModel}, UseMasterDatabase)

    End Function
    ''' <summary>
    ''' Upserts each model into the local table. RecordInSync = True stores a null ModifiedDateTime
    ''' and the current time as LastSyncDateTime. False stamps ModifiedDateTime with the current
    ''' time and keeps the model's own LastSyncDateTime. Both times are written as text in
    ''' yyyy-MM-dd HH:mm form, so seconds are dropped.
    ''' </summary>
    Public Async Function UpdateActivityLevelListToSyncAsync(RecordInSync As Boolean, syncActivityLevelModels As List(Of syncActivityLevelModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim _ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If _ValidateReply.Success = False Then Return _ValidateReply.ToServerReplyContext

        Dim _Ex As Exception = Nothing

        Dim _TableName = "tblActivityLevel"
        ' The master flag switches every statement below to the parallel table name with "Master"
        ' appended.
        If UseMasterDatabase = True Then _TableName &= "Master"

        ' The three commands are built once and reused for every model; each iteration clears and
        ' re-adds only their parameters. The Finally block disposes all three on every exit path.
        Dim SqlSelect = New SqliteCommand($"Select [ActivityLevel] from {_TableName} where ActivityLevel = @ActivityLevel", LocalDatabase.LocalDatabaseConnection)
        SqlSelect.CommandType = CommandType.Text

        Dim SqlUpdate = New SqliteCommand($"Update {_TableName} Set [ActivityLevel] = @ActivityLevel,[ActivityLevelDsc] = @ActivityLevelDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityLevel]= @ActivityLevel", LocalDatabase.LocalDatabaseConnection)
        SqlUpdate.CommandType = CommandType.Text

        ' New rows start with RecordDeleted = 0 so the lookup methods, which filter on that
        ' column, return them.
        Dim SqlInsert = New SqliteCommand($"Insert into {_TableName}([ActivityLevel],[ActivityLevelDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityLevel,@ActivityLevelDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        SqlInsert.CommandType = CommandType.Text

        Dim _Reply1 As New ServerReplyContext

        Try
            For Each syncActivityLevelModel As syncActivityLevelModel In syncActivityLevelModels
                Dim _RecordExists As Boolean = False
                ' A database flagged as new is treated as empty: the select is skipped and every
                ' model goes to the insert branch.
                If LocalDatabase.IsNewDatabase = True Then
                    _RecordExists = False
                Else
                    SqlSelect.Parameters.Clear()
                    SqlSelect.Parameters.AddWithValue("@ActivityLevel", syncActivityLevelModel.ActivityLevel.ToString)
                    Try
                        Using sdr = Await SqlSelect.ExecuteReaderAsync
                            ' Any returned row marks the record as existing; the primary key on
                            ' ActivityLevel allows at most one such row.
                            While sdr.Read
                                _RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        _Ex = ex
                        _Reply1.Success = False
                        _Reply1.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        _Reply1.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlSelect)
                        ' A select failure returns at once and the remaining models are not
                        ' processed; rows written for earlier models stay written.
                        Return _Reply1
                    End Try
                End If

                If _RecordExists = True Then

                    SqlUpdate.Parameters.Clear()
                    Try
                        SqlUpdate.Parameters.AddWithValue("@ActivityLevel", syncActivityLevelModel.ActivityLevel.ToString)
                        SqlUpdate.Parameters.AddWithValue("@ActivityLevelDsc", syncActivityLevelModel.ActivityLevelDsc)
                        SqlUpdate.Parameters.AddWithValue("@Archive", syncActivityLevelModel.Archive)
                        If RecordInSync = True Then
                            SqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            SqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            SqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{syncActivityLevelModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        Await SqlUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        _Ex = ex
                        _Reply1.Success = False
                        _Reply1.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        _Reply1.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlUpdate)
                        ' An update failure also returns immediately, with the update command's
                        ' text attached to the error.
                        Return _Reply1
                    End Try

                Else
                    Try
                        SqlInsert.Parameters.Clear()
                        SqlInsert.Parameters.AddWithValue("@ActivityLevel", syncActivityLevelModel.ActivityLevel.ToString)
                        SqlInsert.Parameters.AddWithValue("@ActivityLevelDsc", syncActivityLevelModel.ActivityLevelDsc)
                        SqlInsert.Parameters.AddWithValue("@Archive", syncActivityLevelModel.Archive)
                        If RecordInSync = True Then
                            SqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            SqlInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            SqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{syncActivityLevelModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        Await SqlInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        _Ex = ex
                        _Reply1.Success = False
                        _Reply1.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        _Reply1.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlInsert)
                        ' On insert failure the loop is left, so the remaining models are skipped.
                        ' The reply with the error set is returned after the Finally block
                        ' disposes the commands.
                        Exit For
                    End Try
                End If
            Next

        Catch ex As Exception
            ' This catches exceptions outside the per-command handlers, for example enumerating a
            ' Nothing list. It reports the connection string instead of a command.
            _Ex = ex
            _Reply1.Success = False
            _Reply1.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            _Reply1.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            SqlSelect.Dispose()
            SqlUpdate.Dispose()
            SqlInsert.Dispose()
        End Try
        Return _Reply1

    End Function
    ''' <summary>
    ''' Removes one record. RecordInSync = True deletes the row outright. False only sets
    ''' RecordDeleted = 1, so the row stays in the table but neither lookup method returns it.
    ''' </summary>
    Public Async Function DeleteActivityLevelToSyncAsync(RecordInSync As Boolean, ActivityLevel As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim _ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If _ValidateReply.Success = False Then Return _ValidateReply.ToServerReplyContext

        Dim _Ex As Exception

        Dim _TableName = "tblActivityLevel"
        If UseMasterDatabase = True Then _TableName &= "Master"

        Dim _Reply As New ServerReplyContext

        If RecordInSync = True Then

            Using SqlCommand = New SqliteCommand("Delete from " & _TableName & " where [ActivityLevel] = @ActivityLevel", LocalDatabase.LocalDatabaseConnection)
                SqlCommand.CommandType = CommandType.Text

                Try
                    SqlCommand.Parameters.AddWithValue("@ActivityLevel", ActivityLevel.ToString)
                    ' A Guid that matches no row affects zero rows and raises no exception, so the
                    ' reply is returned as constructed.
                    Await SqlCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    _Ex = ex
                    _Reply.Success = False
                    _Reply.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlCommand)
                End Try

            End Using
        Else
            Using SqlCommand = New SqliteCommand("Update " & _TableName & " Set RecordDeleted = 1 where [ActivityLevel] = @ActivityLevel", LocalDatabase.LocalDatabaseConnection)
                SqlCommand.CommandType = CommandType.Text
                Try
                    SqlCommand.Parameters.AddWithValue("@ActivityLevel", ActivityLevel.ToString)
                    Await SqlCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    _Ex = ex
                    _Reply.Success = False
                    _Reply.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlCommand)
                End Try
            End Using
        End If

        Return _Reply

    End Function

    ''' <summary>
    ''' Makes the same choice between hard delete and RecordDeleted = 1 as the single-record method,
    ''' applied to many ids with one IN statement.
    ''' </summary>
    Public Async Function DeleteActivityLevelListToSyncAsync(RecordInSync As Boolean, syncActivityLevelGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim _ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If _ValidateReply.Success = False Then Return _ValidateReply.ToServerReplyContext

        Dim _Ex As Exception

        Dim _TableName = "tblActivityLevel"
        If UseMasterDatabase = True Then _TableName &= "Master"

        Dim _GuidList As String = ""
        ' The Guids are joined as quoted, comma-separated literals, e.g. two ids give
        ' '<id1>','<id2>'. An empty list leaves _GuidList empty and the statement ends in "In ()".
        For Each ActivityLevelGuid In syncActivityLevelGuids
            If _GuidList <> "" Then _GuidList &= ","
            _GuidList &= "" & "'" & ActivityLevelGuid.ToString & "'"
        Next

        Dim _Reply As New ServerReplyContext

        If RecordInSync = True Then

            Using SqlCommand = New SqliteCommand("Delete from " & _TableName & " where [ActivityLevel] In" & " (" & _GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                SqlCommand.CommandType = CommandType.Text
                Try
                    Await SqlCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    _Ex = ex
                    _Reply.Success = False
                    _Reply.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlCommand)
                End Try

            End Using
        Else
            Using SqlCommand = New SqliteCommand("Update " & _TableName & " Set RecordDeleted = 1 where [ActivityLevel] In" & " (" & _GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                SqlCommand.CommandType = CommandType.Text
                Try
                    Await SqlCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    _Ex = ex
                    _Reply.Success = False
                    _Reply.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlCommand)
                End Try
            End Using
        End If

        Return _Reply

    End Function

    ''' <summary>
    ''' Returns every non-deleted row as lookup models. Predicate, when given, is a raw SQL
    ''' condition placed in parentheses and combined with the RecordDeleted filter by AND.
    ''' </summary>
    Public Async Function ActivityLevelLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKActivityLevelModel))
        Dim Reply = New ServerLKModelListReplyContext(Of LKActivityLevelModel)
        Dim _Ex As Exception = Nothing
        Dim _ValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim _TableName = "tblActivityLevel"
        If UseMasterDatabase = True Then _TableName &= "Master"
        If _ValidateReply.Success = True Then
            Dim sSQL As String = ""
            ' A sort order from GetLookupListSortOrder takes precedence; an empty one falls back
            ' to ordering by description.
            Dim sOrderBy = GetLookupListSortOrder()
            If sOrderBy = "" Then sOrderBy = "order by " & _TableName & ".ActivityLevelDsc"
            sSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' With no predicate, the default order and no master flag, the text becomes
                ' "Select * from tblActivityLevel where tblActivityLevel.RecordDeleted = 0 order
                ' by tblActivityLevel.ActivityLevelDsc".
                sSQL &= " where " & _TableName & ".RecordDeleted = 0 " & sOrderBy
            Else
                ' The parentheses keep an OR inside Predicate from bypassing the RecordDeleted
                ' filter.
                sSQL &= " where (" & Predicate & ") and " & _TableName & ".RecordDeleted = 0 " & sOrderBy
            End If
            Using SqlCommand = New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    SqlCommand.CommandType = CommandType.Text
                    Using sdr = Await SqlCommand.ExecuteReaderAsync
                        While sdr.Read
                            Reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return Reply
                Catch ex As Exception
                    _Ex = ex
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlCommand)
                    Return (Reply)
                End Try
            End Using
        Else
            ' When validation fails, no query runs; the reply copies the validation error context.
            Reply.Success = False
            Reply.ErrorContext = _ValidateReply.ErrorContext
            Return (Reply)
        End If
    End Function

    ''' <summary>
    ''' Looks up one non-deleted record by Guid. When nothing matches, the reply is returned with
    ''' Model as constructed.
    ''' </summary>
    Public Async Function ActivityLevelLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKActivityLevelModel))

        Dim _ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If _ValidateReply.Success = False Then Return New ServerLKModelReplyContext(Of LKActivityLevelModel) With {.Success = False, .ErrorContext = _ValidateReply.ErrorContext}
        Dim _Ex As Exception = Nothing
        Dim _TableName = "tblActivityLevel"
        If UseMasterDatabase = True Then _TableName &= "Master"

        Dim Reply = New ServerLKModelReplyContext(Of LKActivityLevelModel)
        ' String.Format puts the Guid text into the quoted where clause, e.g. "Select * from
        ' tblActivityLevel where ActivityLevel = '<id>' and tblActivityLevel.RecordDeleted=0".
        Dim sSQL = String.Format(LookupSQL(UseMasterDatabase) & " where ActivityLevel = '{0}' and " & _TableName & ".RecordDeleted=0 ", ID.ToString)
        Using SqlCommand = New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
            Try
                SqlCommand.CommandType = CommandType.Text
                Using sdr = Await SqlCommand.ExecuteReaderAsync
                    ' The primary key allows at most one row, so the loop assigns Model no more
                    ' than once.
                    While sdr.Read
                        Reply.Model = ReadLookup(sdr)
                    End While
                End Using
                Return Reply
            Catch ex As Exception
                _Ex = ex
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(_Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlCommand)
                Return (Reply)
            End Try
        End Using

    End Function

End Class
