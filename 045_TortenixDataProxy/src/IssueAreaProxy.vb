' Proxy for issue-area records that pairs remote calls through the base proxy with a local SQLite
' cache named tblIssueArea, or tblIssueAreaMaster when the master database is requested. Every
' local sync or lookup routine first calls ValidateLocalTable, which creates or rebuilds the table
' at schema version 1 and records it in LocalDatabase.ValidatedObjectList so the check runs once
' per table name. Sync routines upsert rows or delete them, either physically or by setting
' RecordDeleted. Lookup routines read only rows whose RecordDeleted is 0 and map them through
' ReadLookup.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports System.Text

Public Class IssueAreaProxy
	Inherits TortenixBaseProxy

#Region "Constructors"

	Public Sub New()

		MyBase.New()

	End Sub

	''' <summary>
	''' Runs the base constructor first, then stores the supplied key in the inherited APIKey
	''' property.
	''' </summary>
	Public Sub New(ByVal APIKey As String)

		MyBase.new()

		Me.APIKey = APIKey

	End Sub

#End Region

#Region "Standard CRUD Routines"

#Region "CRUD Custom SQLite Routines"

#Region "Local SQLite Table Functions"

	''' <summary>
	''' Returns True in ReplyObject when the table was already valid, and False when this call
	''' dropped and recreated it. A failed step returns Success False with the underlying error
	''' context.
	''' </summary>
	Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

		Dim iReply As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean)

		iReply.ReplyObject = True

		Dim ctblName As String = "tblIssueArea"

		If UseMasterDatabase Then
			ctblName &= "Master"
		End If

		' The cache is keyed by the final table name, so the plain table and the Master table are
		' validated separately.
		If LocalDatabase.ValidatedObjectList.Contains(ctblName) Then
			Return iReply
		End If

		' The schema version that the CREATE below builds. Changing the columns means raising this
		' number so that existing tables are rebuilt.
		Const cCreateVersion As Integer = 1

		' A version of -1 is handled below as "no row in tblSyncTables", which is why that case
		' inserts a row instead of updating one.
		Dim cVersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(ctblName)

		If cVersionReply.Success = False Then
			Return cVersionReply.asServerObjectReplyContext(Of Boolean)(False)
		End If

		Dim cExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(ctblName)

		If cExistsReply.Success = False Then
			Return cExistsReply
		End If

		' The table is rebuilt when its stored version differs or the table is missing. For
		' example, stored version 0 with the table present leads to a drop, a create, an update of
		' VersionNo to 1 and a reply of False. Stored version 1 with the table present skips this
		' block and returns True.
		If cVersionReply.ReplyObject <> cCreateVersion OrElse cExistsReply.ReplyObject = False Then

			' Only an existing table is dropped; dropping a missing table would fail the call.
			If cExistsReply.ReplyObject Then

				Dim iSQLiteReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ctblName & "")

				If iSQLiteReply.Success = False Then
					iReply.Success = False

					iReply.ErrorContext = iSQLiteReply.ErrorContext

					Return iReply

				End If
			End If

			Dim cSQL As New Text.StringBuilder

			cSQL.AppendLine("CREATE TABLE " & ctblName & "(")

			' IssueArea holds a Guid as text, which is why every query in this class binds or
			' formats Guid.ToString and ReadLookup parses it back.
			cSQL.AppendLine("  [IssueArea] [text]  Not NULL Primary Key, ")

			cSQL.AppendLine("  [IssueAreaDsc] [nvarchar]  Not NULL, ")

			cSQL.AppendLine("  [Archive] [bit]  Not NULL, ")

			cSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")

			cSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")

			cSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

			Dim iCreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(cSQL.ToString)
			If iCreateReply.Success = False Then
				iReply.Success = False
				iReply.ErrorContext = iCreateReply.ErrorContext
				Return iReply
			End If

			' The version row is written only after the CREATE succeeds, so a failed create leaves
			' the stored version unchanged and the next call tries again.
			If cVersionReply.ReplyObject = -1 Then
				iCreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ctblName & "',1)")
				If iCreateReply.Success = False Then
					iReply.Success = False
					iReply.ErrorContext = iCreateReply.ErrorContext
					Return iReply
				End If
			Else
				iCreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & ctblName & "'")
				If iCreateReply.Success = False Then
					iReply.Success = False
					iReply.ErrorContext = iCreateReply.ErrorContext
					Return iReply
				End If
			End If

			iReply.ReplyObject = False

		End If

		' Reached only on success, so a failed validation is retried on the next call rather than
		' cached.
		LocalDatabase.ValidatedObjectList.Add(ctblName)

		Return iReply

	End Function

#End Region

#Region "Sync Function"

#Region "Lookup Functions"

	''' <summary>
	''' Maps the current reader row to a lookup model. IssueArea must hold a parsable Guid string,
	''' or Guid.Parse throws; callers catch that and turn it into an error reply.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKIssueAreaModel

		Dim iModel As New LKIssueAreaModel With {
			.IssueArea = Guid.Parse(sdr("IssueArea")),
			.IssueAreaDsc = sdr("IssueAreaDsc"),
			.Archive = sdr("Archive")
		}

		Return iModel

	End Function

	''' <summary>
	''' Returns the unfiltered select. Both lookup routines append their own where clause to it.
	''' </summary>
	Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String

		Dim ctblName As String = "tblIssueArea"

		If UseMasterDatabase Then
			ctblName &= "Master"
		End If


		Return "Select * from " & ctblName & ""
	End Function

	''' <summary>
	''' Reports True to the base class for every instance of this proxy.
	''' </summary>
	Protected Overrides Function IsSharedTable() As Boolean

		Return True

	End Function

