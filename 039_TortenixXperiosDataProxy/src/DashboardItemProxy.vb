' Keeps dashboard item rows in a local SQLite table and forwards server reads, writes and sync
' fetches to the inherited proxy helpers. Every local method chooses tblDashboardItem, or
' tblDashboardItemMaster when UseMasterDatabase is set, opens its own DatabaseConnection and
' reports errors in a reply context instead of throwing. ValidateLocalTable creates or rebuilds
' the table that the write and lookup methods assume exists. Local writes stamp rows as either
' changed locally or in sync, deletes either remove rows or flag RecordDeleted, and lookups leave
' out flagged rows. The server methods only build query strings and pass them to the base class.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Class DashboardItemProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    ''' <summary>
    ''' Leaves API key, database choice and service mode at whatever the base constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The service mode defaults to True here but to False in the overload without a key, so
    ''' omitting it gives different behaviour depending on which constructor is called.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so any key used by server calls comes from the base class.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Database Methods"

    ''' <summary>
    ''' Reply meanings: ReplyObject True means the table already existed at the expected version and
    ''' was left alone, False means it was just created or rebuilt, and Success False means a step
    ''' failed and ErrorContext holds the cause.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim returnValue As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The same name rule appears in every method here, so the normal and master tables never
        ' share rows.
        Dim TableName As String = "tblDashboardItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using dbCon As DatabaseConnection = New DatabaseConnection

            ' Expected schema version. A stored version that differs from it, for example 2
            ' against 1, drops and recreates the table, losing every local row.
            Dim VersionNo As Integer = 1

            ' The stored version is read before the existence check, and a failed read ends the
            ' method at once with ReplyObject False.
            Dim localResults As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbCon.Connection)
            If Not localResults.Success Then
                Return localResults.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim tableExistsResults As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbCon.Connection)
            If Not tableExistsResults.Success Then
                Return tableExistsResults
            End If

            ' Rebuild when either the version differs or the table is missing; only a table that
            ' exists and reports version 1 skips this block and returns True.
            If localResults.ReplyObject <> VersionNo OrElse tableExistsResults.ReplyObject = False Then

                ' The drop runs only for an existing table, because SQLite's DROP TABLE without IF
                ' EXISTS fails on a missing one.
                If tableExistsResults.ReplyObject = True Then
                    Dim dropResults As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}", dbCon.Connection)
                    If Not dropResults.Success Then
                        returnValue.Success = False
                        returnValue.ErrorContext = dropResults.ErrorContext
                        Return returnValue
                    End If
                End If

                ' Runs the model's creation statements in order outside any transaction, so a
                ' failure part way through leaves the earlier statements applied.
                Dim queries As List(Of String) = DashboardItemModel.GetCreateSQLite(UseMasterDatabase)
                For Each query As String In queries
                    Dim createResults As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(query, dbCon.Connection)
                    If Not createResults.Success Then
                        returnValue.Success = False
                        returnValue.ErrorContext = createResults.ErrorContext
                        Return returnValue
                    End If
                Next
                ' False tells the caller the table is new and empty rather than that something
                ' failed.
                returnValue.ReplyObject = False
            End If

        End Using

        Return returnValue
    End Function

#End Region

#Region "Read"

    ''' <summary>
    ''' Maps one reader row to a lookup model. The GUID columns are stored as text and parsed back,
    ''' so a NULL or malformed value throws. Callers inside a Try turn that into a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDashboardItemModel
        Dim model As LKDashboardItemModel = New LKDashboardItemModel With {
            .DashboardItem =System.Guid.Parse( sdr("DashboardItem")),
            .DashboardItemDsc = sdr("DashboardItemDsc"),
            .QueryID =System.Guid.Parse( sdr("QueryID")),
            .XAxisOperator = sdr("XAxisOperator"),
            .XAxisColumn = sdr("XAxisColumn"),
            .YAxisOperator = sdr("YAxisOperator"),
            .YAxisColumn = sdr("YAxisColumn"),
            .Archive = sdr("Archive")
        }
        Return model
    End Function

    ''' <summary>
    ''' Returns the select without any filter or ordering; DashboardItemLookupAsync appends the
    ''' WHERE and ORDER BY text, so this string must not gain its own WHERE clause.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblDashboardItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return $"Select * from {TableName}"
    End Function

