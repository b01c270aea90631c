' Moves AuditionGenre link records between a remote service and a local SQLite table.
' ValidateLocalTable builds or rebuilds tblAuditionGenre, or its Master twin, and records the
' schema version in tblSyncTables. Every sync write, delete and local lookup calls it first and
' stops with its error if it fails. The API-call and Update methods pass their work to the
' inherited GetAsync, GetListAsync, UpdateAsync and UpdateListAsync helpers. The Sync and Lookup
' methods run SqliteCommands directly on LocalDatabase.LocalDatabaseConnection and return any
' errors they catch inside reply-context objects.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class AuditionGenreProxy
	Inherits TortenixBaseProxy

	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' The base constructor runs first, then the key is stored on the inherited APIKey property.
	''' </summary>
	Public Sub New(APIKey As String)
		MyBase.New
		Me.APIKey = APIKey
	End Sub

#Region "LookupList"

	''' <summary>
	'''   Validate the local AuditionGenre table.
	'''   Create if does not exists, Drop and recreate if version is invalid.
	'''   Add to validated list.
	''' </summary>
	''' <param name="UseMasterDatabase">
	'''	<para>(Optional)</para>
	'''	<para>Type: Boolean</para>
	'''   Use the master version of the table?
	''' </param>
	''' <returns>
	'''   A ReplyContext object to indicate error if unsuccessful
	''' </returns>
	Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		' ReplyObject starts as True, meaning the table was already valid. It is switched to False
		' only when the table is created or rebuilt below.
		Dim ServerObjectReplyContext As New ServerObjectReplyContext(Of Boolean) With {
			.ReplyObject = True
		}

		' The Master flag only changes the table name. For example, True gives
		' tblAuditionGenreMaster, and that name is also the key used in tblSyncTables and
		' ValidatedObjectList.
		Dim table As String = "tblAuditionGenre"
		If UseMasterDatabase Then
			table = table & "Master"
		End If
		' Once a table name is in ValidatedObjectList, later calls skip every check and return
		' True straight away. So a table is checked at most once while that list is kept.
		If Not LocalDatabase.ValidatedObjectList.Contains(table) Then
			' This is the schema version this code builds. If the version stored in tblSyncTables
			' differs from it, the table is dropped and recreated.
			Dim ServerVersionNo As Integer = 1

			Dim ops As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(table)
			If (Not ops.Success) Then
				ServerObjectReplyContext = ops.asServerObjectReplyContext(False)
				Return ServerObjectReplyContext
			End If

			Dim ops1 As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(table)
			If (Not ops1.Success) Then
				Return ops1
			End If

			' The table is rebuilt when the stored version is wrong or the table is missing. For
			' example, stored 0 with the table present means drop, create and set the version to
			' 1. Stored 1 with the table present skips straight to the validated list.
			If Not (ops.ReplyObject = ServerVersionNo) OrElse Not ops1.ReplyObject Then
				' A table is dropped only if it exists, so a first run with no table goes straight
				' to CREATE.
				If ops1.ReplyObject Then
					'Drop the Table
					Dim ops2 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {table}")

					If (Not ops2.Success) Then
						ServerObjectReplyContext.Success = False
						ServerObjectReplyContext.ErrorContext = ops2.ErrorContext
						Return ServerObjectReplyContext
					End If
				End If

				'Create the table
				Dim SQL As New StringBuilder

				SQL.AppendLine("CREATE TABLE " & table & "(")
				' The key and both foreign GUIDs are stored as text, because the sync methods
				' write Guid.ToString values and ReadLookup parses them back.
				SQL.AppendLine("  [AuditionGenre] [text]  Not NULL Primary Key, ")
				SQL.AppendLine("  [Audition] [text]  Not NULL, ")
				SQL.AppendLine("  [Genre] [text]  Not NULL, ")
				SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
				Dim ops3 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
				If (Not ops3.Success) Then
					ServerObjectReplyContext.Success = False
					ServerObjectReplyContext.ErrorContext = ops3.ErrorContext
					Return ServerObjectReplyContext
				End If

				'Create the Indexes
				SQL = New StringBuilder
				' These indexes support the by-Genre and by-Audition lookups further down, which
				' filter on these columns.
				SQL.AppendLine("CREATE INDEX " & table & "_Genre On " & table & " (Genre)")
				ops3 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
				If (Not ops3.Success) Then
					ServerObjectReplyContext.Success = False
					ServerObjectReplyContext.ErrorContext = ops3.ErrorContext
					Return ServerObjectReplyContext
				End If

				SQL = New StringBuilder
				SQL.AppendLine("CREATE INDEX " & table & "_Audition On " & table & " (Audition)")
				ops3 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
				If (Not ops3.Success) Then
					ServerObjectReplyContext.Success = False
					ServerObjectReplyContext.ErrorContext = ops3.ErrorContext
					Return ServerObjectReplyContext
				End If

				'Update tblSyncTables
				If (ops.ReplyObject = -1) Then
					ops3 = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{table}',1)")
					If (Not ops3.Success) Then
						ServerObjectReplyContext.Success = False
						ServerObjectReplyContext.ErrorContext = ops3.ErrorContext
						Return ServerObjectReplyContext
					End If
				Else
					ops3 = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={ServerVersionNo} where TableName = '{table}'")
					If (Not ops3.Success) Then
						ServerObjectReplyContext.Success = False
						ServerObjectReplyContext.ErrorContext = ops3.ErrorContext
						Return ServerObjectReplyContext
					End If
				End If

				' Reports that the table was freshly built. GetAuditionGenreToSyncAsync passes
				' this flag on to the sync helper.
				ServerObjectReplyContext.ReplyObject = False
			End If

			' The name is added only after every step succeeds. Any failure above returns early,
			' so the next call validates again.
			LocalDatabase.ValidatedObjectList.Add("" & table)
		End If

		Return ServerObjectReplyContext
	End Function

	''' <summary>
	'''   Create the Lookup object for the Sqlite recorder
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionGenreModel

		' Each column is read as text and parsed with Guid.Parse. A row holding text that is not a
		' GUID throws here, and the lookup methods catch that as an error.
		Dim Model As New LKAuditionGenreModel With {
			.AuditionGenre = Guid.Parse(sdr("AuditionGenre")),
			.Audition = Guid.Parse(sdr("Audition")),
			.Genre = Guid.Parse(sdr("Genre"))
		}
		Return Model
	End Function

	Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
		Dim table As String = "tblAuditionGenre"
		If UseMasterDatabase Then
			table = table & "Master"
		End If
		' Every lookup method appends its own WHERE and ORDER BY clauses to this bare select.
		Return "Select * from " & table & ""
	End Function

