' Keeps a local SQLite copy of the issue severity lookup table and talks to the remote service for
' the same records. Every method works on tblIssueSeverity, or on tblIssueSeverityMaster when
' UseMasterDatabase is set, so that flag must be set before any call. ValidateLocalTable checks
' the local schema first. The sync methods then write server rows into it inside one transaction
' per call, and the lookup methods read non-deleted rows back as LKIssueSeverityModel through
' ReadLookup. The server-interface methods pass resource paths and query strings to the inherited
' GetModelListAsync, GetModelAsync, UpdateModelAsync, UpdateModelListAsync and GetToSyncAsync
' helpers.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class IssueSeverityProxy
  Inherits TortenixBaseProxy

  ' Constructor
  Public Sub New()

  End Sub

  ' Simplify setting usemasterdatabase and the api key
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    ' This overload defaults UseUnauthorisedAPIService to True, while the Boolean-only overload
    ' below defaults it to False, so picking an overload changes the service used when the
    ' argument is omitted.
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub

  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
  End Sub

  ''' <summary>
  ''' Returns True when the local table exists and its stored version matches ExpectedVersion, and
  ''' False when the table had to be dropped and rebuilt. A failure in any step gives Success =
  ''' False instead. For example, a stored version of 0 with the table present leads to a drop, then
  ''' the create statements, then a reply of True/False = False.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim ServerReply As New ServerObjectReplyContext(Of Boolean)
    ServerReply.ReplyObject = True

    Dim TableName As String = "tblIssueSeverity"
    If UseMasterDatabase Then TableName &= "Master"

    Using MyConnection As New DatabaseConnection
      ' Bump this together with the SQL from IssueSeverityModel.GetCreateSQLite whenever the table
      ' layout changes, so existing local tables get rebuilt.
      Dim ExpectedVersion As Integer = 1
      ' Get Version number for current local data.
      Dim VersioNoReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, MyConnection.Connection)
      If VersioNoReply.Success = False Then
        ' The version lookup's failure is handed back as a Boolean-typed reply so callers see one
        ' reply type.
        ServerReply = VersioNoReply.AsServerObjectReplyContext(Of Boolean)(False)
        Return ServerReply
      End If

      ' Confirm if the local table exists within the database.
      Dim ExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, MyConnection.Connection)
      If ExistsReply.Success = False Then Return ExistsReply

      ' If the version number is different from the expected version, or the table is missing, then recreate the table.
      If VersioNoReply.ReplyObject <> ExpectedVersion OrElse ExistsReply.ReplyObject = False Then
        'Drop the old version of the table if it is still present
        If ExistsReply.ReplyObject Then
          ' Dropping the old table discards any local rows that have not been synced, so the table
          ' is refilled on a later sync.
          Dim DropTableReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", MyConnection.Connection)
          If DropTableReply.Success = False Then
            ServerReply.Success = False
            ServerReply.ErrorContext = DropTableReply.ErrorContext
            Return ServerReply
          End If
        End If

        'Create the table using the version-specific SQL list
        Dim CreateSQLList As List(Of String) = IssueSeverityModel.GetCreateSQLite(UseMasterDatabase)
        ' The create statements run in list order and stop at the first failure. That can leave a
        ' partly built table, which the next call will find and deal with.
        For Each CreateSQL As String In CreateSQLList
          Dim CreateTableReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(CreateSQL, MyConnection.Connection)
          If CreateTableReply.Success = False Then
            ServerReply.Success = False
            ServerReply.ErrorContext = CreateTableReply.ErrorContext
            Return ServerReply
          End If
        Next
        ' False tells the caller the table is new and empty, not that validation failed; failure
        ' is reported only through Success.
        ServerReply.ReplyObject = False
      End If
    End Using

    Return ServerReply
  End Function

  ' Helper Functions
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKIssueSeverityModel
    Dim NewEntity As New LKIssueSeverityModel
    NewEntity.IssueSeverity = Guid.Parse(CStr(sdr("IssueSeverity")))
    NewEntity.IssueSeverityDsc = CStr(sdr("IssueSeverityDsc"))
    NewEntity.IssueSeverityFullDsc = CStr(sdr("IssueSeverityFullDsc"))
    NewEntity.IssueSeverityImportance = CByte(sdr("IssueSeverityImportance"))
    NewEntity.Archive = CBool(sdr("Archive"))
    Return NewEntity
  End Function

  Public Function LookupSQL() As String
    Dim TableName As String = "tblIssueSeverity"
    If UseMasterDatabase Then TableName &= "Master"
    ' Has no WHERE clause, so callers append their own filter and ordering, as
    ' IssueSeverityLookupAsync does.
    Return "Select * from " & TableName & ""
  End Function

  Protected Overrides Function IsSharedTable() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' Upserts server records into the local table inside one deferred transaction. For each model it
  ''' looks up the primary key and runs either UPDATE or INSERT. On any error it returns at once
  ''' without committing, and disposing the uncommitted SqliteTransaction rolls back every row
  ''' written earlier in the loop. An empty list just commits an empty transaction.
  ''' </summary>
  Public Async Function UpdateIssueSeverityListToSyncAsync(RecordInSync As Boolean, IssueSeverityModels As List(Of IssueSeverityModel)) As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext()

    ' Table name Is dependant on use master database
    Dim TableName As String = "tblIssueSeverity"
    If UseMasterDatabase Then TableName &= "Master"

    Using SyncDatabaseConnection As New DatabaseConnection
      Using Transaction As SqliteTransaction = SyncDatabaseConnection.Connection.BeginTransaction(True)
        ' The three commands are built once and reused for each model; their parameters are
        ' cleared before each use.
        Dim PrimaryKeyCommand As New SqliteCommand("Select [IssueSeverity] from " & TableName & " where IssueSeverity = @IssueSeverity", SyncDatabaseConnection.Connection, Transaction)
        PrimaryKeyCommand.CommandType = CommandType.Text
        Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set [IssueSeverity] = @IssueSeverity,[IssueSeverityDsc] = @IssueSeverityDsc,[IssueSeverityFullDsc] = @IssueSeverityFullDsc,[IssueSeverityImportance] = @IssueSeverityImportance,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueSeverity]= @IssueSeverity", SyncDatabaseConnection.Connection, Transaction)
        UpdateCommand.CommandType = CommandType.Text
        Dim InsertCommand As New SqliteCommand("Insert into " & TableName & "([IssueSeverity],[IssueSeverityDsc],[IssueSeverityFullDsc],[IssueSeverityImportance],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueSeverity,@IssueSeverityDsc,@IssueSeverityFullDsc,@IssueSeverityImportance,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", SyncDatabaseConnection.Connection, Transaction)
        InsertCommand.CommandType = CommandType.Text
        Try
          For Each IssueSeverityModel As IssueSeverityModel In IssueSeverityModels
            Dim RecordExists As Boolean = False
            PrimaryKeyCommand.Parameters.Clear()
            ' Guids are stored and matched as their default string form, the same form ReadLookup
            ' parses and the lookup predicates compare against.
            PrimaryKeyCommand.Parameters.AddWithValue("@IssueSeverity", IssueSeverityModel.IssueSeverity.ToString)
            Try
              Using sdr As SqliteDataReader = Await PrimaryKeyCommand.ExecuteReaderAsync
                ' Any returned row means the key already exists; the row's contents are not read.
                While sdr.Read
                  RecordExists = True
                End While
              End Using
            Catch ex As Exception
              ServerReply.Success = False
              ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(PrimaryKeyCommand)
              Return ServerReply
            End Try

            If RecordExists Then
              ' The UPDATE leaves RecordDeleted untouched, so a row marked deleted locally stays
              ' marked after an update.
              UpdateCommand.Parameters.Clear()
              Try
                UpdateCommand.Parameters.AddWithValue("@IssueSeverity", IssueSeverityModel.IssueSeverity.ToString)
                UpdateCommand.Parameters.AddWithValue("@IssueSeverityDsc", IssueSeverityModel.IssueSeverityDsc)
                UpdateCommand.Parameters.AddWithValue("@IssueSeverityFullDsc", IssueSeverityModel.IssueSeverityFullDsc)
                UpdateCommand.Parameters.AddWithValue("@IssueSeverityImportance", IssueSeverityModel.IssueSeverityImportance)
                UpdateCommand.Parameters.AddWithValue("@Archive", IssueSeverityModel.Archive)
                ' When RecordInSync is True the row matches the server, so ModifiedDateTime is
                ' cleared and LastSyncDateTime becomes local now. Otherwise the row is stamped as
                ' modified now and keeps the model's own LastSyncDateTime. Both are written as
                ' text in the pattern year-month-day hour:minute:second.millisecond.
                If RecordInSync Then
                  UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                Else
                  UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                  UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", IssueSeverityModel.LastSyncDateTime))
                End If
                Await UpdateCommand.ExecuteNonQueryAsync()
              Catch ex As Exception
                ServerReply.Success = False
                ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                Return ServerReply
              End Try
            Else
              Try
                InsertCommand.Parameters.Clear()
                InsertCommand.Parameters.AddWithValue("@IssueSeverity", IssueSeverityModel.IssueSeverity.ToString)
                InsertCommand.Parameters.AddWithValue("@IssueSeverityDsc", IssueSeverityModel.IssueSeverityDsc)
                InsertCommand.Parameters.AddWithValue("@IssueSeverityFullDsc", IssueSeverityModel.IssueSeverityFullDsc)
                InsertCommand.Parameters.AddWithValue("@IssueSeverityImportance", IssueSeverityModel.IssueSeverityImportance)
                InsertCommand.Parameters.AddWithValue("@Archive", IssueSeverityModel.Archive)
                ' Same timestamp rules as the update branch. New rows always start with
                ' RecordDeleted = 0, which is set in the INSERT text.
                If RecordInSync Then
                  InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                Else
                  InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                  InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", IssueSeverityModel.LastSyncDateTime))
                End If
                Await InsertCommand.ExecuteNonQueryAsync()
              Catch ex As Exception
                ServerReply.Success = False
                ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                Return ServerReply
              End Try
            End If
          Next
        Catch ex As Exception
          ServerReply.Success = False
          ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ' Errors escaping the inner handlers are reported with the connection string instead of
          ' a command dump.
          ServerReply.ErrorContext.AdditionalInformation = "Connection String : " & SyncDatabaseConnection.Connection.ConnectionString
          Return ServerReply
        End Try
        ' Reached only when every model was written; all earlier returns skip this commit.
        Transaction.Commit()
      End Using
    End Using
    Return ServerReply
  End Function

  ' Sync Function
  Public Async Function DeleteIssueSeverityToSyncAsync(RecordInSync As Boolean, IssueSeverity As Guid) As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext()

    ' Table name Is dependant on use master database
    Dim TableName As String = "tblIssueSeverity"
    If UseMasterDatabase Then TableName &= "Master"

    Using SyncDatabaseConnection As New DatabaseConnection
      Using Transaction As SqliteTransaction = SyncDatabaseConnection.Connection.BeginTransaction(True)
        If RecordInSync Then
          Using SQLiteCommand As New SqliteCommand("Delete from " & TableName & " where [IssueSeverity] = @IssueSeverity", SyncDatabaseConnection.Connection, Transaction)
            SQLiteCommand.CommandType = CommandType.Text
            Try
              SQLiteCommand.Parameters.AddWithValue("@IssueSeverity", IssueSeverity.ToString)
              Await SQLiteCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              ServerReply.Success = False
              ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
            End Try
          End Using
        Else
          Using SQLiteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueSeverity] = @IssueSeverity", SyncDatabaseConnection.Connection, Transaction)
            SQLiteCommand.CommandType = CommandType.Text
            Try
              SQLiteCommand.Parameters.AddWithValue("@IssueSeverity", IssueSeverity.ToString)
              Await SQLiteCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              ServerReply.Success = False
              ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
            End Try
          End Using
        End If
        Transaction.Commit()
      End Using
    End Using
    Return ServerReply
  End Function

  ''' <summary>
  ''' Batch version of DeleteIssueSeverityToSyncAsync. The Guids are embedded as quoted literals in
  ''' one IN list, so the whole batch is a single statement. For example, two Guids give IN
  ''' ('g1','g2'). With an empty list the text between the parentheses is empty.
  ''' </summary>
  Public Async Function DeleteIssueSeverityListToSyncAsync(RecordInSync As Boolean, syncIssueSeverityGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext()

    ' Table name Is dependant on use master database
    Dim TableName As String = "tblIssueSeverity"
    If UseMasterDatabase Then TableName &= "Master"

    ' Create statement for appropriate sns
    Dim IssueSeveritySNs As String = ""
    For Each AddIssueSeverity In syncIssueSeverityGuids
      ' The comma goes before each item except the first, so there is never a trailing comma.
      If IssueSeveritySNs <> "" Then IssueSeveritySNs &= ","
      IssueSeveritySNs &= "'" & AddIssueSeverity.ToString & "'"
    Next

    Using SyncDatabaseConnection As New DatabaseConnection
      Using Transaction As SqliteTransaction = SyncDatabaseConnection.Connection.BeginTransaction(True)
        If RecordInSync Then
          Using SQLiteCommand As New SqliteCommand("Delete from " & TableName & " where [IssueSeverity] In (" & IssueSeveritySNs & ")", SyncDatabaseConnection.Connection, Transaction)
            SQLiteCommand.CommandType = CommandType.Text
            Try
              Await SQLiteCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              ServerReply.Success = False
              ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
            End Try
          End Using
        Else
          Using SQLiteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueSeverity] In (" & IssueSeveritySNs & ")", SyncDatabaseConnection.Connection, Transaction)
            SQLiteCommand.CommandType = CommandType.Text
            Try
              Await SQLiteCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              ServerReply.Success = False
              ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
            End Try
          End Using
        End If
        Transaction.Commit()
      End Using
    End Using

    Return ServerReply
  End Function


  'Web Services and Online Lookup Methods
  Public Async Function IssueSeverityLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKIssueSeverityModel))
    Dim ServerReply As New ServerLKModelListReplyContext(Of LKIssueSeverityModel)
    Dim ServerSideModelList As New List(Of LKIssueSeverityModel)

    ' Table name Is dependant on use master database
    Dim TableName As String = "tblIssueSeverity"
    If UseMasterDatabase Then TableName &= "Master"

    ' Create SQL
    Dim SQLStmt As String = ""

    ' Set list of orders
    Dim OrderList = GetLookupListSortOrder()
    ' Columns are qualified with the table name, so predicates and orderings passed in must use
    ' the same table name that UseMasterDatabase selects.
    If OrderList = "" Then OrderList = "order by " & TableName & ".IssueSeverityDsc"

    SQLStmt = LookupSQL()

    If Predicate = "" Then
      SQLStmt &= " where " & TableName & ".RecordDeleted = 0 " & OrderList
    Else
      ' The parentheses keep an OR inside the predicate from escaping the deleted-row filter. For
      ' example, "a OR b" becomes "where (a OR b) and tbl.RecordDeleted = 0".
      SQLStmt &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderList
    End If

    Using SyncDatabaseConnection As New DatabaseConnection
      Using SQLiteCommand As New SqliteCommand(SQLStmt, SyncDatabaseConnection.Connection)
        Try
          SQLiteCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await SQLiteCommand.ExecuteReaderAsync
            While sdr.Read
              ServerSideModelList.Add(ReadLookup(sdr))
            End While
          End Using

          ServerReply.ModelList = ServerSideModelList
          Return ServerReply
        Catch ex As Exception
          ServerReply.Success = False
          ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
          Return ServerReply
        End Try
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reuses the list lookup with a primary key predicate. When no row matches, Model is Nothing and
  ''' Success stays True, so callers must check for Nothing separately from errors.
  ''' </summary>
  Public Async Function IssueSeverityLookupItemAsync(IssueSeverity As Guid) As Task(Of ServerLKModelReplyContext(Of LKIssueSeverityModel))
    Dim ServerReply As New ServerLKModelReplyContext(Of LKIssueSeverityModel)

    ' Table name is dependant on use master database
    Dim TableName As String = If(UseMasterDatabase, "tblIssueSeverityMaster", "tblIssueSeverity")

    ' The Guid is formatted in its default string form, the same form the sync methods store, so
    ' the text comparison matches.
    Dim ListServerReply As ServerLKModelListReplyContext(Of LKIssueSeverityModel) = Await IssueSeverityLookupAsync(String.Format(TableName & ".IssueSeverity = '{0}'", IssueSeverity))
    If ListServerReply.Success Then

      ServerReply.Model = ListServerReply.ModelList.FirstOrDefault
    Else
      ServerReply.SetError(ListServerReply.ErrorContext, "")
    End If

    Return ServerReply
  End Function

  'Server interface
  Public Async Function GetIssueSeverityModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of IssueSeverityModel))
    ' Booleans format as True/False, so the defaults produce
    ' "IncludeArchive=False&Offset=0&Take=10000".
    Dim Predicate As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Return Await GetModelListAsync(Of IssueSeverityModel)("IssueSeverity/GetIssueSeverityModelList", Predicate).ConfigureAwait(False)
  End Function

  Public Async Function GetIssueSeverityModelAsync(IssueSeverity As Guid) As Task(Of ServerModelReplyContext(Of IssueSeverityModel))
    Dim Predicate As String = String.Format("IssueSeverity={0}", IssueSeverity)
    Return Await GetModelAsync(Of IssueSeverityModel)("IssueSeverity", Predicate).ConfigureAwait(False)
  End Function

  Public Async Function UpdateIssueSeverityModelAsync(IssueSeverityModel As IssueSeverityModel) As Task(Of ServerReplyContext)
    Dim ServerReply As ServerReplyContext = Await UpdateModelAsync(Of IssueSeverityModel)("IssueSeverity", IssueSeverityModel).ConfigureAwait(False)
    ' Changes are accepted only after a successful save, so a failed save leaves the model still
    ' marked as changed for a retry.
    If ServerReply.Success Then IssueSeverityModel.AcceptAllChanges()
    Return ServerReply
  End Function

  ''' <summary>
  ''' Sends only models that are added, modified or deleted, and accepts changes on exactly those
  ''' after success. An empty input list returns a new default reply without contacting the server.
  ''' A non-empty list with no changed models still makes the call, with an empty list.
  ''' </summary>
  Public Async Function UpdateIssueSeverityModelListAsync(IssueSeverityModels As List(Of IssueSeverityModel)) As Task(Of ServerReplyContext)
    If IssueSeverityModels.Count > 0 Then
      Dim SaveModels As List(Of IssueSeverityModel) = (From m In IssueSeverityModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
      Dim ServerReply As ServerReplyContext = Await UpdateModelListAsync(Of IssueSeverityModel)("IssueSeverity", SaveModels).ConfigureAwait(False)
      If ServerReply.Success = True Then
        For Each savedrecord In SaveModels
          savedrecord.AcceptAllChanges()
        Next
      End If
      Return ServerReply
    End If

    Return New ServerReplyContext
  End Function

  Public Async Function GetIssueSeverityToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of IssueSeverityModel))

    ' All paging, owner and split-mode handling is done by the inherited GetToSyncAsync using the
    ' "IssueSeverity" resource name.
    Return Await GetToSyncAsync(Of IssueSeverityModel)("IssueSeverity", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function

  Public Async Function UpdateIssueSeverityToSyncAsync(RecordInSync As Boolean, IssueSeverityModel As IssueSeverityModel) As Task(Of ServerReplyContext)
    ' Wrapping the single model in a list keeps one code path for lookup, upsert, timestamps and
    ' transaction handling.
    Return Await UpdateIssueSeverityListToSyncAsync(RecordInSync, New List(Of IssueSeverityModel) From {IssueSeverityModel})
  End Function

End Class