#End Region

#Region "Update"

    ''' <summary>
    ''' Wraps the single model in a list so it goes through the same transaction and upsert path as
    ''' a batch.
    ''' </summary>
    Public Async Function UpdateDashboardItemToSyncAsync(RecordInSync As Boolean, DashboardItemModel As DashboardItemModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateDashboardItemListToSyncAsync(RecordInSync, New List(Of DashboardItemModel) From {DashboardItemModel})
    End Function

    ''' <summary>
    ''' Upserts each model inside one transaction: look up the key, then update the row if found or
    ''' insert it if not. Any failure returns before Commit, and disposing the uncommitted
    ''' transaction rolls back every item already written in this call.
    ''' </summary>
    Public Async Function UpdateDashboardItemListToSyncAsync(RecordInSync As Boolean, DashboardItemModels As List(Of DashboardItemModel)) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext = New ServerReplyContext
        Dim RecordFound As Boolean

        Dim TableName As String = "tblDashboardItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using DBCon As DatabaseConnection = New DatabaseConnection()
            ' In Microsoft.Data.Sqlite, True asks for a deferred transaction, which takes its lock
            ' at the first read or write instead of immediately.
            Using tn As SqliteTransaction = DBCon.Connection.BeginTransaction(True)

                ' The three commands are built once per call and reused for each model, with their
                ' parameters cleared before each use.
                Dim FindSQL As SqliteCommand = New SqliteCommand($"Select [DashboardItem] from {TableName} where DashboardItem = @DashboardItem", DBCon.Connection, tn)
                FindSQL.CommandType = CommandType.Text

                Dim UpdateSQL As SqliteCommand = New SqliteCommand($"Update {TableName} Set [DashboardItem] = @DashboardItem,[DashboardItemDsc] = @DashboardItemDsc,[QueryID] = @QueryID,[XAxisOperator] = @XAxisOperator,[XAxisColumn] = @XAxisColumn,[YAxisOperator] = @YAxisOperator,[YAxisColumn] = @YAxisColumn,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DashboardItem]= @DashboardItem", DBCon.Connection, tn)
                UpdateSQL.CommandType = CommandType.Text

                ' New rows start with RecordDeleted 0. The update statement does not touch
                ' RecordDeleted, so updating a soft-deleted row keeps it flagged and hidden from
                ' lookups.
                Dim InsertSQL As SqliteCommand = New SqliteCommand($"Insert into {TableName}([DashboardItem],[DashboardItemDsc],[QueryID],[XAxisOperator],[XAxisColumn],[YAxisOperator],[YAxisColumn],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DashboardItem,@DashboardItemDsc,@QueryID,@XAxisOperator,@XAxisColumn,@YAxisOperator,@YAxisColumn,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DBCon.Connection, tn)
                InsertSQL.CommandType = CommandType.Text

                Try
                    For Each DashboardItemModel As DashboardItemModel In DashboardItemModels
                        ' Reset for each model so a match on an earlier model does not carry over.
                        RecordFound = False
                        FindSQL.Parameters.Clear()
                        ' Keys are bound as GUID strings, the same form the insert and delete
                        ' methods write, so the text comparison matches.
                        FindSQL.Parameters.AddWithValue("@DashboardItem", DashboardItemModel.DashboardItem.ToString())
                        Try
                            Using sdr As SqliteDataReader = Await FindSQL.ExecuteReaderAsync()
                                ' Reads every returned row; one or more rows means the key exists.
                                While sdr.Read()
                                    RecordFound = True
                                End While
                            End Using
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(FindSQL)
                            Return replyContext
                        End Try
                        If RecordFound Then
                            UpdateSQL.Parameters.Clear()
                            Try
                                UpdateSQL.Parameters.AddWithValue("@DashboardItem", DashboardItemModel.DashboardItem.ToString())
                                UpdateSQL.Parameters.AddWithValue("@DashboardItemDsc", DashboardItemModel.DashboardItemDsc)
                                UpdateSQL.Parameters.AddWithValue("@QueryID", DashboardItemModel.QueryID.ToString())
                                UpdateSQL.Parameters.AddWithValue("@XAxisOperator", DashboardItemModel.XAxisOperator)
                                UpdateSQL.Parameters.AddWithValue("@XAxisColumn", DashboardItemModel.XAxisColumn)
                                UpdateSQL.Parameters.AddWithValue("@YAxisOperator", DashboardItemModel.YAxisOperator)
                                UpdateSQL.Parameters.AddWithValue("@YAxisColumn", DashboardItemModel.YAxisColumn)
                                UpdateSQL.Parameters.AddWithValue("@Archive", DashboardItemModel.Archive)
                                ' Stamping rule: an in-sync write clears ModifiedDateTime and sets
                                ' LastSyncDateTime to now, while a local change sets
                                ' ModifiedDateTime to now and keeps the model's own
                                ' LastSyncDateTime. Both use local time formatted as
                                ' year-month-day hour:minute:second.milliseconds, so the text
                                ' sorts in time order.
                                If RecordInSync Then
                                    UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{DashboardItemModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await UpdateSQL.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQL)
                                Return replyContext
                            End Try
                        Else
                            Try
                                InsertSQL.Parameters.Clear()
                                InsertSQL.Parameters.AddWithValue("@DashboardItem", DashboardItemModel.DashboardItem.ToString())
                                InsertSQL.Parameters.AddWithValue("@DashboardItemDsc", DashboardItemModel.DashboardItemDsc)
                                InsertSQL.Parameters.AddWithValue("@QueryID", DashboardItemModel.QueryID.ToString())
                                InsertSQL.Parameters.AddWithValue("@XAxisOperator", DashboardItemModel.XAxisOperator)
                                InsertSQL.Parameters.AddWithValue("@XAxisColumn", DashboardItemModel.XAxisColumn)
                                InsertSQL.Parameters.AddWithValue("@YAxisOperator", DashboardItemModel.YAxisOperator)
                                InsertSQL.Parameters.AddWithValue("@YAxisColumn", DashboardItemModel.YAxisColumn)
                                InsertSQL.Parameters.AddWithValue("@Archive", DashboardItemModel.Archive)
                                ' Same stamping rule as the update branch, so a row looks the same
                                ' whether it was inserted or updated.
                                If RecordInSync Then
                                    InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{DashboardItemModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await InsertSQL.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQL)
                                Return replyContext
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = "Connection String : " & DBCon.Connection.ConnectionString
                    Return replyContext
                End Try
                ' Reached only when every model succeeded. An empty list commits a transaction
                ' that changed nothing and returns a successful reply.
                tn.Commit()
            End Using
        End Using

        Return replyContext
    End Function

    ''' <summary>
    ''' An in-sync delete removes the row. Otherwise the row is only flagged with RecordDeleted = 1,
    ''' which hides it from the lookups but keeps it in the table.
    ''' </summary>
    Public Async Function DeleteDashboardItemToSyncAsync(RecordInSync As Boolean, DashboardItem As System.Guid) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext = New ServerReplyContext

        Dim TableName As String = "tblDashboardItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using dbCon As DatabaseConnection = New DatabaseConnection()
            Using tn As SqliteTransaction = dbCon.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Dim deleteCmd As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [DashboardItem] = @DashboardItem", dbCon.Connection, tn)
                    Using (deleteCmd)
                        deleteCmd.CommandType = CommandType.Text
                        ' A failure is recorded in the reply and control still reaches Commit
                        ' below; the failed statement itself has changed nothing.
                        Try
                            deleteCmd.Parameters.AddWithValue("@DashboardItem", DashboardItem.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    ' The soft delete leaves every other column, including the timestamps,
                    ' unchanged.
                    Dim updateCmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DashboardItem] = @DashboardItem", dbCon.Connection, tn)
                    Using (updateCmd)
                        updateCmd.CommandType = CommandType.Text
                        Try
                            updateCmd.Parameters.AddWithValue("@DashboardItem", DashboardItem.ToString)
                            Await updateCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                        End Try
                    End Using
                End If
                tn.Commit()
            End Using
        End Using

        Return replyContext
    End Function

    ''' <summary>
    ''' The list form does the same hard or soft delete for many keys in one statement, using an IN
    ''' list in place of a parameter.
    ''' </summary>
    Public Async Function DeleteDashboardItemListToSyncAsync(RecordInSync As Boolean, syncDashboardItemGuids As List(Of System.Guid)) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext = New ServerReplyContext

        Dim TableName As String = "tblDashboardItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Builds a quoted, comma-separated list; two GUIDs produce 'guid1','guid2', which is
        ' spliced into IN (...).
        Dim guids As String = ""
        For Each itemGuid As Guid In syncDashboardItemGuids
            If guids <> "" Then
                guids &= ","
            End If
            guids &= "'" & itemGuid.ToString & "'"
        Next

        Using dbCon As DatabaseConnection = New DatabaseConnection()
            Using tn As SqliteTransaction = dbCon.Connection.BeginTransaction(True)
                ' Same error handling as the single delete: the error goes into the reply and
                ' Commit still runs.
                If RecordInSync Then
                    Dim deleteCmd As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [DashboardItem] In (" & guids & ")", dbCon.Connection, tn)
                    Using (deleteCmd)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    Dim updateCmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DashboardItem] In (" & guids & ")", dbCon.Connection, tn)
                    Using (updateCmd)
                        updateCmd.CommandType = CommandType.Text
                        Try
                            Await updateCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                        End Try
                    End Using
                End If
                tn.Commit()
            End Using
        End Using

        Return replyContext
    End Function

#End Region

#Region "Lookup"

    ''' <summary>
    ''' Builds Select * from the table with WHERE (Predicate) AND RecordDeleted = 0 followed by the
    ''' sort clause. The predicate is raw SQL placed in parentheses, so a predicate such as a OR b
    ''' cannot bypass the deleted-row filter.
    ''' </summary>
    Public Async Function DashboardItemLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDashboardItemModel))
        Dim ReplyContext As ServerLKModelListReplyContext(Of LKDashboardItemModel) = New ServerLKModelListReplyContext(Of LKDashboardItemModel)
        Dim ModelList As List(Of LKDashboardItemModel) = New List(Of LKDashboardItemModel)

        Dim TableName As String = "tblDashboardItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim SqlStr As String = ""

        ' The base class sort text must include its own "order by" keyword, as the fallback here
        ' does, because it is appended directly.
        Dim ListSortOrder As String = GetLookupListSortOrder()
        ' Default sort is by description, qualified with the table name to match the predicate
        ' style.
        If (ListSortOrder = "") Then ListSortOrder = "order by " & TableName & ".DashboardItemDsc"

        SqlStr = Me.LookupSQL()

        If Predicate = "" Then
            SqlStr &= " where " & TableName & ".RecordDeleted = 0 " & ListSortOrder
        Else
            SqlStr &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & ListSortOrder
        End If

        Using DBCon As DatabaseConnection = New DatabaseConnection(),
          Command As SqliteCommand = New SqliteCommand(SqlStr, DBCon.Connection)
            Try
                Command.CommandType = CommandType.Text
                ' Every remaining row passes through ReadLookup, so one bad GUID value fails the
                ' whole lookup through the Catch below.
                Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While sdr.Read()
                        ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                ' Success with no matching rows gives an empty ModelList, not Nothing.
                ReplyContext.ModelList = ModelList
                Return ReplyContext
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                Return ReplyContext
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lookup by key through the general lookup. The GUID is formatted in its default hyphenated
    ''' form, the same text the write methods store.
    ''' </summary>
    Public Async Function DashboardItemLookupItemAsync(DashboardItem As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKDashboardItemModel))
        Dim ReplyContext As ServerLKModelReplyContext(Of LKDashboardItemModel) = New ServerLKModelReplyContext(Of LKDashboardItemModel)

        Dim TableName As String = If(Me.UseMasterDatabase, "tblDashboardItemMaster", "tblDashboardItem")
        Dim results As ServerLKModelListReplyContext(Of LKDashboardItemModel) = Await Me.DashboardItemLookupAsync(String.Format(TableName & ".DashboardItem = '{0}'", DashboardItem))
        If results.Success Then
            ' FirstOrDefault gives Nothing when no row matches or the row is soft-deleted, while
            ' the reply still reports success.
            ReplyContext.Model = results.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error so the caller sees the original failure.
            ReplyContext.SetError(results.ErrorContext, "")
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Returns every non-deleted item whose QueryID matches, in the default or configured sort
    ''' order.
    ''' </summary>
    Public Async Function DashboardItemLookupByQueryIDAsync(QueryID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKDashboardItemModel))
        Dim TableName As String = If(Me.UseMasterDatabase, "tblDashboardItemMaster", "tblDashboardItem")
        Return Await Me.DashboardItemLookupAsync(String.Format("{0}.QueryID = '{1}'", TableName, QueryID))
    End Function


