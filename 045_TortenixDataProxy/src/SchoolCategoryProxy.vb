' Keeps a local SQLite table of school categories in step with a server and answers category
' lookups from that table. Server reads, updates and sync fetches go through the inherited list,
' get, update and to-sync helpers, each given the "SchoolCategory" endpoint and a query string.
' Every local method first calls ValidateLocalTable, which builds or rebuilds the table when
' needed. The local methods then run SQL on the shared LocalDatabase connection. The
' UseMasterDatabase flag picks between tblSchoolCategory and tblSchoolCategoryMaster, and each
' method works out that name again for itself. Local SQL failures are caught and returned in the
' reply's ErrorContext, together with the command text.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Public Class SchoolCategoryProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Runs the base constructor with no API key set.
  ''' </summary>
  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' VB still calls the parameterless base constructor implicitly before the key is stored on the
  ''' inherited APIKey property.
  ''' </summary>
  Public Sub New(ByVal APIKey As String)
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Checks that the local table exists at schema version 1, and drops and recreates it if not.
  ''' ReplyObject stays True when the table was already current or already checked, and becomes
  ''' False when the table was just created, so callers know it starts empty. Example: there is no
  ''' tblSyncTables row (version -1) and no table, so the table is created, a row with version 1 is
  ''' inserted, and False comes back. With version 1 and an existing table, nothing is run and True
  ''' comes back.
  ''' </summary>
  Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    ValidateLocalTable = New ServerObjectReplyContext(Of Boolean)() With {
      .ReplyObject = True
    }
    Dim LocalTableName As String = "tblSchoolCategory"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If
    ' ValidatedObjectList caches names already checked, so the schema work runs at most once per
    ' table name while that list lives.
    If Not DataProxy.LocalDatabase.ValidatedObjectList.Contains(LocalTableName) Then
      ' This is the schema version recorded in tblSyncTables. Changing it makes every local copy
      ' whose stored number differs drop and rebuild the table.
      Dim NewVersionNo As Integer = 1
      Dim LocalVersionNoReply As ServerObjectReplyContext(Of Integer) = DataProxy.LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
      If Not LocalVersionNoReply.Success Then
        ' Carries the version lookup's failure over into a Boolean reply whose value is False.
        ValidateLocalTable = LocalVersionNoReply.asServerObjectReplyContext(Of Boolean)(False)
        Exit Function
      End If
      Dim TableExistsReply As ServerObjectReplyContext(Of Boolean) = DataProxy.LocalDatabase.TableExists(LocalTableName)
      If Not TableExistsReply.Success Then
        Return TableExistsReply
      End If
      ' The table is kept only when the stored version matches and the table exists. Either
      ' condition failing leads to a rebuild.
      If Not (
        (LocalVersionNoReply.ReplyObject = NewVersionNo) AndAlso
        TableExistsReply.ReplyObject
      ) Then
        If TableExistsReply.ReplyObject Then
          ' Dropping discards every local row, including ones still marked with a ModifiedDateTime
          ' or RecordDeleted that were not yet sent to the server.
          Dim LocalDropReply As ServerReplyContext = DataProxy.LocalDatabase.ExecuteLocalSQL($"Drop table {LocalTableName}")
          If Not LocalDropReply.Success Then
            ValidateLocalTable.Success = False
            ValidateLocalTable.ErrorContext = LocalDropReply.ErrorContext
            Exit Function
          End If
        End If
        Dim LocalCreateTableSQL As New System.Text.StringBuilder
        LocalCreateTableSQL.AppendLine($"CREATE TABLE {LocalTableName}(")
        ' The key is stored as the text form of a Guid. ReadLookup parses it back, and every query
        ' compares against Guid.ToString output.
        LocalCreateTableSQL.AppendLine("  [SchoolCategory] [text]  Not NULL Primary Key, ")
        LocalCreateTableSQL.AppendLine("  [SchoolCategoryDsc] [nvarchar]  Not NULL, ")
        LocalCreateTableSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        LocalCreateTableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        LocalCreateTableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        LocalCreateTableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim LocalCreateReply = DataProxy.LocalDatabase.ExecuteLocalSQL(LocalCreateTableSQL.ToString)
        If Not LocalCreateReply.Success Then
          ValidateLocalTable.Success = False
          ValidateLocalTable.ErrorContext = LocalCreateReply.ErrorContext
          Exit Function
        End If
        ' A version of -1 means tblSyncTables has no row for this table name, so one is inserted.
        ' Any other value means a row exists and is updated.
        If LocalVersionNoReply.ReplyObject = -1 Then
          LocalCreateReply = DataProxy.LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{LocalTableName}',{NewVersionNo})")
          If Not LocalCreateReply.Success Then
            ValidateLocalTable.Success = False
            ValidateLocalTable.ErrorContext = LocalCreateReply.ErrorContext
            Exit Function
          End If
        Else
          LocalCreateReply = DataProxy.LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={NewVersionNo} where TableName = '{LocalTableName}'")
          If Not LocalCreateReply.Success Then
            ValidateLocalTable.Success = False
            ValidateLocalTable.ErrorContext = LocalCreateReply.ErrorContext
            Exit Function
          End If
        End If
        ' Marks the table as freshly built. GetSchoolCategoryToSyncAsync passes this flag on to
        ' the sync fetch.
        ValidateLocalTable.ReplyObject = False
      End If
      ' Reached only when every step succeeded, because each failure exits earlier. A failed
      ' validation is therefore retried on the next call.
      DataProxy.LocalDatabase.ValidatedObjectList.Add(LocalTableName)
    End If
  End Function

  ''' <summary>
  ''' Maps one reader row to a lookup model. Guid.Parse throws if the stored key text is not a Guid,
  ''' and callers catch that inside their reader loops.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKSchoolCategoryModel
    ReadLookup = New LKSchoolCategoryModel With {
      .SchoolCategory = Guid.Parse(sdr.Item("SchoolCategory")),
      .SchoolCategoryDsc = sdr.Item("SchoolCategoryDsc"),
      .Archive = sdr.Item("Archive")
    }
  End Function

  ''' <summary>
  ''' Returns an unfiltered select with no trailing clause, so callers can append a where and order
  ''' by directly.
  ''' </summary>
  Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
    Dim LocalTableName As String = "tblSchoolCategory"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If
    Return $"Select * from {LocalTableName}"
  End Function

  ''' <summary>
  ''' Passes paging to the server as a query string, for example
  ''' IncludeArchive=True&amp;Offset=0&amp;Take=50.
  ''' </summary>
  Public Async Function GetSchoolCategoryListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolCategoryModel))
    Dim CmdParam As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of SchoolCategoryModel)("SchoolCategory/GetSchoolCategoryListAsync", CmdParam, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' The Guid is written in its default hyphenated form.
  ''' </summary>
  Public Async Function GetSchoolCategoryAsync(ByVal SchoolCategory As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of SchoolCategoryModel))
    Dim CmdParam As String = $"SchoolCategory={SchoolCategory}"
    Return Await GetAsync(Of SchoolCategoryModel)("SchoolCategory", CmdParam, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' AcceptAllChanges runs only after a successful update, so a failed update leaves the model's
  ''' change state untouched for a retry.
  ''' </summary>
  Public Async Function UpdateSchoolCategoryAsync(ByVal SchoolCategoryModel As SchoolCategoryModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim Reply As ServerReplyContext = Await UpdateAsync(Of SchoolCategoryModel)("SchoolCategory", SchoolCategoryModel, UseMaster).ConfigureAwait(False)
    If Reply.Success Then
      SchoolCategoryModel.AcceptAllChanges()
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Validates the local table before fetching. Its ReplyObject, which is False right after a
  ''' rebuild, goes to GetToSyncAsync. On failure an empty reply carrying only the error is returned
  ''' and no server call is made.
  ''' </summary>
  Public Async Function GetSchoolCategoryToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncSchoolCategoryModel))
    Dim LocalTableValidationReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If LocalTableValidationReply.Success Then
      Return Await GetToSyncAsync(Of syncSchoolCategoryModel)("SchoolCategory", LocalTableValidationReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim Reply As New ServerLKModelListReplyContext(Of syncSchoolCategoryModel)
      Reply.SetError(LocalTableValidationReply.ErrorContext, "")
      Return Reply
    End If
  End Function

  ''' <summary>
  ''' Wraps the single model in a one-element list so it goes through the same upsert path.
  ''' </summary>
  Public Async Function UpdateSchoolCategoryToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncSchoolCategoryModel As syncSchoolCategoryModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Return Await UpdateSchoolCategoryListToSyncAsync(RecordInSync, New List(Of syncSchoolCategoryModel) From {syncSchoolCategoryModel}, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Upserts each model into the local table. When RecordInSync is True, ModifiedDateTime is
  ''' cleared and LastSyncDateTime is set to now, marking the row as matching the server. When it is
  ''' False, ModifiedDateTime is set to now to flag a pending local change, and the model's own
  ''' LastSyncDateTime is kept. No transaction wraps the loop, so rows written before a failure stay
  ''' written.
  ''' </summary>
  Public Async Function UpdateSchoolCategoryListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncSchoolCategoryModels As List(Of syncSchoolCategoryModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim LocalTableValidationReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not LocalTableValidationReply.Success Then
      Return LocalTableValidationReply.ToServerReplyContext
    End If
    Dim LocalTableName As String = "tblSchoolCategory"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If
    ' The three commands are built once and reused for every row, with their parameters cleared
    ' before each use.
    Dim LocalSelectCommand As New SqliteCommand($"Select [SchoolCategory] from {LocalTableName} where SchoolCategory = @SchoolCategory", LocalDatabase.LocalDatabaseConnection)
    LocalSelectCommand.CommandType = System.Data.CommandType.Text
    ' RecordDeleted is not in the SET list, so updating a soft-deleted row leaves it hidden from
    ' lookups.
    Dim LocalUpdateCommand As New SqliteCommand($"Update {LocalTableName} Set [SchoolCategory] = @SchoolCategory,[SchoolCategoryDsc] = @SchoolCategoryDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SchoolCategory]= @SchoolCategory", LocalDatabase.LocalDatabaseConnection)
    LocalUpdateCommand.CommandType = System.Data.CommandType.Text
    ' New rows always start with RecordDeleted = 0.
    Dim LocalInsertCommand As New SqliteCommand($"Insert into {LocalTableName}([SchoolCategory],[SchoolCategoryDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SchoolCategory,@SchoolCategoryDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    LocalInsertCommand.CommandType = System.Data.CommandType.Text
    Dim ExecReply As New ServerReplyContext
    Try
      For Each syncSchoolCategory In syncSchoolCategoryModels
        Dim ExistsInLocalDatabase As Boolean = False
        ' A new database is assumed empty, so the existence query is skipped and every row is
        ' inserted. A Guid that appears twice in the list then hits the primary key.
        If DataProxy.LocalDatabase.IsNewDatabase Then
          ExistsInLocalDatabase = False
        Else
          LocalSelectCommand.Parameters.Clear()
          LocalSelectCommand.Parameters.AddWithValue("@SchoolCategory", syncSchoolCategory.SchoolCategory.ToString)
          Try
            Using sdr As SqliteDataReader = Await LocalSelectCommand.ExecuteReaderAsync
              ' Any returned row counts as a match, and the primary key allows at most one.
              Do While sdr.Read
                ExistsInLocalDatabase = True
              Loop
            End Using
          Catch ex As Exception
            ExecReply.Success = False
            ExecReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ExecReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalSelectCommand)
            Return ExecReply
          End Try
        End If
        If ExistsInLocalDatabase Then
          LocalUpdateCommand.Parameters.Clear()
          Try
            LocalUpdateCommand.Parameters.AddWithValue("@SchoolCategory", syncSchoolCategory.SchoolCategory.ToString)
            LocalUpdateCommand.Parameters.AddWithValue("@SchoolCategoryDsc", syncSchoolCategory.SchoolCategoryDsc)
            LocalUpdateCommand.Parameters.AddWithValue("@Archive", syncSchoolCategory.Archive)
            If RecordInSync Then
              LocalUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              ' Timestamps are stored as text to the minute, with seconds dropped.
              LocalUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
            Else
              LocalUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
              LocalUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{syncSchoolCategory.LastSyncDateTime:yyyy-MM-dd HH:mm}")
            End If
            Await LocalUpdateCommand.ExecuteNonQueryAsync
          Catch ex As Exception
            ExecReply.Success = False
            ExecReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ExecReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalUpdateCommand)
            Return ExecReply
          End Try
        Else
          Try
            LocalInsertCommand.Parameters.Clear()
            LocalInsertCommand.Parameters.AddWithValue("@SchoolCategory", syncSchoolCategory.SchoolCategory.ToString)
            LocalInsertCommand.Parameters.AddWithValue("@SchoolCategoryDsc", syncSchoolCategory.SchoolCategoryDsc)
            LocalInsertCommand.Parameters.AddWithValue("@Archive", syncSchoolCategory.Archive)
            If RecordInSync Then
              LocalInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              LocalInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
            Else
              LocalInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
              LocalInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{syncSchoolCategory.LastSyncDateTime:yyyy-MM-dd HH:mm}")
            End If
            Await LocalInsertCommand.ExecuteNonQueryAsync
          Catch ex As Exception
            ExecReply.Success = False
            ExecReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ExecReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalInsertCommand)
            ' Unlike the select and update branches, an insert failure leaves the loop instead of
            ' returning. Control then passes through Finally to the final Return with the error
            ' set.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ExecReply.Success = False
      ExecReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      ' Failures outside the per-command handlers are reported with the connection string, because
      ' no single command text applies to them.
      ExecReply.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
    Finally
      ' Runs on every exit, including the early Returns inside the loop, so all three commands are
      ' always disposed.
      LocalSelectCommand.Dispose()
      LocalUpdateCommand.Dispose()
      LocalInsertCommand.Dispose()
    End Try
    Return ExecReply
  End Function

  ''' <summary>
  ''' When RecordInSync is True, the row is removed outright. When it is False, RecordDeleted is set
  ''' to 1, which keeps the row for a later sync but hides it from both lookup methods. Matching no
  ''' row raises no error.
  ''' </summary>
  Public Async Function DeleteSchoolCategoryToSyncAsync(ByVal RecordInSync As Boolean, ByVal SchoolCategory As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim LocalTableValidationReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not LocalTableValidationReply.Success Then
      Return LocalTableValidationReply.ToServerReplyContext
    End If
    Dim LocalTableName As String = "tblSchoolCategory"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If
    Dim Reply As New ServerReplyContext
    If RecordInSync Then
      Dim LocalDeleteCommand As New SqliteCommand($"Delete from {LocalTableName} where [SchoolCategory] = @SchoolCategory", LocalDatabase.LocalDatabaseConnection)
      Try
        LocalDeleteCommand.CommandType = System.Data.CommandType.Text
        LocalDeleteCommand.Parameters.AddWithValue("@SchoolCategory", SchoolCategory.ToString)
        Await LocalDeleteCommand.ExecuteNonQueryAsync
      Catch ex As Exception
        Reply.Success = False
        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalDeleteCommand)
      Finally
        If LocalDeleteCommand IsNot Nothing Then
          LocalDeleteCommand.Dispose()
        End If
      End Try
    Else
      Dim LocalDeleteCommand As New SqliteCommand($"Update {LocalTableName} Set RecordDeleted = 1 where [SchoolCategory] = @SchoolCategory", LocalDatabase.LocalDatabaseConnection)
      Try
        LocalDeleteCommand.CommandType = System.Data.CommandType.Text
        LocalDeleteCommand.Parameters.AddWithValue("@SchoolCategory", SchoolCategory.ToString)
        Await LocalDeleteCommand.ExecuteNonQueryAsync
      Catch ex As Exception
        Reply.Success = False
        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalDeleteCommand)
      Finally
        If LocalDeleteCommand IsNot Nothing Then
          LocalDeleteCommand.Dispose()
        End If
      End Try
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Does the same as the single delete, but for many keys in one statement, using an IN list built
  ''' inline.
  ''' </summary>
  Public Async Function DeleteSchoolCategoryListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncSchoolCategoryGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim LocalTableValidationReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not LocalTableValidationReply.Success Then
      Return LocalTableValidationReply.ToServerReplyContext
    End If
    Dim LocalTableName As String = "tblSchoolCategory"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If
    Dim GuidList As String = ""
    ' Builds a comma-separated list of quoted Guid strings, for example two keys give
    ' 'a-guid','b-guid'. Only Guid.ToString output is placed into the SQL.
    For Each G In syncSchoolCategoryGuids
      If Not GuidList = "" Then
        GuidList &= ","
      End If
      GuidList &= $"'{G.ToString}'"
    Next
    Dim Reply As New ServerReplyContext
    If RecordInSync Then
      Dim LocalDeleteCommand As New SqliteCommand($"Delete from {LocalTableName} where [SchoolCategory] In ({GuidList})", LocalDatabase.LocalDatabaseConnection)
      Try
        LocalDeleteCommand.CommandType = System.Data.CommandType.Text
        Await LocalDeleteCommand.ExecuteNonQueryAsync
      Catch ex As Exception
        Reply.Success = False
        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalDeleteCommand)
      Finally
        If LocalDeleteCommand IsNot Nothing Then
          LocalDeleteCommand.Dispose()
        End If
      End Try
    Else
      Dim LocalDeleteCommand As New SqliteCommand($"Update {LocalTableName} Set RecordDeleted = 1 where [SchoolCategory] In ({GuidList})", LocalDatabase.LocalDatabaseConnection)
      Try
        LocalDeleteCommand.CommandType = System.Data.CommandType.Text
        Await LocalDeleteCommand.ExecuteNonQueryAsync
      Catch ex As Exception
        Reply.Success = False
        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalDeleteCommand)
      Finally
        If LocalDeleteCommand IsNot Nothing Then
          LocalDeleteCommand.Dispose()
        End If
      End Try
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Returns all rows that are not soft-deleted, optionally narrowed by a raw SQL predicate.
  ''' Sorting uses the base class's GetLookupListSortOrder, or by description when that is empty.
  ''' Example: Predicate "Archive = 0" yields Select * from tblSchoolCategory where (Archive = 0)
  ''' and tblSchoolCategory.RecordDeleted = 0 order by tblSchoolCategory.SchoolCategoryDsc.
  ''' </summary>
  Public Async Function SchoolCategoryLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKSchoolCategoryModel))
    Dim Reply As New ServerLKModelListReplyContext(Of LKSchoolCategoryModel)
    Dim LocalTableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim LocalTableName As String = "tblSchoolCategory"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If
    ' Only Success matters here. Whether the table was just rebuilt is ignored, and a fresh table
    ' simply returns no rows.
    If LocalTableValidation.Success Then
      Dim WhereClause As String = ""
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = $"order by {LocalTableName}.SchoolCategoryDsc"
      End If
      WhereClause = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        WhereClause &= $" where {LocalTableName}.RecordDeleted = 0 {sortOrder}"
      Else
        ' The parentheses keep an OR inside the caller's predicate from bypassing the
        ' RecordDeleted filter. The predicate is inserted as text and must be valid SQLite over
        ' this table's columns.
        WhereClause &= $" where ({Predicate}) and {LocalTableName}.RecordDeleted = 0 {sortOrder}"
      End If
      Dim LocalCommand As New SqliteCommand(WhereClause, LocalDatabase.LocalDatabaseConnection)
      Try
        LocalCommand.CommandType = System.Data.CommandType.Text
        Using sdr As SqliteDataReader = Await LocalCommand.ExecuteReaderAsync
          Do While sdr.Read
            ' A row whose key fails to parse throws mid-loop. The reply is then marked failed, but
            ' the models already added stay in ModelList.
            Reply.ModelList.Add(ReadLookup(sdr))
          Loop
        End Using
        Return Reply
      Catch ex As Exception
        Reply.Success = False
        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalCommand)
        Return Reply
      Finally
        If LocalCommand IsNot Nothing Then
          LocalCommand.Dispose()
        End If
      End Try
    Else
      Reply.Success = False
      Reply.ErrorContext = LocalTableValidation.ErrorContext
      Return Reply
    End If
  End Function

  ''' <summary>
  ''' Fetches one category that is not soft-deleted, by key. When nothing matches, Model is never
  ''' assigned and the reply is still returned as it was constructed.
  ''' </summary>
  Public Async Function SchoolCategoryLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKSchoolCategoryModel))
    Dim LocalTableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not LocalTableValidation.Success Then
      Return New ServerLKModelReplyContext(Of LKSchoolCategoryModel) With {.Success = False, .ErrorContext = LocalTableValidation.ErrorContext}
    End If
    Dim LocalTableName As String = "tblSchoolCategory"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If
    Dim Reply As New ServerLKModelReplyContext(Of LKSchoolCategoryModel)
    ' The Guid is inlined as a quoted string to match the stored text key, and the RecordDeleted
    ' filter hides soft-deleted rows.
    Dim LocalCommand As New SqliteCommand($"{LookupSQL(UseMasterDatabase)} where SchoolCategory = '{ID.ToString}' and {LocalTableName}.RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
    Try
      LocalCommand.CommandType = System.Data.CommandType.Text
      Using sdr As SqliteDataReader = Await LocalCommand.ExecuteReaderAsync
        ' The loop keeps the last row read, and the primary key guarantees at most one.
        Do While sdr.Read
          Reply.Model = ReadLookup(sdr)
        Loop
      End Using
      Return Reply
    Catch ex As Exception
      Reply.Success = False
      Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalCommand)
      Return Reply
    Finally
      If LocalCommand IsNot Nothing Then
        LocalCommand.Dispose()
      End If
    End Try
  End Function

End Class
