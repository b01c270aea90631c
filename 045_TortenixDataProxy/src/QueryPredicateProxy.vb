' Keeps query predicate records in step between a remote service and a local SQLite table, and
' serves lookups from that local copy. Reads and writes of the server copy go through the
' inherited GetListAsync, GetAsync, UpdateAsync and UpdateListAsync helpers, while the sync and
' lookup methods work directly against LocalDatabase. Every sync and lookup method first calls
' ValidateLocalTable, which creates or rebuilds tblQueryPredicate (or tblQueryPredicateMaster when
' the master flag is set) and records its version in tblSyncTables. Sync writes stamp
' ModifiedDateTime and LastSyncDateTime, and deletes either remove rows or set RecordDeleted,
' which every lookup filters out.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Reflection
''' <summary>
''' Proxy for the query predicate entity; LocalDatabase, APIKey and the server helpers used below
''' come from TortenixBaseProxy.
''' </summary>
Public Class QueryPredicateProxy
    Inherits TortenixBaseProxy
#Region "Setup and Config"
    Public Sub New()
    End Sub
    Public Sub New(ByVal APIKey As String)
        MyBase.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Ensures the local table exists at TableVersion and reports through ReplyObject whether it
    ''' was already in place: True when the table was found at the expected version or was validated
    ''' earlier in this session, False when it was just created or rebuilt. Success is False if any
    ''' step fails, and then the table name is not added to ValidatedObjectList, so the next call
    ''' tries the whole check again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim results As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The master flag switches to the parallel table tblQueryPredicateMaster; each method in
        ' this class repeats this same two-name rule, so they must be kept in step with one
        ' another.
        Dim TableName As String = "tblQueryPredicate"
        'This should only be run once per proxy session or until the toolset is reloaded.
        'User Master Tables To check if table structure has changed.
        'Other wise check local database for the table exist if not create it in the next step.
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' ValidatedObjectList acts as a per-session cache: once a name is in it, the version and
        ' existence checks below are skipped and ReplyObject stays True.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            'We will setup the table as version 1.
            Dim TableVersion As Integer = 1
            'Now we will check for the version in the reference database
            Dim AvailableVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not AvailableVersion.Success Then
                ' Converts the failed integer reply into a Boolean reply carrying the same error,
                ' with False as its value.
                Return AvailableVersion.asServerObjectReplyContext(Of Boolean)(False)
            End If
            Dim LocalTableExist As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If Not LocalTableExist.Success Then Return LocalTableExist
            ' Traced cases: stored 1 with the table present skips everything; stored -1 with no
            ' table creates it and inserts a version row; stored 0 with the table present drops
            ' it, recreates it and updates the row to 1; stored 1 with the table missing recreates
            ' it and updates the row.
            If (AvailableVersion.ReplyObject <> TableVersion OrElse Not LocalTableExist.ReplyObject) Then
                'Now if we do not have a matching version number we can check on the table existing.
                'We might need to drop it and recreate it.

                If LocalTableExist.ReplyObject Then
                    ' Dropping discards every local row, including rows flagged RecordDeleted or
                    ' carrying a ModifiedDateTime from local edits.
                    Dim droptable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not droptable.Success Then
                        results.Success = False
                        results.ErrorContext = droptable.ErrorContext
                        Return results
                    End If
                End If

                ' Need to create the Local Table.
                Dim sb As New System.Text.StringBuilder
                ' Identifiers are kept as GUID text and RecordDeleted has no default, so every
                ' insert must supply it; the sync insert further down writes 0.
                sb.AppendLine("CREATE TABLE " & TableName & "(")
                sb.AppendLine("  [QueryPredicateID] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [QueryPredicateDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [QueryPredicate] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [QueryID] [text]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createtable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not createtable.Success Then
                    results.Success = False
                    results.ErrorContext = createtable.ErrorContext
                    Return results
                End If
                'Index by QueryID
                sb = New System.Text.StringBuilder
                ' This index serves QueryPredicateLookupByQueryIDAsync; its name is built from the
                ' table name so the master and non-master tables get distinct index names in the
                ' same database.
                sb.AppendLine("CREATE INDEX " & TableName & "_QueryID On " & TableName & " (QueryID)")
                createtable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not createtable.Success Then
                    results.Success = False
                    results.ErrorContext = createtable.ErrorContext
                    Return results
                End If
                ' The version row is written only after both the table and its index exist, so a
                ' failure part way leaves the stored version unchanged and the next call rebuilds
                ' again.
                If AvailableVersion.ReplyObject = -1 Then
                    'This is a new table need to create a record in tblSyncTables.
                    createtable = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & TableVersion.ToString & ")")
                    If Not createtable.Success Then
                        results.Success = False
                        results.ErrorContext = createtable.ErrorContext
                        Return results
                    End If
                Else
                    'We only need to update the version number to our current verion in tblSyncTables.
                    createtable = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableVersion.ToString & " where TableName = '" & TableName & "'")
                    If Not createtable.Success Then
                        results.Success = False
                        results.ErrorContext = createtable.ErrorContext
                        Return results
                    End If
                End If
                ' False tells callers such as GetQueryPredicateToSyncAsync that the table was just
                ' built and so holds no rows.
                results.ReplyObject = False
            End If
            ' Reached for both outcomes of the version check, so later calls in the same session
            ' do no database work here.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return results
    End Function
    ''' <summary>
    ''' Maps one reader row to the lookup model. The ID columns hold GUID text and are parsed back,
    ''' so text that is not a valid GUID makes Guid.Parse throw, which the lookup methods catch and
    ''' report as an error. The sync timestamp columns and RecordDeleted are not read.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKQueryPredicateModel
        Dim mdl As New LKQueryPredicateModel With {.QueryPredicateID = Guid.Parse(CType(sdr("QueryPredicateID"), String)), .QueryPredicateDsc = CType(sdr("QueryPredicateDsc"), String), .QueryPredicate = CType(sdr("QueryPredicate"), String), .QueryID = Guid.Parse(CType(sdr("QueryID"), String))}
        Return mdl
    End Function
    ''' <summary>
    ''' Returns the unfiltered select; each lookup appends its own where clause with the
    ''' RecordDeleted filter and its ordering.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblQueryPredicate"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function
#End Region
#Region "Query Predicate Methods"
    ''' <summary>
    ''' Builds the query string for a paged server list; for example IncludeArchive False, Offset
    ''' 20, Take 10 gives IncludeArchive=False&amp;Offset=20&amp;Take=10, since a Boolean formats as
    ''' True or False.
    ''' </summary>
    Public Async Function GetQueryPredicateListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of QueryPredicateModel))
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of QueryPredicateModel)("QueryPredicate/GetQueryPredicateListAsync", Params, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Asks the server for one record by ID, written in the GUID's default hyphenated text form.
    ''' </summary>
    Public Async Function GetQueryPredicateAsync(ByVal QueryPredicateID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of QueryPredicateModel))
        Dim Params As String = String.Format("QueryPredicateID={0}", QueryPredicateID)
        Return Await GetAsync(Of QueryPredicateModel)("QueryPredicate", Params, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Server-side counterpart of QueryPredicateLookupByQueryIDAsync, returning full models rather
    ''' than lookup models.
    ''' </summary>
    Public Async Function GetQueryPredicateByQueryIDAsync(ByVal QueryID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of QueryPredicateModel))
        Dim Params As String = String.Format("QueryID={0}", QueryID)
        Return Await GetListAsync(Of QueryPredicateModel)("QueryPredicate/GetQueryPredicateByQueryIDAsync", Params, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Change tracking is cleared only after the server accepts the update, so a failed call leaves
    ''' the model's pending changes in place for a retry.
    ''' </summary>
    Public Async Function UpdateQueryPredicateAsync(ByVal QueryPredicateModel As QueryPredicateModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext = Await UpdateAsync("QueryPredicate", QueryPredicateModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then
            QueryPredicateModel.AcceptAllChanges()
        End If
        Return cmd
    End Function
    ''' <summary>
    ''' Sends only models that are added, modified or deleted, then accepts changes on exactly those
    ''' models when the call succeeds. An empty input list makes no server call and returns a new
    ''' default reply; a non-empty list with no changed models still calls UpdateListAsync with an
    ''' empty list.
    ''' </summary>
    Public Async Function UpdateQueryPredicateListAsync(ByVal QueryPredicateModels As List(Of QueryPredicateModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If QueryPredicateModels.Count > 0 Then
            Dim st As List(Of QueryPredicateModel) = QueryPredicateModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim cmd As ServerReplyContext = Await UpdateListAsync("QueryPredicate", st, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                'Go through the Records and AcceptChanges.
                For Each mdl In st
                    mdl.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region
#Region "Sync Methods"
    ''' <summary>
    ''' Pulls server changes since LastSyncDateTime in pages of Take rows starting at Offset. The
    ''' validation result is passed on so GetToSyncAsync receives whether the local table was just
    ''' created (False) or already existed at the current version (True).
    ''' </summary>
    Public Async Function GetQueryPredicateToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncQueryPredicateModel))
        'Validate our local tables exist.
        Dim vCmd As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vCmd.Success Then
            Return Await GetToSyncAsync(Of syncQueryPredicateModel)("QueryPredicate", vCmd.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' On validation failure the reply carries the validation error and no server call is
            ' made.
            Dim Reply As New ServerLKModelListReplyContext(Of syncQueryPredicateModel)
            Reply.SetError(vCmd.ErrorContext)
            Return Reply
        End If
    End Function
    ''' <summary>
    ''' Wraps a single model in a list so single and batch upserts share one code path and the same
    ''' timestamp rules.
    ''' </summary>
    Public Async Function UpdateQueryPredicateToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncQueryPredicateModel As syncQueryPredicateModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateQueryPredicateListToSyncAsync(RecordInSync, New List(Of syncQueryPredicateModel) From {syncQueryPredicateModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table, choosing update or insert per row. RecordInSync
    ''' True means the row now matches the server: ModifiedDateTime is cleared and LastSyncDateTime
    ''' set to now. False marks a local edit: ModifiedDateTime is set to now and the model's own
    ''' LastSyncDateTime is kept. Processing stops at the first failure, and rows written before it
    ''' stay written, since each statement runs on its own.
    ''' </summary>
    Public Async Function UpdateQueryPredicateListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncQueryPredicateModels As List(Of syncQueryPredicateModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Run Validate Local Tables to make sure our dependencies exist.
        Dim valCmd As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not valCmd.Success Then
            Return valCmd.ToServerReplyContext
        End If

        Dim TableName As String = "tblQueryPredicate"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' The three commands are built once and reused for every model, with their parameters
        ' cleared and re-added on each pass.
        Dim sqlquery As New SqliteCommand("Select [QueryPredicateID] from " & TableName & " where QueryPredicateID = @QueryPredicateID", LocalDatabase.LocalDatabaseConnection)
        sqlquery.CommandType = CommandType.Text
        Dim sqlupdate As New SqliteCommand("Update " & TableName & " Set [QueryPredicateID] = @QueryPredicateID,[QueryPredicateDsc] = @QueryPredicateDsc,[QueryPredicate] = @QueryPredicate,[QueryID] = @QueryID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [QueryPredicateID]= @QueryPredicateID", LocalDatabase.LocalDatabaseConnection)
        sqlupdate.CommandType = CommandType.Text
        Dim sqlinsert As New SqliteCommand("Insert into " & TableName & "([QueryPredicateID],[QueryPredicateDsc],[QueryPredicate],[QueryID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@QueryPredicateID,@QueryPredicateDsc,@QueryPredicate,@QueryID,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        sqlinsert.CommandType = CommandType.Text
        Dim Results As New ServerReplyContext
        Try
            For Each m As syncQueryPredicateModel In syncQueryPredicateModels
                Dim Exists As Boolean = False
                ' A new database cannot hold the row yet, so the existence probe is skipped and
                ' each model goes to the insert branch.
                If Not LocalDatabase.IsNewDatabase Then
                    'If we are not a new database then we should check for an existing record.
                    sqlquery.Parameters.Clear()
                    sqlquery.Parameters.AddWithValue("@QueryPredicateID", m.QueryPredicateID.ToString)
                    Try
                        ' Exists becomes True if the probe returns any row; QueryPredicateID is
                        ' the primary key, so at most one comes back.
                        Using sdr As SqliteDataReader = Await sqlquery.ExecuteReaderAsync
                            While sdr.Read
                                Exists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' error occured
                        Results.Success = False
                        Results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                        Results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlquery)
                        Return Results
                    End Try
                End If
                If Exists Then 'Need to edit an existing Record.
                    ' RecordDeleted is not part of this update, so a row already flagged deleted
                    ' stays flagged after being refreshed.
                    sqlupdate.Parameters.Clear()
                    ' The ID is stored as Guid.ToString text, the same form the probe, the delete
                    ' methods and the lookups compare against.
                    sqlupdate.Parameters.AddWithValue("@QueryPredicateID", m.QueryPredicateID.ToString)
                    sqlupdate.Parameters.AddWithValue("@QueryPredicateDsc", m.QueryPredicateDsc)
                    sqlupdate.Parameters.AddWithValue("@QueryPredicate", m.QueryPredicate)
                    sqlupdate.Parameters.AddWithValue("@QueryID", m.QueryID.ToString)
                    ' Timestamps are stored as minute-precision text, so a time of 14:05:59 is
                    ' saved as 14:05 and the seconds are lost.
                    If RecordInSync Then
                        sqlupdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        sqlupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        sqlupdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        sqlupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                    End If
                    Try
                        Await sqlupdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' error occured
                        Results.Success = False
                        Results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                        Results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlupdate)
                        ' Returning here still runs the outer Finally block, so the three commands
                        ' are disposed on this exit too.
                        Return Results
                    End Try
                Else 'Need to add a new record.
                    ' New rows start with RecordDeleted 0, which fills the NOT NULL column that
                    ' has no default.
                    sqlinsert.Parameters.Clear()
                    sqlinsert.Parameters.AddWithValue("@QueryPredicateID", m.QueryPredicateID.ToString)
                    sqlinsert.Parameters.AddWithValue("@QueryPredicateDsc", m.QueryPredicateDsc)
                    sqlinsert.Parameters.AddWithValue("@QueryPredicate", m.QueryPredicate)
                    sqlinsert.Parameters.AddWithValue("@QueryID", m.QueryID.ToString)
                    If RecordInSync Then
                        sqlinsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        sqlinsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        sqlinsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        sqlinsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                    End If
                    Try
                        Await sqlinsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' error occured
                        Results.Success = False
                        Results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                        Results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlinsert)
                        ' An insert failure leaves the loop instead of returning at once, then
                        ' reaches the final Return with the same kind of error reply as the other
                        ' paths.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' error occured
            Results.Success = False
            ' Catches failures not handled by the per-command handlers; the connection's data
            ' source is recorded because no single command is tied to the error.
            Results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
            Results.ErrorContext.AdditionalInformation = "Data Source : " & LocalDatabase.LocalDatabaseConnection.DataSource
        Finally
            sqlquery.Dispose()
            sqlupdate.Dispose()
            sqlinsert.Dispose()
        End Try

        Return Results
    End Function
    ''' <summary>
    ''' Removes one record locally by ID. With RecordInSync True the row is deleted outright;
    ''' otherwise RecordDeleted is set to 1 so the lookups hide it while the row stays in the table.
    ''' An ID with no matching row affects nothing and is not reported as an error.
    ''' </summary>
    Public Async Function DeleteQueryPredicateToSyncAsync(ByVal RecordInSync As Boolean, ByVal QueryPredicateID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Run Validate Local Tables to make sure our dependencies exist.
        Dim valCmd As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not valCmd.Success Then
            Return valCmd.ToServerReplyContext
        End If
        Dim TableName As String = "tblQueryPredicate"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim Results As New ServerReplyContext
        If RecordInSync Then
            'If the record has been a part of the sync process and both the server record and local record are deleted we can delete it all together.
            Using sqlDelete As New SqliteCommand("Delete from " & TableName & " where [QueryPredicateID] = @QueryPredicateID", LocalDatabase.LocalDatabaseConnection)
                sqlDelete.CommandType = CommandType.Text
                Try
                    sqlDelete.Parameters.AddWithValue("@QueryPredicateID", QueryPredicateID.ToString)
                    Await sqlDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    ' error occured
                    Results.Success = False
                    Results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    Results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        Else
            'If the record is not in the sync process we need to flag it for deletion.
            Using sqlUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [QueryPredicateID] = @QueryPredicateID", LocalDatabase.LocalDatabaseConnection)
                sqlUpdate.CommandType = CommandType.Text
                Try
                    sqlUpdate.Parameters.AddWithValue("@QueryPredicateID", QueryPredicateID.ToString)
                    Await sqlUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    ' error occured
                    Results.Success = False
                    Results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    Results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                End Try
            End Using
        End If
        Return Results
    End Function
    ''' <summary>
    ''' Batch form of DeleteQueryPredicateToSyncAsync: the IDs are joined into one IN list and
    ''' handled by a single statement, so all listed rows are deleted or flagged together.
    ''' </summary>
    Public Async Function DeleteQueryPredicateListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncQueryPredicateIDGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Run Validate Local Tables to make sure our dependencies exist.
        Dim valCmd As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not valCmd.Success Then
            Return valCmd.ToServerReplyContext
        End If
        Dim TableName As String = "tblQueryPredicate"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim QueryPredicateIDs As String = ""
        ' Each GUID is quoted and comma-separated; for two IDs the list reads 'id1','id2',
        ' matching the text form the sync upsert stores.
        For Each qid As Guid In syncQueryPredicateIDGuids
            If QueryPredicateIDs <> "" Then QueryPredicateIDs &= ","
            QueryPredicateIDs &= "'" & qid.ToString & "'"
        Next
        Dim Results As New ServerReplyContext

        If RecordInSync Then
            'If the record has been a part of the sync process and both the server record and local record are deleted we can delete it all together.
            Dim sqlDelete As New SqliteCommand("Delete from " & TableName & " where [QueryPredicateID] In (" & QueryPredicateIDs & ")", LocalDatabase.LocalDatabaseConnection)
            sqlDelete.CommandType = CommandType.Text
            Try
                Await sqlDelete.ExecuteNonQueryAsync
            Catch ex As Exception
                ' error occured
                Results.Success = False
                Results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                Results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
            Finally
                ' Disposed in Finally so the command is released whether or not the statement
                ' fails.
                sqlDelete.Dispose()
            End Try
        Else
            'If the record is not in the sync process we need to flag it for deletion.
            Dim sqlUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [QueryPredicateID] In (" & QueryPredicateIDs & ")", LocalDatabase.LocalDatabaseConnection)
            sqlUpdate.CommandType = CommandType.Text
            Try
                Await sqlUpdate.ExecuteNonQueryAsync
            Catch ex As Exception
                ' error occured
                Results.Success = False
                Results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                Results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
            Finally
                sqlUpdate.Dispose()
            End Try
        End If
        Return Results
    End Function
#End Region
#Region "Lookup"
    ''' <summary>
    ''' Reads non-deleted rows from the local table, optionally narrowed by a caller-supplied
    ''' condition. Predicate is inserted as raw SQL text and so must name columns of this table.
    ''' Sort order comes from GetLookupListSortOrder, falling back to the description column when
    ''' that returns an empty string.
    ''' </summary>
    Public Async Function QueryPredicateLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKQueryPredicateModel))
        Dim results As New ServerLKModelListReplyContext(Of LKQueryPredicateModel)
        Dim valCmd As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' Need some unique table names for our projects
        Dim TableName As String = "tblQueryPredicate"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If valCmd.Success Then
            Dim iQry As String = ""
            Dim orderby As String = GetLookupListSortOrder()
            If orderby = "" Then orderby = "order by " & TableName & ".QueryPredicateDsc"
            iQry = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                iQry &= " where " & TableName & ".RecordDeleted = 0 " & orderby
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
                ' deleted filter: Predicate "A or B" yields where (A or B) and
                ' tblQueryPredicate.RecordDeleted = 0.
                iQry &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & orderby
            End If
            Using sqlQuery As New SqliteCommand(iQry, LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlQuery.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlQuery.ExecuteReaderAsync
                        While sdr.Read
                            results.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' Returning from inside the Using blocks still disposes the reader and the
                    ' command.
                    Return results
                Catch ex As Exception
                    ' error occured
                    results.Success = False
                    results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlQuery)
                    Return results
                End Try
            End Using
        Else
            ' A validation failure skips the query and returns an empty list carrying the
            ' validation error.
            results.Success = False
            results.ErrorContext = valCmd.ErrorContext
        End If
        Return results
    End Function
    ''' <summary>
    ''' Fetches one non-deleted row by ID. If no row matches, Model stays as the reply constructed
    ''' it and Success is not set to False, so callers detect a missing record through Model rather
    ''' than Success.
    ''' </summary>
    Public Async Function QueryPredicateLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKQueryPredicateModel))
        Dim valCmd As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If valCmd.Success Then
            ' Need some unique table names for our projects
            Dim DockTableName As String = "tblQueryPredicate"
            If UseMasterDatabase Then
                DockTableName &= "Master"
            End If
            Dim results As New ServerLKModelReplyContext(Of LKQueryPredicateModel)
            ' The ID text goes straight into the SQL in the same form the sync upsert stores; the
            ' primary key means the read loop below sets Model at most once.
            Dim iQry As String = String.Format(LookupSQL(UseMasterDatabase) & " where QueryPredicateID = '{0}' and " & DockTableName & ".RecordDeleted=0 ", ID.ToString)
            Using sqlQuery As New SqliteCommand(iQry, LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlQuery.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlQuery.ExecuteReaderAsync
                        While sdr.Read
                            results.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    ' error occured
                    results.Success = False
                    results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlQuery)
                End Try
            End Using
            Return results
        Else
            ' Validation failure returns a fresh reply carrying the validation error, without
            ' touching the table.
            Return New ServerLKModelReplyContext(Of LKQueryPredicateModel) With {.Success = False, .ErrorContext = valCmd.ErrorContext}
        End If
    End Function
    ''' <summary>
    ''' Lists non-deleted predicates belonging to one query, sorted like QueryPredicateLookupAsync
    ''' and served by the QueryID index built in ValidateLocalTable. It returns a plain model list
    ''' reply rather than the lookup list reply type.
    ''' </summary>
    Public Async Function QueryPredicateLookupByQueryIDAsync(ByVal QueryID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKQueryPredicateModel))
        Dim results As New ServerModelListReplyContext(Of LKQueryPredicateModel)
        Dim ValCmd As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValCmd.Success Then
            ' Need some unique table names for our projects
            Dim TableName As String = "tblQueryPredicate"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If
            Dim iQry As String = ""
            Dim orderby As String = GetLookupListSortOrder()
            If orderby = "" Then orderby = "order by QueryPredicateDsc"
            iQry = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled with QueryID when the command is built below, giving
            ' for example where QueryID = 'guid-text' and tblQueryPredicate.RecordDeleted=0 order
            ' by QueryPredicateDsc.
            iQry &= " where QueryID = '{0}' and " & TableName & ".RecordDeleted=0 " & orderby
            Using sqlQuery As New SqliteCommand(String.Format(iQry, QueryID), LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlQuery.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlQuery.ExecuteReaderAsync
                        While sdr.Read
                            results.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ' error occured
                    results.Success = False
                    results.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlQuery)
                End Try
            End Using
        Else
            ' A validation failure skips the query and returns the empty list with the validation
            ' error.
            results.Success = False
            results.ErrorContext = ValCmd.ErrorContext
        End If
        Return results
    End Function
#End Region

End Class