#End Region

#Region "Server Functions"

#Region "Get Models"

    ''' <summary>
    ''' Paged server fetch. With the defaults the query string is
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, with the Boolean written as its .NET text.
    ''' </summary>
    Public Async Function GetDashboardItemModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DashboardItemModel))
        Dim QueryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of DashboardItemModel)("DashboardItem/GetDashboardItemModelList", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Single-item server read, addressed by the resource name and the key in the query string.
    ''' </summary>
    Public Async Function GetDashboardItemModelAsync(DashboardItem As System.Guid) As Task(Of ServerModelReplyContext(Of DashboardItemModel))
        Dim QueryString As String = String.Format("DashboardItem={0}", DashboardItem)
        Return Await Me.GetModelAsync(Of DashboardItemModel)("DashboardItem", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server fetch of all items for one QueryID, handled entirely by the base list helper.
    ''' </summary>
    Public Async Function GetDashboardItemModelListByQueryIDAsync(QueryID As System.Guid) As Task(Of ServerModelListReplyContext(Of DashboardItemModel))
        Dim QueryString As String = String.Format("QueryID={0}", QueryID)
        Return Await Me.GetModelListAsync(Of DashboardItemModel)("DashboardItem/GetDashboardItemModelListByQueryID", QueryString).ConfigureAwait(False)
    End Function

#End Region

#Region "Update Models"

    ''' <summary>
    ''' Change tracking is cleared only after the server accepts the model, so a failed save leaves
    ''' its added or modified flags in place.
    ''' </summary>
    Public Async Function UpdateDashboardItemModelAsync(DashboardItemModel As DashboardItemModel) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext = Await Me.UpdateModelAsync(Of DashboardItemModel)("DashboardItem", DashboardItemModel).ConfigureAwait(False)
        If replyContext.Success Then
            DashboardItemModel.AcceptAllChanges()
        End If
        Return replyContext
    End Function

    ''' <summary>
    ''' Sends only added, modified or deleted models and clears their change flags on success. An
    ''' empty input returns a new default reply without calling the server. A non-empty input with
    ''' no changed models still calls the server, with an empty list.
    ''' </summary>
    Public Async Function UpdateDashboardItemModelListAsync(DashboardItemModels As List(Of DashboardItemModel)) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        If DashboardItemModels.Count > 0 Then
            ' Or evaluates both checks, which only costs an extra property read because both are
            ' plain Boolean tests.
            Dim ModifiedModels As List(Of DashboardItemModel) = DashboardItemModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            replyContext = Await Me.UpdateModelListAsync(Of DashboardItemModel)("DashboardItem", ModifiedModels).ConfigureAwait(False)
            If replyContext.Success Then
                For Each Model As DashboardItemModel In ModifiedModels
                    Model.AcceptAllChanges()
                Next
            End If
        Else
            replyContext = New ServerReplyContext
        End If

        Return replyContext
    End Function

#End Region

#End Region

#Region "Sync"

    ''' <summary>
    ''' Fetches server rows changed since LastSyncDateTime in pages of Take from Offset, for the
    ''' given customer, owner and split mode. The parameters are passed unchanged to the base sync
    ''' helper.
    ''' </summary>
    Public Async Function GetDashboardItemToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As System.Guid, Owner As System.Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DashboardItemModel))
        Return Await Me.GetToSyncAsync(Of DashboardItemModel)("DashboardItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region

End Class