#End Region

#End Region

#Region "Get Functions"

Public Async Function GetIssueAreaListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueAreaModel))

		' Produces a query string such as "IncludeArchive=True&Offset=0&Take=50" for the base list
		' call.
		Dim cPredicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

		Return Await Me.GetListAsync(Of IssueAreaModel)("IssueArea/GetIssueAreaListAsync", cPredicate, UseMaster).ConfigureAwait(False)

	End Function

Public Async Function GetIssueAreaAsync(ByVal IssueArea As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of IssueAreaModel))

	' The Guid is formatted in its default hyphenated form.
	Dim cPredicate As String = $"IssueArea={IssueArea}"

	Return Await Me.GetAsync(Of IssueAreaModel)("IssueArea", cPredicate, UseMaster).ConfigureAwait(False)

End Function

#End Region

Public Async Function UpdateIssueAreaAsync(ByVal IssueAreaModel As IssueAreaModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

	Dim Reply As ServerReplyContext = Await UpdateAsync("IssueArea", IssueAreaModel, UseMaster).ConfigureAwait(False)

	' AcceptAllChanges runs only after a successful server update, so a failed call leaves the
	' model as the caller passed it.
	If Reply.Success Then
		IssueAreaModel.AcceptAllChanges()
	End If

	Return Reply

End Function

#End Region

#Region "Update Sync Routines"

	Public Async Function GetIssueAreaToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, Take As Integer, ByVal CustomerID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncIssueAreaModel))

		' Validating first ensures the local table exists. Its ReplyObject (False when the table
		' was just rebuilt) is passed on to GetToSyncAsync.
		Dim iValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If iValidateReply.Success Then
			Return Await GetToSyncAsync(Of syncIssueAreaModel)("IssueArea", iValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase, CustomerID).ConfigureAwait(False)
		Else
			Dim iReply As ServerLKModelListReplyContext(Of syncIssueAreaModel) = New ServerLKModelListReplyContext(Of syncIssueAreaModel)

			iReply.SetError(iValidateReply.ErrorContext)

			Return iReply
		End If

	End Function

	Public Async Function UpdateIssueAreaToSyncAsync(ByVal RecordInSync As Boolean, syncIssueAreaModel As syncIssueAreaModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		' Wraps the single model in a one-item list and delegates, so both entry points share one
		' upsert path.
		Return Await UpdateIssueAreaListToSyncAsync(RecordInSync, New List(Of syncIssueAreaModel) From {syncIssueAreaModel}, UseMasterDatabase)

	End Function

	''' <summary>
	''' Upserts each model into the local table. An existing key is updated; otherwise a row is
	''' inserted with RecordDeleted 0.
	''' </summary>
	Public Async Function UpdateIssueAreaListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueAreaModels As List(Of syncIssueAreaModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Dim iValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If iValidateReply.Success = False Then

			Return iValidateReply.ToServerReplyContext

		End If

		Dim ctblName As String = "tblIssueArea"

		If UseMasterDatabase Then
			ctblName &= "Master"
		End If

		' The three commands are built once and reused for every model, with their parameters
		' cleared on each pass.
		Dim command As New SqliteCommand("Select [IssueArea] from " & ctblName & " where IssueArea = @IssueArea", LocalDatabase.LocalDatabaseConnection)

		command.CommandType = CommandType.Text

		' The update does not touch RecordDeleted, so a row already flagged as deleted keeps that
		' flag when it is refreshed.
		Dim commandUpdate As New SqliteCommand("Update " & ctblName & " Set [IssueArea] = @IssueArea,[IssueAreaDsc] = @IssueAreaDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueArea]= @IssueArea", LocalDatabase.LocalDatabaseConnection)

		commandUpdate.CommandType = CommandType.Text

		Dim commandInsert As New SqliteCommand("Insert into " & ctblName & "([IssueArea],[IssueAreaDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueArea,@IssueAreaDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)

		commandInsert.CommandType = CommandType.Text

		Dim cReply As New ServerReplyContext

		Try

			For Each syncModel In syncIssueAreaModels
				Dim iExists = False

				' For a new database no rows can exist yet, so the existence query is skipped and
				' every model goes straight to the insert.
				If LocalDatabase.IsNewDatabase = False Then
					command.Parameters.Clear()

					command.Parameters.AddWithValue("@IssueArea", syncModel.IssueArea.ToString)

					Dim sdr As SqliteDataReader
					Try

						sdr = Await command.ExecuteReaderAsync

						Using (sdr)

							' The loop only detects whether any row matched; the key is the
							' primary key, so at most one can.
							Do While sdr.Read
								iExists = True

							Loop


						End Using


					Catch ex As Exception

						cReply.Success = False

						cReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

						cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)

						' Returning from inside the Try still runs the outer Finally, so all three
						' commands are disposed.
						Return cReply

					End Try

				End If

				If iExists Then
					commandUpdate.Parameters.Clear()


					commandUpdate.Parameters.AddWithValue("@IssueArea", syncModel.IssueArea.ToString)
					commandUpdate.Parameters.AddWithValue("@IssueAreaDsc", syncModel.IssueAreaDsc)
					commandUpdate.Parameters.AddWithValue("@Archive", syncModel.Archive)

					' When RecordInSync is True, ModifiedDateTime is cleared and LastSyncDateTime
					' is set to now. Otherwise ModifiedDateTime is set to now and the model's own
					' LastSyncDateTime is kept. Both values are stored as "yyyy-MM-dd HH:mm" text,
					' for example "2024-03-05 14:07", so seconds are dropped.
					If RecordInSync Then
						commandUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
						commandUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
					Else
						commandUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
						commandUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{syncModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
					End If

					Try
						Await commandUpdate.ExecuteNonQueryAsync
					Catch ex As Exception

						cReply.Success = False
						cReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(commandUpdate)

						Return cReply

					End Try

				Else

			commandInsert.Parameters.Clear()


			commandInsert.Parameters.AddWithValue("@IssueArea", syncModel.IssueArea.ToString)
			commandInsert.Parameters.AddWithValue("@IssueAreaDsc", syncModel.IssueAreaDsc)
			commandInsert.Parameters.AddWithValue("@Archive", syncModel.Archive)

			' The same timestamp rule as the update branch, so inserted and updated rows carry
			' identical sync metadata.
			If RecordInSync Then
				commandInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
				commandInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
			Else
				commandInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
				commandInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{syncModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
			End If

			Try
				Await commandInsert.ExecuteNonQueryAsync
			Catch ex As Exception

				cReply.Success = False

				cReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

				cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(commandInsert)

				' Unlike the reader and update failures, this leaves the loop, and cReply is
				' returned after the Finally. Models written before the failure stay written,
				' since no transaction wraps the loop.
				Exit For

			End Try

		End If
	Next

	Catch ex As Exception

			cReply.Success = False

			cReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

			' Failures outside the per-command handlers record the connection string instead of
			' the command text.
			cReply.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"

		Finally
			command.Dispose()
			commandUpdate.Dispose()
			commandInsert.Dispose()
		End Try

		Return cReply

	End Function

	''' <summary>
	''' With RecordInSync True, the row is removed outright. Otherwise it is only flagged with
	''' RecordDeleted = 1, which hides it from both lookup routines while keeping it in the table.
	''' </summary>
	Public Async Function DeleteIssueAreaToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueArea As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Dim iValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If iValidateReply.Success = False Then

			Return iValidateReply.ToServerReplyContext

		End If

		Dim ctblName As String = "tblIssueArea"

		If UseMasterDatabase Then
			ctblName &= "Master"
		End If

		Dim cReply As New ServerReplyContext

		If RecordInSync Then

			Dim command As New SqliteCommand("Delete from " & ctblName & " where [IssueArea] = @IssueArea", LocalDatabase.LocalDatabaseConnection)
			Using (command)

				command.CommandType = CommandType.Text

				Try
					' The key is bound as text to match the text primary key.
					command.Parameters.AddWithValue("@IssueArea", IssueArea.ToString)

					Await command.ExecuteNonQueryAsync

				Catch ex As Exception

					cReply.Success = False

					cReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

					cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)

				End Try

			End Using
		Else
			Dim command As New SqliteCommand("Update " & ctblName & " Set RecordDeleted = 1 where [IssueArea] = @IssueArea", LocalDatabase.LocalDatabaseConnection)
			Using (command)

				command.CommandType = CommandType.Text

				Try
					command.Parameters.AddWithValue("@IssueArea", IssueArea.ToString)

					Await command.ExecuteNonQueryAsync

				Catch ex As Exception

					cReply.Success = False

					cReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

					cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)

				End Try

			End Using


		End If
		Return cReply

	End Function

	''' <summary>
	''' Applies the same hard-delete or soft-delete rule as DeleteIssueAreaToSyncAsync, but to many
	''' keys in a single statement.
	''' </summary>
	Public Async Function DeleteIssueAreaListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueAreaGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Dim iValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If iValidateReply.Success = False Then

			Return iValidateReply.ToServerReplyContext

		End If

		Dim ctblName As String = "tblIssueArea"

		If UseMasterDatabase Then
			ctblName &= "Master"
		End If

		' Builds a quoted, comma-separated key list; for two Guids a and b, it yields 'a','b'. An
		' empty input list leaves the parentheses empty.
		Dim cInList As String = ""

		For Each iGuid In syncIssueAreaGuids
			If cInList <> "" Then
				cInList &= ","
			End If

			cInList &= $"'{iGuid.ToString}'"
		Next

		Dim cReply As New ServerReplyContext

		If RecordInSync Then

			Dim command As New SqliteCommand($"Delete from {ctblName} where [IssueArea] In ({cInList})", LocalDatabase.LocalDatabaseConnection)
			Using (command)

				Try
					command.CommandType = CommandType.Text

					Await command.ExecuteNonQueryAsync

				Catch ex As Exception

					cReply.Success = False

					cReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

					cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)

				End Try

			End Using
		Else
			Dim command As New SqliteCommand($"Update {ctblName} Set RecordDeleted = 1 where [IssueArea] In ({cInList})", LocalDatabase.LocalDatabaseConnection)

			Using (command)

				Try
					command.CommandType = CommandType.Text

					Await command.ExecuteNonQueryAsync

				Catch ex As Exception

					cReply.Success = False

					cReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

					cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)

				End Try

			End Using


		End If
		Return cReply

	End Function

