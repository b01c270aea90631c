' Keeps task items in step between a local SQLite table and a remote service, and serves lookups
' from that table. The table name is tblTaskItem, or tblTaskItemMaster when UseMasterDatabase is
' set, and each SQL method rebuilds that choice itself. ValidateLocalTable creates or rebuilds the
' table before the other local methods use it. The upsert and delete methods write server rows
' into it and use ModifiedDateTime, LastSyncDateTime and RecordDeleted to track sync state. The
' lookup methods read rows that are not flagged deleted, while the Get and Update methods pass
' through to the service calls in TortenixBaseProxy.
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports System.Net.Http
Imports Newtonsoft.Json

Public Class TaskItemProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key, the master flag and the unauthorised-service flag at whatever
    ''' TortenixBaseProxy sets, so callers set those properties before making any call.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' With an API key, the unauthorised service flag defaults to True, while the constructor
    ''' without a key below defaults it to False, so the two overloads reach different services
    ''' unless the caller passes the flag.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub


    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub
#Region "Local DB Functions"

    ''' <summary>
    ''' ReplyObject reports whether the table was already current: True means it existed at version
    ''' 1 and nothing changed, False means it was just created or rebuilt and holds no rows. Any
    ''' failed step returns at once with Success False and the error from that step.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim m = New ServerObjectReplyContext(Of Boolean)() With {
             .ReplyObject = True
         }
        Dim str_TableName As String = "tblTaskItem"
        If UseMasterDatabase Then str_TableName = str_TableName & "Master"
        Using DbConn = New DatabaseConnection
            ' The schema version this code expects. A stored version of any other number forces a
            ' drop and recreate, even when the table exists.
            Dim int_version As Integer = 1
            Dim version = LocalDatabase.GetLocalObjectVersionNo(str_TableName, DbConn.Connection)
            If Not version.Success Then
                ' A failed version read is turned into a Boolean reply carrying False and the same
                ' error, so the caller sees the failure rather than a rebuild.
                m = version.AsServerObjectReplyContext(Of Boolean)(False)
                Return m
            End If
            Dim exists = LocalDatabase.TableExists(str_TableName, DbConn.Connection)
            If Not exists.Success Then
                Return exists
            End If
            ' The rebuild runs in two cases: the version does not match, or the table is missing.
            ' For example, a stored version of 0 with an existing table gives a drop followed by a
            ' create, and a missing table gives only the create.
            If version.ReplyObject <> int_version OrElse exists.ReplyObject = False Then
                If exists.ReplyObject = True Then
                    ' Dropping discards every local row, so after a version change the rows must
                    ' come back through a fresh sync.
                    Dim dd = LocalDatabase.ExecuteLocalSQL("Drop table " & str_TableName & "", DbConn.Connection)
                    If Not dd.Success Then
                        m.Success = False
                        m.ErrorContext = dd.ErrorContext
                        Return m
                    End If
                End If
                ' The create script is a list of statements run one by one on the same connection.
                ' The first failure stops the loop, and statements already run stay applied
                ' because no transaction wraps them.
                Dim Sql As List(Of String) = TaskItemModel.GetCreateSQLite(UseMasterDatabase)
                For Each Line In Sql
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(Line, DbConn.Connection)
                    If Not createReply.Success Then
                        m.Success = False
                        m.ErrorContext = createReply.ErrorContext
                        Return m
                    End If
                Next
                ' False tells the caller the table is new and empty, which is how it learns that a
                ' full reload is needed.
                m.ReplyObject = False
            End If
        End Using
        Return m
    End Function

    ''' <summary>
    ''' Maps one row from the LookupSQL query into a lookup model, so the reader must expose every
    ''' column named here. Key and contact columns hold Guid text and are parsed back. The four
    ''' nullable columns go through ReadSQLiteNullable with the type name as a string, which must
    ''' match the target type.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTaskItemModel
        Return New LKTaskItemModel() With {
             .TaskItem = Guid.Parse(CStr(sdr("TaskItem"))),
             .RaisedByContactID = Guid.Parse(CStr(sdr("RaisedByContactID"))),
             .RaisedDate = CDate(sdr("RaisedDate")),
             .RelatesToContactID = ReadSQLiteNullable(Of Guid)(sdr("RelatesToContactID"), "Guid"),
             .CompletedByContactID = ReadSQLiteNullable(Of Guid)(sdr("CompletedByContactID"), "Guid"),
             .CompletedDate = ReadSQLiteNullable(Of DateTime)(sdr("CompletedDate"), "DateTime"),
             .AssignedToContactID = ReadSQLiteNullable(Of Guid)(sdr("AssignedToContactID"), "Guid"),
             .TaskType = CInt(sdr("TaskType")),
             .TaskDsc = CStr(sdr("TaskDsc")),
             .Notes = CStr(sdr("Notes"))
         }
    End Function

    ''' <summary>
    ''' Returns the bare select with no where clause. TaskItemLookupAsync appends the filter, the
    ''' RecordDeleted check and the ordering after it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim str_TableName As String = "tblTaskItem"
        If UseMasterDatabase Then str_TableName = str_TableName & "Master"
        Return "Select * from " & str_TableName & ""
    End Function


#End Region

#Region "DB Sync Methods"

    ''' <summary>
    ''' Sends only models marked added, modified or deleted. After the service reports success,
    ''' AcceptAllChanges clears those marks so the same models are not sent again. If the call
    ''' fails, the marks stay and the next call resends them. An empty input list returns a new
    ''' default reply without calling the service. A non-empty list with no changed models still
    ''' makes the call, with an empty list.
    ''' </summary>
    Public Async Function UpdateTaskItemModelListAsync(TaskItemModels As List(Of TaskItemModel)) _
            As Task(Of ServerReplyContext)
        If TaskItemModels.Count > 0 Then
            Dim m = TaskItemModels _
                    .Where(Function(x) x.IsAddedOrModified Or x.IsDeleted) _
                    .ToList
            Dim result = Await UpdateModelListAsync(Of TaskItemModel)("TaskItem", m).ConfigureAwait(False)
            If result.Success Then
                For Each model In m
                    model.AcceptAllChanges()
                Next
            End If
            Return result
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Passes the TaskItem resource name and the paging and scope arguments unchanged to
    ''' GetToSyncAsync, which fetches rows changed since LastSyncDateTime. Offset and Take let the
    ''' caller page through large change sets.
    ''' </summary>
    Public Async Function GetTaskItemToSyncAsync(LastSyncDateTime As Date,
                                                     Offset As Integer,
                                                     Take As Integer,
                                                     CustomerID As Guid,
                                                     Owner As Guid,
                                                     SyncSplitMode As SyncSplitModeEnum) _
            As Task(Of ServerLKModelListReplyContext(Of TaskItemModel))
        Return Await GetToSyncAsync(Of TaskItemModel)("TaskItem",
                                                         LastSyncDateTime,
                                                         Offset,
                                                         Take,
                                                         CustomerID,
                                                         Owner,
                                                         SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateTaskItemToSyncAsync(RecordInSync As Boolean,
                                                        TaskItemModel As TaskItemModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so it goes through the same upsert and
        ' transaction as a batch.
        Return Await UpdateTaskItemListToSyncAsync(RecordInSync, New List(Of TaskItemModel) From {TaskItemModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. Each row is read by key,
    ''' then either updated or inserted, and the whole batch commits only after every row succeeds.
    ''' Any failure returns before Commit, so the batch is all or nothing.
    ''' </summary>
    Public Async Function UpdateTaskItemListToSyncAsync(RecordInSync As Boolean,
                                                            TaskItemModels As List(Of TaskItemModel)) _
                                                                As Task(Of ServerReplyContext)
        Dim m As New ServerReplyContext
        Dim str_TableName As String = "tblTaskItem"
        If UseMasterDatabase Then str_TableName = str_TableName & "Master"
        Using DbConn As New DatabaseConnection
            Dim comm_Read As SqliteCommand
            Dim comm_InsSet As SqliteCommand
            Dim comm_Ins As SqliteCommand
            ' All three commands are bound to this transaction, so their reads see rows written
            ' earlier in the same batch.
            Using Transaction As SqliteTransaction = DbConn.Connection.BeginTransaction(True)
                Dim exists As Boolean
                ' The three commands are built once before the loop and reused for each model.
                ' Their parameters are cleared at the start of each use so values from the
                ' previous row do not carry over.
                comm_Read = New SqliteCommand("Select [TaskItem] from " & str_TableName & " where TaskItem = @TaskItem",
                                                           DbConn.Connection,
                                                           Transaction) With {
                        .CommandType = Data.CommandType.Text
                    }
                ' The update also rewrites RaisedDate and the other data columns in full, but it
                ' leaves RecordDeleted untouched, so a row flagged deleted stays hidden from
                ' lookups after being updated.
                comm_InsSet = New SqliteCommand("Update " & str_TableName & " Set [TaskItem] = @TaskItem,[RaisedByContactID] = @RaisedByContactID,[RaisedDate] = @RaisedDate,[RelatesToContactID] = @RelatesToContactID,[CompletedByContactID] = @CompletedByContactID,[CompletedDate] = @CompletedDate,[AssignedToContactID] = @AssignedToContactID,[TaskType] = @TaskType,[TaskDsc] = @TaskDsc,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TaskItem]= @TaskItem",
                                                DbConn.Connection,
                                                Transaction) With {.CommandType = Data.CommandType.Text}
                ' New rows always start with RecordDeleted = 0, so they are visible to the lookup
                ' methods at once.
                comm_Ins = New SqliteCommand("Insert into " &
                                                            str_TableName &
                                                            "([TaskItem],[RaisedByContactID],[RaisedDate],[RelatesToContactID],[CompletedByContactID],[CompletedDate],[AssignedToContactID],[TaskType],[TaskDsc],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TaskItem,@RaisedByContactID,@RaisedDate,@RelatesToContactID,@CompletedByContactID,@CompletedDate,@AssignedToContactID,@TaskType,@TaskDsc,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)",
                                                           DbConn.Connection,
                                                           Transaction) With {.CommandType = Data.CommandType.Text}
                Try
                    For Each TaskItemModel In TaskItemModels
                        'Check if record exists
                        exists = False
                        comm_Read.Parameters.Clear()
                        ' Keys are stored and compared as Guid.ToString text, so this lookup and
                        ' the writes below must use the same format for an existing row to be
                        ' found.
                        comm_Read.Parameters.AddWithValue("@TaskItem", TaskItemModel.TaskItem.ToString())
                        Try
                            Using sdr As SqliteDataReader = Await comm_Read.ExecuteReaderAsync()
                                ' Reading every returned row only sets the flag. Any row means the
                                ' key exists and the update path is taken.
                                While sdr.Read()
                                    exists = True
                                End While
                            End Using
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm_Read)
                            Return m
                        End Try

                        If exists Then
                            comm_InsSet.Parameters.Clear()
                            Try
                                'Update Record
                                comm_InsSet.Parameters.AddWithValue("@TaskItem", TaskItemModel.TaskItem.ToString())
                                comm_InsSet.Parameters.AddWithValue("@RaisedByContactID", TaskItemModel.RaisedByContactID.ToString())
                                comm_InsSet.Parameters.AddWithValue("@RaisedDate",
                                                                                   String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}",
                                                                                                 TaskItemModel.RaisedDate.ToLocalTime()))
                                ' SetSQLiteNullable takes the nullable value and a type name, and
                                ' its result is what the column receives when the model holds no
                                ' value.
                                comm_InsSet.Parameters.AddWithValue("@RelatesToContactID", SetSQLiteNullable(TaskItemModel.RelatesToContactID, "Guid"))
                                comm_InsSet.Parameters.AddWithValue("@CompletedByContactID", SetSQLiteNullable(TaskItemModel.CompletedByContactID, "Guid"))
                                comm_InsSet.Parameters.AddWithValue("@CompletedDate", SetSQLiteNullable(TaskItemModel.CompletedDate, "DateTime"))
                                comm_InsSet.Parameters.AddWithValue("@AssignedToContactID", SetSQLiteNullable(TaskItemModel.AssignedToContactID, "Guid"))
                                comm_InsSet.Parameters.AddWithValue("@TaskType", TaskItemModel.TaskType)
                                comm_InsSet.Parameters.AddWithValue("@TaskDsc", TaskItemModel.TaskDsc)
                                comm_InsSet.Parameters.AddWithValue("@Notes", TaskItemModel.Notes)
                                ' When the record came from the server in sync, ModifiedDateTime
                                ' is cleared and LastSyncDateTime is stamped now, marking the row
                                ' as matching the server. Otherwise ModifiedDateTime is stamped
                                ' now to flag a pending local change, and the model's own
                                ' LastSyncDateTime is kept.
                                If RecordInSync Then
                                    comm_InsSet.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    comm_InsSet.Parameters.AddWithValue("@LastSyncDateTime",
                                                                                    String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}",
                                                                                                  Date.Now))
                                Else
                                    comm_InsSet.Parameters.AddWithValue("@ModifiedDateTime",
                                                                                    String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}",
                                                                                                  Date.Now))
                                    ' This LastSyncDateTime is formatted without ToLocalTime,
                                    ' unlike RaisedDate, so it is written exactly as the model
                                    ' holds it.
                                    comm_InsSet.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TaskItemModel.LastSyncDateTime))
                                End If

                                Await comm_InsSet.ExecuteNonQueryAsync
                            Catch ex As Exception
                                m.Success = False
                                ' The error records the method name and the failing command with
                                ' its parameters, so the logged reply shows which row broke the
                                ' batch.
                                m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm_InsSet)
                                Return m
                            End Try
                        Else
                            Try
                                'Insert Record
                                comm_Ins.Parameters.Clear()
                                comm_Ins.Parameters.AddWithValue("@TaskItem", TaskItemModel.TaskItem.ToString())
                                comm_Ins.Parameters.AddWithValue("@RaisedByContactID", TaskItemModel.RaisedByContactID.ToString())
                                comm_Ins.Parameters.AddWithValue("@RaisedDate",
                                                                                   String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}",
                                                                                                 TaskItemModel.RaisedDate.ToLocalTime()))
                                comm_Ins.Parameters.AddWithValue("@RelatesToContactID", SetSQLiteNullable(TaskItemModel.RelatesToContactID, "Guid"))
                                comm_Ins.Parameters.AddWithValue("@CompletedByContactID", SetSQLiteNullable(TaskItemModel.CompletedByContactID, "Guid"))
                                comm_Ins.Parameters.AddWithValue("@CompletedDate", SetSQLiteNullable(TaskItemModel.CompletedDate, "DateTime"))
                                comm_Ins.Parameters.AddWithValue("@AssignedToContactID", SetSQLiteNullable(TaskItemModel.AssignedToContactID, "Guid"))
                                comm_Ins.Parameters.AddWithValue("@TaskType", TaskItemModel.TaskType)
                                comm_Ins.Parameters.AddWithValue("@TaskDsc", TaskItemModel.TaskDsc)
                                comm_Ins.Parameters.AddWithValue("@Notes", TaskItemModel.Notes)
                                ' Uses the same sync stamping rule as the update branch, so
                                ' inserted and updated rows carry the same markers for the same
                                ' RecordInSync value.
                                If RecordInSync Then
                                    comm_Ins.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    comm_Ins.Parameters.AddWithValue("@LastSyncDateTime",
                                                                                  String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}",
                                                                                                Date.Now))
                                Else
                                    comm_Ins.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    comm_Ins.Parameters.AddWithValue("@LastSyncDateTime",
                                                                                  String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}",
                                                                                                TaskItemModel.LastSyncDateTime))
                                End If
                                Await comm_Ins.ExecuteNonQueryAsync
                            Catch ex As Exception
                                m.Success = False
                                m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm_Ins)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return m
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Errors from outside the per-row handlers record the connection string.
                    ' The method then returns before Commit.
                    m.Success = False
                    m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' Unlike the per-command handlers, this one adds the connection string to the
                    ' error rather than a command dump.
                    m.ErrorContext.AdditionalInformation = "Connection String : " & DbConn.Connection.ConnectionString
                    Return m
                End Try
                'Finish and Commit Transaction
                Transaction.Commit()
            End Using
        End Using
        Return m
    End Function

    Public Async Function DeleteTaskItemToSyncAsync(RecordInSync As Boolean,
                                                        TaskItem As Guid) As Task(Of ServerReplyContext)
        Dim m As New ServerReplyContext
        Dim str_TableName As String = "tblTaskItem"
        If UseMasterDatabase Then str_TableName = str_TableName & "Master"
        Using DbConn As New DatabaseConnection
            Using Transaction As SqliteTransaction = DbConn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using comm As New SqliteCommand("Delete from " & str_TableName & " where [TaskItem] = @TaskItem",
                                                                    DbConn.Connection,
                                                                    Transaction)
                        comm.CommandType = Data.CommandType.Text
                        Try
                            ' The key is passed as Guid.ToString text to match the format used
                            ' when the row was written.
                            comm.Parameters.AddWithValue("@TaskItem", TaskItem.ToString)
                            Await comm.ExecuteNonQueryAsync
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                        End Try
                    End Using
                Else
                    ' A soft delete changes only the flag. The key and other columns stay, so a
                    ' later upsert of the same key finds the row and takes the update path.
                    Using comm As New SqliteCommand("Update " & str_TableName & " Set RecordDeleted = 1 where [TaskItem] = @TaskItem",
                                                                    DbConn.Connection,
                                                                    Transaction)
                        comm.CommandType = Data.CommandType.Text
                        Try
                            comm.Parameters.AddWithValue("@TaskItem", TaskItem.ToString)
                            Await comm.ExecuteNonQueryAsync
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                        End Try
                    End Using
                End If
                'Finish and Commit Transaction
                Transaction.Commit()
            End Using
        End Using
        Return m
    End Function

    Public Async Function DeleteTaskItemListToSyncAsync(RecordInSync As Boolean,
                                                            syncTaskItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim m As New ServerReplyContext
        Dim str_TableName As String = "tblTaskItem"
        If UseMasterDatabase Then str_TableName = str_TableName & "Master"
        Dim GuidList As String = ""
        ' Builds a quoted, comma-separated list of key text. For example, two Guids give
        ' 'g1','g2', which the statements drop into an IN clause. An empty list gives In (), which
        ' SQLite accepts and which matches no rows.
        For Each itemGuid In syncTaskItemGuids
            If GuidList <> "" Then GuidList = GuidList & ","
            GuidList = GuidList & "'" & itemGuid.ToString & "'"
        Next
        Using DbConn As New DatabaseConnection
            Using Transaction As SqliteTransaction = DbConn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The IN list is built into the SQL text rather than bound as parameters, so
                    ' the whole set is handled by one statement.
                    Using comm As New SqliteCommand("Delete from " & str_TableName & " where [TaskItem] In (" & GuidList & ")",
                                                                    DbConn.Connection,
                                                                    Transaction)
                        comm.CommandType = Data.CommandType.Text
                        Try
                            Await comm.ExecuteNonQueryAsync
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                        End Try
                    End Using
                Else
                    Using comm As New SqliteCommand("Update " & str_TableName & " Set RecordDeleted = 1 where [TaskItem] In (" & GuidList & ")",
                                                                    DbConn.Connection,
                                                                    Transaction)
                        comm.CommandType = Data.CommandType.Text
                        Try
                            Await comm.ExecuteNonQueryAsync
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                        End Try
                    End Using
                End If
                'Finish and Commit Transaction
                Transaction.Commit()
            End Using
        End Using
        Return m
    End Function

#End Region

#Region "API Sync Queries"

    ''' <summary>
    ''' Returns lookup models for every row not flagged deleted, optionally narrowed by Predicate,
    ''' which is raw SQL in terms of the table-qualified column names. On failure, Success is False
    ''' and ModelList is left unset.
    ''' </summary>
    Public Async Function TaskItemLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTaskItemModel))
        Dim m As New ServerLKModelListReplyContext(Of LKTaskItemModel)
        Dim Models As New List(Of LKTaskItemModel)
        Dim str_TableName As String = "tblTaskItem"
        If UseMasterDatabase Then str_TableName = str_TableName & "Master"
        Dim SQL As String = ""
        ' The sort order comes from GetLookupListSortOrder. When that is empty, the results fall
        ' back to ordering by RaisedByContactID.
        Dim OrderBy As String = GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = "order by " & str_TableName & ".RaisedByContactID"
        SQL = LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & str_TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the deleted
            ' filter. For example, a OR b becomes where (a OR b) and tblTaskItem.RecordDeleted =
            ' 0.
            SQL = SQL & " where (" & Predicate & ") and " & str_TableName & ".RecordDeleted = 0 " & OrderBy
        End If
        Using dbconn = New DatabaseConnection
            Using comm As New SqliteCommand(SQL, dbconn.Connection)
                Try
                    comm.CommandType = Data.CommandType.Text
                    Using sdr As SqliteDataReader = Await comm.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row is mapped by ReadLookup, so an unparsable key or date in
                            ' any row throws, and the handler below turns that into an error reply
                            ' for the whole call.
                            Models.Add(ReadLookup(sdr))
                        End While
                    End Using
                    m.ModelList = Models
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                End Try
            End Using
        End Using
        Return m
    End Function

    ''' <summary>
    ''' Narrows the general lookup to one key and returns the first match. A missing or soft-deleted
    ''' key gives Success with Model left as Nothing, so callers must check Model and not only
    ''' Success.
    ''' </summary>
    Public Async Function TaskItemLookupItemAsync(TaskItem As Guid) As Task(Of ServerLKModelReplyContext(Of LKTaskItemModel))
        Dim m As New ServerLKModelReplyContext(Of LKTaskItemModel)
        Dim str_TableName As String
        str_TableName = If(UseMasterDatabase, "tblTaskItemMaster", "tblTaskItem")
        Dim ListResult As ServerLKModelListReplyContext(Of LKTaskItemModel) =
                Await TaskItemLookupAsync(String.Format(str_TableName & ".TaskItem = '{0}'",
                                                        TaskItem))
        If ListResult.Success Then
            m.Model = ListResult.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into this single-item reply, so the cause of a failed
            ' lookup is kept.
            m.SetError(ListResult.ErrorContext, "")
        End If
        Return m
    End Function

    ''' <summary>
    ''' Returns every non-deleted task raised by the given contact, ordered as in
    ''' TaskItemLookupAsync. An unknown contact yields an empty list with Success left as the
    ''' reply's default.
    ''' </summary>
    Public Async Function TaskItemLookupByRaisedByContactIDAsync(RaisedByContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTaskItemModel))
        Dim str_TableName As String
        str_TableName = If(UseMasterDatabase, "tblTaskItemMaster", "tblTaskItem")
        Dim ListResult As ServerLKModelListReplyContext(Of LKTaskItemModel) =
                Await TaskItemLookupAsync(String.Format("{0}.RaisedByContactID = '{1}'",
                                                        str_TableName,
                                                        RaisedByContactID))
        Return ListResult
    End Function

    ''' <summary>
    ''' Filters on RelatesToContactID. Rows where that column is null never match, because the
    ''' comparison is with quoted Guid text.
    ''' </summary>
    Public Async Function TaskItemLookupByRelatesToContactIDAsync(RelatesToContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTaskItemModel))
        Dim str_TableName As String
        str_TableName = If(UseMasterDatabase, "tblTaskItemMaster", "tblTaskItem")
        Dim ListResult As ServerLKModelListReplyContext(Of LKTaskItemModel) =
                Await TaskItemLookupAsync(String.Format("{0}.RelatesToContactID = '{1}'",
                                                        str_TableName,
                                                        RelatesToContactID))
        Return ListResult
    End Function

    ''' <summary>
    ''' Filters on CompletedByContactID, so only completed tasks whose completer matches are
    ''' returned. Tasks that are not yet completed and have no completer never appear.
    ''' </summary>
    Public Async Function TaskItemLookupByCompletedByContactIDAsync(CompletedByContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTaskItemModel))
        Dim str_TableName As String
        str_TableName = If(UseMasterDatabase, "tblTaskItemMaster", "tblTaskItem")
        Dim ListResult As ServerLKModelListReplyContext(Of LKTaskItemModel) =
                Await TaskItemLookupAsync(String.Format("{0}.CompletedByContactID = '{1}'",
                                                        str_TableName,
                                                        CompletedByContactID))
        Return ListResult
    End Function

    ''' <summary>
    ''' Filters on AssignedToContactID, using the same pattern and the same deleted-row exclusion as
    ''' the other contact lookups.
    ''' </summary>
    Public Async Function TaskItemLookupByAssignedToContactIDAsync(AssignedToContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTaskItemModel))
        Dim str_TableName As String
        str_TableName = If(UseMasterDatabase, "tblTaskItemMaster", "tblTaskItem")
        Dim ListResult As ServerLKModelListReplyContext(Of LKTaskItemModel) =
                Await TaskItemLookupAsync(String.Format("{0}.AssignedToContactID = '{1}'",
                                                        str_TableName,
                                                        AssignedToContactID))
        Return ListResult
    End Function

    ''' <summary>
    ''' Queries the remote service, not the local table. The defaults fetch the first 10000
    ''' non-archived models, and a larger set needs further calls with a higher Offset.
    ''' </summary>
    Public Async Function GetTaskItemModelListAsync(Optional IncludeArchive As Boolean = False,
                                                       Optional Offset As Integer = 0,
                                                       Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TaskItemModel))
        ' Booleans format as True or False, so the defaults give
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim Parameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
                                        IncludeArchive,
                                        Offset,
                                        Take)
        Dim result = Await GetModelListAsync(Of TaskItemModel)("TaskItem/GetTaskItemModelList", Parameters).ConfigureAwait(False)
        Return result
    End Function

    Public Async Function GetTaskItemModelAsync(TaskItem As Guid) As Task(Of ServerModelReplyContext(Of TaskItemModel))
        ' Builds a TaskItem=<guid> query. The bare TaskItem route is left to GetModelAsync in the
        ' base proxy to resolve.
        Dim Parameters = String.Format("TaskItem={0}", TaskItem)
        Return Await GetModelAsync(Of TaskItemModel)("TaskItem", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetTaskItemModelListByRaisedByContactIDAsync(RaisedByContactID As Guid) As Task(Of ServerModelListReplyContext(Of TaskItemModel))
        ' Each by-contact list call below uses its own route name and passes the contact key in
        ' hyphenated Guid form.
        Dim Parameters = String.Format("RaisedByContactID={0}", RaisedByContactID)
        Return Await GetModelListAsync(Of TaskItemModel)("TaskItem/GetTaskItemModelListByRaisedByContactID", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetTaskItemModelListByRelatesToContactIDAsync(RelatesToContactID As Guid) As Task(Of ServerModelListReplyContext(Of TaskItemModel))
        Dim Parameters = String.Format("RelatesToContactID={0}", RelatesToContactID)
        Return Await GetModelListAsync(Of TaskItemModel)("TaskItem/GetTaskItemModelListByRelatesToContactID", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetTaskItemModelListByCompletedByContactIDAsync(CompletedByContactID As Guid) As Task(Of ServerModelListReplyContext(Of TaskItemModel))
        Dim Parameters = String.Format("CompletedByContactID={0}", CompletedByContactID)
        Return Await GetModelListAsync(Of TaskItemModel)("TaskItem/GetTaskItemModelListByCompletedByContactID", Parameters).ConfigureAwait(False)
    End Function
    Public Async Function GetTaskItemModelListByAssignedToContactIDAsync(AssignedToContactID As Guid) As Task(Of ServerModelListReplyContext(Of TaskItemModel))
        Dim Parameters = String.Format("AssignedToContactID={0}", AssignedToContactID)
        Return Await GetModelListAsync(Of TaskItemModel)("TaskItem/GetTaskItemModelListByAssignedToContactID", Parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the service. After a successful call, AcceptAllChanges clears its change
    ''' marks, so a later UpdateTaskItemModelListAsync will skip it. On failure, the marks stay so
    ''' the change can be retried.
    ''' </summary>
    Public Async Function UpdateTaskItemModelAsync(TaskItemModel As TaskItemModel) As Task(Of ServerReplyContext)
        Dim m As ServerReplyContext = Await UpdateModelAsync(Of TaskItemModel)("TaskItem", TaskItemModel).ConfigureAwait(False)
        If m.Success Then
            TaskItemModel.AcceptAllChanges()
        End If
        Return m
    End Function


#End Region

End Class