#End Region

#Region "API Calls"

	''' <summary>
	'''   Retrieve a list of AuditionGenre
	''' </summary>
	Public Async Function GetAuditionGenreListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
		' Booleans and integers are formatted into the query string. For example, False, 0 and 50
		' give IncludeArchive=False&Offset=0&Take=50.
		Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetListAsync(Of AuditionGenreModel)("AuditionGenre/GetAuditionGenreListAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	'''   Retrieve an AuditionGenre
	''' </summary>
	Public Async Function GetAuditionGenreAsync(AuditionGenre As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AuditionGenreModel))
		Dim Parameters As String = $"AuditionGenre={AuditionGenre}"
		Return Await GetAsync(Of AuditionGenreModel)("AuditionGenre", Parameters, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	'''   Retrieve a list of AuditionGenre
	''' </summary>
	Public Async Function GetAuditionGenreByGenreAsync(Genre As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
		Dim Parameters As String = $"Genre={Genre}"
		Return Await GetListAsync(Of AuditionGenreModel)("AuditionGenre/GetAuditionGenreByGenreAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	'''   Retrieve a list of AuditionGenre
	''' </summary>
	Public Async Function GetAuditionGenreByAuditionAsync(Audition As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
		Dim Parameters As String = $"Audition={Audition}"
		Return Await GetListAsync(Of AuditionGenreModel)("AuditionGenre/GetAuditionGenreByAuditionAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function

#End Region

#Region "Update"

	''' <summary>
	'''   Update a AuditionGenre Model
	''' </summary>
	Public Async Function UpdateAuditionGenreAsync(AuditionGenreModel As AuditionGenreModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		' Local change tracking is cleared only if the server reports success. A failed update
		' leaves the model marked as changed so it can be sent again.
		Dim cmd As ServerReplyContext = Await UpdateAsync("AuditionGenre", AuditionGenreModel, UseMaster).ConfigureAwait(False)

		If (cmd.Success) Then
			AuditionGenreModel.AcceptAllChanges()
		End If

		Return cmd
	End Function

	''' <summary>
	'''   Update a list of AuditionGenre Models
	''' </summary>
	Public Async Function UpdateAuditionGenreListAsync(AuditionGenreModels As List(Of AuditionGenreModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		' An empty input list makes no server call and returns a fresh ServerReplyContext.
		If (AuditionGenreModels.Count > 0) Then
			' Only added, modified or deleted models are sent, and only those have their changes
			' accepted afterwards. If none qualify, UpdateListAsync is still called with an empty
			' list.
			Dim Models As List(Of AuditionGenreModel) = AuditionGenreModels.
				Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

			Dim cmd As ServerReplyContext = Await UpdateListAsync("AuditionGenre", Models, UseMaster).ConfigureAwait(False)

			If (cmd.Success) Then
				For Each m As AuditionGenreModel In Models
					m.AcceptAllChanges()
				Next
			End If

			Return cmd
		End If

		Return New ServerReplyContext
	End Function

#End Region

#Region "Sync"

	Public Async Function GetAuditionGenreToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAuditionGenreModel))
		' The table is validated first so the local table exists before syncing. Its ReplyObject,
		' True if already valid and False if just rebuilt, is passed to GetToSyncAsync.
		Dim ServerObjectReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If ServerObjectReplyContext.Success Then
			Return Await GetToSyncAsync(Of syncAuditionGenreModel)("AuditionGenre", ServerObjectReplyContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
		End If

		Dim serverReplyContext As New ServerLKModelListReplyContext(Of syncAuditionGenreModel)
		' A validation failure becomes an error reply, and no call to GetToSyncAsync is made.
		serverReplyContext.SetError(ServerObjectReplyContext.ErrorContext, "")
		Return serverReplyContext
	End Function

	''' <summary>
	'''   Update and Accept Changes to the local table
	''' </summary>
	Public Async Function UpdateAuditionGenreToSyncAsync(RecordInSync As Boolean, syncAuditionGenreModel As syncAuditionGenreModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		' The single record is wrapped in a one-item list, so both entry points share the same
		' insert-or-update logic.
		Return Await UpdateAuditionGenreListToSyncAsync(RecordInSync, New List(Of syncAuditionGenreModel) From {syncAuditionGenreModel}, UseMasterDatabase)
	End Function

	''' <summary>
	'''   Update and Accept Changes to the local table
	''' </summary>
	Public Async Function UpdateAuditionGenreListToSyncAsync(RecordInSync As Boolean, syncAuditionGenreModels As List(Of syncAuditionGenreModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim ServerObjectReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If ServerObjectReplyContext.Success Then
			Dim table As String = "tblAuditionGenre"
			If UseMasterDatabase Then
				table = table & "Master"
			End If

			'Create The Commands
			Dim cmdTestExists As New SqliteCommand($"Select [AuditionGenre] from {table} where AuditionGenre = @AuditionGenre", LocalDatabase.LocalDatabaseConnection)
			cmdTestExists.CommandType = CommandType.Text

			' RecordDeleted is not in this SET list, so a row that was soft-deleted stays flagged
			' after an update.
			Dim cmdUpdate As New SqliteCommand($"Update {table} Set [AuditionGenre] = @AuditionGenre,[Audition] = @Audition,[Genre] = @Genre,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionGenre]= @AuditionGenre", LocalDatabase.LocalDatabaseConnection)
			cmdUpdate.CommandType = CommandType.Text

			' Inserted rows always start with RecordDeleted = 0.
			Dim cmdInsert As New SqliteCommand($"Insert into {table}([AuditionGenre],[Audition],[Genre],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionGenre,@Audition,@Genre,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
			cmdInsert.CommandType = CommandType.Text

			Dim ServerReplyContext As New ServerReplyContext
			Try
				Dim DoUpdate As Boolean
				For Each syncAuditionGenre In syncAuditionGenreModels
					DoUpdate = False

					'Check if Record Exists
					If Not LocalDatabase.IsNewDatabase Then
						cmdTestExists.Parameters.Clear()
						cmdTestExists.Parameters.AddWithValue("@AuditionGenre", syncAuditionGenre.AuditionGenre.ToString)

						Try
							Using sdr = Await cmdTestExists.ExecuteReaderAsync()
								' The loop only records whether any row came back. Since
								' AuditionGenre is the primary key, at most one row can match.
								Do While sdr.Read
									DoUpdate = True
								Loop

							End Using

						Catch ex As Exception
							ServerReplyContext.Success = False
							ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdTestExists)
							' Returning here still runs the outer Finally, so all three commands
							' are disposed.
							Return ServerReplyContext
						End Try
					End If

					If DoUpdate Then
						cmdUpdate.Parameters.Clear()
						cmdUpdate.Parameters.AddWithValue("@AuditionGenre", syncAuditionGenre.AuditionGenre.ToString)
						cmdUpdate.Parameters.AddWithValue("@Audition", syncAuditionGenre.Audition.ToString)
						cmdUpdate.Parameters.AddWithValue("@Genre", syncAuditionGenre.Genre.ToString)

						' When RecordInSync is True, ModifiedDateTime is cleared and
						' LastSyncDateTime is set to now. Otherwise ModifiedDateTime is set to now
						' and the model's own LastSyncDateTime is kept. Both are written to the
						' minute, for example 2024-01-05 09:30.
						If RecordInSync Then
							cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
						Else
							cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
							cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{syncAuditionGenre.LastSyncDateTime:yyyy-MM-dd HH:mm}")
						End If

						Try
							Await cmdUpdate.ExecuteNonQueryAsync()

						Catch ex As Exception
							ServerReplyContext.Success = False
							ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
							Return ServerReplyContext
						End Try

					Else
						cmdInsert.Parameters.Clear()
						cmdInsert.Parameters.AddWithValue("@AuditionGenre", syncAuditionGenre.AuditionGenre.ToString)
						cmdInsert.Parameters.AddWithValue("@Audition", syncAuditionGenre.Audition.ToString)
						cmdInsert.Parameters.AddWithValue("@Genre", syncAuditionGenre.Genre.ToString)

						If RecordInSync Then
							cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
						Else
							cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
							cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{syncAuditionGenre.LastSyncDateTime:yyyy-MM-dd HH:mm}")
						End If

						Try
							Await cmdInsert.ExecuteNonQueryAsync()

						Catch ex As Exception
							ServerReplyContext.Success = False
							ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
							' An insert failure stops the loop instead of returning. Records
							' before it stay written, and the error reply is returned after the
							' commands are disposed.
							Exit For
						End Try

					End If

				Next

			Catch ex As Exception
				ServerReplyContext.Success = False
				ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				ServerReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
			Finally
				cmdTestExists.Dispose()
				cmdUpdate.Dispose()
				cmdInsert.Dispose()
			End Try

			Return ServerReplyContext
		End If

		' If validation failed, its error is converted to a plain ServerReplyContext.
		Return ServerObjectReplyContext.ToServerReplyContext
	End Function

	Public Async Function DeleteAuditionGenreToSyncAsync(RecordInSync As Boolean, AuditionGenre As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim ServerObjectReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If ServerObjectReplyContext.Success Then
			Dim table As String = "tblAuditionGenre"
			If UseMasterDatabase Then
				table = table & "Master"
			End If
			Dim ServerReplyContext As New ServerReplyContext

			' When the record is already in sync, the row is deleted outright. Otherwise it is
			' only flagged with RecordDeleted = 1, so the lookups hide it but the row is kept.
			If RecordInSync Then
				Using cmd As New SqliteCommand($"Delete from {table} where [AuditionGenre] = @AuditionGenre", LocalDatabase.LocalDatabaseConnection)
					cmd.CommandType = CommandType.Text

					cmd.Parameters.AddWithValue("@AuditionGenre", AuditionGenre.ToString)
					Try
						Await cmd.ExecuteNonQueryAsync()

					Catch ex As Exception
						ServerReplyContext.Success = False
						ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					End Try

				End Using

			Else
				Using cmd As New SqliteCommand($"Update {table} Set RecordDeleted = 1 where [AuditionGenre] = @AuditionGenre", LocalDatabase.LocalDatabaseConnection)
					cmd.CommandType = CommandType.Text

					cmd.Parameters.AddWithValue("@AuditionGenre", AuditionGenre.ToString)
					Try
						Await cmd.ExecuteNonQueryAsync()

					Catch ex As Exception
						ServerReplyContext.Success = False
						ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					End Try

				End Using

			End If

			Return ServerReplyContext
		End If

		Return ServerObjectReplyContext.ToServerReplyContext
	End Function

	Public Async Function DeleteAuditionGenreListToSyncAsync(RecordInSync As Boolean, syncAuditionGenreGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim ServerObjectReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If ServerObjectReplyContext.Success Then
			Dim table As String = "tblAuditionGenre"
			If UseMasterDatabase Then
				table = table & "Master"
			End If

			' The GUIDs are joined as quoted, comma-separated text for the IN clause. For example,
			' two IDs a and b give 'a','b'.
			Dim IDs As String = ""
			For Each ID As Guid In syncAuditionGenreGuids
				If IDs <> "" Then IDs = IDs & ","
				IDs = IDs & "'" & ID.ToString & "'"
			Next

			Dim ServerReplyContext As New ServerReplyContext
			' This uses the same rule as the single-record delete: a hard delete when in sync,
			' otherwise a RecordDeleted flag on every listed row.
			If RecordInSync Then
				Using cmd As New SqliteCommand($"Delete from {table} where [AuditionGenre] In ({IDs})", LocalDatabase.LocalDatabaseConnection)
					cmd.CommandType = CommandType.Text

					Try
						Await cmd.ExecuteNonQueryAsync()

					Catch ex As Exception
						ServerReplyContext.Success = False
						ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					End Try

				End Using

			Else
				Using cmd As New SqliteCommand($"Update {table} Set RecordDeleted = 1 where [AuditionGenre] In ({IDs})", LocalDatabase.LocalDatabaseConnection)
					cmd.CommandType = CommandType.Text

					Try
						Await cmd.ExecuteNonQueryAsync()

					Catch ex As Exception
						ServerReplyContext.Success = False
						ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					End Try
				End Using

			End If

			Return ServerReplyContext
		End If

		Return ServerObjectReplyContext.ToServerReplyContext
	End Function
#End Region

#Region "Lookups"

	''' <summary>
	'''   Executes the sql statement on the local db connection
	'''   Returns a List of AuditionGenre Lookup Lists
	''' </summary>
	Public Async Function AuditionGenreLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAuditionGenreModel))
		Dim ServerModelListReplyContext = New ServerLKModelListReplyContext(Of LKAuditionGenreModel)
		' Validation runs before the table name is worked out. If it fails, the else branch copies
		' its error and no query is run.
		Dim ServerObjectReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim table As String = "tblAuditionGenre"
		If UseMasterDatabase Then
			table = table & "Master"
		End If

		If ServerObjectReplyContext.Success Then
			Dim sortOrder As String
			' A sort clause from the base class takes priority. Only an empty result falls back to
			' ordering by Audition.
			sortOrder = GetLookupListSortOrder()
			If sortOrder = "" Then
				sortOrder = $"order by {table}.Audition"
			End If

			Dim sql1 = LookupSQL(UseMasterDatabase)

			If Predicate = "" Then
				sql1 &= $" where {table}.RecordDeleted = 0 {sortOrder}"
			Else
				' The caller's predicate is wrapped in parentheses, so an OR inside it cannot get
				' around the RecordDeleted = 0 filter.
				sql1 &= $" where ({Predicate}) and {table}.RecordDeleted = 0 {sortOrder}"
			End If

			Using cmd As New SqliteCommand(sql1, LocalDatabase.LocalDatabaseConnection)
				cmd.CommandType = CommandType.Text

				Try
					Using sdr = Await cmd.ExecuteReaderAsync()
						Do While sdr.Read
							' Every row is turned into a lookup model by ReadLookup and added in
							' the order the query returns them.
							ServerModelListReplyContext.ModelList.Add(ReadLookup(sdr))
						Loop
					End Using

				Catch ex As Exception
					ServerModelListReplyContext.Success = False
					ServerModelListReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					ServerModelListReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using

		Else
			ServerModelListReplyContext.Success = False
			ServerModelListReplyContext.ErrorContext = ServerObjectReplyContext.ErrorContext
		End If

		Return ServerModelListReplyContext
	End Function

	Public Async Function AuditionGenreLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAuditionGenreModel))
		Dim ServerObjectReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If ServerObjectReplyContext.Success Then
			Dim table As String = "tblAuditionGenre"
			If UseMasterDatabase Then
				table = table & "Master"
			End If

			Dim ServerLKModelReplyContext As New ServerLKModelReplyContext(Of LKAuditionGenreModel)
			' The GUID is formatted into the WHERE clause, and rows flagged as deleted are left
			' out.
			Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AuditionGenre = '{0}' and " & table & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
				cmd.CommandType = CommandType.Text

				Try
					Using sdr = Await cmd.ExecuteReaderAsync()
						' If more than one row matched, the last one would win. If no row matched,
						' Model is left at the reply context's initial value and the reply still
						' succeeds.
						Do While sdr.Read
							ServerLKModelReplyContext.Model = ReadLookup(sdr)
						Loop

					End Using

					Return ServerLKModelReplyContext

				Catch ex As Exception
					ServerLKModelReplyContext.Success = False
					ServerLKModelReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					ServerLKModelReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					Return ServerLKModelReplyContext
				End Try
			End Using

		Else
			' A validation failure returns a new failed reply that carries the validation error.
			Return New ServerLKModelReplyContext(Of LKAuditionGenreModel) With {.Success = False, .ErrorContext = ServerObjectReplyContext.ErrorContext}
		End If
	End Function

	''' <summary>
	'''   Executes the sql statement on the local db connection
	'''   Returns a List of AuditionGenre Lookup Lists
	''' </summary>
	Public Async Function AuditionGenreLookupByGenreAsync(Genre As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionGenreModel))
		Dim ServerModelListReplyContext = New ServerModelListReplyContext(Of LKAuditionGenreModel)

		Dim ServerObjectReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If Not ServerObjectReplyContext.Success Then
			ServerModelListReplyContext.Success = False
			ServerModelListReplyContext.ErrorContext = ServerObjectReplyContext.ErrorContext
			Return ServerModelListReplyContext
		End If

		Dim table As String = "tblAuditionGenre"
		If UseMasterDatabase Then
			table = table & "Master"
		End If
		Dim sortOrder As String
		sortOrder = GetLookupListSortOrder()
		If sortOrder = "" Then
			' This fallback has no table prefix, unlike the one in AuditionGenreLookupAsync, and
			' it still sorts by Audition even though the filter is on Genre.
			sortOrder = "order by Audition"
		End If

		Dim sql1 = LookupSQL(UseMasterDatabase)
		' The doubled braces in the interpolated string leave a literal {0}. String.Format then
		' replaces it with the Genre GUID on the next line.
		sql1 &= $" where Genre = '{{0}}' and {table}.RecordDeleted=0 {sortOrder}"

		Using cmd As New SqliteCommand(String.Format(sql1, Genre), LocalDatabase.LocalDatabaseConnection)
			cmd.CommandType = CommandType.Text
			Try
				Using sdr = Await cmd.ExecuteReaderAsync()
					Do While sdr.Read
						ServerModelListReplyContext.ModelList.Add(ReadLookup(sdr))
					Loop
				End Using
			Catch ex As Exception
				ServerModelListReplyContext.Success = False
				ServerModelListReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				ServerModelListReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
			End Try
		End Using

		Return ServerModelListReplyContext
	End Function

	''' <summary>
	'''   Executes the sql statement on the local db connection
	'''   Returns a List of AuditionGenre Lookup Lists
	''' </summary>
	Public Async Function AuditionGenreLookupByAuditionAsync(Audition As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionGenreModel))
		Dim ServerModelListReplyContext = New ServerModelListReplyContext(Of LKAuditionGenreModel)

		Dim ServerObjectReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If Not ServerObjectReplyContext.Success Then
			ServerModelListReplyContext.Success = False
			ServerModelListReplyContext.ErrorContext = ServerObjectReplyContext.ErrorContext
			Return ServerModelListReplyContext
		End If

		Dim table As String = "tblAuditionGenre"
		If UseMasterDatabase Then
			table = table & "Master"
		End If
		Dim sortOrder As String
		sortOrder = GetLookupListSortOrder()
		If sortOrder = "" Then
			sortOrder = "order by Audition"
		End If

		Dim sql1 = LookupSQL(UseMasterDatabase)
		' As in the Genre lookup, {{0}} becomes {0} and String.Format puts the Audition GUID in
		' its place.
		sql1 &= $" where Audition = '{{0}}' and {table}.RecordDeleted=0 {sortOrder}"

		Using cmd As New SqliteCommand(String.Format(sql1, Audition), LocalDatabase.LocalDatabaseConnection)
			cmd.CommandType = CommandType.Text
			Try
				Using sdr = Await cmd.ExecuteReaderAsync()
					Do While sdr.Read
						ServerModelListReplyContext.ModelList.Add(ReadLookup(sdr))
					Loop
				End Using
			Catch ex As Exception
				ServerModelListReplyContext.Success = False
				ServerModelListReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				ServerModelListReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
			End Try
		End Using

		' A query error sets Success to False, but any models read before the failure stay in
		' ModelList.
		Return ServerModelListReplyContext
	End Function

#End Region

End Class
