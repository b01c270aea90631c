' Keeps a local SQLite table of report technique records in step with a server, and reads lookup
' lists from that table. Server calls send a route and a query string or model through the base
' class's GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers. Every local method first
' calls ValidateLocalTable, which builds or rebuilds the table when its recorded version is not 1
' and caches the table name so the check runs once per name. The UseMaster flag switches each
' local operation to the same name with "Master" appended. Sync writes insert or update rows and
' stamp their times, deletes either remove rows or set RecordDeleted, and lookups skip rows whose
' flag is set.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class ReportTechniqueProxy
 Inherits TortenixBaseProxy

 Public Sub New()
 End Sub

 ''' <summary>
 ''' Stores the key in the inherited APIKey property; the parameterless constructor leaves it unset.
 ''' </summary>
 Public Sub New(APIKey As String)
  Me.APIKey = APIKey
 End Sub

 ''' <summary>
 ''' Ensures the local table exists at version 1. ReplyObject stays True when the table was already
 ''' valid or was cached earlier, and becomes False only when the table was just dropped and
 ''' recreated. GetReportTechniqueToSyncAsync passes that flag on to the server sync call. Any
 ''' failed step returns Success False with the failing call's ErrorContext and does not cache the
 ''' name.
 ''' </summary>
 Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
  Dim retCtx As New ServerObjectReplyContext(Of Boolean)

  retCtx.ReplyObject = True
  Dim TableName As String = "tblReportTechnique"
  If UseMasterDatabase Then
   TableName &= "Master"
  End If

  ' Once a name is in ValidatedObjectList, later calls skip all database work and return True, so
  ' a table changed outside this method is not checked again.
  If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
   Dim expectedVersionNo As Integer = 1
   ' The insert branch further down treats -1 as the version reply when tblSyncTables has no entry
   ' for this table.
   Dim localVersionReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
   If Not localVersionReply.Success Then
    Return localVersionReply.AsServerObjectReplyContext(False)
   End If
   Dim tableExistsCtx As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
   If Not tableExistsCtx.Success Then
    Return tableExistsCtx
   End If
   ' Example: version 1 with the table present skips the rebuild; version 0, version -1, or a
   ' missing table all lead to a rebuild.
   If (localVersionReply.ReplyObject <> expectedVersionNo) OrElse (Not tableExistsCtx.ReplyObject) Then
    'update local object if needed.
    If tableExistsCtx.ReplyObject Then
     ' Dropping discards every local row; the False reply set at the end of this branch tells the
     ' caller the table is freshly empty.
     Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
     If Not DropReply.Success Then
      retCtx.Success = False
      retCtx.ErrorContext = DropReply.ErrorContext
      Return retCtx
     End If
    End If
    'Create table
    Dim TableSQL As New System.Text.StringBuilder
    ' Keys and categories are stored as GUID text. RecordDeleted holds the soft-delete flag,
    ' ModifiedDateTime is filled when a row is written with RecordInSync False, and
    ' LastSyncDateTime holds the minute-precision sync stamp.
    TableSQL.AppendLine("CREATE TABLE " & TableName & "(")
    TableSQL.AppendLine("  [ReportTechnique] [text]  Not NULL Primary Key, ")
    TableSQL.AppendLine("  [ReportTechniqueCategory] [text]  Not NULL, ")
    TableSQL.AppendLine("  [TechniqueDsc] [nvarchar]  Not NULL, ")
    TableSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
    TableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    TableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    TableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    Dim CreateReply = LocalDatabase.ExecuteLocalSQL(TableSQL.ToString)
    If Not CreateReply.Success Then
     retCtx.Success = False
     retCtx.ErrorContext = CreateReply.ErrorContext
     Return retCtx
    End If

    'create Index
    TableSQL = New Text.StringBuilder
    ' Serves the category filter and the default category ordering in the lookup methods.
    TableSQL.AppendLine("CREATE INDEX " & TableName & "_ReportTechniqueCategory On " & TableName & " (ReportTechniqueCategory)")
    CreateReply = LocalDatabase.ExecuteLocalSQL(TableSQL.ToString)
    If Not CreateReply.Success Then
     retCtx.Success = False
     retCtx.ErrorContext = CreateReply.ErrorContext
     Return retCtx
    End If

    'update control table
    If localVersionReply.ReplyObject = -1 Then
     CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
     If Not CreateReply.Success Then
      retCtx.Success = False
      retCtx.ErrorContext = CreateReply.ErrorContext
      Return retCtx
     End If
    Else
     CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
     If Not CreateReply.Success Then
      retCtx.Success = False
      retCtx.ErrorContext = CreateReply.ErrorContext
      Return retCtx
     End If
    End If
    ' Reached only after the drop, create, index and control-table steps have all succeeded.
    retCtx.ReplyObject = False
   End If
   ' Added only on success; every failure above returns earlier, so the next call tries the
   ' rebuild again.
   LocalDatabase.ValidatedObjectList.Add(TableName)
  End If
  Return retCtx

 End Function

 ''' <summary>
 ''' Maps the current reader row to a lookup model. Guid.Parse throws on text that is not a GUID,
 ''' and the exception is caught by the calling method's Try block. Shared, so callers invoke it
 ''' through the class name.
 ''' </summary>
 Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKReportTechniqueModel
  Dim Model As LKReportTechniqueModel
  Model = New LKReportTechniqueModel
  Model.ReportTechnique = Guid.Parse(sdr("ReportTechnique"))
  Model.ReportTechniqueCategory = Guid.Parse(sdr("ReportTechniqueCategory"))
  Model.TechniqueDsc = sdr("TechniqueDsc")
  Model.Archive = sdr("Archive")
  Return Model
 End Function

 ''' <summary>
 ''' Returns the select with no clause, so callers append " where ..." and an ordering.
 ''' </summary>
 Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
  Dim TableName As String = "tblReportTechnique"
  If UseMasterDatabase Then
   TableName &= "Master"
  End If
  Return "Select * from " & TableName
 End Function

 Public Async Function GetReportTechniqueListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ReportTechniqueModel))
  Dim UrlString As String
  ' Booleans format as True or False, so IncludeArchive True, Offset 0 and Take 50 give
  ' "IncludeArchive=True&Offset=0&Take=50".
  UrlString = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
  Return Await Me.GetListAsync(Of ReportTechniqueModel)("ReportTechnique/GetReportTechniqueListAsync", UrlString, UseMaster).ConfigureAwait(False)

 End Function

 Public Async Function GetReportTechniqueAsync(ReportTechnique As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelReplyContext(Of ReportTechniqueModel))
  Dim UrlString As String
  UrlString = String.Format("ReportTechnique={0}", ReportTechnique)
  ' The single-item call uses the bare "ReportTechnique" route, while the list calls add a method
  ' segment.
  Return Await Me.GetAsync(Of ReportTechniqueModel)("ReportTechnique", UrlString, UseMaster).ConfigureAwait(False)

 End Function

 Public Async Function GetReportTechniqueByReportTechniqueCategoryAsync(ReportTechniqueCategory As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ReportTechniqueModel))
  Dim UrlString As String
  UrlString = String.Format("ReportTechniqueCategory={0}", ReportTechniqueCategory)
  Return Await Me.GetListAsync(Of ReportTechniqueModel)("ReportTechnique/GetReportTechniqueByReportTechniqueCategoryAsync", UrlString, UseMaster).ConfigureAwait(False)

 End Function

 Public Async Function UpdateReportTechniqueAsync(ReportTechniqueModel As ReportTechniqueModel, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
  Dim retCtx As ServerReplyContext = Await UpdateAsync(Of ReportTechniqueModel)("ReportTechnique", ReportTechniqueModel, UseMaster).ConfigureAwait(False)
  If retCtx.Success Then
   ' Changes are accepted only on success, so a failed update leaves the model's pending changes
   ' in place for a retry.
   ReportTechniqueModel.AcceptAllChanges()
  End If
  Return retCtx

 End Function

 ''' <summary>
 ''' Validates the local table first and passes ReplyObject to GetToSyncAsync, False when the table
 ''' was just rebuilt. On validation failure it returns an empty list context carrying the
 ''' validation error.
 ''' </summary>
 Public Async Function GetReportTechniqueToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of syncReportTechniqueModel))
  Dim ValidateCtx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
  If ValidateCtx.Success Then
   Return Await GetToSyncAsync(Of syncReportTechniqueModel)("ReportTechnique", ValidateCtx.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
  Else
   Dim rCtx As New ServerLKModelListReplyContext(Of syncReportTechniqueModel)
   rCtx.SetError(ValidateCtx.ErrorContext, "")
   Return rCtx
  End If

 End Function

 Public Async Function UpdateReportTechniqueToSyncAsync(RecordInSync As Boolean, syncReportTechniqueModel As syncReportTechniqueModel, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
  ' Wraps the single model in a one-item list so both entry points share the same insert-or-update
  ' logic.
  Return Await UpdateReportTechniqueListToSyncAsync(RecordInSync, New List(Of syncReportTechniqueModel)({syncReportTechniqueModel}), UseMasterDatabase)
 End Function

 ''' <summary>
 ''' Writes each model into the local table, updating the row when its key exists and inserting it
 ''' otherwise. The three commands are built once and reused, and their parameters are cleared
 ''' before each item. An exception stops the loop; rows written for earlier items stay written,
 ''' because no transaction wraps the loop.
 ''' </summary>
 Public Async Function UpdateReportTechniqueListToSyncAsync(RecordInSync As Boolean, syncReportTechniqueModels As List(Of syncReportTechniqueModel), Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)

  Dim ValidateCtx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
  If Not ValidateCtx.Success Then
   Return ValidateCtx.ToServerReplyContext
  End If
  Dim TableName As String = "tblReportTechnique"
  If UseMasterDatabase Then
   TableName &= "Master"
  End If

  ' Keys are compared as Guid.ToString text, the same form the insert stores, so lookups and
  ' deletes that format GUIDs the same way find these rows.
  Dim RecordCheckCommand As New SqliteCommand("Select [ReportTechnique] from " & TableName & " where ReportTechnique = @ReportTechnique", LocalDatabase.LocalDatabaseConnection)
  RecordCheckCommand.CommandType = CommandType.Text
  Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set [ReportTechnique] = @ReportTechnique,[ReportTechniqueCategory] = @ReportTechniqueCategory,[TechniqueDsc] = @TechniqueDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportTechnique]= @ReportTechnique", LocalDatabase.LocalDatabaseConnection)
  UpdateCommand.CommandType = CommandType.Text
  Dim InsertCommand As New SqliteCommand("Insert into " & TableName & "([ReportTechnique],[ReportTechniqueCategory],[TechniqueDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportTechnique,@ReportTechniqueCategory,@TechniqueDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
  InsertCommand.CommandType = CommandType.Text

  Dim rCtx As New ServerReplyContext
  Try

   For Each syncReportTechniqueModel In syncReportTechniqueModels
    Dim RecordFound As Boolean = False
    ' On a new database the existence query is skipped, and every item goes to the insert branch.
    If LocalDatabase.IsNewDatabase Then
     RecordFound = False
    Else
     'check whether the record exists.
     RecordCheckCommand.Parameters.Clear()
     RecordCheckCommand.Parameters.AddWithValue("@ReportTechnique", syncReportTechniqueModel.ReportTechnique.ToString)
     Using RecordCheckReader As SqliteDataReader = Await RecordCheckCommand.ExecuteReaderAsync
      ' Any returned row marks the record as found; the primary key allows at most one.
      Do While RecordCheckReader.Read
       RecordFound = True
      Loop
     End Using
    End If

    If RecordFound Then
     'Update
     UpdateCommand.Parameters.Clear()
     UpdateCommand.Parameters.AddWithValue("@ReportTechnique", syncReportTechniqueModel.ReportTechnique.ToString)
     UpdateCommand.Parameters.AddWithValue("@ReportTechniqueCategory", syncReportTechniqueModel.ReportTechniqueCategory.ToString)
     UpdateCommand.Parameters.AddWithValue("@TechniqueDsc", syncReportTechniqueModel.TechniqueDsc)
     UpdateCommand.Parameters.AddWithValue("@Archive", syncReportTechniqueModel.Archive)
     ' RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime with the current
     ' time. False stamps ModifiedDateTime with the current time and keeps the model's own
     ' LastSyncDateTime. Both use the "yyyy-MM-dd HH:mm" pattern, so a time of 14:05:59 is stored
     ' as 14:05.
     If RecordInSync Then
      UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
      UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
     Else
      UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
      UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncReportTechniqueModel.LastSyncDateTime))
     End If
     Await UpdateCommand.ExecuteNonQueryAsync()
    Else
     'Insert
     InsertCommand.Parameters.Clear()
     ' The insert sets RecordDeleted to 0 in the SQL text, so every newly inserted row is visible
     ' to the lookups.
     InsertCommand.Parameters.AddWithValue("@ReportTechnique", syncReportTechniqueModel.ReportTechnique.ToString)
     InsertCommand.Parameters.AddWithValue("@ReportTechniqueCategory", syncReportTechniqueModel.ReportTechniqueCategory.ToString)
     InsertCommand.Parameters.AddWithValue("@TechniqueDsc", syncReportTechniqueModel.TechniqueDsc)
     InsertCommand.Parameters.AddWithValue("@Archive", syncReportTechniqueModel.Archive)
     If RecordInSync Then
      InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
      InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
     Else
      InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
      InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncReportTechniqueModel.LastSyncDateTime))
     End If
     Await InsertCommand.ExecuteNonQueryAsync
    End If
   Next
  Catch ex As Exception
   rCtx.Success = False
   rCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
   rCtx.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
  Finally
   ' Runs on success and on failure, so all three commands are disposed either way.
   RecordCheckCommand.Dispose()
   UpdateCommand.Dispose()
   InsertCommand.Dispose()
  End Try

  Return rCtx

 End Function

 ''' <summary>
 ''' RecordInSync True deletes the row outright; False only sets RecordDeleted so the lookups hide
 ''' it. A key with no matching row changes nothing and still returns success.
 ''' </summary>
 Public Async Function DeleteReportTechniqueToSyncAsync(RecordInSync As Boolean, ReportTechnique As Guid, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)

  Dim ValidateCtx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
  If Not ValidateCtx.Success Then
   Return ValidateCtx.ToServerReplyContext
  End If
  Dim TableName As String = "tblReportTechnique"
  If UseMasterDatabase Then
   TableName &= "Master"
  End If

  Dim rCtx As New ServerReplyContext
  ' Each branch catches its own exception and attaches the command text through
  ' DocumentSQLiteCommand.
  If RecordInSync Then
   Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [ReportTechnique] = @ReportTechnique", LocalDatabase.LocalDatabaseConnection)
    DeleteCommand.CommandType = CommandType.Text
    Try
     DeleteCommand.Parameters.AddWithValue("@ReportTechnique", ReportTechnique.ToString)
     Await DeleteCommand.ExecuteNonQueryAsync
    Catch ex As Exception
     rCtx.Success = False
     rCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
     rCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
    End Try
   End Using
  Else
   Using UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportTechnique] = @ReportTechnique", LocalDatabase.LocalDatabaseConnection)
    UpdateCommand.CommandType = CommandType.Text
    Try
     UpdateCommand.Parameters.AddWithValue("@ReportTechnique", ReportTechnique.ToString)
     Await UpdateCommand.ExecuteNonQueryAsync
    Catch ex As Exception
     rCtx.Success = False
     rCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
     rCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
    End Try
   End Using
  End If
  Return rCtx

 End Function

 ''' <summary>
 ''' Does the same as the single-item delete for many keys at once, using one statement with an IN
 ''' list in place of a parameter.
 ''' </summary>
 Public Async Function DeleteReportTechniqueListToSyncAsync(RecordInSync As Boolean, syncReportTechniqueGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)

  Dim ValidateCtx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
  If Not ValidateCtx.Success Then
   Return ValidateCtx.ToServerReplyContext
  End If
  Dim TableName As String = "tblReportTechnique"
  If UseMasterDatabase Then
   TableName &= "Master"
  End If

  Dim InPredicate As String = ""
  ' Example: two GUIDs a and b produce the predicate 'a','b', each quoted in Guid.ToString form to
  ' match the stored keys.
  For Each syncReportTechniqueGuid In syncReportTechniqueGuids
   If InPredicate <> "" Then
    InPredicate &= ","
   End If
   InPredicate &= "'" & syncReportTechniqueGuid.ToString & "'"
  Next

  Dim rCtx As New ServerReplyContext
  If RecordInSync Then
   Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [ReportTechnique] In (" & InPredicate & ")", LocalDatabase.LocalDatabaseConnection)
    DeleteCommand.CommandType = CommandType.Text
    Try
     Await DeleteCommand.ExecuteNonQueryAsync
    Catch ex As Exception
     rCtx.Success = False
     rCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
     rCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
    End Try
   End Using
  Else
   Using UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportTechnique] In (" & InPredicate & ")", LocalDatabase.LocalDatabaseConnection)
    UpdateCommand.CommandType = CommandType.Text
    Try
     Await UpdateCommand.ExecuteNonQueryAsync
    Catch ex As Exception
     rCtx.Success = False
     rCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
     rCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
    End Try
   End Using
  End If
  Return rCtx

 End Function


 ''' <summary>
 ''' Returns non-deleted rows as lookup models. The caller's Predicate is inserted as raw SQL inside
 ''' parentheses and ANDed with the RecordDeleted test. When validation fails, the method returns
 ''' Success False with the validation error and runs no query.
 ''' </summary>
 Public Async Function ReportTechniqueLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKReportTechniqueModel))

  Dim retCtx As New ServerLKModelListReplyContext(Of LKReportTechniqueModel)
  Dim ValidateCtx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
  Dim TableName As String = "tblReportTechnique"
  If UseMasterDatabase Then
   TableName &= "Master"
  End If
  If ValidateCtx.Success Then

   Dim SQLCommand As String = ""
   'Perform required sorting
   Dim LookupListSortOrder As String = GetLookupListSortOrder()
   ' With no configured sort order, rows are ordered by category, with the column qualified by the
   ' table name.
   If LookupListSortOrder = "" Then
    LookupListSortOrder = "order by " & TableName & ".ReportTechniqueCategory"
   End If

   SQLCommand = LookupSQL(UseMasterDatabase)
   If Predicate = "" Then
    SQLCommand &= " where " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
   Else
    ' Example: Predicate "Archive = 0" gives "Select * from tblReportTechnique where (Archive = 0)
    ' and tblReportTechnique.RecordDeleted = 0 order by
    ' tblReportTechnique.ReportTechniqueCategory".
    SQLCommand &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
   End If
   Using LocalCommand As New SqliteCommand(SQLCommand, LocalDatabase.LocalDatabaseConnection)
    Try
     LocalCommand.CommandType = CommandType.Text
     Using LocalReader As SqliteDataReader = Await LocalCommand.ExecuteReaderAsync
      Do While LocalReader.Read
       ' Each row goes through ReadLookup, so a malformed GUID in any row sends the whole call to
       ' the Catch block.
       retCtx.ModelList.Add(ReportTechniqueProxy.ReadLookup(LocalReader))
      Loop
     End Using
     Return retCtx
    Catch ex As Exception
     retCtx.Success = False
     retCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
     retCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommand)
     Return retCtx
    End Try
   End Using
  Else
   retCtx.Success = False
   retCtx.ErrorContext = ValidateCtx.ErrorContext
   Return retCtx
  End If

 End Function

 ''' <summary>
 ''' Reads one non-deleted row by key. When no row matches, Model is never assigned and Success is
 ''' left unchanged, so callers must check Model as well as Success.
 ''' </summary>
 Public Async Function ReportTechniqueLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKReportTechniqueModel))

  Dim ValidateCtx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
  If Not ValidateCtx.Success Then
   Return New ServerLKModelReplyContext(Of LKReportTechniqueModel) With {.Success = False, .ErrorContext = ValidateCtx.ErrorContext}
  End If
  Dim TableName As String = "tblReportTechnique"
  If UseMasterDatabase Then
   TableName &= "Master"
  End If

  Dim retCtx As New ServerLKModelReplyContext(Of LKReportTechniqueModel)
  ' The GUID is formatted into the SQL text inside quotes, not bound as a parameter; LookupSQL
  ' contains no braces, so only {0} is replaced.
  Using LocalCommand As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ReportTechnique = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
   Try
    LocalCommand.CommandType = CommandType.Text
    Using LocalReader As SqliteDataReader = Await LocalCommand.ExecuteReaderAsync
     Do While LocalReader.Read
      retCtx.Model = ReportTechniqueProxy.ReadLookup(LocalReader)
     Loop
    End Using
    Return retCtx
   Catch ex As Exception
    retCtx.Success = False
    retCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
    retCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommand)
    Return retCtx
   End Try
  End Using

 End Function

 ''' <summary>
 ''' Returns non-deleted rows for one category, using ServerModelListReplyContext where the general
 ''' lookup uses ServerLKModelListReplyContext.
 ''' </summary>
 Public Async Function ReportTechniqueLookupByReportTechniqueCategoryAsync(ReportTechniqueCategory As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKReportTechniqueModel))

  Dim retCtx As New ServerModelListReplyContext(Of LKReportTechniqueModel)
  Dim ValidateCtx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
  If Not ValidateCtx.Success Then
   retCtx.Success = False
   retCtx.ErrorContext = ValidateCtx.ErrorContext
   Return retCtx
  End If
  Dim TableName As String = "tblReportTechnique"
  If UseMasterDatabase Then
   TableName &= "Master"
  End If

  Dim SQLCommand As String = ""
  'Perform required sorting
  Dim LookupListSortOrder As String = GetLookupListSortOrder()
  If LookupListSortOrder = "" Then
   ' The default sort here uses the unqualified column name, which is unambiguous because the
   ' query reads a single table.
   LookupListSortOrder = "order by ReportTechniqueCategory"
  End If

  SQLCommand = LookupSQL(UseMasterDatabase)
  ' {0} is left in the text and filled by String.Format on the next line; the Guid formats as
  ' hyphenated text, matching the stored category values.
  SQLCommand &= " where ReportTechniqueCategory = '{0}' and " & TableName & ".RecordDeleted=0 " & LookupListSortOrder
  Using LocalCommand As New SqliteCommand(String.Format(SQLCommand, ReportTechniqueCategory), LocalDatabase.LocalDatabaseConnection)
   Try
    LocalCommand.CommandType = CommandType.Text
    Using LocalReader As SqliteDataReader = Await LocalCommand.ExecuteReaderAsync
     Do While LocalReader.Read
      retCtx.ModelList.Add(ReportTechniqueProxy.ReadLookup(LocalReader))
     Loop
    End Using
    Return retCtx
   Catch ex As Exception
    retCtx.Success = False
    retCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
    retCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommand)
    Return retCtx
   End Try
  End Using

 End Function
End Class
