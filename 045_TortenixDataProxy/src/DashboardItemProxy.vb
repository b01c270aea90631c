' Keeps a local SQLite copy of dashboard items in step with a remote service, and serves lookups
' from that copy. Remote reads and writes go through inherited helpers, each given a route name
' and a query-string predicate. Every method that touches the local table first calls
' ValidateLocalTable, which creates or rebuilds the table at script version 1 and records that
' version in tblSyncTables. The UseMaster flags switch every local statement to a second table
' whose name ends in Master. Sync writes either upsert rows or delete them, with RecordInSync
' choosing synced or locally-changed timestamps, and lookups hide rows flagged RecordDeleted.
Imports Tortenix.Core
Imports System.Net.Http
Imports System.Text
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports System.Data.Common


Public Class DashboardItemProxy
  Inherits TortenixBaseProxy

  Public Sub New()

    MyBase.New()

  End Sub
  Public Sub New(APIKey As String)

    MyBase.New()
    Me.APIKey = APIKey

  End Sub


  ''' <summary>
  ''' Returns Success plus a flag. ReplyObject stays True when the table was already valid, or had
  ''' already passed validation on this LocalDatabase. It becomes False when the table was just
  ''' created or rebuilt and so holds no rows. GetDashboardItemToSyncAsync passes this flag on to
  ''' GetToSyncAsync.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

    Dim FunctionReturn As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With
      {
        .ReplyObject = True
      }
    Dim LocalObjectName As String = "tblDashboardItem"
    If UseMasterDatabase Then
      LocalObjectName += "Master"
    End If

    ' ValidatedObjectList caches names that passed, so the version lookup and existence check run
    ' once per table name. The plain table and the Master table are cached separately.
    If Not LocalDatabase.ValidatedObjectList.Contains(LocalObjectName) Then


      'Now lets get the current version no
      Dim ObjectScriptVersionNo = 1
      ' ObjectScriptVersionNo above is the schema version this code builds. The stored number
      ' comes from LocalDatabase, and further down a value of -1 leads to inserting a new
      ' tblSyncTables row.
      Dim LocalScriptVersionNoResult As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalObjectName)
      If Not LocalScriptVersionNoResult.Success Then
        ' Converts the failed version lookup into the Boolean reply type and returns it, so no
        ' table work is attempted.
        FunctionReturn = LocalScriptVersionNoResult.asServerObjectReplyContext(Of Boolean)(False)
        Return FunctionReturn
      End If

      Dim LocalSystemExistsResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalObjectName)
      ' The existence check's own reply is returned unchanged on failure, carrying its error to
      ' the caller.
      If Not LocalSystemExistsResult.Success Then Return LocalSystemExistsResult

      ' Rebuilds when the versions differ or the table is missing. Stored 1 with the table present
      ' goes straight to caching with ReplyObject True. Stored -1 with no table creates it,
      ' inserts the version row and returns False. Stored 0 with the table present drops it,
      ' recreates it and updates the row to 1.
      If LocalScriptVersionNoResult.ReplyObject <> ObjectScriptVersionNo OrElse Not LocalSystemExistsResult.ReplyObject Then

        If LocalSystemExistsResult.ReplyObject Then
          ' Dropping discards every local row, including rows whose ModifiedDateTime was set by
          ' UpdateDashboardItemListToSyncAsync.
          Dim loResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {LocalObjectName}")
          If Not loResult.Success Then
            FunctionReturn.Success = False
            FunctionReturn.ErrorContext = loResult.ErrorContext
            Return FunctionReturn
          End If
        End If

        Dim sb As New System.Text.StringBuilder
        With sb
          ' Guid columns are text: they are written with Guid.ToString and read back with
          ' Guid.Parse in ReadLookup. SQLite accepts the bracketed type names and maps them
          ' through its type affinity rules.
          .AppendLine($"CREATE TABLE {LocalObjectName}(")
          .AppendLine("  [DashBoardItem] [text]  Not NULL Primary Key, ")
          .AppendLine("  [DashBoardItemDsc] [nvarchar]  Not NULL, ")
          .AppendLine("  [QueryID] [text]  Not NULL, ")
          .AppendLine("  [XAxisOperator] [int]  Not NULL, ")
          .AppendLine("  [XAxisColumn] [nvarchar]  Not NULL, ")
          .AppendLine("  [YAxisOperator] [int]  Not NULL, ")
          .AppendLine("  [YAxisColumn] [nvarchar]  Not NULL, ")
          .AppendLine("  [Archive] [bit]  Not NULL, ")
          .AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
          .AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
          .AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        End With
        Dim loCreateResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If Not loCreateResult.Success Then
          FunctionReturn.Success = False
          FunctionReturn.ErrorContext = loCreateResult.ErrorContext
          Return FunctionReturn
        End If

        'Now Indexes
        sb = New StringBuilder
        With sb
          ' This index backs the QueryID filter used by DashboardItemLookupByQueryIDAsync.
          .AppendLine($"CREATE INDEX {LocalObjectName}_QueryID On {LocalObjectName} (QueryID)")

        End With
        loCreateResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If Not loCreateResult.Success Then
          FunctionReturn.Success = False
          FunctionReturn.ErrorContext = loCreateResult.ErrorContext
          Return FunctionReturn
        End If


        ' A stored version of -1 inserts a fresh tblSyncTables row. Any other value updates the
        ' existing row to version 1.
        If LocalScriptVersionNoResult.ReplyObject = -1 Then
          loCreateResult = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{LocalObjectName}',1)")
          If Not loCreateResult.Success Then
            FunctionReturn.Success = False
            FunctionReturn.ErrorContext = loCreateResult.ErrorContext
            Return FunctionReturn
          End If
        Else
          loCreateResult = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo=1 where TableName = '{LocalObjectName}'")
          If Not loCreateResult.Success Then
            FunctionReturn.Success = False
            FunctionReturn.ErrorContext = loCreateResult.ErrorContext
            Return FunctionReturn
          End If
        End If

        ' Tells the caller that the table is freshly built and empty.
        FunctionReturn.ReplyObject = False


      End If
      ' Reached only when every step succeeded. Each failure returns earlier, so the name is not
      ' cached and the next call retries validation.
      LocalDatabase.ValidatedObjectList.Add($"{LocalObjectName}")
    End If
    Return FunctionReturn
  End Function

  ''' <summary>
  ''' Maps the reader's current row to the lookup model. DashBoardItem and QueryID are stored as
  ''' text and parsed back to Guid; a value that is not a Guid string makes Guid.Parse throw, and
  ''' the calling lookup methods catch that into their error reply. The other fields are assigned
  ''' from the reader's Object values by late-bound conversion. RecordDeleted and the two date
  ''' columns are not read.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As Tortenix.Models.LKDashboardItemModel
    Dim nObject As New Tortenix.Models.LKDashboardItemModel
    With nObject

      .DashBoardItem = Guid.Parse(sdr("DashBoardItem"))
      .DashBoardItemDsc = sdr("DashBoardItemDsc")
      .QueryID = Guid.Parse(sdr("QueryID"))
      .XAxisOperator = sdr("XAxisOperator")
      .XAxisColumn = sdr("XAxisColumn")
      .YAxisOperator = sdr("YAxisOperator")
      .YAxisColumn = sdr("YAxisColumn")
      .Archive = sdr("Archive")

    End With
    Return nObject
  End Function

  ''' <summary>
  ''' Builds the unfiltered select for the plain or Master table, and callers append their own where
  ''' and order by clauses. With UseMasterDatabase True it gives Select * from
  ''' tblDashboardItemMaster.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String

    Dim LocalObjectName As String = "tblDashboardItem"
    If UseMasterDatabase Then
      LocalObjectName += "Master"
    End If

    Return $"Select * from {LocalObjectName}" & ""

  End Function

  ''' <summary>
  ''' Touches no local table. IncludeArchive False, Offset 0 and Take 50 give the predicate
  ''' IncludeArchive=False&amp;Offset=0&amp;Take=50, which GetListAsync sends with the
  ''' DashboardItem/GetDashboardItemListAsync route.
  ''' </summary>
  Public Async Function GetDashboardItemListAsync(IncludeArchive As Boolean, Offset As Int32, Take As Int32, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DashboardItemModel))

    Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

    Return Await GetListAsync(Of DashboardItemModel)("DashboardItem/GetDashboardItemListAsync", Predicate, UseMaster).ConfigureAwait(False)

  End Function


  ''' <summary>
  ''' A single-item fetch uses the bare DashboardItem route, with DashBoardItem=&lt;guid&gt; as
  ''' predicate and the Guid in its default hyphenated form.
  ''' </summary>
  Public Async Function GetDashboardItemAsync(DashBoardItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DashboardItemModel))

    Dim Predicate As String = $"DashBoardItem={DashBoardItem}"

    Return Await GetAsync(Of DashboardItemModel)("DashboardItem", Predicate, UseMaster).ConfigureAwait(False)

  End Function

  ''' <summary>
  ''' Remote list of items filtered by QueryID. The local lookup by QueryID is
  ''' DashboardItemLookupByQueryIDAsync.
  ''' </summary>
  Public Async Function GetDashboardItemByQueryIDAsync(QueryID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DashboardItemModel))

    Dim Predicate As String = $"QueryID={QueryID}"

    Return Await GetListAsync(Of DashboardItemModel)("DashboardItem/GetDashboardItemByQueryIDAsync", Predicate, UseMaster).ConfigureAwait(False)

  End Function

  ''' <summary>
  ''' AcceptAllChanges runs only when the remote update succeeded. On failure the model keeps its
  ''' pending changes and can be sent again.
  ''' </summary>
  Public Async Function UpdateDashboardItemAsync(DashboardItemModel As Tortenix.Models.DashboardItemModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

    Dim ReplyContext As ServerReplyContext = Await UpdateAsync("DashboardItem", DashboardItemModel, UseMaster).ConfigureAwait(False)
    If ReplyContext.Success Then
      DashboardItemModel.AcceptAllChanges()
    End If

    Return ReplyContext

  End Function

  ''' <summary>
  ''' Validates the local table first and hands GetToSyncAsync the resulting flag, which is False
  ''' right after the table was created or rebuilt. A failed validation is copied into an empty list
  ''' reply through SetError, with an empty second argument.
  ''' </summary>
  Public Async Function GetDashboardItemToSyncAsync(LastSyncDateTime As Date, Offset As Int32, Take As Int32, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDashboardItemModel))

    Dim ValidateTableResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateTableResult.Success Then
      Return Await GetToSyncAsync(Of syncDashboardItemModel)("DashboardItem", ValidateTableResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim ReplyContext As New ServerLKModelListReplyContext(Of syncDashboardItemModel)
      ReplyContext.SetError(ValidateTableResult.ErrorContext, "")
      Return ReplyContext
    End If

  End Function

  ''' <summary>
  ''' Wraps one model in a list, so single and batch writes share the same validation, command setup
  ''' and error handling.
  ''' </summary>
  Public Async Function UpdateDashboardItemToSyncAsync(RecordInSync As Boolean, syncDashboardItemModel As syncDashboardItemModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim DashboardItemModels As New List(Of syncDashboardItemModel)
    DashboardItemModels.Add(syncDashboardItemModel)
    Return Await UpdateDashboardItemListToSyncAsync(RecordInSync, DashboardItemModels, UseMasterDatabase)

  End Function

  ''' <summary>
  ''' Upserts each synced model into the local table. Three commands are built once and reused, and
  ''' each item clears and re-adds its parameters. Processing stops at the first failure: select and
  ''' update errors return at once, insert errors leave the loop. Items written before the failure
  ''' stay written. An empty list skips the loop and returns the new reply untouched.
  ''' </summary>
  Public Async Function UpdateDashboardItemListToSyncAsync(RecordInSync As Boolean, syncDashboardItemModels As List(Of syncDashboardItemModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim FunctionReturn As ServerReplyContext
    Dim ValidateTableResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateTableResult.Success Then Return ValidateTableResult.ToServerReplyContext()
    Dim LocalTableName = "tblDashboardItem"
    If UseMasterDatabase Then
      LocalTableName += "Master"
    End If
    Dim LocalSelectCommand As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand($"Select [DashBoardItem] from {LocalTableName} where DashBoardItem = @DashBoardItem", LocalDatabase.LocalDatabaseConnection)
    LocalSelectCommand.CommandType = CommandType.Text
    Dim LocalUpdateCommand As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand($"Update {LocalTableName} Set [DashBoardItem] = @DashBoardItem,[DashBoardItemDsc] = @DashBoardItemDsc,[QueryID] = @QueryID,[XAxisOperator] = @XAxisOperator,[XAxisColumn] = @XAxisColumn,[YAxisOperator] = @YAxisOperator,[YAxisColumn] = @YAxisColumn,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DashBoardItem]= @DashBoardItem", LocalDatabase.LocalDatabaseConnection)
    LocalUpdateCommand.CommandType = CommandType.Text
    Dim LocalInsertCommand As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand($"Insert into {LocalTableName}([DashBoardItem],[DashBoardItemDsc],[QueryID],[XAxisOperator],[XAxisColumn],[YAxisOperator],[YAxisColumn],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DashBoardItem,@DashBoardItemDsc,@QueryID,@XAxisOperator,@XAxisColumn,@YAxisOperator,@YAxisColumn,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    LocalInsertCommand.CommandType = CommandType.Text

    Dim sqlexception As Exception

    FunctionReturn = New ServerReplyContext
    Try
      For Each UpdDashboardItem In syncDashboardItemModels

        Dim IsNewRemoteDashboardItem = False
        ' When IsNewDatabase is set the existence lookup is skipped and the flag stays False, so
        ' every item goes to the insert command.
        If LocalDatabase.IsNewDatabase Then
          IsNewRemoteDashboardItem = False
        Else
          LocalSelectCommand.Parameters.Clear()
          LocalSelectCommand.Parameters.AddWithValue("@DashBoardItem", UpdDashboardItem.DashBoardItem.ToString)

          Try

            ' The flag turns True when a local row with this key already exists, which sends the
            ' item to the update command below.
            Dim sdr As SqliteDataReader = Await LocalSelectCommand.ExecuteReaderAsync()
            Using (sdr)
              Do While sdr.Read
                IsNewRemoteDashboardItem = True
              Loop
            End Using
          Catch ex As Exception
            sqlexception = ex
            FunctionReturn.Success = False
            FunctionReturn.ErrorContext = ProxyHelper.GetErrorContext(sqlexception, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            FunctionReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalSelectCommand)
            Return FunctionReturn
          End Try
        End If

        If IsNewRemoteDashboardItem Then
          ' The update does not set RecordDeleted, so a row soft-deleted earlier keeps its flag.
          LocalUpdateCommand.Parameters.Clear()

          Try
            LocalUpdateCommand.Parameters.AddWithValue("@DashBoardItem", UpdDashboardItem.DashBoardItem.ToString)
            LocalUpdateCommand.Parameters.AddWithValue("@DashBoardItemDsc", UpdDashboardItem.DashBoardItemDsc)
            LocalUpdateCommand.Parameters.AddWithValue("@QueryID", UpdDashboardItem.QueryID.ToString)
            LocalUpdateCommand.Parameters.AddWithValue("@XAxisOperator", UpdDashboardItem.XAxisOperator)
            LocalUpdateCommand.Parameters.AddWithValue("@XAxisColumn", UpdDashboardItem.XAxisColumn)
            LocalUpdateCommand.Parameters.AddWithValue("@YAxisOperator", UpdDashboardItem.YAxisOperator)
            LocalUpdateCommand.Parameters.AddWithValue("@YAxisColumn", UpdDashboardItem.YAxisColumn)
            LocalUpdateCommand.Parameters.AddWithValue("@Archive", UpdDashboardItem.Archive)
            ' RecordInSync True marks the row as matching the server: ModifiedDateTime is cleared
            ' and LastSyncDateTime is set to now. Otherwise the row counts as a local edit:
            ' ModifiedDateTime becomes now and the model's own LastSyncDateTime is kept. Times are
            ' stored as text to the minute, so 14:05:59 is stored as 14:05.
            If RecordInSync Then
              LocalUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              LocalUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
            Else
              LocalUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
              LocalUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{UpdDashboardItem.LastSyncDateTime:yyyy-MM-dd HH:mm}")
            End If
            Await LocalUpdateCommand.ExecuteNonQueryAsync()
          Catch ex As Exception
            sqlexception = ex
            FunctionReturn.Success = False
            FunctionReturn.ErrorContext = ProxyHelper.GetErrorContext(sqlexception, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            FunctionReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalUpdateCommand)
            Return FunctionReturn

          End Try

        Else

          Try
            ' New rows are inserted with RecordDeleted fixed at 0, so the lookups can see them.
            ' The timestamp rules are the same as in the update branch.
            LocalInsertCommand.Parameters.Clear()
            LocalInsertCommand.Parameters.AddWithValue("@DashBoardItem", UpdDashboardItem.DashBoardItem.ToString)
            LocalInsertCommand.Parameters.AddWithValue("@DashBoardItemDsc", UpdDashboardItem.DashBoardItemDsc)
            LocalInsertCommand.Parameters.AddWithValue("@QueryID", UpdDashboardItem.QueryID.ToString)
            LocalInsertCommand.Parameters.AddWithValue("@XAxisOperator", UpdDashboardItem.XAxisOperator)
            LocalInsertCommand.Parameters.AddWithValue("@XAxisColumn", UpdDashboardItem.XAxisColumn)
            LocalInsertCommand.Parameters.AddWithValue("@YAxisOperator", UpdDashboardItem.YAxisOperator)
            LocalInsertCommand.Parameters.AddWithValue("@YAxisColumn", UpdDashboardItem.YAxisColumn)
            LocalInsertCommand.Parameters.AddWithValue("@Archive", UpdDashboardItem.Archive)
            If RecordInSync Then
              LocalInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              LocalInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
            Else
              LocalInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
              LocalInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{UpdDashboardItem.LastSyncDateTime:yyyy-MM-dd HH:mm}")
            End If
            Await LocalInsertCommand.ExecuteNonQueryAsync()
          Catch ex As Exception
            sqlexception = ex
            FunctionReturn.Success = False
            FunctionReturn.ErrorContext = ProxyHelper.GetErrorContext(sqlexception, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            FunctionReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalInsertCommand)
            ' Control leaves the loop here and reaches the final Return after Finally runs,
            ' carrying the error reply.
            Exit For
          End Try
        End If

      Next
    Catch ex As Exception
      ' Handles exceptions raised outside the per-command handlers. It records the connection
      ' string instead of a command dump.
      sqlexception = ex
      FunctionReturn.Success = False
      FunctionReturn.ErrorContext = ProxyHelper.GetErrorContext(sqlexception, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      FunctionReturn.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"

    Finally
      ' Runs on every path, including the early Returns inside the loop, so all three commands are
      ' released on each call.
      LocalSelectCommand.Dispose()
      LocalUpdateCommand.Dispose()
      LocalInsertCommand.Dispose()
    End Try
    Return FunctionReturn

  End Function


  ''' <summary>
  ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, which hides
  ''' the row from all three lookup methods while keeping it in the table. Errors are caught into
  ''' the reply rather than thrown, and Using disposes the command either way. A key with no
  ''' matching row changes nothing and returns the new reply.
  ''' </summary>
  Public Async Function DeleteDashboardItemToSyncAsync(RecordInSync As Boolean, DashBoardItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim FunctionReturn As ServerReplyContext
    Dim ValidateTableResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateTableResult.Success Then Return ValidateTableResult.ToServerReplyContext()
    Dim LocalTableName As String = "tblDashboardItem"
    If UseMasterDatabase Then
      LocalTableName += "Master"
    End If
    FunctionReturn = New ServerReplyContext
    If RecordInSync Then
      Using LocalDeleteCommand As SqliteCommand = New SqliteCommand($"Delete from {LocalTableName} where [DashBoardItem] = @DashBoardItem", LocalDatabase.LocalDatabaseConnection)
        LocalDeleteCommand.CommandType = CommandType.Text
        Dim sqlexception As Exception
        Try

          LocalDeleteCommand.Parameters.AddWithValue("@DashBoardItem", DashBoardItem.ToString)
          Await LocalDeleteCommand.ExecuteNonQueryAsync()
        Catch ex As Exception
          sqlexception = ex
          FunctionReturn.Success = False
          FunctionReturn.ErrorContext = ProxyHelper.GetErrorContext(sqlexception, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          FunctionReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalDeleteCommand)
        End Try
      End Using
    Else
      Using LocalDeleteCommand As SqliteCommand = New SqliteCommand($"Update {LocalTableName} Set RecordDeleted = 1 where [DashBoardItem] = @DashBoardItem", LocalDatabase.LocalDatabaseConnection)
        LocalDeleteCommand.CommandType = CommandType.Text
        Dim sqlexception As Exception
        Try

          LocalDeleteCommand.Parameters.AddWithValue("@DashBoardItem", DashBoardItem.ToString)
          Await LocalDeleteCommand.ExecuteNonQueryAsync()
        Catch ex As Exception
          sqlexception = ex
          FunctionReturn.Success = False
          FunctionReturn.ErrorContext = ProxyHelper.GetErrorContext(sqlexception, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          FunctionReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalDeleteCommand)
        End Try
      End Using
    End If
    Return FunctionReturn
  End Function

  ''' <summary>
  ''' Applies the same hard-or-soft split as DeleteDashboardItemToSyncAsync, but to many keys in one
  ''' statement. The keys are formatted into a quoted IN list rather than passed as parameters.
  ''' </summary>
  Public Async Function DeleteDashboardItemListToSyncAsync(RecordInSync As Boolean, syncDashBoardItemGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim FunctionReturn As ServerReplyContext
    Dim ValidateTableResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateTableResult.Success Then Return ValidateTableResult.ToServerReplyContext()
    Dim LocalTableName As String = "tblDashboardItem"
    If UseMasterDatabase Then
      LocalTableName += "Master"
    End If

    Dim INList As String = ""
    For Each RecId As Guid In syncDashBoardItemGuids
      ' A comma goes before every item except the first, so two Guids give '<first>','<second>'.
      If INList <> "" Then
        INList += ","
      End If
      INList += "'" & RecId.ToString & "'"
    Next

    FunctionReturn = New ServerReplyContext
    If RecordInSync Then
      Using LocalDeleteCommand As SqliteCommand = New SqliteCommand($"Delete from {LocalTableName} where [DashBoardItem] In ({INList})", LocalDatabase.LocalDatabaseConnection)
        LocalDeleteCommand.CommandType = CommandType.Text
        Dim sqlexception As Exception
        Try
          Await LocalDeleteCommand.ExecuteNonQueryAsync()
        Catch ex As Exception
          sqlexception = ex
          FunctionReturn.Success = False
          FunctionReturn.ErrorContext = ProxyHelper.GetErrorContext(sqlexception, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          FunctionReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalDeleteCommand)
        End Try
      End Using
    Else
      Using LocalDeleteCommand As SqliteCommand = New SqliteCommand($"Update {LocalTableName} Set RecordDeleted = 1 where [DashBoardItem] In ({INList})", LocalDatabase.LocalDatabaseConnection)
        LocalDeleteCommand.CommandType = CommandType.Text
        Dim sqlexception As Exception
        Try
          Await LocalDeleteCommand.ExecuteNonQueryAsync()
        Catch ex As Exception
          sqlexception = ex
          FunctionReturn.Success = False
          FunctionReturn.ErrorContext = ProxyHelper.GetErrorContext(sqlexception, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          FunctionReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalDeleteCommand)
        End Try
      End Using
    End If
    Return FunctionReturn
  End Function


  ''' <summary>
  ''' Reads non-deleted rows from the local table, optionally narrowed by a caller-supplied SQL
  ''' condition. The condition is wrapped in parentheses so an OR inside it cannot bypass the
  ''' RecordDeleted filter. With Predicate Archive = 0 and no configured sort order, the query is:
  ''' Select * from tblDashboardItem where (Archive = 0) and tblDashboardItem.RecordDeleted = 0
  ''' order by tblDashboardItem.DashBoardItemDsc.
  ''' </summary>
  Public Async Function DashboardItemLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDashboardItemModel))

    Dim reply As New ServerLKModelListReplyContext(Of LKDashboardItemModel)
    Dim ValidateTableResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim LocalTableName As String = "tblDashboardItem"
    If UseMasterDatabase Then
      LocalTableName += "Master"
    End If

    If ValidateTableResult.Success Then

      Dim sql As String = ""
      ' GetLookupListSortOrder can supply a whole order by clause. An empty result falls back to
      ' sorting by description.
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = $"order by {LocalTableName}.DashBoardItemDsc"
      End If

      sql = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        sql = $"{sql} where {LocalTableName}.RecordDeleted = 0 {SortOrder}"
      Else
        sql = $"{sql} where ({Predicate}) and {LocalTableName}.RecordDeleted = 0 {SortOrder}"
      End If


      Dim LocalSelectCommand As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)

      Using (LocalSelectCommand)
        Try
          LocalSelectCommand.CommandType = CommandType.Text

          Dim sdr As SqliteDataReader = Await LocalSelectCommand.ExecuteReaderAsync()
          Using (sdr)
            Do While sdr.Read
              ' If ReadLookup throws on a row, control jumps to the catch. The reply then carries
              ' the rows already added together with the error.
              reply.ModelList.Add(ReadLookup(sdr))
            Loop
          End Using
          Return reply
        Catch ex As Exception
          reply.Success = False
          reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalSelectCommand)
          Return reply
        End Try

      End Using
    Else
      reply.Success = False
      reply.ErrorContext = ValidateTableResult.ErrorContext
      Return reply
    End If

  End Function

  ''' <summary>
  ''' Fetches one non-deleted row by key. DashBoardItem is the primary key, so at most one row
  ''' matches. With no match, Model keeps whatever the new reply starts with and Success is left as
  ''' constructed.
  ''' </summary>
  Public Async Function DashboardItemLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDashboardItemModel))

    Dim ValidateTableResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim LocalTableName As String = "tblDashboardItem"
    If UseMasterDatabase Then
      LocalTableName += "Master"
    End If


    If ValidateTableResult.Success Then
      Dim reply As New ServerLKModelReplyContext(Of LKDashboardItemModel)
      ' String.Format places the Guid text into the {0} slot, giving a query like: where
      ' DashBoardItem = '<guid>' and tblDashboardItem.RecordDeleted=0.
      Dim LocalSelectCommand As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where DashBoardItem = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

      Using (LocalSelectCommand)
        Try
          LocalSelectCommand.CommandType = CommandType.Text

          Dim sdr As SqliteDataReader = Await LocalSelectCommand.ExecuteReaderAsync()
          Using (sdr)
            Do While sdr.Read
              reply.Model = ReadLookup(sdr)
            Loop
          End Using
          Return reply
        Catch ex As Exception
          reply.Success = False
          reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalSelectCommand)
          Return reply
        End Try

      End Using
    Else
      Return New ServerLKModelReplyContext(Of LKDashboardItemModel) With {.Success = False, .ErrorContext = ValidateTableResult.ErrorContext}
    End If


  End Function
  ''' <summary>
  ''' Uses the same local query shape as DashboardItemLookupAsync, fixed to one QueryID. The result
  ''' comes back in a ServerModelListReplyContext rather than the LK list reply. The default sort
  ''' here has no table prefix.
  ''' </summary>
  Public Async Function DashboardItemLookupByQueryIDAsync(QueryID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDashboardItemModel))

    Dim reply As New ServerModelListReplyContext(Of LKDashboardItemModel)
    Dim ValidateTableResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim LocalTableName As String = "tblDashboardItem"
    If UseMasterDatabase Then
      LocalTableName += "Master"
    End If

    If ValidateTableResult.Success Then

      Dim sql As String = ""
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = "order by DashBoardItemDsc"
      End If

      sql = LookupSQL(UseMasterDatabase)
      ' In the interpolated string the doubled braces produce a literal {0}, which String.Format
      ' below fills with the QueryID. The result is like: where QueryID = '<guid>' and
      ' tblDashboardItem.RecordDeleted=0 order by DashBoardItemDsc.
      sql = $"{sql} where QueryID = '{{0}}' and {LocalTableName}.RecordDeleted=0 {SortOrder}"

      Dim LocalSelectCommand As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand(String.Format(sql, QueryID), LocalDatabase.LocalDatabaseConnection)

      Using (LocalSelectCommand)
        Try
          LocalSelectCommand.CommandType = CommandType.Text

          Dim sdr As SqliteDataReader = Await LocalSelectCommand.ExecuteReaderAsync()
          Using (sdr)
            Do While sdr.Read
              ' As in DashboardItemLookupAsync, a row that fails ReadLookup ends the read, and the
              ' error reply keeps the rows added before it.
              reply.ModelList.Add(ReadLookup(sdr))
            Loop
          End Using
          Return reply
        Catch ex As Exception
          reply.Success = False
          reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalSelectCommand)
          Return reply
        End Try

      End Using
    Else
      reply.Success = False
      reply.ErrorContext = ValidateTableResult.ErrorContext
      Return reply
    End If

  End Function


End Class
