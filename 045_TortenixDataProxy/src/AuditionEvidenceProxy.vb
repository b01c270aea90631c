' Keeps a local SQLite copy of audition evidence records in step with a remote service and answers
' lookups from that copy. Each local method first calls ValidateLocalTable, which creates or
' rebuilds the plain or "Master" table once per name on LocalDatabase, records its schema version
' in tblSyncTables, and reports whether the table was already there. The server methods only build
' endpoint names and query strings for the GetListAsync, GetAsync, UpdateAsync, UpdateListAsync
' and GetToSyncAsync helpers. The sync methods upsert or delete rows by key, and RecordInSync
' picks between marking a row as just synced and marking it as a pending local change. The lookup
' methods read rows not flagged RecordDeleted into LKAuditionEvidenceModel through ReadLookup.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class AuditionEvidenceProxy : Inherits TortenixBaseProxy
	''' <summary>
	''' Parameterless constructor; APIKey is left as the base class sets it.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Stores the key on the APIKey member, which this class does not declare.
	''' </summary>
	Public Sub New(APIKey As String)
		MyBase.New()
		Me.APIKey = APIKey
	End Sub

#Region "Local Table"

	''' <summary>
	''' Returns ReplyObject True when the table was validated earlier on this LocalDatabase or
	''' already exists at version 1, and False when this call created it. Example: on a fresh
	''' database the version lookup gives -1 and TableExists gives False, so the table and index are
	''' created, a row with version 1 is inserted into tblSyncTables and False is returned. A second
	''' call finds the name in ValidatedObjectList and returns True without touching the database.
	''' </summary>
	Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		Dim Reply = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName = "tblAuditionEvidence"

		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		' The plain and Master tables are cached under separate names, so each is checked on its
		' own first use.
		If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
			' Schema version this code builds; the tblSyncTables writes below store the literal 1,
			' which matches it.
			Dim NewVersionNo = 1
			Dim CurrentVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName)
			If CurrentVersionNo.Success = False Then
				' A failed version read becomes a Boolean reply carrying that failure, with
				' ReplyObject False.
				Reply = CurrentVersionNo.asServerObjectReplyContext(False)
				Return Reply
			End If
			Dim TableExists = LocalDatabase.TableExists(TableName)
			If TableExists.Success = False Then
				Return TableExists
			End If
			' Only an existing table at exactly version 1 is kept. A missing table, or a table at
			' any other stored version, falls through to a drop and rebuild, which discards every
			' local row in it.
			If CurrentVersionNo.ReplyObject = NewVersionNo AndAlso TableExists.ReplyObject = True Then
				'do nothing
			Else
				If TableExists.ReplyObject = True Then
					' CREATE TABLE fails on an existing name, so the old table must be dropped
					' first.
					Dim TableDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
					If TableDrop.Success = False Then
						Reply.Success = False
						Reply.ErrorContext = TableDrop.ErrorContext
						Return Reply
					End If
				End If
				' Guid keys are stored as text, which is why every writer and reader below passes
				' or parses Guid.ToString values.
				Dim TableBuilder = New Text.StringBuilder
				TableBuilder.AppendLine("CREATE TABLE " & TableName & "(")
				'Add the Table Columns
				TableBuilder.AppendLine("  [AuditionEvidence] [text]  Not NULL Primary Key, ")
				TableBuilder.AppendLine("  [AuditionApplicant] [text]  Not NULL, ")
				TableBuilder.AppendLine("  [AuditionEvidenceDsc] [nvarchar]  Not NULL, ")
				TableBuilder.AppendLine("  [MediaType] [nvarchar]  Not NULL, ")
				TableBuilder.AppendLine("  [FileExtension] [nvarchar]  Not NULL, ")
				TableBuilder.AppendLine("  [LinkURL] [nvarchar]  Not NULL, ")
				TableBuilder.AppendLine("  [DateEvidenceProvided] [datetime]  Not NULL, ")
				TableBuilder.AppendLine("  [Archive] [bit]  Not NULL, ")

				'Add the system fields
				TableBuilder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				' Both sync stamps may be NULL, because the sync writer sets exactly one of them
				' per call depending on RecordInSync.
				TableBuilder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				TableBuilder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
				Dim TableCreate = LocalDatabase.ExecuteLocalSQL(TableBuilder.ToString)
				If TableCreate.Success = False Then
					Reply.Success = False
					Reply.ErrorContext = TableCreate.ErrorContext
					Return Reply
				End If

				TableBuilder = New Global.System.Text.StringBuilder
				' The AuditionApplicant index serves the by-applicant lookup and the default
				' lookup sort order.
				TableBuilder.AppendLine("CREATE INDEX " & TableName & "_AuditionApplicant On " & TableName & " (AuditionApplicant)")
				TableCreate = LocalDatabase.ExecuteLocalSQL(TableBuilder.ToString)
				If TableCreate.Success = False Then
					Reply.Success = False
					Reply.ErrorContext = TableCreate.ErrorContext
					Return Reply
				End If

				' A version of -1 is taken to mean tblSyncTables has no row for this table yet, so
				' a row is inserted; any other value means the existing row is updated.
				If CurrentVersionNo.ReplyObject = -1 Then
					TableCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
					If TableCreate.Success = False Then
						Reply.Success = False
						Reply.ErrorContext = TableCreate.ErrorContext
						Return Reply
					End If
				Else
					TableCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
					If TableCreate.Success = False Then
						Reply.Success = False
						Reply.ErrorContext = TableCreate.ErrorContext
						Return Reply
					End If
				End If
				' Tells callers such as GetAuditionEvidenceToSyncAsync that the table is new and
				' empty.
				Reply.ReplyObject = False
			End If

			' The name is cached only here, after every step succeeded; each failure returns
			' earlier, so the next call retries the whole check.
			LocalDatabase.ValidatedObjectList.Add(If(TableName, ""))
		End If


		Return Reply
	End Function
