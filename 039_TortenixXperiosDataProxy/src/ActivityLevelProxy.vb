' Keeps a local SQLite copy of activity levels in step with a server, using tblActivityLevel or,
' when UseMasterDatabase is set, tblActivityLevelMaster. ValidateLocalTable checks that the local
' table exists and carries the expected object version, and rebuilds it otherwise. The sync
' methods then upsert, hard-delete or soft-delete rows inside one transaction, with RecordInSync
' choosing whether the timestamps mark a row as synced or as changed locally. The lookup methods
' read rows that are not soft-deleted into LKActivityLevelModel objects. The server-facing methods
' hand the "ActivityLevel" route to generic helpers on the base class, and most methods report
' failure through Success and ErrorContext on a reply context rather than by throwing.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityLevelProxy
    Inherits TortenixBaseProxy

#Region "Construction"


''' <summary>
''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey as the base class initialises
''' them.
''' </summary>
Public Sub New()
    End Sub


    ''' <summary>
    ''' This overload defaults UseUnauthorisedAPIService to True, while the Boolean-only overload
    ''' below defaults it to False, so the overload chosen changes the service used when the
    ''' argument is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so any server call depends on whatever APIKey the base class already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        ' ReplyObject starts True and becomes False only after a rebuild, so True means the table
        ' already matched and False means it was dropped or created; Success reports errors
        ' separately.
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The table name must agree with the tables produced by ActivityLevelModel.GetCreateSQLite
        ' for the same UseMasterDatabase value, or the version check and the create statements
        ' would target different tables.
        Dim TblName As String = "tblActivityLevel"

        If UseMasterDatabase = True Then
            TblName &= "Master"
        End If


        Using LocalDB As New DatabaseConnection
            ' The version stored locally is compared with this constant; changing it makes the
            ' next call drop and recreate any existing table whose stored number differs, which
            ' discards its rows.
            Dim ObjectVersionNo As Integer = 1

            Dim LocalVersionContext As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TblName, LocalDB.Connection)

            ' A failed version read becomes a Boolean reply with ReplyObject False, keeping the
            ' original error context.
            If LocalVersionContext.Success = False Then
                Return LocalVersionContext.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim TableExistsContext As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TblName, LocalDB.Connection)
            If TableExistsContext.Success = False Then
                Return TableExistsContext
            End If

            ' Rebuild when either check fails; for example, a stored version of 1 with no table
            ' skips the drop and only runs the create statements, while a stored version of 0 with
            ' the table present drops it first.
            If LocalVersionContext.ReplyObject <> ObjectVersionNo OrElse TableExistsContext.ReplyObject = False Then
                If TableExistsContext.ReplyObject = True Then
                    ' The drop comes before the creates because the create statements reuse the
                    ' same table name.
                    Dim DropRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {TblName}", LocalDB.Connection)
                    If DropRC.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = DropRC.ErrorContext
                        Return rc
                    End If

                End If
                ' Runs the create statements in list order and stops at the first failure,
                ' returning that statement's ErrorContext with Success False.
                Dim CmdStr As List(Of String) = ActivityLevelModel.GetCreateSQLite(UseMasterDatabase)

                For Each Cmd In CmdStr
                    Dim CreateRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(Cmd, LocalDB.Connection)
                    If CreateRC.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = CreateRC.ErrorContext
                        Return rc
                    End If
                Next
                ' Success stays True here; False only signals that a rebuild took place.
                rc.ReplyObject = False

            End If
        End Using
        Return rc
    End Function
    ''' <summary>
    ''' Maps the current reader row; the ActivityLevel column holds text and is parsed into a Guid,
    ''' so a malformed value throws instead of returning a reply context, and the other columns
    ''' convert from Object by late binding.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivityLevelModel

        Return New LKActivityLevelModel() With {.ActivityLevel = Guid.Parse(sdr!ActivityLevel), .ActivityLevelDsc = sdr!ActivityLevelDsc, .Archive = sdr!Archive}

    End Function

    ''' <summary>
    ''' Returns only the base select with no filter; ActivityLevelLookupAsync appends the where
    ''' clause and sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblActivityLevel"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If
        Return $"Select * from {TableName}"
    End Function
    ''' <summary>
    ''' Note does not set the time sent to server.  The reponse for ActivityLevel does NOT update Datetime on the server.
    ''' </summary>

    Public Async Function UpdateActivityLevelListToSyncAsync(RecordInSync As Boolean, ActivityLevelModels As List(Of ActivityLevelModel)) As Task(Of ServerReplyContext)
        ' Upserts each model in turn: it selects by key, then updates when a row exists or inserts
        ' otherwise. An error returns early, before tr.Commit, so the using block disposes the
        ' transaction uncommitted and the earlier writes in the batch are not kept.
        Dim rc As New ServerReplyContext

        Dim TableName As String = "tblActivityLevel"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Using LocalDB As New DatabaseConnection
            ' Microsoft.Data.Sqlite's Boolean argument requests a deferred transaction, so locks
            ' are taken on the first read or write rather than at once.
            Using tr As SqliteTransaction = LocalDB.Connection.BeginTransaction(True)
                Try

                    ' The three commands are built once and reused for every model; each joins tr,
                    ' and their parameters are cleared before every use so values from the
                    ' previous model never carry over.
                    Dim SelectCMD As SqliteCommand = New SqliteCommand($"Select [ActivityLevel] from {TableName} where ActivityLevel = @ActivityLevel", LocalDB.Connection, tr) With {.CommandType = CommandType.Text}
                    Dim UpdateCmd As SqliteCommand = New SqliteCommand($"Update {TableName} Set [ActivityLevel] = @ActivityLevel,[ActivityLevelDsc] = @ActivityLevelDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityLevel]= @ActivityLevel", LocalDB.Connection, tr) With {.CommandType = CommandType.Text}
                    ' The insert always writes RecordDeleted 0, so new rows show in lookups; the
                    ' update leaves RecordDeleted as it was, so a soft-deleted row stays hidden
                    ' after being updated.
                    Dim InsertCmd As SqliteCommand = New SqliteCommand($"Insert into {TableName}([ActivityLevel],[ActivityLevelDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityLevel,@ActivityLevelDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDB.Connection, tr) With {.CommandType = CommandType.Text}

                    For Each mod0 In ActivityLevelModels
                        ' Found only records whether the key exists; the read loop just drains the
                        ' reader.
                        Dim Found As Boolean = False
                        SelectCMD.Parameters.Clear()
                        SelectCMD.Parameters.AddWithValue("@ActivityLevel", mod0.ActivityLevel.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await SelectCMD.ExecuteReaderAsync()
                                Do While sdr.Read = True
                                    Found = True
                                Loop
                            End Using

                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCMD)
                            Return rc
                        End Try

                        If Found = True Then

                            UpdateCmd.Parameters.Clear()

                            Try
                                UpdateCmd.Parameters.AddWithValue("@ActivityLevel", mod0.ActivityLevel.ToString)
                                UpdateCmd.Parameters.AddWithValue("@ActivityLevelDsc", mod0.ActivityLevelDsc)
                                UpdateCmd.Parameters.AddWithValue("@Archive", mod0.Archive)
                                ' When RecordInSync is True, ModifiedDateTime is nulled and
                                ' LastSyncDateTime is set to now, marking the row as synced;
                                ' otherwise ModifiedDateTime is set to now to mark a pending local
                                ' change, and the model's own LastSyncDateTime is kept. Both are
                                ' stored as local-time text in yyyy-MM-dd HH:mm:ss.fff form.
                                If RecordInSync = True Then
                                    UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mod0.LastSyncDateTime))
                                End If

                                Await UpdateCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                                Return rc
                            End Try
                        Else

                            Try
                                InsertCmd.Parameters.Clear()
                                InsertCmd.Parameters.AddWithValue("@ActivityLevel", mod0.ActivityLevel.ToString)
                                InsertCmd.Parameters.AddWithValue("@ActivityLevelDsc", mod0.ActivityLevelDsc)
                                InsertCmd.Parameters.AddWithValue("@Archive", mod0.Archive)
                                ' The insert applies the same RecordInSync timestamp rule as the
                                ' update branch, so both paths leave a row in the same sync state.
                                If RecordInSync = True Then
                                    InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mod0.LastSyncDateTime))
                                End If
                                Await InsertCmd.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)

                                Return rc

                            End Try

                        End If


                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as building the
                    ' commands, and records the connection string instead of a command dump.
                    rc.Success = False

                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    rc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDB.Connection.ConnectionString
                    Return rc
                End Try
                ' Reached only when every model succeeded; an empty list commits an empty
                ' transaction and returns a default reply.
                tr.Commit()
            End Using

        End Using
        Return rc
    End Function

    Public Async Function DeleteActivityLevelToSyncAsync(RecordInSync As Boolean, ActivityLevel As Guid) As Task(Of ServerReplyContext)
        ' Deletes one key: with RecordInSync True the row is removed outright; otherwise
        ' RecordDeleted is set to 1, so the row stays in the table but is filtered out by
        ' ActivityLevelLookupAsync.
        Dim rc As New ServerReplyContext
    Dim TableName As String = "tblActivityLevel"

        If UseMasterDatabase = True Then
        TableName &= "Master"
    End If
    Using LocalDB As New DatabaseConnection
            Using tr As SqliteTransaction = LocalDB.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    Using DeleteCmd As New SqliteCommand($"Delete from {TableName} where [ActivityLevel] = @ActivityLevel", LocalDB.Connection, tr)
                        DeleteCmd.CommandType = CommandType.Text
                        Try
                            DeleteCmd.Parameters.AddWithValue("@ActivityLevel", ActivityLevel.ToString)
                            Await DeleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' The error goes into rc, but execution continues to tr.Commit below,
                            ' so callers must check rc.Success.
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                        End Try
                    End Using
                Else

                    Using UpdateCmd As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [ActivityLevel] = @ActivityLevel", LocalDB.Connection, tr)
                        UpdateCmd.CommandType = CommandType.Text
                        Try
                            UpdateCmd.Parameters.AddWithValue("@ActivityLevel", ActivityLevel.ToString)
                            Await UpdateCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                        End Try
                    End Using
                End If
                tr.Commit()
            End Using

    End Using
        Return rc
    End Function
    Public Async Function DeleteActivityLevelListToSyncAsync(RecordInSync As Boolean, syncActivityLevelGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        ' Same hard-delete or soft-delete choice as the single-key version, applied to many keys
        ' in one statement.
        Dim rc As New ServerReplyContext
        Dim TableName As String = "tblActivityLevel"

        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If


        ' Builds a quoted, comma-separated IN list; for example, two Guids become 'guid1','guid2'.
        ' Guid.ToString yields only hex digits and hyphens, so each value fits safely between the
        ' quotes.
        Dim sActivityLevels As String = ""
        For Each it0 In syncActivityLevelGuids
            If sActivityLevels <> "" Then sActivityLevels &= ","
            sActivityLevels &= "'" & it0.ToString & "'"

        Next

        Using LocalDB As New DatabaseConnection
            Using tr As SqliteTransaction = LocalDB.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    Using DeleteCmd As New SqliteCommand($"Delete from {TableName} where [ActivityLevel] In ({sActivityLevels})", LocalDB.Connection, tr)
                        DeleteCmd.CommandType = CommandType.Text
                        Try
                            Await DeleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                        End Try
                    End Using
                Else

                    Using UpdateCmd As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [ActivityLevel] In ({sActivityLevels})", LocalDB.Connection, tr)
                        UpdateCmd.CommandType = CommandType.Text
                        Try
                            Await UpdateCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                        End Try
                    End Using
                End If
                tr.Commit()
            End Using

        End Using
        Return rc
    End Function
    Public Async Function ActivityLevelLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivityLevelModel))

        ' Returns every row not soft-deleted, optionally narrowed by Predicate, which is raw SQL
        ' spliced into the command text. On failure, ModelList is left unset.
        Dim rc As New ServerLKModelListReplyContext(Of LKActivityLevelModel)
        Dim LKList As New List(Of LKActivityLevelModel)

        Dim TableName As String = "tblActivityLevel"

        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Dim cmdStr As String = ""
        ' The sort comes from the base class when it supplies one; otherwise rows are ordered by
        ' description.
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = $"order by {TableName}.ActivityLevelDsc"
        End If

        cmdStr = LookupSQL()
        If Predicate = "" Then
            cmdStr &= $" where {TableName}.RecordDeleted = 0 {sortOrder}"
        Else
            ' Predicate is wrapped in parentheses so an OR inside it cannot bypass the
            ' RecordDeleted filter. With an empty Predicate, no master table and the default sort,
            ' the text is "Select * from tblActivityLevel where tblActivityLevel.RecordDeleted = 0
            ' order by tblActivityLevel.ActivityLevelDsc".
            cmdStr &= $" where ({Predicate}) and {TableName}.RecordDeleted = 0 {sortOrder}"
        End If

        Using LocalDB As New DatabaseConnection
            Using cmd As New SqliteCommand(cmdStr, LocalDB.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()

                        Do While sdr.Read = True
                            LKList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    rc.ModelList = LKList


                Catch ex As Exception

                    rc.Success = False
                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return rc
            End Try
            End Using
        End Using
        Return rc
    End Function
    Public Async Function ActivityLevelLookupItemAsync(ActivityLevel As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivityLevelModel))
        Dim rc As New ServerLKModelReplyContext(Of LKActivityLevelModel)

        Dim TableName As String = "tblActivityLevel"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' Reuses the list lookup with a key-equality predicate, so a soft-deleted or missing key
        ' yields Model Nothing while Success stays True.
        Dim lc As ServerLKModelListReplyContext(Of LKActivityLevelModel) = Await ActivityLevelLookupAsync($"{TableName}.ActivityLevel = '{ActivityLevel}'")

        If lc.Success Then
            rc.Model = lc.ModelList.FirstOrDefault
        Else
            ' Only the error context is copied across; a successful list reply supplies at most
            ' its first model.
            rc.SetError(lc.ErrorContext, "")
        End If
        Return rc
    End Function

    Public Async Function GetActivityLevelModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ActivityLevelModel))

        ' Forms query-string parameters for the server route; the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"


        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronisation context.
        Return Await GetModelListAsync(Of ActivityLevelModel)("ActivityLevel/GetActivityLevelModelList", Predicate).ConfigureAwait(False)
    End Function


    Public Async Function GetActivityLevelModelAsync(ActivityLevel As Guid) As Task(Of ServerModelReplyContext(Of ActivityLevelModel))

        Dim Predicate As String = $"ActivityLevel={ActivityLevel}"

        Return Await GetModelAsync(Of ActivityLevelModel)("ActivityLevel", Predicate).ConfigureAwait(False)
    End Function

    Public Async Function UpdateActivityLevelModelAsync(ActivityLevelModel As ActivityLevelModel) As Task(Of ServerReplyContext)

        ' AcceptAllChanges runs only after the server reports success, so a failed update keeps
        ' the model's change tracking for a retry.
        Dim rc As ServerReplyContext = Await UpdateModelAsync(Of ActivityLevelModel)("ActivityLevel", ActivityLevelModel).ConfigureAwait(False)
        If rc.Success Then
            ActivityLevelModel.AcceptAllChanges()
        End If

        Return rc
    End Function
    Public Async Function UpdateActivityLevelModelListAsync(ActivityLevelModels As List(Of ActivityLevelModel)) As Task(Of ServerReplyContext)

        If ActivityLevelModels.Count > 0 Then
            ' Sends only models that are added, modified or deleted; a non-empty list with no
            ' changes still calls the server with an empty list.
            Dim AddedValues As List(Of ActivityLevelModel) = ActivityLevelModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList

            Dim rc As ServerReplyContext = Await UpdateModelListAsync(Of ActivityLevelModel)("ActivityLevel", AddedValues).ConfigureAwait(False)

            If rc.Success Then
                For Each it0 In AddedValues
                    it0.AcceptAllChanges()
                Next
            End If

            Return rc
        Else
            ' An empty input list returns a default reply without contacting the server.
            Return New ServerReplyContext
        End If

    End Function

    Public Async Function GetActivityLevelToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivityLevelModel))

        ' Passes the sync window, paging, customer, owner and split mode straight to the base
        ' helper under the "ActivityLevel" route.
        Return Await GetToSyncAsync(Of ActivityLevelModel)("ActivityLevel", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function


    Public Async Function UpdateActivityLevelToSyncAsync(RecordInSync As Boolean, ActivityLevelModel As ActivityLevelModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a list, so one record takes the same upsert and transaction
        ' path as a batch.
        Return Await UpdateActivityLevelListToSyncAsync(RecordInSync, New List(Of ActivityLevelModel) From {ActivityLevelModel})

    End Function

End Class
