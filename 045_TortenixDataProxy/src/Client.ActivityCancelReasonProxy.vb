' Provides access to activity cancel reasons in two places: the server, through the inherited
' GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers, and a local SQLite table reached
' through LocalDatabase. Every local-table method first calls ValidateLocalTable. That call
' creates or rebuilds the table when its recorded schema version is not 3, and it caches the table
' name so later calls skip the check. The UseMasterDatabase or UseMaster flag selects a second
' table whose name ends in "Master". Rows written by the sync-update and delete methods are read
' back by the lookup methods through LookupSQL and ReadLookup, and rows flagged RecordDeleted are
' hidden.
Imports System.Net.Http
Imports System.Text
Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
''' <summary>
''' Proxy class that relies on the inherited base for APIKey, the HTTP helpers, GetErrorContext,
''' DocumentSQLiteCommand and GetLookupListSortOrder; the local methods also use the LocalDatabase
''' connection and its ValidatedObjectList cache.
''' </summary>
Public Class ActivityCancelReasonProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves all setup to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' No explicit MyBase.New call is made, so Visual Basic runs the base parameterless constructor
    ''' first and the key is assigned afterwards, overwriting anything that constructor set.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
#Region "Local DB Methods"
    ''' <summary>
    ''' Ensures the local table exists at schema version 3. The reply is True when the table was
    ''' already current or was validated earlier in this process. It is False when the table was
    ''' just created, which means it is empty. On any failure, Success is False and the table is not
    ''' cached.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim src As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The same base name plus an optional "Master" suffix is rebuilt in every method, so a
        ' rename must be made in all of them.
        Dim TableName As String = "tblActivityCancelReason"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        ' ValidatedObjectList acts as a per-process cache, so the version query and the DDL run at
        ' most once per table name after a successful validation.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Raising this number forces every client to drop and recreate its table on the next
            ' validation. For example, a recorded version of 2 leads to a drop, a create and a
            ' tblSyncTables update to 3.
            Dim ServerTableVersionNo As Integer = 3

            'Check if Table Needs to be udpated
            Dim tblVer = LocalDatabase.GetLocalObjectVersionNo(TableName)
            ' If the version lookup fails, its error is carried through and the reply is False.
            If Not tblVer.Success Then
                Return tblVer.asServerObjectReplyContext(False)
            End If

            ' The existence check is separate from the version check, because a version row can
            ' exist while the table itself is missing, or the reverse.
            Dim blTable = LocalDatabase.TableExists(TableName)
            If Not blTable.Success Then
                Return blTable
            End If

            ' Rebuilds when the version differs or the table is absent. A table at version 3 that
            ' exists skips straight to caching.
            If tblVer.ReplyObject <> ServerTableVersionNo OrElse Not blTable.ReplyObject Then
                'We are just going to drop and recreate the table
                If blTable.ReplyObject Then
                    ' Dropping discards every local row, including rows still marked with a
                    ' ModifiedDateTime or RecordDeleted flag.
                    Dim slRes = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}")
                    If Not slRes.Success Then
                        src.Success = False
                        src.ErrorContext = slRes.ErrorContext
                        Return src
                    End If
                End If

                Dim sbSQL As New StringBuilder

                ' The key column stores the Guid as text, which ReadLookup parses back. The
                ' bracketed type names only give SQLite a column affinity, so bit and boolean both
                ' hold the 0 or 1 written by the sync methods.
                sbSQL.AppendLine($"CREATE TABLE {TableName}(")
                sbSQL.AppendLine("  [ActivityCancelReason] [text]  Not NULL Primary Key, ")
                sbSQL.AppendLine("  [ActivityCancelReasonDsc] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                sbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim slCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not slCreate.Success Then
                    src.Success = False
                    src.ErrorContext = slCreate.ErrorContext
                    Return src
                End If
                ' A recorded version of -1 adds a new tblSyncTables row. Any other value updates
                ' the existing row, so exactly one version row per table name is kept.
                If tblVer.ReplyObject = -1 Then
                    slCreate = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{TableName}',{ServerTableVersionNo})")
                    If Not slCreate.Success Then
                        src.Success = False
                        src.ErrorContext = slCreate.ErrorContext
                        Return src
                    End If
                Else
                    slCreate = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={ServerTableVersionNo} where TableName = '{TableName}'")
                    If Not slCreate.Success Then
                        src.Success = False
                        src.ErrorContext = slCreate.ErrorContext
                        Return src
                    End If
                End If

                ' Tells callers, including GetToSyncAsync, that the table has just been created
                ' and holds no data.
                src.ReplyObject = False
            End If

            ' Reached only after every step succeeds. An early return leaves the name uncached, so
            ' the next call retries the whole validation.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If
        Return src
    End Function
    ''' <summary>
    ''' Builds a lookup model from the current reader row using the ActivityCancelReason,
    ''' ActivityCancelReasonDsc and Archive columns. Guid.Parse throws on text that is not a Guid,
    ''' and the callers' Catch blocks turn that into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKActivityCancelReasonModel
        Dim mdl As New LKActivityCancelReasonModel
        mdl.ActivityCancelReason = Guid.Parse(CType(sdr("ActivityCancelReason"), String))
        mdl.ActivityCancelReasonDsc = CType(sdr("ActivityCancelReasonDsc"), String)
        mdl.Archive = CType(sdr("Archive"), Boolean)
        Return mdl
    End Function
    ''' <summary>
    ''' Returns only the bare select, with no where clause; both lookup methods append their own
    ''' filters and ordering.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblActivityCancelReason"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return $"Select * from {TableName}"
    End Function
