' Keeps a local SQLite table of activity cancel reasons in step with a remote API. The table is
' named tblActivityCancelReason, with a Master suffix when UseMasterDatabase is set, and each
' method works that name out on its own. ValidateLocalTable creates or rebuilds the table at the
' current schema version, which the other local methods rely on because they query it directly.
' The sync methods upsert or delete rows inside a transaction, and the lookup methods read rows
' that are not soft-deleted through LookupSQL and ReadLookup. The remaining methods pass an
' "ActivityCancelReason" route to the base-class HTTP helpers and accept model changes only when
' the call succeeds.
Imports System.Data.Common
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityCancelReasonProxy : Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base class
    ''' gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True. The overload below defaults it to False and
    ''' sets no API key.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Check the local table is available and up to date local table.
    ''' </summary>
    ''' <remarks>False in Value returned means the table was created or updated</remarks>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True, meaning "already current". It becomes False only after the
        ' table has been rebuilt without error, and a failure exits with it still True.
        Dim res As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        Dim tableName As String = "tblActivityCancelReason"

        ' With UseMasterDatabase set, the name becomes tblActivityCancelReasonMaster. Every query
        ' in this class applies the same rule.
        If UseMasterDatabase Then
            tableName = $"{tableName}Master"
        End If

        Using db As New DatabaseConnection

            ' This is the schema version the code expects. Raising it makes every existing local
            ' table fail the check below, so each one is dropped and recreated.
            Dim ObjectTableVersionNo As Integer = 1
            Dim LocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, db.Connection)
            ' A failed version read ends the check before any table is created or dropped.
            If LocalVersionNo.Success = False Then
                Return LocalVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim tableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, db.Connection)
            If tableExists.Success = False Then
                ' The existence reply already has the Boolean reply type, so a failure from it is
                ' returned unchanged.
                Return tableExists
            End If

            ' Both conditions must hold to skip the rebuild. For example, a stored version of 1
            ' with the table present returns True untouched, while a stored version of 0 with the
            ' table present goes on to drop and recreate it.
            If LocalVersionNo.ReplyObject = ObjectTableVersionNo AndAlso tableExists.ReplyObject = True Then
                Return res
            End If

            If tableExists.ReplyObject = True Then
                ' The drop only runs when the table is there, so a missing table goes straight to
                ' creation. Rows already in an outdated table are lost in the rebuild.
                Dim dropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {tableName}", db.Connection)
                If dropTable.Success = False Then
                    res.Success = dropTable.Success
                    res.ErrorContext = dropTable.ErrorContext
                    Return res
                End If
            End If

            ' GetCreateSQLite returns several statements that run in order with no transaction. If
            ' one fails, the method returns at once and the statements before it stay applied.
            Dim CreateSQL As List(Of String) = ActivityCancelReasonModel.GetCreateSQLite(UseMasterDatabase)
            For Each sql As String In CreateSQL
                Dim createTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, db.Connection)
                If createTable.Success = False Then
                    res.Success = createTable.Success
                    res.ErrorContext = createTable.ErrorContext
                    Return res
                End If
            Next


            ' False tells the caller that the table was just created or rebuilt rather than
            ' already current.
            res.ReplyObject = False
        End Using

        Return res
    End Function

    ''' <summary>
    ''' Builds a lookup model from the current reader row. The key column is stored as text and
    ''' parsed back into a Guid, so a malformed value throws here.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivityCancelReasonModel
        Return New LKActivityCancelReasonModel With {
            .ActivityCancelReason = Guid.Parse(sdr("ActivityCancelReason")),
            .ActivityCancelReasonDsc = sdr("ActivityCancelReasonDsc"),
            .Archive = sdr("Archive")
        }
    End Function
        ''' <summary>
        ''' Returns an unfiltered select over the active table. ActivityCancelReasonLookupAsync
        ''' appends the where clause and the sort order.
        ''' </summary>
        Public Function LookupSQL() As String
            Dim TableName As String = "tblActivityCancelReason"
            If UseMasterDatabase Then
                TableName = $"{TableName}Master"
            End If
            Return $"Select * from {TableName}"
        End Function

        ''' <summary>
        ''' Writes a batch of server models into the local table inside one transaction. For each
        ''' model it probes by key, then updates the row if one exists or inserts it if not.
        ''' RecordInSync picks the timestamps. True clears ModifiedDateTime and stamps
        ''' LastSyncDateTime with the current time. False stamps ModifiedDateTime with the current
        ''' time and keeps the model's own LastSyncDateTime.
        ''' </summary>
        Public Async Function UpdateActivityCancelReasonListToSyncAsync(RecordInSync As Boolean, ActivityCancelReasonModels As List(Of ActivityCancelReasonModel)) As Task(Of ServerReplyContext)
            Dim res As New ServerReplyContext

            Dim TableName As String = "tblActivityCancelReason"
            If UseMasterDatabase Then
                TableName = $"{TableName}Master"
            End If

            'Do we have a local database connection
            Using db As New DatabaseConnection
                ' In Microsoft.Data.Sqlite the True argument requests a deferred transaction,
                ' which takes its locks at the first read or write rather than at once.
                Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
                    ' Reset for each model. It records whether the probe query found a row with
                    ' that key.
                    Dim ctmr As Boolean

                    Dim fetchSQL As String = $"Select [ActivityCancelReason] from {TableName} where ActivityCancelReason = @ActivityCancelReason"
                    ' The three commands are built once and reused for every model, with only
                    ' their parameters replaced on each pass.
                    Dim fetchCommand As New SqliteCommand(fetchSQL, db.Connection, trans)
                    fetchCommand.CommandType = CommandType.Text

                    ' The key is written back to itself. The update leaves RecordDeleted alone, so
                    ' a soft-deleted row that gets updated stays hidden from the lookups.
                    Dim updateSQL As String = $"Update {TableName} Set [ActivityCancelReason] = @ActivityCancelReason,[ActivityCancelReasonDsc] = @ActivityCancelReasonDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityCancelReason]= @ActivityCancelReason"
                    Dim updateCommand As New SqliteCommand(updateSQL, db.Connection, trans)
                    updateCommand.CommandType = CommandType.Text

                    ' New rows are inserted with RecordDeleted set to 0, which makes them visible
                    ' to ActivityCancelReasonLookupAsync.
                    Dim insertSQL As String = $"Insert into {TableName}([ActivityCancelReason],[ActivityCancelReasonDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityCancelReason,@ActivityCancelReasonDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
                    Dim insertCommand As New SqliteCommand(insertSQL, db.Connection, trans)
                    insertCommand.CommandType = CommandType.Text

                    'Loop through each ActivityCancelReason object in the serverlist and either create it or update it 
                    Try
                        For Each ActivityCancelReason As ActivityCancelReasonModel In ActivityCancelReasonModels

                            'does the ActivityCancelReason exist?
                            ctmr = False
                            ' The reused command still holds the previous model's parameter, so it
                            ' is cleared before the key is added again.
                            fetchCommand.Parameters.Clear()
                            fetchCommand.Parameters.AddWithValue("@ActivityCancelReason", ActivityCancelReason.ActivityCancelReason.ToString)
                            Try
                                ' The reader is read to the end, and any row returned marks the
                                ' key as present.
                                Using sdr As SqliteDataReader = Await fetchCommand.ExecuteReaderAsync()
                                    Do While sdr.Read
                                        ctmr = True
                                    Loop
                                End Using
                            Catch ex As Exception
                                res.Success = False
                                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(fetchCommand)
                                Return res
                            End Try

                            If ctmr = True Then
                                'update
                                updateCommand.Parameters.Clear()
                                Try
                                    updateCommand.Parameters.AddWithValue("@ActivityCancelReason", ActivityCancelReason.ActivityCancelReason.ToString)
                                    updateCommand.Parameters.AddWithValue("@ActivityCancelReasonDsc", ActivityCancelReason.ActivityCancelReasonDsc)
                                    updateCommand.Parameters.AddWithValue("@Archive", ActivityCancelReason.Archive)
                                    If RecordInSync = True Then
                                        updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        ' Timestamps are stored as local-time text with
                                        ' millisecond precision in the form yyyy-MM-dd
                                        ' HH:mm:ss.fff. That form sorts in the same order as the
                                        ' times themselves.
                                        updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    Else
                                        updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        ' In the local-change case the model's LastSyncDateTime is
                                        ' kept, so the row still shows when it last matched the
                                        ' server.
                                        updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityCancelReason.LastSyncDateTime))
                                    End If
                                    Await updateCommand.ExecuteNonQueryAsync
                                Catch ex As Exception
                                    res.Success = False
                                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                                    Return res
                                End Try
                            Else
                                'insert
                                Try
                                    ' Cleared inside the Try, unlike the update branch, so an
                                    ' exception here is also documented against the insert
                                    ' command.
                                    insertCommand.Parameters.Clear()
                                    insertCommand.Parameters.AddWithValue("@ActivityCancelReason", ActivityCancelReason.ActivityCancelReason.ToString)
                                    insertCommand.Parameters.AddWithValue("@ActivityCancelReasonDsc", ActivityCancelReason.ActivityCancelReasonDsc)
                                    insertCommand.Parameters.AddWithValue("@Archive", ActivityCancelReason.Archive)
                                    If RecordInSync = True Then
                                        insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    Else
                                        insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityCancelReason.LastSyncDateTime))
                                    End If
                                    Await insertCommand.ExecuteNonQueryAsync
                                Catch ex As Exception
                                    res.Success = False
                                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                                    Return res
                                End Try
                            End If

                        Next
                    Catch ex As Exception
                        res.Success = False
                        res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ' This catches errors outside the per-command handlers. It records the
                        ' connection string and returns without the commit below.
                        res.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                        Return res
                    End Try
                    ' The fetch, update, insert and outer failures above return before this line. Disposing the
                    ' uncommitted transaction then rolls back every row written earlier in the
                    ' batch.
                    trans.Commit()
                End Using
            End Using
            ' Reached only after a commit. res has not been changed since it was created.
            Return res
        End Function

        ''' <summary>
        ''' Removes one row by key. With RecordInSync True the row is physically deleted. Otherwise
        ''' RecordDeleted is set to 1, which hides the row from the lookups but keeps it in the
        ''' table.
        ''' </summary>
        Public Async Function DeleteActivityCancelReasonToSyncAsync(RecordInSync As Boolean, ActivityCancelReason As Guid) As Task(Of ServerReplyContext)
            Dim res As New ServerReplyContext

            Dim TableName As String = "tblActivityCancelReason"
            If UseMasterDatabase Then
                TableName = $"{TableName}Master"
            End If

            'Do we have a local database connection
            Using db As New DatabaseConnection
                Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
                    If RecordInSync = True Then
                        Using deleteCommand As New SqliteCommand($"Delete from {TableName} where [ActivityCancelReason] = @ActivityCancelReason", db.Connection, trans)
                            deleteCommand.CommandType = CommandType.Text
                            Try
                                ' The Guid is bound as text, matching how the key column is
                                ' written by the sync methods.
                                deleteCommand.Parameters.AddWithValue("@ActivityCancelReason", ActivityCancelReason.ToString)
                                Await deleteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' A command failure is recorded in res, and execution still
                                ' continues to the commit below.
                                res.Success = False
                                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                            End Try
                        End Using

                    Else
                        ' This soft-delete path changes only the flag, so the row's timestamps
                        ' keep their current values.
                        Using deleteCommand As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [ActivityCancelReason] = @ActivityCancelReason", db.Connection, trans)
                            deleteCommand.CommandType = CommandType.Text
                            Try
                                deleteCommand.Parameters.AddWithValue("@ActivityCancelReason", ActivityCancelReason.ToString)
                                Await deleteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                res.Success = False
                                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                            End Try
                        End Using

                    End If
                    trans.Commit()
                End Using
            End Using
            Return res
        End Function

        ''' <summary>
        ''' Does the same as the single-row delete, but for a set of keys in one statement and one
        ''' transaction. The keys are written straight into an IN clause rather than bound as
        ''' parameters.
        ''' </summary>
        Public Async Function DeleteActivityCancelReasonListToSyncAsync(RecordInSync As Boolean, syncActivityCancelReasonGuids As List(Of Guid)) As Task(Of ServerReplyContext)
            Dim res As New ServerReplyContext

            Dim TableName As String = "tblActivityCancelReason"
            If UseMasterDatabase Then
                TableName = $"{TableName}Master"
            End If

            ' Collects the keys as a comma-separated list of quoted Guid strings. For two keys A
            ' and B this gives 'A','B'.
            Dim strSyncActivityCancelReasonGuids As String = ""

            For Each syncGuid As Guid In syncActivityCancelReasonGuids
                ' The comma is added only when something is already in the list, so there is no
                ' leading or trailing separator.
                If strSyncActivityCancelReasonGuids <> "" Then strSyncActivityCancelReasonGuids &= ","
                strSyncActivityCancelReasonGuids &= $"'{syncGuid.ToString}'"
            Next

            'Do we have a local database connection
            Using db As New DatabaseConnection
                Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
                    If RecordInSync = True Then
                        ' The same key list drives both the hard delete and the soft delete below.
                        Using deleteCommand As New SqliteCommand($"Delete from {TableName} where [ActivityCancelReason] In ({strSyncActivityCancelReasonGuids})", db.Connection, trans)
                            deleteCommand.CommandType = CommandType.Text
                            Try
                                Await deleteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                res.Success = False
                                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                            End Try
                        End Using

                    Else
                        Using deleteCommand As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [ActivityCancelReason] In ({strSyncActivityCancelReasonGuids})", db.Connection, trans)
                            deleteCommand.CommandType = CommandType.Text
                            Try
                                Await deleteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                res.Success = False
                                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                            End Try
                        End Using

                    End If
                    trans.Commit()
                End Using
            End Using
            Return res
        End Function

        ''' <summary>
        ''' Returns every row that is not soft-deleted as a lookup model, optionally narrowed by a
        ''' caller-supplied SQL condition. The result is sorted by the base-class sort order, or by
        ''' description when the base class gives none.
        ''' </summary>
        Public Async Function ActivityCancelReasonLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivityCancelReasonModel))
            Dim res As New ServerLKModelListReplyContext(Of LKActivityCancelReasonModel)
            Dim models As New List(Of LKActivityCancelReasonModel)

            Dim TableName As String = "tblActivityCancelReason"
            If UseMasterDatabase Then
                TableName = $"{TableName}Master"
            End If

            Dim sql As String = ""

            ' An empty string from GetLookupListSortOrder means there is no override, so the
            ' default below sorts by description.
            Dim sort As String = GetLookupListSortOrder()
            If sort = "" Then
                sort = $"order by {TableName}.ActivityCancelReasonDsc"
            End If

            sql = LookupSQL()
            If Predicate = "" Then
                ' With no predicate this gives, for example, "Select * from
                ' tblActivityCancelReason where tblActivityCancelReason.RecordDeleted = 0 order by
                ' tblActivityCancelReason.ActivityCancelReasonDsc".
                sql = $"{sql} where {TableName}.RecordDeleted = 0 {sort}"
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot get
                ' around the RecordDeleted filter. For example, "a or b" becomes "(a or b) and
                ' ...RecordDeleted = 0".
                sql = $"{sql} where ({Predicate}) and {TableName}.RecordDeleted = 0 {sort}"
            End If


            'Do we have a local database connection
            Using db As New DatabaseConnection
                Using cmd As New SqliteCommand(sql, db.Connection)
                    Try
                        cmd.CommandType = CommandType.Text
                        Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                            Do While sdr.Read
                                models.Add(ReadLookup(sdr))
                            Loop
                        End Using
                        ' The list is attached only after every row has been read. A mid-read
                        ' failure returns through the Catch with no models set.
                        res.ModelList = models
                        Return res
                    Catch ex As Exception
                        res.Success = False
                        res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        Return res
                    End Try
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Finds one lookup item by matching its key against the text form of the Guid. It reuses
        ''' the list lookup, so soft-deleted rows are not found.
        ''' </summary>
        Public Async Function ActivityCancelReasonLookupItemAsync(ActivityCancelReason As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivityCancelReasonModel))
            Dim res As New ServerLKModelReplyContext(Of LKActivityCancelReasonModel)

            ' Uses the same naming rule as the rest of the class, written as a single If
            ' expression.
            Dim TableName As String = If(UseMasterDatabase, "tblActivityCancelReasonMaster", "tblActivityCancelReason")

            Dim replyList As ServerLKModelListReplyContext(Of LKActivityCancelReasonModel) = Await ActivityCancelReasonLookupAsync($"{TableName}.ActivityCancelReason = '{ActivityCancelReason}'")
            If replyList.Success Then
                ' FirstOrDefault gives Nothing when no row matches. A missing key therefore
                ' returns a successful reply with no model.
                res.Model = replyList.ModelList.FirstOrDefault
            Else
                ' The list call's error context is copied onto the single-item reply, so callers
                ' see the same failure.
                res.SetError(replyList.ErrorContext, "")
            End If

            Return res
        End Function

        Public Async Function GetActivityCancelReasonModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ActivityCancelReasonModel))
            ' Builds the paging query string. With the defaults it reads
            ' IncludeArchive=False&Offset=0&Take=10000, where the Boolean is written as False or
            ' True.
            Dim urlParameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
            Return Await GetModelListAsync(Of ActivityCancelReasonModel)("ActivityCancelReason/GetActivityCancelReasonModelList", urlParameters).ConfigureAwait(False)
        End Function

        Public Async Function GetActivityCancelReasonModelAsync(ActivityCancelReason As Guid) As Task(Of ServerModelReplyContext(Of ActivityCancelReasonModel))
            ' The Guid is written in its default hyphenated text form as the single query
            ' parameter.
            Dim urlParameters As String = $"ActivityCancelReason={ActivityCancelReason}"
            Return Await GetModelAsync(Of ActivityCancelReasonModel)("ActivityCancelReason", urlParameters).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Sends one model to the server. AcceptAllChanges runs only on success, so a failed send
        ''' leaves the model's change tracking as it was for a later retry.
        ''' </summary>
        Public Async Function UpdateActivityCancelReasonModelAsync(ActivityCancelReasonModel As ActivityCancelReasonModel) As Task(Of ServerReplyContext)
            Dim result As ServerReplyContext = Await UpdateModelAsync(Of ActivityCancelReasonModel)("ActivityCancelReason", ActivityCancelReasonModel).ConfigureAwait(False)
            If result.Success Then
                ActivityCancelReasonModel.AcceptAllChanges()
            End If
            Return result
        End Function

        ''' <summary>
        ''' Sends only the models marked added, modified or deleted, and accepts changes on exactly
        ''' those models after a successful call. An empty input list returns a new reply without
        ''' calling the server. A non-empty list with no changes still makes the call, with an empty
        ''' list.
        ''' </summary>
        Public Async Function UpdateActivityCancelReasonModelListAsync(ActivityCancelReasonModels As List(Of ActivityCancelReasonModel)) As Task(Of ServerReplyContext)
            If ActivityCancelReasonModels.Count > 0 Then
                Dim lstToUpdate As List(Of ActivityCancelReasonModel) = ActivityCancelReasonModels _
                    .Where(Function(m As ActivityCancelReasonModel) (m.IsAddedOrModified() Or m.IsDeleted())) _
                    .ToList
                Dim result As ServerReplyContext = Await UpdateModelListAsync(Of ActivityCancelReasonModel)("ActivityCancelReason", lstToUpdate).ConfigureAwait(False)
                If result.Success Then
                    For Each ActivityCancelReasonModel As ActivityCancelReasonModel In lstToUpdate
                        ActivityCancelReasonModel.AcceptAllChanges()
                    Next
                End If
                Return result
            Else
                Return New ServerReplyContext
            End If
        End Function

        ''' <summary>
        ''' Forwards the sync window, paging values, customer, owner and split mode to the
        ''' base-class sync fetch under the ActivityCancelReason route.
        ''' </summary>
        Public Async Function GetActivityCancelReasonToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivityCancelReasonModel))
            Return Await GetToSyncAsync(Of ActivityCancelReasonModel)("ActivityCancelReason", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Wraps the single model in a one-item list, so it follows the same transaction, upsert
        ''' and timestamp rules as the batch method.
        ''' </summary>
        Public Async Function UpdateActivityCancelReasonToSyncAsync(RecordInSync As Boolean, ActivityCancelReasonModel As ActivityCancelReasonModel) As Task(Of ServerReplyContext)
            Return Await UpdateActivityCancelReasonListToSyncAsync(RecordInSync, New List(Of ActivityCancelReasonModel) From {ActivityCancelReasonModel})
        End Function

    End Class
