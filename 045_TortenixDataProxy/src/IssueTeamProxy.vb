' Handles issue team records in two places: remote calls through the base proxy's list, get and
' update helpers, and a local SQLite copy kept in tblIssueTeam or, with the master flag,
' tblIssueTeamMaster. Every local method first calls ValidateLocalTable, which builds or rebuilds
' the table when its stored version differs from the expected one and records that version in
' tblSyncTables. The sync methods upsert rows by selecting before they update or insert. The
' delete methods either remove rows or flag RecordDeleted, depending on RecordInSync. The lookup
' methods read rows not flagged as deleted into LKIssueTeamModel objects through ReadLookup.
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.SQLite
Imports System.Text

Public Class IssueTeamProxy
	Inherits TortenixBaseProxy
#Region "Ctor"
	Public Sub New()
	End Sub
	''' <summary>
	''' Stores the key in the inherited APIKey property for the base proxy's remote calls.
	''' </summary>
	Public Sub New(APIKey As String)
		Me.APIKey = APIKey
	End Sub
#End Region
	''' <summary>
	''' ReplyObject stays True when the table already matched the expected version, and becomes
	''' False when the table was just created or recreated. A failed version or existence check
	''' returns a failed context. The result is cached per table name, so only the first call for
	''' each name touches the database.
	''' </summary>
	Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		Dim oRet As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True} ' By default, we have a good table
		Dim sTableName As String = "tblIssueTeam"
		If UseMasterDatabase Then sTableName &= "Master"
		' The normal and master tables are cached separately, because each has its own name in
		' ValidatedObjectList.
		If LocalDatabase.ValidatedObjectList.Contains(sTableName) = False Then
			' The schema version this code writes. Any stored version other than this one makes
			' the table get dropped and recreated. The literal 1 in the insert and update of
			' tblSyncTables below must match it.
			Dim iExpectedVersion As Integer = 1
			Dim srcVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(sTableName)
			If srcVersionNo.Success = False Then
				Return srcVersionNo.asServerObjectReplyContext(Of Boolean)(False)
			End If
			Dim srcTableNo As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(sTableName)
			If srcTableNo.Success = False Then Return srcTableNo
			' Example: a version of -1 (no sync row) or a missing table triggers a rebuild. A
			' stored version of 1 with an existing table skips straight to caching the name.
			If srcVersionNo.ReplyObject <> iExpectedVersion OrElse srcTableNo.ReplyObject = False Then
				If srcTableNo.ReplyObject = True Then
					' Dropping the table discards every local row, including rows that were never
					' synced, before the new schema is created.
					Dim srDropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & sTableName)
					If srDropTable.Success = False Then
						oRet.Success = False
						oRet.ErrorContext = srDropTable.ErrorContext
						Return oRet
					End If
				End If
				Dim sbSQL As New StringBuilder
				sbSQL.AppendLine("CREATE TABLE " & sTableName & "(")

				' IssueTeam is stored as text. All parameters pass Guid.ToString, and ReadLookup
				' parses the text back into a Guid.
				sbSQL.AppendLine("  [IssueTeam] [text]  Not NULL Primary Key, ")
				sbSQL.AppendLine("  [IssueTeamDsc] [nvarchar]  Not NULL, ")
				sbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
				sbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				sbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				sbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
				Dim srCreateTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
				If srCreateTable.Success = False Then
					oRet.Success = False
					oRet.ErrorContext = srCreateTable.ErrorContext
					Return oRet
				End If

				' A version of -1 means there is no tblSyncTables row to update, so one is
				' inserted. Otherwise the existing row is set to version 1.
				If srcVersionNo.ReplyObject = -1 Then
					' Record does not exist yet.
					srCreateTable = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & sTableName & "',1)")
					If srCreateTable.Success = False Then
						oRet.Success = False
						oRet.ErrorContext = srCreateTable.ErrorContext
						Return oRet
					End If
				Else
					srCreateTable = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & sTableName & "'")
					If srCreateTable.Success = False Then
						oRet.Success = False
						oRet.ErrorContext = srCreateTable.ErrorContext
						Return oRet
					End If
				End If

				' Signals that the table was just rebuilt, so it holds no rows.
				' GetIssueTeamToSyncAsync passes this flag on.
				oRet.ReplyObject = False
			End If
			' This is reached only when every step succeeded or nothing needed rebuilding. Early
			' error returns leave the name uncached, so the next call retries.
			LocalDatabase.ValidatedObjectList.Add(sTableName)
		End If
		Return oRet
	End Function
#Region "Looup Table Stuff"
	''' <summary>
	''' Shared, so it needs no proxy instance. It expects the reader to be positioned on a row from
	''' LookupSQL. Guid.Parse throws if the stored text is not a Guid. The other two columns rely on
	''' implicit conversion.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SQLiteDataReader) As LKIssueTeamModel
		Dim m As New LKIssueTeamModel
		m.IssueTeam = Guid.Parse(sdr("IssueTeam"))
		m.IssueTeamDsc = sdr("IssueTeamDsc")
		m.Archive = sdr("Archive")
		Return m
	End Function
	''' <summary>
	''' Returns a bare select with no where clause. Callers append their own filters, which is why
	''' both lookup methods add " where ...".
	''' </summary>
	Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
		Dim sTableName As String = "tblIssueTeam"
		If UseMasterDatabase Then sTableName &= "Master"
		Return "Select * from " & sTableName & ""
	End Function
	Protected Overrides Function IsSharedTable() As Boolean
		Return True
	End Function
#End Region
	Public Async Function GetIssueTeamListAsync(
										ByVal IncludeArchive As Boolean,
										ByVal Offset As Integer,
										ByVal Take As Integer,
										Optional ByVal UseMaster As Boolean = False
										) As Task(Of ServerModelListReplyContext(Of IssueTeamModel))

		' Builds the query string passed to GetListAsync. Example:
		' IncludeArchive=True&Offset=0&Take=50.
		Dim iCacheOffset As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

		Return Await GetListAsync(Of IssueTeamModel)("IssueTeam/GetIssueTeamListAsync", iCacheOffset, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function GetIssueTeamAsync(
										ByVal IssueTeam As Guid,
										ByVal IssueTeamDependantsMask As Integer,
										Optional ByVal UseMaster As Boolean = False
										) As Task(Of ServerModelReplyContext(Of IssueTeamModel))
		' Example: IssueTeam=<guid text>&IssueTeamDependantsMask=0, sent with the "IssueTeam"
		' route.
		Dim iCacheOffset As String = $"IssueTeam={IssueTeam}&IssueTeamDependantsMask={IssueTeamDependantsMask}"
		Return Await GetAsync(Of IssueTeamModel)("IssueTeam", iCacheOffset, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function UpdateIssueTeamAsync(
								ByVal IssueTeamModel As IssueTeamModel,
								Optional ByVal UseMaster As Boolean = False
								) As Task(Of ServerReplyContext)

		Dim srUpdate As ServerReplyContext = Await UpdateAsync(Of IssueTeamModel)("IssueTeam", IssueTeamModel, UseMaster).ConfigureAwait(False)
		' Accepts changes only after success, so a failed update leaves the model's pending
		' changes in place for another attempt.
		If srUpdate.Success Then
			IssueTeamModel.AcceptAllChanges()
		End If
		Return srUpdate
	End Function
#Region "Local Database functions"
	Public Async Function GetIssueTeamToSyncAsync(
			LastSyncDateTime As Date,
			Offset As Integer,
			Take As Integer,
			CustomerID As Guid,
			Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncIssueTeamModel))

		' Whether the table was just rebuilt, taken from ReplyObject, is passed to GetToSyncAsync
		' as its second argument.
		Dim srTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If srTable.Success Then
			Return Await GetToSyncAsync(Of syncIssueTeamModel)(
			"IssueTeam",
			srTable.ReplyObject,
			LastSyncDateTime,
			Offset,
			Take,
			UseMasterDatabase,
			CustomerID).ConfigureAwait(False)
		Else
			' Copies the validation error into the list reply type this method returns.
			Dim srReturn As New ServerLKModelListReplyContext(Of syncIssueTeamModel)
			srReturn.SetError(srTable.ErrorContext, "")
			Return srReturn
		End If
	End Function
	Public Async Function UpdateIssueTeamToSyncAsync(RecordInSync As Boolean,
									syncIssueTeamModel As syncIssueTeamModel,
									Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		' Wraps the single model in a one-element list, so both entry points share the same upsert
		' logic.
		Return Await UpdateIssueTeamListToSyncAsync(RecordInSync, New List(Of syncIssueTeamModel) From {syncIssueTeamModel}, UseMasterDatabase)
	End Function
	Public Async Function UpdateIssueTeamListToSyncAsync(RecordInSync As Boolean,
									syncIssueTeamModels As List(Of syncIssueTeamModel),
									Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim srTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If srTable.Success = False Then Return srTable.ToServerReplyContext
		Dim sTableName As String = "tblIssueTeam"
		If UseMasterDatabase Then sTableName &= "Master"
		' The three commands are built once and reused for every model. Each iteration clears and
		' re-adds their parameters, and the Finally block disposes them.
		Dim dbSelCmd As New SQLiteCommand("Select [IssueTeam] from " & sTableName & " where IssueTeam = @IssueTeam", LocalDatabase.LocalDatabaseConnection)
		dbSelCmd.CommandType = CommandType.Text
		Dim dbUpdCmd As New SQLiteCommand("Update " & sTableName & " Set " &
										 "[IssueTeam] = @IssueTeam," &
										 "[IssueTeamDsc] = @IssueTeamDsc," &
										 "[Archive] = @Archive," &
										 "[ModifiedDateTime] = @ModifiedDateTime," &
										 " [LastSyncDateTime] = @LastSyncDateTime Where " &
										 " [IssueTeam]= @IssueTeam", LocalDatabase.LocalDatabaseConnection)
		dbUpdCmd.CommandType = CommandType.Text
		Dim dbInsCmd As New SQLiteCommand("Insert into " & sTableName & "(" &
									 "[IssueTeam]," &
									 "[IssueTeamDsc]," &
									 "[Archive]," &
									 "[ModifiedDateTime]," &
									 "[LastSyncDateTime]," &
									 "[RecordDeleted]) values (" &
									 "@IssueTeam," &
									 "@IssueTeamDsc," &
									 "@Archive," &
									 "@ModifiedDateTime," &
									 "@LastSyncDateTime," &
									 "0)", LocalDatabase.LocalDatabaseConnection)
		dbInsCmd.CommandType = CommandType.Text
		Dim srReply As New ServerReplyContext
		Try
			For Each IssueTeamModel In syncIssueTeamModels
				Dim rowFound As Boolean = False
				' A newly created database cannot hold the row yet, so the select is skipped and
				' the model goes straight to the insert path.
				If LocalDatabase.IsNewDatabase = True Then
					rowFound = False
				Else

					dbSelCmd.Parameters.Clear()
					dbSelCmd.Parameters.AddWithValue("@IssueTeam", IssueTeamModel.IssueTeam.ToString)
					Try
						Using sdr As SQLiteDataReader = Await dbSelCmd.ExecuteReaderAsync().ConfigureAwait(False)
							' Any returned row marks the key as present. IssueTeam is the primary
							' key, so at most one row matches.
							While sdr.Read()
								rowFound = True
							End While
						End Using
					Catch ex As Exception
						srReply.Success = False
						srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbSelCmd)
						Return srReply
					End Try
				End If
				If rowFound Then
					dbUpdCmd.Parameters.Clear()
					dbUpdCmd.Parameters.AddWithValue("@IssueTeam", IssueTeamModel.IssueTeam.ToString)
					dbUpdCmd.Parameters.AddWithValue("@IssueTeamDsc", IssueTeamModel.IssueTeamDsc)
					dbUpdCmd.Parameters.AddWithValue("@Archive", IssueTeamModel.Archive)
					' When RecordInSync is set, ModifiedDateTime is cleared and LastSyncDateTime
					' is set to now. Otherwise ModifiedDateTime is set to now and the model's own
					' LastSyncDateTime is kept. Both are written as minute-precision "yyyy-MM-dd
					' HH:mm" strings.
					If RecordInSync Then
						dbUpdCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
						dbUpdCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
					Else
						dbUpdCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
						dbUpdCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{IssueTeamModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
					End If
					' A failed update returns at once, so the remaining models are not processed.
					Try
						Await dbUpdCmd.ExecuteNonQueryAsync.ConfigureAwait(False)
					Catch ex As Exception
						srReply.Success = False
						srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbUpdCmd)
						Return srReply
					End Try
				Else
					' New rows always start with RecordDeleted = 0, as a literal in the insert
					' text. The timestamps follow the same RecordInSync rule as the update.
					dbInsCmd.Parameters.Clear()
					dbInsCmd.Parameters.AddWithValue("@IssueTeam", IssueTeamModel.IssueTeam.ToString)
					dbInsCmd.Parameters.AddWithValue("@IssueTeamDsc", IssueTeamModel.IssueTeamDsc)
					dbInsCmd.Parameters.AddWithValue("@Archive", IssueTeamModel.Archive)
					If RecordInSync Then
						dbInsCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
						dbInsCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{ Date.Now:yyyy-MM-dd HH:mm}")
					Else
						dbInsCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
						dbInsCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{ IssueTeamModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
					End If
					Try
						Await dbInsCmd.ExecuteNonQueryAsync.ConfigureAwait(False)
					Catch ex As Exception
						srReply.Success = False
						srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbInsCmd)
						' Exit Try leaves only this inner Try. The loop moves on to the next
						' model, and the failure is returned after the loop ends.
						Exit Try
					End Try
				End If
			Next
		Catch ex As Exception
			' Catches errors raised outside the per-command handlers and records the connection
			' string as extra detail.
			srReply.Success = False
			srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
			srReply.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
		Finally
			dbSelCmd.Dispose()
			dbUpdCmd.Dispose()
			dbInsCmd.Dispose()
		End Try

		Return srReply
	End Function
	''' <summary>
	''' With RecordInSync set, the row is physically deleted. Otherwise it is kept and flagged
	''' RecordDeleted = 1, which both lookup methods filter out.
	''' </summary>
	Public Async Function DeleteIssueTeamToSyncAsync(RecordInSync As Boolean,
									IssueTeam As Guid,
									Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim srTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If srTable.Success = False Then Return srTable.ToServerReplyContext
		Dim sTableName As String = "tblIssueTeam"
		If UseMasterDatabase Then sTableName &= "Master"
		Dim srReply As New ServerReplyContext
		If RecordInSync = True Then
			' The Using disposes the command whether or not the delete throws. A key with no
			' matching row still counts as success.
			Using dbDelCmd As New SQLiteCommand("Delete from " & sTableName & " where [IssueTeam] = @IssueTeam", LocalDatabase.LocalDatabaseConnection)
				dbDelCmd.CommandType = CommandType.Text
				Try
					dbDelCmd.Parameters.AddWithValue("@IssueTeam", IssueTeam.ToString)
					Await dbDelCmd.ExecuteNonQueryAsync()
				Catch ex As Exception
					srReply.Success = False
					srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbDelCmd)
				End Try
			End Using
		Else
			Using dbUpdDelCmd As New SQLiteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [IssueTeam] = @IssueTeam", LocalDatabase.LocalDatabaseConnection)
				dbUpdDelCmd.CommandType = CommandType.Text
				Try
					dbUpdDelCmd.Parameters.AddWithValue("@IssueTeam", IssueTeam.ToString)
					Await dbUpdDelCmd.ExecuteNonQueryAsync()
				Catch ex As Exception
					srReply.Success = False
					srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbUpdDelCmd)
				End Try
			End Using
		End If
		Return srReply
	End Function
	Public Async Function DeleteIssueTeamListToSyncAsync(RecordInSync As Boolean,
									syncIssueTeamGuids As List(Of Guid),
									Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim srTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If srTable.Success = False Then Return srTable.ToServerReplyContext
		Dim sTableName As String = "tblIssueTeam"
		If UseMasterDatabase Then sTableName &= "Master"
		' Builds a quoted, comma-separated key list. Example: two Guids give 'g1','g2'. An empty
		' list leaves sGuidList empty, and the command text ends in "In ()".
		Dim sGuidList As String = ""
		For Each syncGuid In syncIssueTeamGuids
			If sGuidList <> "" Then sGuidList &= ","
			sGuidList &= $"'{syncGuid.ToString}'"
		Next
		Dim srReply As New ServerReplyContext
		If RecordInSync = True Then
			' The keys are concatenated into the SQL text rather than passed as parameters. Each
			' one comes from Guid.ToString.
			Dim dbDelCmd As New SQLiteCommand("Delete from " & sTableName & " where [IssueTeam] In (" & sGuidList & ")", LocalDatabase.LocalDatabaseConnection)
			Try
				dbDelCmd.CommandType = CommandType.Text
				Await dbDelCmd.ExecuteNonQueryAsync.ConfigureAwait(False)
			Catch ex As Exception
				srReply.Success = False
				srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbDelCmd)
			Finally
				dbDelCmd.Dispose()
			End Try
		Else
			' Soft delete for the whole list in one statement. The Finally block disposes the
			' command on both paths.
			Dim dbUpdDelCmd As New SQLiteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [IssueTeam] In (" & sGuidList & ")", LocalDatabase.LocalDatabaseConnection)
			Try
				dbUpdDelCmd.CommandType = CommandType.Text
				Await dbUpdDelCmd.ExecuteNonQueryAsync.ConfigureAwait(False)
			Catch ex As Exception
				srReply.Success = False
				srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbUpdDelCmd)
			Finally
				dbUpdDelCmd.Dispose()
			End Try
		End If
		Return srReply
	End Function
#End Region
	''' <summary>
	''' Predicate is raw SQL placed inside parentheses and ANDed with the deleted-row filter.
	''' Example: Predicate "Archive = 0" gives "Select * from tblIssueTeam where (Archive = 0) and
	''' tblIssueTeam.RecordDeleted = 0 order by tblIssueTeam.IssueTeamDsc".
	''' </summary>
	Public Async Function IssueTeamLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKIssueTeamModel))
		Dim srList As New ServerLKModelListReplyContext(Of LKIssueTeamModel)
		Dim srTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim sTableName As String = "tblIssueTeam"
		If UseMasterDatabase Then sTableName &= "Master"
		If srTable.Success = True Then
			Dim sSQL As String = ""
			Dim sSortOrder As String = GetLookupListSortOrder()
			' If the base returns no sort order, the list is sorted by description.
			If sSortOrder = "" Then sSortOrder = "order by " & sTableName & ".IssueTeamDsc"
			sSQL = LookupSQL(UseMasterDatabase)
			If Predicate = "" Then
				sSQL &= " where " & sTableName & ".RecordDeleted = 0 " & sSortOrder
			Else
				sSQL &= " where (" & Predicate & ") and " & sTableName & ".RecordDeleted = 0 " & sSortOrder
			End If
			Using sqlCmd As New SQLiteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)

				Try
					sqlCmd.CommandType = CommandType.Text
					' Each row is mapped through ReadLookup. A read error stops the loop, but rows
					' already added stay in ModelList.
					Using sdr = Await sqlCmd.ExecuteReaderAsync()
						While sdr.Read
							srList.ModelList.Add(ReadLookup(sdr))
						End While
					End Using
				Catch ex As Exception
					srList.Success = False
					srList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					srList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
				End Try
			End Using
		Else
			' Validation failure returns an empty list carrying the validation error.
			srList.Success = False
			srList.ErrorContext = srTable.ErrorContext
		End If
		Return srList
	End Function
	''' <summary>
	''' Returns the single non-deleted item whose key matches ID. When no row matches, Model is left
	''' unset and Success is not changed.
	''' </summary>
	Public Async Function IssueTeamLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As _
			   Task(Of ServerLKModelReplyContext(Of LKIssueTeamModel))
		Dim srTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim sTableName As String = "tblIssueTeam"
		If UseMasterDatabase Then sTableName &= "Master"
		If srTable.Success = False Then
			Return New ServerLKModelReplyContext(Of LKIssueTeamModel) With {.Success = False, .ErrorContext = srTable.ErrorContext}
		End If
		Dim srRetVal As New ServerLKModelReplyContext(Of LKIssueTeamModel)
		' String.Format puts the Guid text into the quoted '{0}' slot, giving "... where IssueTeam
		' = '<guid>' and tblIssueTeam.RecordDeleted=0".
		Using sqlCmd As New SQLiteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where IssueTeam = '{0}' and " & sTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
			Try
				sqlCmd.CommandType = CommandType.Text
				Using sdr As SQLiteDataReader = Await sqlCmd.ExecuteReaderAsync()
					' The loop runs at most once, because IssueTeam is the table's primary key.
					While sdr.Read
						srRetVal.Model = ReadLookup(sdr)
					End While
				End Using
			Catch ex As Exception
				srRetVal.Success = False
				srRetVal.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				srRetVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
			End Try
		End Using
		Return srRetVal
	End Function
End Class
