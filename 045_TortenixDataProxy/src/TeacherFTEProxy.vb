' Keeps a local SQLite copy of teacher FTE records, in tblTeacherFTE or tblTeacherFTEMaster, and
' forwards list, fetch and update calls for the same records to the server through the inherited
' generic helpers. The sync and lookup methods call ValidateLocalTable before touching SQLite.
' That call rebuilds the table when its recorded version is not 1 or the table is missing, and
' caches the table name in LocalDatabase.ValidatedObjectList. The sync methods then upsert, delete
' or flag rows, with RecordInSync choosing how timestamps and deletions are written. The lookup
' methods read only rows whose RecordDeleted is 0 and map them through ReadLookup.
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
''' <summary>
''' Uses the inherited LocalDatabase, APIKey and the GetAsync, GetListAsync, UpdateAsync,
''' UpdateListAsync and GetToSyncAsync helpers; this class supplies only route names, query strings
''' and the local table layout.
''' </summary>
Public Class TeacherFTEProxy
   Inherits TortenixBaseProxy
   Public Sub New()
   End Sub
   Public Sub New(APIKey As String)
      Me.APIKey = APIKey
   End Sub
   ''' <summary>
   ''' ReplyObject is True when the table was already valid or was validated earlier, and False when
   ''' it was just created or rebuilt; Success is False if any step failed. GetTeacherFTEToSyncAsync
   ''' passes this ReplyObject on to GetToSyncAsync. Example: a stored version of 0 with the table
   ''' present leads to drop, create, index and a version update, and the method returns True for
   ''' Success and False for ReplyObject.
   ''' </summary>
   Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
      Dim Result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

      'Validate the local SQLite Table
      Dim TableNameToVerify As String = "tblTeacherFTE"
      If UseMasterDatabase Then
         TableNameToVerify = TableNameToVerify + "Master"
      End If
      ' Once a name is in this list, later calls skip every check for the life of that list. The
      ' name is added only after all steps succeed, so a failed validation is retried on the next
      ' call.
      If LocalDatabase.ValidatedObjectList.Contains(TableNameToVerify) = False Then
         Dim RequiredVersion As Integer = 1
         Dim rpFoundVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableNameToVerify)
         If rpFoundVersion.Success = False Then
            Result = rpFoundVersion.AsServerObjectReplyContext(Of Boolean)(False)
            Return Result
         End If
         Dim rpTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableNameToVerify)
         If rpTableExists.Success = False Then
            Return rpTableExists
         End If
         ' The table is rebuilt when the version differs from RequiredVersion or when the table is
         ' missing. Example: version 1 with no table goes straight to CREATE, because there is
         ' nothing to drop.
         If (rpFoundVersion.ReplyObject <> RequiredVersion Or rpTableExists.ReplyObject = False) Then 'Create the Table
            ' The drop runs only when the table exists, and any rows it held are lost; the sync
            ' methods must repopulate them.
            If rpTableExists.ReplyObject = True Then
               Dim rpDropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableNameToVerify & "")
               If rpDropTable.Success = False Then
                  Result.Success = False
                  Result.ErrorContext = rpDropTable.ErrorContext
                  Return Result
               End If
            End If
            ' TeacherFTE holds the record GUID as text and is the primary key. The sync methods
            ' write the datetime columns as text in "yyyy-MM-dd HH:mm" form. RecordDeleted marks
            ' soft deletions that the lookups filter out.
            Dim SQL As New StringBuilder
            SQL.AppendLine("CREATE TABLE " & TableNameToVerify & "(")
            SQL.AppendLine("  [TeacherFTE] [text]  Not NULL Primary Key, ")
            SQL.AppendLine("  [TeacherID] [text]  Not NULL, ")
            SQL.AppendLine("  [FTEDate] [datetime]  Not NULL, ")
            SQL.AppendLine("  [FTE] [real]  Not NULL, ")
            SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim rpCreateTable = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
            If rpCreateTable.Success = False Then
               Result.Success = False
               Result.ErrorContext = rpCreateTable.ErrorContext
               Return Result
            End If
            SQL = New StringBuilder
            ' The index on TeacherID serves the TeacherID filter in
            ' TeacherFTELookupByTeacherIDAsync.
            SQL.AppendLine("CREATE INDEX " & TableNameToVerify & "_TeacherID On " & TableNameToVerify & " (TeacherID)")
            rpCreateTable = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
            If rpCreateTable.Success = False Then
               Result.Success = False
               Result.ErrorContext = rpCreateTable.ErrorContext
               Return Result
            End If
            ' A found version of -1 leads to inserting a new tblSyncTables row for this table
            ' name; any other value updates the existing row's VersionNo to 1.
            If rpFoundVersion.ReplyObject = -1 Then
               rpCreateTable = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableNameToVerify & "',1)")
               If rpCreateTable.Success = False Then
                  Result.Success = False
                  Result.ErrorContext = rpCreateTable.ErrorContext
                  Return Result
               End If
            Else
               rpCreateTable = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableNameToVerify & "'")
               If rpCreateTable.Success = False Then
                  Result.Success = False
                  Result.ErrorContext = rpCreateTable.ErrorContext
                  Return Result
               End If
            End If
            ' False tells callers that the table is freshly created and empty.
            Result.ReplyObject = False
         End If
         ' Reached only when the table was valid or every rebuild step succeeded, because each
         ' failure returns earlier.
         LocalDatabase.ValidatedObjectList.Add(TableNameToVerify)
      End If
      Return Result
   End Function
   ''' <summary>
   ''' Reads the four lookup columns from the current reader row and ignores the timestamp and
   ''' RecordDeleted columns. The GUID text is parsed back with Guid.Parse, which throws on
   ''' malformed text; the lookup methods catch that as a query error. FTEDate and FTE are assigned
   ''' from the raw column objects through Visual Basic's implicit conversion.
   ''' </summary>
   Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKTeacherFTEModel
      Dim Result As New LKTeacherFTEModel
      Result.TeacherFTE = Guid.Parse(CStr(sdr("TeacherFTE")))
      Result.TeacherID = Guid.Parse(CStr(sdr("TeacherID")))
      Result.FTEDate = sdr("FTEDate")
      Result.FTE = sdr("FTE")
      Return Result
   End Function
   ''' <summary>
   ''' Returns an unfiltered select on the chosen table; every caller appends its own where clause,
   ''' and most also append a sort clause.
   ''' </summary>
   Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
      Dim TableNameToUse As String = "tblTeacherFTE"
      If UseMasterDatabase = True Then TableNameToUse = TableNameToUse + "Master"
      Return "Select * from " & TableNameToUse & ""
   End Function
   Public Async Function GetTeacherFTEListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherFTEModel))
      ' Booleans interpolate as True or False and GUIDs in their default hyphenated form, so the
      ' query string carries values such as IncludeArchive=False&Offset=0&Take=50.
      Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
      Return Await GetListAsync(Of TeacherFTEModel)("TeacherFTE/GetTeacherFTEListAsync", Parameters, UseMaster).ConfigureAwait(False)
   End Function
   Public Async Function GetTeacherFTEAsync(TeacherFTE As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TeacherFTEModel))
      Dim Parameters As String = $"TeacherFTE={TeacherFTE}"
      Return Await GetAsync(Of TeacherFTEModel)("TeacherFTE", Parameters, UseMaster).ConfigureAwait(False)
   End Function
   Public Async Function GetTeacherFTEByTeacherIDAsync(TeacherID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherFTEModel))
      Dim Parameters As String = $"TeacherID={TeacherID}"
      Return Await GetListAsync(Of TeacherFTEModel)("TeacherFTE/GetTeacherFTEByTeacherIDAsync", Parameters, UseMaster).ConfigureAwait(False)
   End Function
   ''' <summary>
   ''' AcceptAllChanges runs only on success, so a failed update leaves the model's change tracking
   ''' intact for a retry.
   ''' </summary>
   Public Async Function UpdateTeacherFTEAsync(TeacherFTEModel As TeacherFTEModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
      Dim rp As ServerReplyContext = Await UpdateAsync(Of TeacherFTEModel)("TeacherFTE", TeacherFTEModel, UseMaster).ConfigureAwait(False)
      If rp.Success = True Then TeacherFTEModel.AcceptAllChanges()
      Return rp
   End Function
   ''' <summary>
   ''' An empty input list returns a default ServerReplyContext without calling the server. A
   ''' non-empty list whose items are all unchanged still calls UpdateListAsync, with an empty
   ''' Models list.
   ''' </summary>
   Public Async Function UpdateTeacherFTEListAsync(TeacherFTEModels As List(Of TeacherFTEModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
      If TeacherFTEModels.Count > 0 Then
         ' Only added, modified or deleted models are sent, and only those have their changes
         ' accepted afterwards.
         Dim Models As List(Of TeacherFTEModel) = (From m In TeacherFTEModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
         Dim rp As ServerReplyContext = Await UpdateListAsync(Of TeacherFTEModel)("TeacherFTE", Models, UseMaster).ConfigureAwait(False)
         If rp.Success Then
            For Each TeacherFTEModel In Models
               TeacherFTEModel.AcceptAllChanges()
            Next
         End If
         Return rp
      Else
         Return New ServerReplyContext
      End If
   End Function
   ''' <summary>
   ''' Validation runs first so that the local table exists, and its ReplyObject, which is False
   ''' when the table was just created, is handed to GetToSyncAsync. On failure the validation error
   ''' is copied into an empty list reply.
   ''' </summary>
   Public Async Function GetTeacherFTEToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTeacherFTEModel))
      Dim rpValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      If rpValidate.Success Then
         Return Await GetToSyncAsync(Of syncTeacherFTEModel)("TeacherFTE", rpValidate.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
      Else
         Dim Result As New ServerLKModelListReplyContext(Of syncTeacherFTEModel)
         Result.SetError(rpValidate.ErrorContext, "")
         Return Result
      End If
   End Function
   ''' <summary>
   ''' Wraps the single model in a one-item list so that both entry points share the same upsert
   ''' logic.
   ''' </summary>
   Public Async Function UpdateTeacherFTEToSyncAsync(RecordInSync As Boolean, syncTeacherFTEModel As syncTeacherFTEModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
      Return Await UpdateTeacherFTEListToSyncAsync(RecordInSync, New List(Of syncTeacherFTEModel) From {syncTeacherFTEModel}, UseMasterDatabase)
   End Function
   ''' <summary>
   ''' Upserts each model into the local table. The three commands are built once and reused, with
   ''' their parameters cleared for each item, and they are disposed in the Finally block on every
   ''' exit path.
   ''' </summary>
   Public Async Function UpdateTeacherFTEListToSyncAsync(RecordInSync As Boolean, syncTeacherFTEModels As List(Of syncTeacherFTEModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
      Dim rpValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      If rpValidate.Success = False Then Return rpValidate.ToServerReplyContext
      Dim TableNameToUse As String = "tblTeacherFTE"
      If UseMasterDatabase Then TableNameToUse = TableNameToUse + "Master"
      Dim SelectCmd As New SqliteCommand("Select [TeacherFTE] from " & TableNameToUse & " where TeacherFTE = @TeacherFTE", LocalDatabase.LocalDatabaseConnection)
      SelectCmd.CommandType = CommandType.Text
      Dim UpdateCmd As New SqliteCommand("Update " & TableNameToUse & " Set [TeacherFTE] = @TeacherFTE,[TeacherID] = @TeacherID,[FTEDate] = @FTEDate,[FTE] = @FTE,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherFTE]= @TeacherFTE", LocalDatabase.LocalDatabaseConnection)
      UpdateCmd.CommandType = CommandType.Text
      Dim InsertCmd As New SqliteCommand("Insert into " & TableNameToUse & "([TeacherFTE],[TeacherID],[FTEDate],[FTE],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherFTE,@TeacherID,@FTEDate,@FTE,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
      InsertCmd.CommandType = CommandType.Text
      Dim Result As New ServerReplyContext
      Try
         For Each syncTeacherFTEModel As syncTeacherFTEModel In syncTeacherFTEModels
            Dim RecordFound As Boolean = False
            ' When LocalDatabase reports a new database the existence check is skipped, and every
            ' item goes down the insert path.
            If LocalDatabase.IsNewDatabase = False Then
               Try
                  SelectCmd.Parameters.Clear()
                  SelectCmd.Parameters.AddWithValue("@TeacherFTE", syncTeacherFTEModel.TeacherFTE.ToString)
                  ' Any returned row marks the record as present; the loop only drains the reader.
                  Using Sdr As SqliteDataReader = Await SelectCmd.ExecuteReaderAsync.ConfigureAwait(False)
                     While Await Sdr.ReadAsync.ConfigureAwait(False)
                        RecordFound = True
                     End While
                  End Using
               Catch ex As Exception
                  Result.Success = False
                  Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                  Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCmd)
                  Return Result
               End Try
            End If
            ' Existing rows are updated in place. The update does not touch RecordDeleted, so a
            ' row already flagged as deleted stays flagged.
            If RecordFound = True Then
               Try
                  UpdateCmd.Parameters.Clear()
                  UpdateCmd.Parameters.AddWithValue("@TeacherFTE", syncTeacherFTEModel.TeacherFTE.ToString)
                  UpdateCmd.Parameters.AddWithValue("@TeacherID", syncTeacherFTEModel.TeacherID.ToString)
                  ' Formatting to minutes drops seconds, so a value with 45 seconds is stored as
                  ' the same minute with no seconds.
                  UpdateCmd.Parameters.AddWithValue("@FTEDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncTeacherFTEModel.FTEDate))
                  UpdateCmd.Parameters.AddWithValue("@FTE", syncTeacherFTEModel.FTE)
                  ' When RecordInSync is True, ModifiedDateTime is cleared and LastSyncDateTime is
                  ' set to now, marking the row as matching the server. When it is False,
                  ' ModifiedDateTime is set to now to mark a pending local change, and the model's
                  ' own LastSyncDateTime is kept.
                  If RecordInSync = True Then
                     UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                     UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                  Else
                     UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                     UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTeacherFTEModel.LastSyncDateTime))
                  End If
                  Await UpdateCmd.ExecuteNonQueryAsync.ConfigureAwait(False)
               Catch ex As Exception
                  Result.Success = False
                  Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                  Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                  ' Returning here still runs the Finally block, so the commands are disposed.
                  ' Items written before the failing one stay written.
                  Return Result
               End Try
            Else
               ' New rows are inserted with RecordDeleted fixed at 0 by the command text.
               Try
                  InsertCmd.Parameters.Clear()
                  InsertCmd.Parameters.AddWithValue("@TeacherFTE", syncTeacherFTEModel.TeacherFTE.ToString)
                  InsertCmd.Parameters.AddWithValue("@TeacherID", syncTeacherFTEModel.TeacherID.ToString)
                  InsertCmd.Parameters.AddWithValue("@FTEDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncTeacherFTEModel.FTEDate))
                  InsertCmd.Parameters.AddWithValue("@FTE", syncTeacherFTEModel.FTE)
                  ' Uses the same timestamp rule as the update path.
                  If RecordInSync = True Then
                     InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                     InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                  Else
                     InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                     InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTeacherFTEModel.LastSyncDateTime))
                  End If
                  Await InsertCmd.ExecuteNonQueryAsync.ConfigureAwait(False)
               Catch ex As Exception
                  Result.Success = False
                  Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                  Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                  ' On an insert failure the loop stops and control falls through to the final
                  ' Return, which carries the same error as the Return used by the other paths.
                  Exit For
               End Try
            End If
         Next
      Catch ex As Exception
         Result.Success = False
         Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
         Result.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
      Finally
         SelectCmd.Dispose()
         UpdateCmd.Dispose()
         InsertCmd.Dispose()
      End Try
      Return Result
   End Function
   ''' <summary>
   ''' When RecordInSync is True the row is physically removed. When it is False only RecordDeleted
   ''' is set to 1, so the row stays until a later in-sync delete, while the lookup queries already
   ''' hide it.
   ''' </summary>
   Public Async Function DeleteTeacherFTEToSyncAsync(RecordInSync As Boolean, TeacherFTE As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
      Dim rpValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      If rpValidate.Success = False Then Return rpValidate.ToServerReplyContext
      Dim TableNameToUse As String = "tblTeacherFTE"
      If UseMasterDatabase Then TableNameToUse = TableNameToUse + "Master"
      Dim Result As New ServerReplyContext
      If RecordInSync Then
         Using DeleteCmd As New SqliteCommand("Delete from " & TableNameToUse & " where [TeacherFTE] = @TeacherFTE", LocalDatabase.LocalDatabaseConnection)
            DeleteCmd.CommandType = CommandType.Text
            Try
               DeleteCmd.Parameters.AddWithValue("@TeacherFTE", TeacherFTE.ToString)
               Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
               Result.Success = False
               Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
               Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
            End Try
         End Using
      Else
         Using DeleteCmd As New SqliteCommand("Update " & TableNameToUse & " Set RecordDeleted = 1 where [TeacherFTE] = @TeacherFTE", LocalDatabase.LocalDatabaseConnection)
            DeleteCmd.CommandType = CommandType.Text
            Try
               DeleteCmd.Parameters.AddWithValue("@TeacherFTE", TeacherFTE.ToString)
               Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
               Result.Success = False
               Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
               Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
            End Try
         End Using
      End If
      Return Result
   End Function
   ''' <summary>
   ''' Builds a quoted, comma-separated list for an IN clause. Example: two GUIDs become
   ''' 'guid1','guid2'. The same split between hard and soft delete applies as in
   ''' DeleteTeacherFTEToSyncAsync.
   ''' </summary>
   Public Async Function DeleteTeacherFTEListToSyncAsync(RecordInSync As Boolean, syncTeacherFTEGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
      Dim rpValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      If rpValidate.Success = False Then Return rpValidate.ToServerReplyContext
      Dim TableNameToUse As String = "tblTeacherFTE"
      If UseMasterDatabase Then TableNameToUse = TableNameToUse + "Master"
      Dim GuidList As String = ""
      For Each syncTeacherFTEGuid In syncTeacherFTEGuids
         ' A comma is added before every item except the first, so no trailing comma is left.
         If GuidList <> "" Then GuidList = GuidList + ","
         GuidList = GuidList + "'" & syncTeacherFTEGuid.ToString + "'"
      Next
      Dim Result As New ServerReplyContext
      If RecordInSync Then
         ' Commands are disposed in Finally on both branches, whether or not execution succeeds.
         Dim DeleteCmd As New SqliteCommand("Delete from " & TableNameToUse & " where [TeacherFTE] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
         Try
            DeleteCmd.CommandType = CommandType.Text
            Await DeleteCmd.ExecuteNonQueryAsync.ConfigureAwait(False)
         Catch ex As Exception
            Result.Success = False
            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
         Finally
            DeleteCmd.Dispose()
         End Try
      Else
         Dim DeleteCmd As New SqliteCommand("Update " & TableNameToUse & " Set RecordDeleted = 1 where [TeacherFTE] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
         Try
            DeleteCmd.CommandType = CommandType.Text
            Await DeleteCmd.ExecuteNonQueryAsync.ConfigureAwait(False)
         Catch ex As Exception
            Result.Success = False
            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
         Finally
            DeleteCmd.Dispose()
         End Try
      End If
      Return Result
   End Function
   ''' <summary>
   ''' Returns the non-deleted rows, optionally narrowed by a caller-supplied SQL condition. The
   ''' order comes from GetLookupListSortOrder and falls back to ordering by TeacherID.
   ''' </summary>
   Public Async Function TeacherFTELookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTeacherFTEModel))
      Dim Result As New ServerLKModelListReplyContext(Of LKTeacherFTEModel)
      Dim rpValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      Dim TableNameToUse As String = "tblTeacherFTE"
      If UseMasterDatabase Then TableNameToUse = TableNameToUse + "Master"
      If rpValidate.Success Then
         Dim SQL As String = ""
         Dim SortColumn As String = GetLookupListSortOrder()
         ' The fallback qualifies the column with the table name, for example order by
         ' tblTeacherFTE.TeacherID.
         If SortColumn = "" Then SortColumn = "order by " & TableNameToUse & ".TeacherID"
         SQL = LookupSQL(UseMasterDatabase)
         If Predicate = "" Then
            SQL = SQL & " where " & TableNameToUse & ".RecordDeleted = 0 " & SortColumn
         Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
            ' RecordDeleted filter. Example: the predicate FTE > 0.5 yields where (FTE > 0.5) and
            ' tblTeacherFTE.RecordDeleted = 0 followed by the sort clause.
            SQL = SQL & " where (" & Predicate & ")" & " and " & TableNameToUse & ".RecordDeleted = 0 " & SortColumn
         End If
         Using Cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
               Cmd.CommandType = CommandType.Text
               Using sdr As SqliteDataReader = Await Cmd.ExecuteReaderAsync
                  While sdr.Read
                     Result.ModelList.Add(ReadLookup(sdr))
                  End While
               End Using
               Return Result
            Catch ex As Exception
               Result.Success = False
               Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
               Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
               Return Result
            End Try
         End Using
      Else
         Result.Success = False
         Result.ErrorContext = rpValidate.ErrorContext
         Return Result
      End If
   End Function
   ''' <summary>
   ''' Fetches one non-deleted row by its TeacherFTE GUID. Because TeacherFTE is the primary key, at
   ''' most one row matches. When nothing matches, Model keeps its default and Success stays
   ''' unchanged.
   ''' </summary>
   Public Async Function TeacherFTELookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTeacherFTEModel))
      Dim rpValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      Dim TableNameToUse As String = "tblTeacherFTE"
      If UseMasterDatabase Then TableNameToUse = TableNameToUse + "Master"
      If rpValidate.Success = False Then Return New ServerLKModelReplyContext(Of LKTeacherFTEModel) With {.Success = False, .ErrorContext = rpValidate.ErrorContext}
      Dim Result As New ServerLKModelReplyContext(Of LKTeacherFTEModel)
      ' ID.ToString produces the same hyphenated text that the sync methods store, so the string
      ' comparison matches.
      Using Cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) + " where TeacherFTE = '{0}' and " & TableNameToUse & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
         Try
            Cmd.CommandType = CommandType.Text
            Using sdr As SqliteDataReader = Await Cmd.ExecuteReaderAsync
               While sdr.Read
                  ' The loop leaves the last row read in Model; with the primary key, that is the
                  ' only row.
                  Result.Model = ReadLookup(sdr)
               End While
            End Using
         Catch ex As Exception
            Result.Success = False
            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
         End Try
      End Using
      Return Result
   End Function
   ''' <summary>
   ''' Lists the non-deleted rows for one teacher. The TeacherID index supports this filter, and the
   ''' unqualified TeacherID is the fallback sort.
   ''' </summary>
   Public Async Function TeacherFTELookupByTeacherIDAsync(TeacherID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherFTEModel))
      Dim Result As New ServerModelListReplyContext(Of LKTeacherFTEModel)
      Dim rpValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      If rpValidate.Success = False Then
         Result.Success = False
         Result.ErrorContext = rpValidate.ErrorContext
         Return Result
      End If
      Dim TableNameToUse As String = "tblTeacherFTE"
      If UseMasterDatabase Then TableNameToUse = TableNameToUse + "Master"
      Dim SQL As String = ""
      Dim SortColumn As String = GetLookupListSortOrder()
      If SortColumn = "" Then SortColumn = "order by TeacherID"
      SQL = LookupSQL(UseMasterDatabase)
      ' The {0} placeholder is filled by String.Format on the next line with the TeacherID GUID in
      ' its default text form, matching how the sync methods store it.
      SQL = SQL & " where TeacherID = '{0}' and " & TableNameToUse & ".RecordDeleted=0 " & SortColumn
      Using Cmd As New SqliteCommand(String.Format(SQL, TeacherID), LocalDatabase.LocalDatabaseConnection)
         Try
            Cmd.CommandType = CommandType.Text
            Using sdr As SqliteDataReader = Await Cmd.ExecuteReaderAsync
               While sdr.Read
                  Result.ModelList.Add(ReadLookup(sdr))
               End While
            End Using
         Catch ex As Exception
            ' On a read error, any rows already added stay in ModelList alongside the failure.
            Result.Success = False
            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
         End Try
      End Using
      Return Result
   End Function
End Class