#End Region

#Region "Lookup Functions"

	''' <summary>
	''' Predicate is raw SQL supplied by the caller. Wrapping it in parentheses keeps an OR inside
	''' it from escaping the RecordDeleted filter.
	''' </summary>
	Public Async Function IssueAreaLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKIssueAreaModel))

		Dim cReply As New ServerLKModelListReplyContext(Of LKIssueAreaModel)

		Dim iValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		Dim ctblName As String = "tblIssueArea"

		If UseMasterDatabase Then
			ctblName &= "Master"
		End If

		If iValidateReply.Success Then

			Dim cOrderBy As String = ""
			Dim cSQL As String = ""

			' The base class may supply the sort clause. When it returns an empty string, the rows
			' are sorted by description.
			cOrderBy = GetLookupListSortOrder()

			If cOrderBy = "" Then
				cOrderBy = "order by " & ctblName & ".IssueAreaDsc"
			End If

			cSQL = LookupSQL(UseMasterDatabase)

			If Predicate = "" Then
				cSQL &= " where " & ctblName & ".RecordDeleted = 0 " & cOrderBy
			Else
				' For Predicate "Archive = 0" on the plain table, this produces "Select * from
				' tblIssueArea where (Archive = 0) and tblIssueArea.RecordDeleted = 0 order by
				' tblIssueArea.IssueAreaDsc".
				cSQL &= " where (" & Predicate & ") and " & ctblName & ".RecordDeleted = 0 " & cOrderBy
			End If

			Dim cmd As New SqliteCommand(cSQL,
									LocalDatabase.LocalDatabaseConnection)

			Using (cmd)

				Try
					cmd.CommandType = CommandType.Text

					Dim sdr As SqliteDataReader

					sdr = Await cmd.ExecuteReaderAsync

					Using (sdr)

						Do While sdr.Read
							' Each row is mapped through ReadLookup, so a row with an unparsable
							' IssueArea raises an exception and is reported through the catch
							' below.
							cReply.ModelList.Add(ReadLookup(sdr))
						Loop

					End Using

					Return cReply

				Catch ex As Exception


					cReply.Success = False

					cReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

					cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

					Return cReply

				End Try

			End Using

		Else

			' A validation failure returns an empty ModelList together with the validation's error
			' context.
			cReply.Success = False

			cReply.ErrorContext = iValidateReply.ErrorContext

			Return cReply

		End If

	End Function

	''' <summary>
	''' Returns the single non-deleted row for the given key. When nothing matches, Model keeps
	''' whatever value the newly created reply holds.
	''' </summary>
	Public Async Function IssueAreaLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKIssueAreaModel))

		Dim iValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If iValidateReply.Success = False Then

			Return New ServerLKModelReplyContext(Of LKIssueAreaModel) With {.Success = False, .ErrorContext = iValidateReply.ErrorContext}

		End If

		Dim ctblName As String = "tblIssueArea"

		If UseMasterDatabase Then
			ctblName &= "Master"
		End If

		Dim iModelReply As ServerLKModelReplyContext(Of LKIssueAreaModel) = New ServerLKModelReplyContext(Of LKIssueAreaModel)

		' The Guid is formatted directly into the SQL, quoted to match the text key column.
		Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where IssueArea = '{0}' and " & ctblName & ".RecordDeleted=0 ", ID.ToString),
							LocalDatabase.LocalDatabaseConnection)

		Using (cmd)

			Try
				cmd.CommandType = CommandType.Text

				Dim sdr As SqliteDataReader

				sdr = Await cmd.ExecuteReaderAsync

				Using (sdr)

					' The key is the primary key, so at most one row is read and assigned.
					Do While sdr.Read
						iModelReply.Model = ReadLookup(sdr)
					Loop

				End Using

				Return iModelReply

			Catch ex As Exception

				iModelReply.Success = False

				iModelReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

				iModelReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

				Return iModelReply

			End Try

		End Using

	End Function

#End Region

#End Region

End Class
