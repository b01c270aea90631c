' Keeps a local SQLite table of exam boards in step with the remote service and serves lookups
' from it. Each local operation first calls ValidateLocalTable, which creates or rebuilds
' tblExamBoard (or tblExamBoardMaster when the master flag is set) if its stored schema version is
' out of date, records that version in tblSyncTables, and caches the table name so later calls
' skip the check. Remote reads and writes go through the inherited GetListAsync, GetAsync,
' UpdateAsync and GetToSyncAsync. Sync results are written back by upsert and delete methods that
' either mark rows as matching the server or flag them as changed locally. Lookups read rows not
' flagged deleted into LKExamBoardModel through ReadLookup, and failures are reported through
' Success and ErrorContext on the reply objects.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Proxy class for Exam Board Model
''' </summary>
Public Class ExamBoardProxy
	Inherits TortenixBaseProxy
	Sub New()

	End Sub
	Sub New(ByVal APIKey As String)
		' The parameter shares the property's name, so Me. is needed to assign the inherited
		' property rather than the parameter itself.
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Ensures that the Local Table for this model exists and has the correct structure. If neccessary will create or update 
	''' the local table structure to support this model.
	''' </summary>
	Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		' ReplyObject stays True when the table was already in place and is set to False once it
		' has been created or rebuilt; GetExamBoardToSyncAsync passes this flag on to
		' GetToSyncAsync.
		Dim LocalReply As New ServerObjectReplyContext(Of Boolean)
		LocalReply.ReplyObject = True  'Be Positive
		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		' The plain and Master tables are cached under separate names, so each is checked once per
		' LocalDatabase list and then returns immediately.
		If LocalDatabase.ValidatedObjectList.Contains(TableName) Then
			Return LocalReply
		End If
		' Raise this number whenever the column list below changes; a mismatch with the stored
		' version makes the table be dropped and created again.
		Dim SchemaVersion = 1  'Version of local table as represented


		'Read in the version from PersistentData. If not exists will be created with defult value
		Dim VersionNoReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
		If Not VersionNoReply.Success Then
			Return VersionNoReply.asServerObjectReplyContext(False)
		End If


		' A value of -1 means tblSyncTables has no row for this table yet, which decides between
		' the insert and update at the end.
		Dim CurrentLocalVersion = VersionNoReply.ReplyObject

		'Does the Current Version of the table, as defined within this table, meet the requirements of this model
		Dim TableExistsReply = LocalDatabase.TableExists(TableName)
		If Not TableExistsReply.Success Then
			Return TableExistsReply
		End If
		' Stored 1 with the table present skips the whole block and ReplyObject stays True; stored
		' -1 with no table creates it and inserts the version row; stored 0 with the table present
		' drops it, recreates it and updates the row.
		If CurrentLocalVersion <> SchemaVersion OrElse Not TableExistsReply.ReplyObject Then

			' Dropping discards every local row; the version row in tblSyncTables is kept and
			' updated below instead of re-inserted.
			If TableExistsReply.ReplyObject Then 'Need to drop table to re-create new version. Make sure there is data to sync to the server first!!! 
				'Simple for this data as it is read only. Drop table but save version no
				Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
				If Not DropReply.Success Then
					LocalReply.Success = False
					LocalReply.ErrorContext = DropReply.ErrorContext
					Return LocalReply
				End If
			End If

			Dim SB As New Text.StringBuilder
			SB.AppendLine("CREATE TABLE " & TableName & "(")
			' The key is a GUID stored as text: writers pass ExamBoard.ToString and ReadLookup
			' parses it back with Guid.Parse.
			SB.AppendLine("  " & "[ExamBoard] [text]  Not NULL Primary Key, " & "") ' Complex Primary Key? - then use CPK_ for first field name
			SB.AppendLine("  " & "[ExamBoardName] [nvarchar]  Not NULL, " & "")
			SB.AppendLine("  " & "[Archive] [bit]  Not NULL, " & "")
			' The soft delete sets this to 1, inserts write 0, and both lookup methods return only
			' rows where it is 0.
			SB.AppendLine("  " & "[RecordDeleted] [boolean] NOT NULL, " & "")
			' Null here means the row matches the server; the sync writers stamp it with the
			' current time when the change is local only.
			SB.AppendLine("  " & "[ModifiedDateTime] [datetime] NULL, " & "")
			SB.AppendLine("  " & "[LastSyncDateTime] [datetime] NULL)" & "") 'Last Column without comma

			Dim CreateReply = LocalDatabase.ExecuteLocalSQL(SB.ToString())
			If Not CreateReply.Success Then
				LocalReply.Success = False
				LocalReply.ErrorContext = CreateReply.ErrorContext
				Return LocalReply
			End If
			' The insert relies on tblSyncTables column order being table name then version
			' number, matching the columns named in the update below.
			If CurrentLocalVersion = -1 Then
				CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & SchemaVersion & ")")
				If Not CreateReply.Success Then
					LocalReply.Success = False
					LocalReply.ErrorContext = CreateReply.ErrorContext
					Return LocalReply
				End If
			Else
				'Updating version no for this table
				CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & SchemaVersion & " where TableName = '" & TableName & "'")
				If Not CreateReply.Success Then
					LocalReply.Success = False
					LocalReply.ErrorContext = CreateReply.ErrorContext
					Return LocalReply
				End If
			End If
			' A freshly created table holds no rows, and the False result tells the caller so.
			LocalReply.ReplyObject = False
		End If
		' Only reached after every step succeeded, because each failure path returns first; a
		' failed validation is therefore tried again on the next call.
		LocalDatabase.ValidatedObjectList.Add(TableName & "")
		Return LocalReply
	End Function

	''' <summary>
	''' Read a single record of ExamBoardModel from a SqliteDataReader object 
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKExamBoardModel
		' Columns are read by name, so the table must hold ExamBoard as parseable GUID text; the
		' timestamp and RecordDeleted columns are not carried into the lookup model.
		Dim M As New LKExamBoardModel With {.ExamBoard = Guid.Parse(sdr("ExamBoard")), .ExamBoardName = CStr(sdr("ExamBoardName")), .Archive = CBool(sdr("Archive"))}
		Return M
	End Function
	''' <summary>
	''' Get a string containing the SQL command required to select the lookup fields from the local database table
	''' </summary>
	Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		' No where or order clause is included because both lookup methods append their own.
		Return "Select * from " & TableName & ""
	End Function

	Public Async Function GetExamBoardListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamBoardModel))
		' For example, False, 0 and 50 give "IncludeArchive=False&Offset=0&Take=50", since
		' String.Format writes the Boolean as its name.
		Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await GetListAsync(Of ExamBoardModel)("ExamBoard/GetExamBoardListAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function GetExamBoardAsync(ByVal ExamBoard As Guid, ByVal ExamBoardDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ExamBoardModel))
		Dim Parameters As String = String.Format("ExamBoard={0}&ExamBoardDependantsMask={1}", ExamBoard, ExamBoardDependantsMask)
		Return Await GetAsync(Of ExamBoardModel)("ExamBoard", Parameters, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function UpdateExamBoardAsync(ByVal ExamBoardModel As ExamBoardModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		Dim LocalReply As ServerReplyContext = Await UpdateAsync(Of ExamBoardModel)("ExamBoard", ExamBoardModel, UseMaster).ConfigureAwait(False)
		' Changes are accepted only when the server reported success, so a failed update leaves
		' the model's change tracking in place for another attempt.
		If LocalReply.Success Then
			ExamBoardModel.AcceptAllChanges()
		End If
		Return LocalReply
	End Function
	Public Async Function GetExamBoardToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncExamBoardModel))
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		If ValidateLocalTableReply.Success Then
			' ReplyObject is True if the table already existed and False if it was just created or
			' rebuilt.
			Return Await GetToSyncAsync(Of syncExamBoardModel)("ExamBoard", ValidateLocalTableReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
		End If

		Dim LocalReply As New ServerLKModelListReplyContext(Of syncExamBoardModel)
		' A failed validation becomes a list reply carrying the same error context.
		LocalReply.SetError(ValidateLocalTableReply.ErrorContext, "")
		Return LocalReply
	End Function
	Public Async Function UpdateExamBoardToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamBoardModel As syncExamBoardModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		' Wraps the single model in a one-item list so both entry points share the same upsert
		' code.
		Return Await UpdateExamBoardListToSyncAsync(RecordInSync, New List(Of syncExamBoardModel) From {syncExamBoardModel}, UseMasterDatabase)
	End Function
	Public Async Function UpdateExamBoardListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamBoardModels As List(Of syncExamBoardModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim LocalReply As New ServerReplyContext
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		If Not ValidateLocalTableReply.Success Then
			Return ValidateLocalTableReply.ToServerReplyContext
		End If
		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		' The three commands are built once and reused for every model, with parameters cleared
		' each time; the Finally block disposes them on every exit, including early returns.
		Dim CheckCmd As New SqliteCommand("Select [ExamBoard] from " & TableName & " where ExamBoard = @ExamBoard", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
		' The update leaves RecordDeleted untouched, so a row already flagged deleted stays hidden
		' from the lookups.
		Dim UpdateCmd As New SqliteCommand("Update " & TableName & " Set [ExamBoard] = @ExamBoard,[ExamBoardName] = @ExamBoardName,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamBoard]= @ExamBoard", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
		Dim InsertCmd As New SqliteCommand("Insert into " & TableName & "([ExamBoard],[ExamBoardName],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamBoard,@ExamBoardName,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
		Try
			For Each syncExamBoardModel In syncExamBoardModels
				Dim GUIDExists As Boolean = False
				' A new database is taken to be empty, so the existence check is skipped and every
				' model goes down the insert path.
				If Not LocalDatabase.IsNewDatabase Then
					CheckCmd.Parameters.Clear()
					CheckCmd.Parameters.AddWithValue("@ExamBoard", syncExamBoardModel.ExamBoard.ToString)
					Try
						Using sdr As SqliteDataReader = Await CheckCmd.ExecuteReaderAsync
							' Only the presence of a row matters; any row returned marks the GUID
							' as existing.
							Do While sdr.Read
								GUIDExists = True
							Loop
						End Using
					Catch ex As Exception
						LocalReply.Success = False
						LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
						LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCmd)
						Return LocalReply
					End Try
				End If
				If GUIDExists Then
					UpdateCmd.Parameters.Clear()
					Try
						UpdateCmd.Parameters.AddWithValue("@ExamBoard", syncExamBoardModel.ExamBoard.ToString)
						UpdateCmd.Parameters.AddWithValue("@ExamBoardName", syncExamBoardModel.ExamBoardName)
						UpdateCmd.Parameters.AddWithValue("@Archive", syncExamBoardModel.Archive)
						' True clears ModifiedDateTime and stamps LastSyncDateTime with the
						' current local time, marking the row as matching the server; False stamps
						' ModifiedDateTime and keeps the model's LastSyncDateTime, marking a
						' pending local change. Both are stored as minute-precision text.
						If RecordInSync Then
							UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
						Else
							UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
							UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncExamBoardModel.LastSyncDateTime))
						End If
						Await UpdateCmd.ExecuteNonQueryAsync()
					Catch ex As Exception
						LocalReply.Success = False
						LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
						LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
						Return LocalReply
					End Try
				Else
					InsertCmd.Parameters.Clear()
					Try
						InsertCmd.Parameters.AddWithValue("@ExamBoard", syncExamBoardModel.ExamBoard.ToString)
						InsertCmd.Parameters.AddWithValue("@ExamBoardName", syncExamBoardModel.ExamBoardName)
						InsertCmd.Parameters.AddWithValue("@Archive", syncExamBoardModel.Archive)
						If RecordInSync Then
							InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
						Else
							InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
							InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncExamBoardModel.LastSyncDateTime))
						End If
						Await InsertCmd.ExecuteNonQueryAsync()
					Catch ex As Exception
						LocalReply.Success = False
						LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
						LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
						' Exit For stops at the first failed insert, leaving rows written by
						' earlier iterations in place, and the reply is returned after the Finally
						' block runs.
						Exit For
					End Try
				End If
			Next
		Catch ex As Exception
			' Catches errors raised outside the inner handlers and records the connection string
			' instead of a command.
			LocalReply.Success = False
			LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
			LocalReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
		Finally
			CheckCmd.Dispose()
			UpdateCmd.Dispose()
			InsertCmd.Dispose()
		End Try
		Return LocalReply
	End Function
	Public Async Function DeleteExamBoardToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamBoard As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		If Not ValidateLocalTableReply.Success Then
			Return ValidateLocalTableReply.ToServerReplyContext
		End If

		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Dim LocalReply As New ServerReplyContext
		' True removes the row outright; False only sets RecordDeleted, so the deletion is kept
		' locally and the lookups hide the row.
		If RecordInSync Then
			Dim DeleteCmd As New SqliteCommand("Delete from " & TableName & " where [ExamBoard] = @ExamBoard", LocalDatabase.LocalDatabaseConnection)
			Using DeleteCmd
				DeleteCmd.CommandType = CommandType.Text
				Try
					DeleteCmd.Parameters.AddWithValue("@ExamBoard", ExamBoard.ToString)

					Await DeleteCmd.ExecuteNonQueryAsync()
				Catch ex As Exception
					LocalReply.Success = False
					LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
				End Try
			End Using

		Else
			Dim UpdateCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamBoard] = @ExamBoard", LocalDatabase.LocalDatabaseConnection)
			Using UpdateCmd
				UpdateCmd.CommandType = CommandType.Text
				Try
					UpdateCmd.Parameters.AddWithValue("@ExamBoard", ExamBoard.ToString)

					Await UpdateCmd.ExecuteNonQueryAsync()
				Catch ex As Exception
					LocalReply.Success = False
					LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
				End Try
			End Using
		End If
		Return LocalReply
	End Function
	Public Async Function DeleteExamBoardListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamBoardGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		If Not ValidateLocalTableReply.Success Then
			Return ValidateLocalTableReply.ToServerReplyContext
		End If

		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		' Builds a quoted, comma-separated list, so two GUIDs give 'g1','g2'; an empty list leaves
		' the text empty, and the statement then reads In ().
		Dim GuidList As String = ""
		For Each G In syncExamBoardGuids
			If GuidList <> "" Then
				GuidList &= ","
			End If
			GuidList &= "'" & G.ToString & "'"
		Next
		Dim LocalReply As New ServerReplyContext
		If RecordInSync Then
			' Unlike the single-item delete, the GUIDs are placed directly in the statement text
			' rather than bound as parameters.
			Dim DeleteCmd As New SqliteCommand("Delete from " & TableName & " where [ExamBoard] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
			Using DeleteCmd
				DeleteCmd.CommandType = CommandType.Text
				Try
					Await DeleteCmd.ExecuteNonQueryAsync()
				Catch ex As Exception
					LocalReply.Success = False
					LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
				End Try
			End Using

		Else
			Dim UpdateCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamBoard] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)

			Using UpdateCmd
				UpdateCmd.CommandType = CommandType.Text
				Try
					Await UpdateCmd.ExecuteNonQueryAsync()
				Catch ex As Exception
					LocalReply.Success = False
					LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
				End Try
			End Using
		End If
		Return LocalReply
	End Function
	''' <summary>
	''' Get a list of ExamBoards from the local database as a list of Lookup Models
	''' </summary> 
	Public Async Function ExamBoardLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKExamBoardModel))
		Dim LocalReply As New ServerLKModelListReplyContext(Of LKExamBoardModel)
		' Validation runs first, but its failure is only handled after the if block, where the
		' error context is copied into the reply.
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		If ValidateLocalTableReply.Success Then
			Dim PredicateSQL As String = ""

			' An empty sort order from the inherited GetLookupListSortOrder falls back to sorting
			' by name.
			Dim SortOrder = GetLookupListSortOrder()
			If SortOrder = "" Then
				SortOrder = "order by " & TableName & ".ExamBoardName"
			End If
			PredicateSQL = Me.LookupSQL(UseMasterDatabase)
			If Predicate = "" Then
				PredicateSQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
			Else
				' The caller's predicate is wrapped in parentheses so an OR inside it cannot
				' bypass the RecordDeleted filter; for example, "Archive = 0" gives "Select * from
				' tblExamBoard where (Archive = 0) and tblExamBoard.RecordDeleted = 0 order by
				' tblExamBoard.ExamBoardName".
				PredicateSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
			End If

			Dim SearchCmd As New SqliteCommand(PredicateSQL, LocalDatabase.LocalDatabaseConnection)
			Using SearchCmd

				Try
					SearchCmd.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await SearchCmd.ExecuteReaderAsync
						Do While sdr.Read
							LocalReply.ModelList.Add(ReadLookup(sdr))
						Loop
					End Using
					' Returning inside the Using block still disposes the command.
					Return LocalReply

				Catch ex As Exception
					LocalReply.Success = False
					LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SearchCmd)
					Return LocalReply
				End Try
			End Using
		End If
		' Only reached when validation failed, since both paths inside the if block return.
		LocalReply.Success = False
		LocalReply.ErrorContext = ValidateLocalTableReply.ErrorContext

		Return LocalReply

	End Function
	''' <summary>
	''' Get the ExamBoardModel for the specificed Guid from the local database as a LookupListModel
	''' </summary>  
	Public Async Function ExamBoardLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKExamBoardModel))
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		If Not ValidateLocalTableReply.Success Then
			Return New ServerLKModelReplyContext(Of LKExamBoardModel) With {.Success = False, .ErrorContext = ValidateLocalTableReply.ErrorContext}
		End If
		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		Dim LocalReply As New ServerLKModelReplyContext(Of LKExamBoardModel)
		' The GUID is formatted into the statement as quoted text, matching how the key is stored,
		' and rows flagged deleted are excluded.
		Dim SearchCmd As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where ExamBoard = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
		Using SearchCmd
			Try
				SearchCmd.CommandType = CommandType.Text
				Using sdr As SqliteDataReader = Await SearchCmd.ExecuteReaderAsync
					' The primary key allows at most one row; when none matches, Model is never
					' assigned and the reply's success flag is left unchanged.
					Do While sdr.Read
						LocalReply.Model = ReadLookup(sdr)
					Loop
				End Using
				Return LocalReply
			Catch ex As Exception
				LocalReply.Success = False
				LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
				LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SearchCmd)
				Return LocalReply
			End Try
		End Using
	End Function
End Class