#End Region
    ''' <summary>
    ''' Asks the server for a page of records. Offset and Take are passed through unchanged, and the
    ''' Boolean is formatted as True or False in the query string.
    ''' </summary>
    Public Async Function GetActivityCancelReasonListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityCancelReasonModel))

        'Create Formatted string for Parameters
        Dim ParameterString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetListAsync(Of ActivityCancelReasonModel)("ActivityCancelReason/GetActivityCancelReasonListAsync", ParameterString, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Fetches a single record by its Guid, which is formatted with the default hyphenated Guid
    ''' text.
    ''' </summary>
    Public Async Function GetActivityCancelReasonAsync(ByVal ActivityCancelReason As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ActivityCancelReasonModel))

        'Create Formatted string for Parameters
        Dim ParameterString As String = $"ActivityCancelReason={ActivityCancelReason}"

        Return Await GetAsync(Of ActivityCancelReasonModel)("ActivityCancelReason", ParameterString, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Sends the model to the server. AcceptAllChanges runs only on success, so a failed call
    ''' leaves the model's pending changes in place for a retry.
    ''' </summary>
    Public Async Function UpdateActivityCancelReasonAsync(ByVal ActivityCancelReasonModel As ActivityCancelReasonModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim mdl = Await UpdateAsync(Of ActivityCancelReasonModel)("ActivityCancelReason", ActivityCancelReasonModel, UseMaster).ConfigureAwait(False)
        If mdl.Success Then
            ActivityCancelReasonModel.AcceptAllChanges()
        End If
        Return mdl
    End Function

#Region "Sync Methods"

    ''' <summary>
    ''' Validates the local table first, then passes its flag (False if just created) to
    ''' GetToSyncAsync together with the sync time and the paging values. If validation fails, the
    ''' method returns an error reply with an empty list and makes no server call.
    ''' </summary>
    Public Async Function GetActivityCancelReasonToSyncAsync(ByVal LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncActivityCancelReasonModel))
        Dim tblVer = ValidateLocalTable(UseMasterDatabase)
        If tblVer.Success Then
            Return Await GetToSyncAsync(Of syncActivityCancelReasonModel)("ActivityCancelReason", tblVer.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        End If
        Dim src As New ServerLKModelListReplyContext(Of syncActivityCancelReasonModel)
        src.SetError(tblVer.ErrorContext)
        Return src
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so single and bulk writes share the same upsert
    ''' logic and error handling.
    ''' </summary>
    Public Async Function UpdateActivityCancelReasonToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityCancelReasonModel As syncActivityCancelReasonModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Pass to List function
        Return Await UpdateActivityCancelReasonListToSyncAsync(RecordInSync, New List(Of syncActivityCancelReasonModel) From {syncActivityCancelReasonModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. A select finds out whether the key exists, then an
    ''' update or insert writes the row. The three commands are built once and reused for every
    ''' model, so their parameters are cleared on each pass. The first failure stops the loop, and
    ''' writes already made for earlier models are not undone by this method.
    ''' </summary>
    Public Async Function UpdateActivityCancelReasonListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityCancelReasonModels As List(Of syncActivityCancelReasonModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim tblVer = ValidateLocalTable(UseMasterDatabase)
        If tblVer.Success Then
            Dim tblName As String = "tblActivityCancelReason"
            If UseMasterDatabase Then
                tblName += "Master"
            End If
            ' The key is passed as its Guid text, matching how ReadLookup expects to parse it.
            Dim syncSelect As New SqliteCommand($"Select [ActivityCancelReason] from {tblName} where ActivityCancelReason = @ActivityCancelReason", LocalDatabase.LocalDatabaseConnection)
            syncSelect.CommandType = CommandType.Text
            ' This update does not touch RecordDeleted, so a row that was soft-deleted earlier
            ' stays hidden from the lookups after being updated.
            Dim syncUpdate As New SqliteCommand($"Update {tblName} Set [ActivityCancelReason] = @ActivityCancelReason,[ActivityCancelReasonDsc] = @ActivityCancelReasonDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityCancelReason]= @ActivityCancelReason", LocalDatabase.LocalDatabaseConnection)
            syncUpdate.CommandType = CommandType.Text
            ' New rows always start with RecordDeleted set to 0, so they are visible to the lookup
            ' methods right away.
            Dim syncInsert As New SqliteCommand($"Insert into {tblName}([ActivityCancelReason],[ActivityCancelReasonDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityCancelReason,@ActivityCancelReasonDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            syncInsert.CommandType = CommandType.Text
            Dim src As New ServerReplyContext
            Try
                For Each syncActivityCancelReasonModel In syncActivityCancelReasonModels
                    Dim blNeedsUpdate As Boolean = False
                    ' When LocalDatabase reports a new database, the existence check is skipped
                    ' and every model goes straight to the insert branch.
                    If LocalDatabase.IsNewDatabase Then
                        blNeedsUpdate = False
                    Else
                        syncSelect.Parameters.Clear()
                        syncSelect.Parameters.AddWithValue("@ActivityCancelReason", syncActivityCancelReasonModel.ActivityCancelReason.ToString)
                        Try
                            ' Any returned row marks the key as existing; an empty result leaves
                            ' blNeedsUpdate False, so the model is inserted.
                            Using sdr = Await syncSelect.ExecuteReaderAsync
                                While sdr.Read
                                    'We found a row, so we do need to update
                                    blNeedsUpdate = True
                                End While
                            End Using
                        Catch ex As Exception
                            src.Success = False
                            src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(syncSelect)
                            ' Returning inside the outer Try still runs its Finally block, so the
                            ' three commands are disposed on this path too.
                            Return src
                        End Try
                    End If
                    If blNeedsUpdate Then
                        'We are updating an existing record
                        syncUpdate.Parameters.Clear()
                        Try
                            syncUpdate.Parameters.AddWithValue("@ActivityCancelReason", syncActivityCancelReasonModel.ActivityCancelReason.ToString)
                            syncUpdate.Parameters.AddWithValue("@ActivityCancelReasonDsc", syncActivityCancelReasonModel.ActivityCancelReasonDsc)
                            syncUpdate.Parameters.AddWithValue("@Archive", syncActivityCancelReasonModel.Archive)
                            ' When RecordInSync is True, the row is stamped as synced:
                            ' ModifiedDateTime is cleared and LastSyncDateTime is set to now. When
                            ' it is False, the row is stamped as locally modified now, and the
                            ' model's own LastSyncDateTime is kept.
                            If RecordInSync Then
                                syncUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                ' Times are stored as text at minute precision on a 24-hour clock,
                                ' so a time of 14:05:59 is saved with "14:05" and the seconds are
                                ' dropped.
                                syncUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            Else
                                syncUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                                syncUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityCancelReasonModel.LastSyncDateTime))
                            End If
                            Await syncUpdate.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            src.Success = False
                            src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(syncUpdate)
                            Return src
                        End Try
                    Else
                        Try
                            syncInsert.Parameters.Clear()
                            syncInsert.Parameters.AddWithValue("@ActivityCancelReason", syncActivityCancelReasonModel.ActivityCancelReason.ToString)
                            syncInsert.Parameters.AddWithValue("@ActivityCancelReasonDsc", syncActivityCancelReasonModel.ActivityCancelReasonDsc)
                            syncInsert.Parameters.AddWithValue("@Archive", syncActivityCancelReasonModel.Archive)
                            ' Uses the same synced or modified stamping as the update branch, so a
                            ' record is stamped the same way whether it was inserted or updated.
                            If RecordInSync Then
                                syncInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                syncInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            Else
                                syncInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                                syncInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityCancelReasonModel.LastSyncDateTime))
                            End If
                            Await syncInsert.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            src.Success = False
                            src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(syncInsert)
                            ' Unlike the select and update failures, this exits the loop instead
                            ' of returning. The remaining models are skipped, and src is returned
                            ' with the error after the commands are disposed.
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' Catches failures outside the per-command blocks and records the connection
                ' string instead of the command text.
                src.Success = False
                src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                src.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
            Finally
                syncSelect.Dispose()
                syncUpdate.Dispose()
                syncInsert.Dispose()
            End Try
            Return src
        End If
        Return tblVer.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Removes one record locally. When RecordInSync is True, the row is deleted outright. When it
    ''' is False, the row is only flagged RecordDeleted = 1, which hides it from the lookups while
    ''' it stays in the table. A key that matches no row still returns success.
    ''' </summary>
    Public Async Function DeleteActivityCancelReasonToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityCancelReason As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim tblVer = ValidateLocalTable(UseMasterDatabase)
        If tblVer.Success Then
            Dim tblName As String = "tblActivityCancelReason"
            If UseMasterDatabase Then
                tblName += "Master"
            End If
            Dim src As New ServerReplyContext
            If RecordInSync Then
                ' Both branches dispose their command through Using, and a failure inside the Try
                ' is reported in src rather than thrown.
                Using syncDelete As New SqliteCommand($"Delete from {tblName} where [ActivityCancelReason] = @ActivityCancelReason", LocalDatabase.LocalDatabaseConnection)
                    syncDelete.CommandType = CommandType.Text
                    Try
                        syncDelete.Parameters.AddWithValue("@ActivityCancelReason", ActivityCancelReason.ToString)
                        Await syncDelete.ExecuteNonQueryAsync
                    Catch ex As Exception
                        src.Success = False
                        src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(syncDelete)
                    End Try
                End Using
            Else
                Using syncUpdate As New SqliteCommand($"Update {tblName} Set RecordDeleted = 1 where [ActivityCancelReason] = @ActivityCancelReason", LocalDatabase.LocalDatabaseConnection)
                    syncUpdate.CommandType = CommandType.Text
                    Try
                        syncUpdate.Parameters.AddWithValue("@ActivityCancelReason", ActivityCancelReason.ToString)
                        Await syncUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        src.Success = False
                        src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(syncUpdate)
                    End Try
                End Using
            End If
            Return src
        End If
        Return tblVer.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Bulk form of the single delete. All keys go into one statement, using the same hard-delete
    ''' or soft-delete choice driven by RecordInSync.
    ''' </summary>
    Public Async Function DeleteActivityCancelReasonListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityCancelReasonGuids As List(Of System.Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim tblVer = ValidateLocalTable(UseMasterDatabase)
        If tblVer.Success Then
            Dim tblName As String = "tblActivityCancelReason"
            If UseMasterDatabase Then
                tblName += "Master"
            End If
            Dim strCommaList As String = ""
            ' Builds a quoted list; for example, two Guids give 'guid1','guid2', with a comma only
            ' between entries.
            For Each guidReg In syncActivityCancelReasonGuids
                If strCommaList <> "" Then
                    strCommaList &= ","
                End If
                strCommaList &= $"'{guidReg.ToString}'"
            Next
            Dim src As New ServerReplyContext
            If RecordInSync Then
                ' The command is disposed in Finally, so it is released on both the success and
                ' the failure path.
                Dim syncDelete As New SqliteCommand($"Delete from {tblName} where [ActivityCancelReason] In ({strCommaList})", LocalDatabase.LocalDatabaseConnection)
                Try
                    syncDelete.CommandType = CommandType.Text
                    Await syncDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(syncDelete)
                Finally
                    syncDelete.Dispose()
                End Try
            Else
                Dim syncUpdate As New SqliteCommand($"Update {tblName} Set RecordDeleted = 1 where [ActivityCancelReason] In ({strCommaList})", LocalDatabase.LocalDatabaseConnection)
                Try
                    syncUpdate.CommandType = CommandType.Text
                    Await syncUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(syncUpdate)
                Finally
                    syncUpdate.Dispose()
                End Try
            End If
            Return src
        End If
        Return tblVer.ToServerReplyContext
    End Function

#End Region

    ''' <summary>
    ''' Returns every visible local record, optionally narrowed by a caller-supplied SQL condition.
    ''' For example, a Predicate of "Archive = 0" produces: Select * from tblActivityCancelReason
    ''' where (Archive = 0) and tblActivityCancelReason.RecordDeleted = 0 order by
    ''' tblActivityCancelReason.ActivityCancelReasonDsc.
    ''' </summary>
    Public Async Function ActivityCancelReasonLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKActivityCancelReasonModel))
        Dim src As New ServerLKModelListReplyContext(Of LKActivityCancelReasonModel)
        ' Validation runs before the table name is built, but its result is only checked
        ' afterwards; on failure, the ErrorContext from validation is returned.
        Dim tblVer = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityCancelReason"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        If tblVer.Success Then
            Dim rdrSQL = ""
            Dim LookupOrder As String = GetLookupListSortOrder()
            ' An empty sort order from the base falls back to sorting by description.
            If LookupOrder = "" Then
                LookupOrder = $"order by {TableName}.ActivityCancelReasonDsc"
            End If
            rdrSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                rdrSQL &= $" where {TableName}.RecordDeleted = 0 {LookupOrder}"
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the RecordDeleted filter.
                rdrSQL &= $" where ({Predicate}) and {TableName}.RecordDeleted = 0 {LookupOrder}"
            End If
            Using cmd As New SqliteCommand(rdrSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            src.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = tblVer.ErrorContext
        End If
        Return src
    End Function

    ''' <summary>
    ''' Looks up one visible record by Guid. If there is no matching row, or the row is
    ''' soft-deleted, Model is never assigned while Success is left untouched.
    ''' </summary>
    Public Async Function ActivityCancelReasonLookupItemAsync(ByVal ID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKActivityCancelReasonModel))
        Dim tblVer = ValidateLocalTable(UseMasterDatabase)
        If tblVer.Success Then
            Dim TableName As String = "tblActivityCancelReason"
            If UseMasterDatabase Then
                TableName = TableName & "Master"
            End If
            Dim src As New ServerLKModelReplyContext(Of LKActivityCancelReasonModel)
            ' The doubled braces in the interpolated string become a literal {0}, which
            ' String.Format then fills with the Guid text inside single quotes.
            Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & $" where ActivityCancelReason = '{{0}}' and {TableName}.RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        ' The key column is the primary key, so at most one row can match, and the
                        ' loop assigns Model at most once.
                        While sdr.Read
                            src.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return src
        End If
        ' Passes the validation error through in a new reply, with Success set to False and no
        ' model.
        Return New ServerLKModelReplyContext(Of LKActivityCancelReasonModel) With {.Success = False, .ErrorContext = tblVer.ErrorContext}
    End Function

End Class