#End Region

#Region "AuditionEvidence Lookup"
	''' <summary>
	''' Maps the current reader row to a lookup model. The two key columns are parsed from their
	''' stored Guid text, so a NULL or malformed value throws, and callers catch that as a query
	''' failure. The other columns are converted from Object on assignment. The reader must expose
	''' every column named here, which the "Select *" from LookupSQL does.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionEvidenceModel
		Dim Result As LKAuditionEvidenceModel = New LKAuditionEvidenceModel With {
			.AuditionEvidence = Guid.Parse(sdr("AuditionEvidence")),
			.AuditionApplicant = Guid.Parse(sdr("AuditionApplicant")),
			.AuditionEvidenceDsc = sdr("AuditionEvidenceDsc"),
			.MediaType = sdr("MediaType"),
			.FileExtension = sdr("FileExtension"),
			.LinkURL = sdr("LinkURL"),
			.DateEvidenceProvided = sdr("DateEvidenceProvided"),
			.Archive = sdr("Archive")
		}
		Return Result
	End Function

	''' <summary>
	''' Returns the SELECT without a WHERE clause; each lookup appends its own " where ..." filter
	''' and sort.
	''' </summary>
	Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
		Dim TableName = "tblAuditionEvidence"

		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		' Example: with UseMasterDatabase True this yields "Select * from
		' tblAuditionEvidenceMaster".
		Return "Select * from " & TableName & ""
	End Function
#End Region

#Region "Read from Server Database"
	''' <summary>
	''' Paging is delegated to the server through the query string; for example, IncludeArchive
	''' True, Offset 0 and Take 50 send "IncludeArchive=True&amp;Offset=0&amp;Take=50".
	''' </summary>
	Public Async Function GetAuditionEvidenceListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionEvidenceModel))
		Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetListAsync(Of AuditionEvidenceModel)("AuditionEvidence/GetAuditionEvidenceListAsync", Predicate, UseMaster).ConfigureAwait(False)
	End Function
	''' <summary>
	''' The Guid is formatted with its default hyphenated form in the query string.
	''' </summary>
	Public Async Function GetAuditionEvidenceAsync(ByVal AuditionEvidence As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AuditionEvidenceModel))
		Dim Predicate As String = $"AuditionEvidence={AuditionEvidence}"
		Return Await GetAsync(Of AuditionEvidenceModel)("AuditionEvidence", Predicate, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function GetAuditionEvidenceByAuditionApplicantAsync(ByVal AuditionApplicant As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionEvidenceModel))
		Dim Predicate As String = $"AuditionApplicant={AuditionApplicant}"
		Return Await GetListAsync(Of AuditionEvidenceModel)("AuditionEvidence/GetAuditionEvidenceByAuditionApplicantAsync", Predicate, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Changes are accepted only after a successful reply, so a failed model keeps its tracked
	''' state and can be sent again.
	''' </summary>
	Public Async Function UpdateAuditionEvidenceAsync(ByVal AuditionEvidenceModel As AuditionEvidenceModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		Dim Reply = Await UpdateAsync(Of AuditionEvidenceModel)("AuditionEvidence", AuditionEvidenceModel, UseMaster).ConfigureAwait(False)
		If Reply.Success Then
			AuditionEvidenceModel.AcceptAllChanges
		End If
		Return Reply
	End Function
	''' <summary>
	''' Only added, modified or deleted models are sent, and only they have their changes accepted.
	''' An empty input list returns a new default ServerReplyContext with no server call. A
	''' non-empty list with no changes still calls UpdateListAsync with an empty selection.
	''' </summary>
	Public Async Function UpdateAuditionEvidenceListAsync(ByVal AuditionEvidenceModels As List(Of AuditionEvidenceModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		If AuditionEvidenceModels.Count > 0 Then
			Dim SelectList = AuditionEvidenceModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim Reply = Await UpdateListAsync(Of AuditionEvidenceModel)("AuditionEvidence", SelectList, UseMaster).ConfigureAwait(False)
			If Reply.Success Then
				For Each MDL In SelectList
					MDL.AcceptAllChanges
				Next
			End If
			Return Reply
		Else
			Return New ServerReplyContext()
		End If
	End Function
#End Region

#Region "Sync Specific Calls"
	''' <summary>
	''' The local table is validated first, and its ReplyObject (False when just created) is passed
	''' to GetToSyncAsync with the cutoff and paging values.
	''' </summary>
	Public Async Function GetAuditionEvidenceToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of SyncAuditionEvidenceModel))
		Dim CheckList = ValidateLocalTable(UseMasterDatabase)
		If CheckList.Success Then
			Return Await GetToSyncAsync(Of SyncAuditionEvidenceModel)("AuditionEvidence", CheckList.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
		Else
			Dim Reply As New ServerLKModelListReplyContext(Of SyncAuditionEvidenceModel)
			' A validation failure is copied onto an empty list reply, so callers see Success
			' False rather than an empty result.
			Reply.SetError(CheckList.ErrorContext, "")
			Return Reply
		End If
	End Function

	''' <summary>
	''' Single-record form; it wraps the model in a one-item list so both paths share one upsert
	''' routine.
	''' </summary>
	Public Async Function UpdateAuditionEvidenceToSyncAsync(ByVal RecordInSync As Boolean, syncAuditionEvidenceModel As SyncAuditionEvidenceModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Return Await UpdateAuditionEvidenceListToSyncAsync(RecordInSync, New List(Of SyncAuditionEvidenceModel) From {syncAuditionEvidenceModel}, UseMasterDatabase)
	End Function

	''' <summary>
	''' Upserts each model by key. The three commands are built once and reused, with parameters
	''' cleared before each record. With RecordInSync True, ModifiedDateTime is set to NULL and
	''' LastSyncDateTime to now. Otherwise ModifiedDateTime is now and LastSyncDateTime is taken
	''' from the model. Rows are written one at a time without a transaction, so rows written before
	''' a failure stay.
	''' </summary>
	Public Async Function UpdateAuditionEvidenceListToSyncAsync(ByVal RecordInSync As Boolean, syncAuditionEvidenceModels As List(Of SyncAuditionEvidenceModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim CheckList = ValidateLocalTable(UseMasterDatabase)
		If CheckList.Success = False Then
			Return CheckList.ToServerReplyContext
		End If

		Dim TableName = "tblAuditionEvidence"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		' Existence is checked per record rather than with an insert-or-replace, so the caller's
		' choice of stamps applies the same way to both branches.
		Dim CheckSQL As New SqliteCommand($"Select [AuditionEvidence] from {TableName} where AuditionEvidence = @AuditionEvidence", LocalDatabase.LocalDatabaseConnection)
		CheckSQL.CommandType = System.Data.CommandType.Text
		Dim UpdateSQL As New SqliteCommand($"Update {TableName} Set [AuditionEvidence] = @AuditionEvidence,[AuditionApplicant] = @AuditionApplicant,[AuditionEvidenceDsc] = @AuditionEvidenceDsc,[MediaType] = @MediaType,[FileExtension] = @FileExtension,[LinkURL] = @LinkURL,[DateEvidenceProvided] = @DateEvidenceProvided,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionEvidence]= @AuditionEvidence", LocalDatabase.LocalDatabaseConnection)
		UpdateSQL.CommandType = System.Data.CommandType.Text
		' RecordDeleted is written as 0 only in the insert; the update statement does not list
		' that column.
		Dim InsertSQL As New SqliteCommand($"Insert into {TableName}([AuditionEvidence],[AuditionApplicant],[AuditionEvidenceDsc],[MediaType],[FileExtension],[LinkURL],[DateEvidenceProvided],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionEvidence,@AuditionApplicant,@AuditionEvidenceDsc,@MediaType,@FileExtension,@LinkURL,@DateEvidenceProvided,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
		InsertSQL.CommandType = System.Data.CommandType.Text
		Dim Reply As New ServerReplyContext
		Try
			For Each syncAuditionEvidenceModel In syncAuditionEvidenceModels
				Dim IsInDatabase As Boolean = False
				' On a database flagged as new, the lookup is skipped and every model goes to the
				' insert branch.
				If LocalDatabase.IsNewDatabase = False Then
					'first, we have to check if the record is in the database
					CheckSQL.Parameters.Clear
					CheckSQL.Parameters.AddWithValue("@AuditionEvidence", syncAuditionEvidenceModel.AuditionEvidence.ToString)
					Try
						Using sdr = Await CheckSQL.ExecuteReaderAsync
							' The key is the primary key, so at most one row can match; any row
							' read marks the record as present.
							While sdr.Read
								IsInDatabase = True
							End While
						End Using
					Catch ex As Exception
						Reply.Success = False
						Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
						Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckSQL)
						' A failed existence check stops the whole batch at once; the Finally
						' block still disposes the commands.
						Return Reply
					End Try
				End If
				If IsInDatabase = True Then
					'we need to update the database
					UpdateSQL.Parameters.Clear()
					Try
						UpdateSQL.Parameters.AddWithValue("@AuditionEvidence", syncAuditionEvidenceModel.AuditionEvidence.ToString)
						UpdateSQL.Parameters.AddWithValue("@AuditionApplicant", syncAuditionEvidenceModel.AuditionApplicant.ToString)
						UpdateSQL.Parameters.AddWithValue("@AuditionEvidenceDsc", syncAuditionEvidenceModel.AuditionEvidenceDsc)
						UpdateSQL.Parameters.AddWithValue("@MediaType", syncAuditionEvidenceModel.MediaType)
						UpdateSQL.Parameters.AddWithValue("@FileExtension", syncAuditionEvidenceModel.FileExtension)
						UpdateSQL.Parameters.AddWithValue("@LinkURL", syncAuditionEvidenceModel.LinkURL)
						' Dates are stored as text to the minute, so a time of 14:05:59 is saved
						' as 14:05 and the seconds are lost.
						UpdateSQL.Parameters.AddWithValue("@DateEvidenceProvided", $"{syncAuditionEvidenceModel.DateEvidenceProvided:yyyy-MM-dd HH:mm}")
						' Archive is bound as the model's value, into a column declared bit.
						UpdateSQL.Parameters.AddWithValue("@Archive", syncAuditionEvidenceModel.Archive)
						'if this is an actual update, then set the modified date, otherwise use the data sent from the client
						If RecordInSync Then
							UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
						Else
							UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
							UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{syncAuditionEvidenceModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
						End If
						Await UpdateSQL.ExecuteNonQueryAsync
					Catch ex As Exception
						Reply.Success = False
						Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
						Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQL)
						' An update failure returns immediately, leaving later models unprocessed.
						Return Reply
					End Try
				Else
					'we need to insert this into the database
					Try
						InsertSQL.Parameters.Clear()
						InsertSQL.Parameters.AddWithValue("@AuditionEvidence", syncAuditionEvidenceModel.AuditionEvidence.ToString)
						InsertSQL.Parameters.AddWithValue("@AuditionApplicant", syncAuditionEvidenceModel.AuditionApplicant.ToString)
						InsertSQL.Parameters.AddWithValue("@AuditionEvidenceDsc", syncAuditionEvidenceModel.AuditionEvidenceDsc)
						InsertSQL.Parameters.AddWithValue("@MediaType", syncAuditionEvidenceModel.MediaType)
						InsertSQL.Parameters.AddWithValue("@FileExtension", syncAuditionEvidenceModel.FileExtension)
						InsertSQL.Parameters.AddWithValue("@LinkURL", syncAuditionEvidenceModel.LinkURL)
						InsertSQL.Parameters.AddWithValue("@DateEvidenceProvided", $"{syncAuditionEvidenceModel.DateEvidenceProvided:yyyy-MM-dd HH:mm}")
						InsertSQL.Parameters.AddWithValue("@Archive", syncAuditionEvidenceModel.Archive)
						'if this is an actual insert, then set the modified date, otherwise use the data sent from the client
						If RecordInSync Then
							InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
						Else
							InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
							InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{syncAuditionEvidenceModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
						End If
						Await InsertSQL.ExecuteNonQueryAsync
					Catch ex As Exception
						Reply.Success = False
						Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
						Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQL)
						' An insert failure leaves the loop and reaches the final Return with the
						' error set, rather than returning from inside it.
						Exit For
					End Try
				End If
			Next
		Catch ex As Exception
			' Catches failures outside the per-command blocks, such as enumerating the list, and
			' reports the connection string instead of a command.
			Reply.Success = False
			Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
			Reply.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
		Finally
			' Runs on every exit, including the Returns inside the loop, so the three commands are
			' always disposed.
			CheckSQL.Dispose()
			UpdateSQL.Dispose()
			InsertSQL.Dispose()
		End Try

		Return Reply
	End Function


	''' <summary>
	''' With RecordInSync True the row is physically deleted. Otherwise it is soft-deleted by
	''' setting RecordDeleted to 1, which hides it from every lookup below but keeps it for a later
	''' sync. A key with no row affects nothing and still returns the default reply.
	''' </summary>
	Public Async Function DeleteAuditionEvidenceToSyncAsync(RecordInSync As Boolean, ByVal AuditionEvidence As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim CheckList = ValidateLocalTable(UseMasterDatabase)
		If CheckList.Success = False Then
			Return CheckList.ToServerReplyContext
		End If

		Dim TableName = "tblAuditionEvidence"
		' One constant supplies both the column name and the parameter name, so the two always
		' match.
		Const TableKey = "AuditionEvidence"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		Dim Reply As New ServerReplyContext
		If RecordInSync Then
			' Example: for the plain table this builds "Delete from tblAuditionEvidence where
			' [AuditionEvidence] = @AuditionEvidence".
			Dim SQL As New SqliteCommand("Delete from " & TableName & " where [" & TableKey & "] = @" & TableKey & "", LocalDatabase.LocalDatabaseConnection)
			Using SQL
				SQL.CommandType = CommandType.Text
				Try
					SQL.Parameters.AddWithValue("@" & TableKey, AuditionEvidence.ToString)
					Await SQL.ExecuteNonQueryAsync
				Catch ex As Exception
					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQL)
				End Try
			End Using
		Else
			Dim SQL As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [" & TableKey & "] = @" & TableKey & "", LocalDatabase.LocalDatabaseConnection)
			Using SQL
				SQL.CommandType = CommandType.Text
				Try
					SQL.Parameters.AddWithValue("@" & TableKey, AuditionEvidence.ToString)
					Await SQL.ExecuteNonQueryAsync
				Catch ex As Exception
					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQL)
				End Try
			End Using
		End If
		Return Reply
	End Function

	''' <summary>
	''' List form of the delete. The keys are joined into a single IN clause and one statement is
	''' run, so all rows are removed or flagged together, with no per-key result.
	''' </summary>
	Public Async Function DeleteAuditionEvidenceListToSyncAsync(RecordInSync As Boolean, syncAuditionEvidenceGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim CheckList = ValidateLocalTable(UseMasterDatabase)
		If CheckList.Success = False Then
			Return CheckList.ToServerReplyContext
		End If

		Dim TableName = "tblAuditionEvidence"
		Const TableKey = "AuditionEvidence"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		' Builds a comma-separated list of quoted Guid texts; two keys give
		' "'<first>','<second>'", with no comma before the first.
		Dim DeleteList As String = ""
		For Each DeleteKey In syncAuditionEvidenceGuids
			If DeleteList <> "" Then
				DeleteList &= ","
			End If
			DeleteList &= "'" & DeleteKey.ToString & "'"
		Next

		Dim Reply As New ServerReplyContext
		' The same RecordInSync rule as the single delete: a hard delete when in sync, otherwise
		' RecordDeleted is set to 1.
		If RecordInSync Then
			Dim SQL As New SqliteCommand("Delete from " & TableName & " where [" & TableKey & "] In (" & DeleteList & ")", LocalDatabase.LocalDatabaseConnection)
			Using SQL
				SQL.CommandType = CommandType.Text
				Try
					Await SQL.ExecuteNonQueryAsync
				Catch ex As Exception
					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQL)
				End Try
			End Using
		Else
			Dim SQL As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [" & TableKey & "] In (" & DeleteList & ")", LocalDatabase.LocalDatabaseConnection)
			Using SQL
				SQL.CommandType = CommandType.Text
				Try
					Await SQL.ExecuteNonQueryAsync
				Catch ex As Exception
					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQL)
				End Try
			End Using
		End If

		Return Reply
	End Function

	''' <summary>
	''' Reads every row not flagged RecordDeleted, optionally filtered by a raw SQL predicate. The
	''' predicate is wrapped in parentheses so an OR inside it cannot bypass the RecordDeleted
	''' filter. Example: Predicate "Archive = 0" gives "... where (Archive = 0) and
	''' tblAuditionEvidence.RecordDeleted = 0 order by tblAuditionEvidence.AuditionApplicant".
	''' </summary>
	Public Async Function AuditionEvidenceLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAuditionEvidenceModel))
		Dim Reply As New ServerLKModelListReplyContext(Of LKAuditionEvidenceModel)
		Dim CheckList = ValidateLocalTable(UseMasterDatabase)
		Dim TableName = "tblAuditionEvidence"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		If CheckList.Success Then
			Dim SQL As String = ""
			' The value is appended as is, so a non-empty sort order must be a complete "order by"
			' clause.
			Dim LookupListSortOrder = Me.GetLookupListSortOrder
			If LookupListSortOrder = "" Then
				' The default sort is qualified with the table name, matching the RecordDeleted
				' filter.
				LookupListSortOrder = "order by " & TableName & ".AuditionApplicant"
			End If
			SQL = LookupSQL(UseMasterDatabase)
			If Predicate = "" Then
				SQL &= " where " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
			Else
				SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
			End If
			Dim DBCMD As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
			Using DBCMD
				Try
					DBCMD.CommandType = CommandType.Text
					Using sdr = Await DBCMD.ExecuteReaderAsync
						While sdr.Read
							' Rows are added in the order the query returns them, so the reply
							' list follows the chosen sort.
							Reply.ModelList.Add(ReadLookup(sdr))
						End While
					End Using
					Return Reply
				Catch ex As Exception
					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DBCMD)
					Return Reply
				End Try
			End Using
		Else
			'could not validate the local table
			Reply.Success = False
			' The table could not be validated, so no query is run and the reply carries the
			' validation error.
			Reply.ErrorContext = CheckList.ErrorContext
		End If
		Return Reply
	End Function

	''' <summary>
	''' Reads one non-deleted row by key. The key is unique, so the loop sets Model at most once.
	''' When no row matches, Model is not assigned and Success is not changed, so callers must check
	''' Model as well as Success.
	''' </summary>
	Public Async Function AuditionEvidenceLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAuditionEvidenceModel))
		Dim CheckList = ValidateLocalTable(UseMasterDatabase)
		If CheckList.Success = False Then
			Return New ServerLKModelReplyContext(Of LKAuditionEvidenceModel) With {.Success = False, .ErrorContext = CheckList.ErrorContext}
		End If
		Dim TableName = "tblAuditionEvidence"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		Dim Reply As New ServerLKModelReplyContext(Of LKAuditionEvidenceModel)
		' String.Format puts the Guid text into the quoted '{0}' placeholder, matching the text
		' form in which keys are stored.
		Dim SQL As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AuditionEvidence = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
		Using SQL
			Try
				SQL.CommandType = CommandType.Text
				Using sdr = Await SQL.ExecuteReaderAsync
					While sdr.Read
						Reply.Model = ReadLookup(sdr)
					End While
				End Using
				Return Reply
			Catch ex As Exception
				Reply.Success = False
				Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
				Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQL)
				Return Reply
			End Try
		End Using

	End Function
	''' <summary>
	''' Returns every non-deleted evidence row for one applicant, sorted by AuditionApplicant unless
	''' GetLookupListSortOrder supplies a clause. The reply type is ServerModelListReplyContext, not
	''' the LK reply type used by the other lookups.
	''' </summary>
	Public Async Function AuditionEvidenceLookupByAuditionApplicantAsync(ByVal AuditionApplicant As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionEvidenceModel))
		Dim Reply As New ServerModelListReplyContext(Of LKAuditionEvidenceModel)
		Dim CheckList = ValidateLocalTable(UseMasterDatabase)
		If CheckList.Success = False Then
			Reply.Success = False
			Reply.ErrorContext = CheckList.ErrorContext
			Return Reply
		End If
		Dim TableName = "tblAuditionEvidence"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Dim SQLString As String = ""
		Dim LookupListSortOrder = Me.GetLookupListSortOrder
		If LookupListSortOrder = "" Then
			LookupListSortOrder = "order by AuditionApplicant"
		End If
		SQLString = LookupSQL(UseMasterDatabase)
		' The '{0}' is filled by String.Format on the next line with the applicant Guid's default
		' text form.
		SQLString &= " where AuditionApplicant = '{0}' and " & TableName & ".RecordDeleted=0 " & LookupListSortOrder
		Dim DBCMD As New SqliteCommand(String.Format(SQLString, AuditionApplicant), LocalDatabase.LocalDatabaseConnection)
		Using DBCMD
			Try
				DBCMD.CommandType = CommandType.Text
				Using sdr = Await DBCMD.ExecuteReaderAsync
					While sdr.Read
						Reply.ModelList.Add(ReadLookup(sdr))
					End While
				End Using
				Return Reply
			Catch ex As Exception
				Reply.Success = False
				Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
				Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DBCMD)
				Return Reply
			End Try
		End Using
		Return Reply
	End Function

#End Region
End Class
