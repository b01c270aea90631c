' Keeps discount codes in a local SQLite table and also calls a remote service for them, with one
' class covering both sides. The UseMasterDatabase flag, set by the constructors, chooses between
' the tblDiscountCode and tblDiscountCodeMaster tables in every local query. The API flags and key
' go to the inherited base proxy for server calls. ValidateLocalTable creates or rebuilds the
' table when it is missing or its version differs, so it belongs before local reads or writes.
' Sync methods upsert or delete rows inside one transaction per call, while every lookup builds a
' predicate and goes through DiscountCodeLookupAsync, LookupSQL and ReadLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Data.Common
Imports System.Text.Json

''' <summary>
''' Server calls go through inherited helpers (GetModelListAsync, GetModelAsync, UpdateModelAsync,
''' UpdateModelListAsync, GetToSyncAsync), each given a DiscountCode controller path and, where
''' needed, a query string.
''' </summary>
Public Class DiscountCodeProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Leaves the API key, the master flag and the API service flag at whatever the base class
    ''' sets.
    ''' </summary>
    Public Sub New()
	End Sub

    ''' <summary>
    ''' Uses User API Key
    ''' </summary>
    ''' <param name="APIKey"></param>
    ''' <param name="UseMaster"></param>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		' Defaults differ between the two constructors: with an API key, the unauthorised service
		' is used unless False is passed, while the master-only constructor defaults that flag to
		' False.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

    ''' <summary>
    ''' uses unauthorised API Service
    ''' </summary>
    ''' <param name="UseMaster"></param>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		' This overload sets no APIKey, so server calls rely on whatever key the base class
		' already holds.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

    ''' <summary>
    ''' Puts True in ReplyObject when the table already existed at the expected version, and False
    ''' when it was just dropped and recreated or first created, so a caller can tell that the table
    ''' is new. Errors come back with Success False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim Retval As New ServerObjectReplyContext(Of Boolean)
		Dim reply As ServerReplyContext
		Dim sqList As List(Of String)
		Dim TableName As String

		Retval.ReplyObject = True
		' Uses the same Master suffix rule as the other methods, so the table checked here is the
		' one the queries use.
		TableName = "tblDiscountCode"
		If Me.UseMasterDatabase = True Then
			TableName = TableName & "Master"
		End If

		Using Dbcon As New DatabaseConnection
			' Check objects version
			Dim ObjectVersionNo As Integer = 1

			' Both checks run before any decision is made. A failed version read is converted to a
			' Boolean reply with ReplyObject False, while a failed existence check is returned as
			' it is.
			Dim LocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, Dbcon.Connection)
			If Not LocalVersionNo.Success Then
				Return LocalVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
			End If

			Dim bTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, Dbcon.Connection)
			If Not bTableExists.Success Then
				Return bTableExists
			End If

			' Rebuilds when the stored version is not 1 or the table is missing. For example, a
			' stored version of 2 with the table present drops and recreates it, which discards
			' its rows.
			If Not LocalVersionNo.ReplyObject = ObjectVersionNo OrElse Not bTableExists.ReplyObject Then
				' db needs updating

				If bTableExists.ReplyObject = True Then
					' drop table
					reply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, Dbcon.Connection)
					If Not reply.Success Then
						Retval.Success = False
						Retval.ErrorContext = reply.ErrorContext
						Return Retval
					End If
				End If

				' create table
				sqList = DiscountCodeModel.GetCreateSQLite(Me.UseMasterDatabase)
				' Runs each statement from GetCreateSQLite in order, and the first failure stops
				' the loop and returns its error. Statements already run stay applied, because no
				' transaction wraps them.
				For Each sqItem As String In sqList
					reply = LocalDatabase.ExecuteLocalSQL(sqItem, Dbcon.Connection)
					If Not reply.Success Then
						Retval.Success = False
						Retval.ErrorContext = reply.ErrorContext
						Return Retval
					End If
				Next
				' False tells the caller that a create or rebuild happened.
				Retval.ReplyObject = False
			End If
		End Using

		Return Retval
	End Function

	''' <summary>
	''' Maps one reader row to a lookup model, so the reader must carry every column named here,
	''' which LookupSQL's select * provides. IDs are stored as text, because the sync binds them
	''' with ToString, hence Guid.Parse. The six optional Guid links go through ReadSQLiteNullable
	''' instead, since the sync writes them through SetSQLiteNullable.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDiscountCodeModel
		Dim ReadVal As New LKDiscountCodeModel
		ReadVal.DiscountCodeID = Guid.Parse(sdr("DiscountCodeID"))
		ReadVal.DiscountCode = sdr("DiscountCode")
		ReadVal.DiscountCodeDsc = sdr("DiscountCodeDsc")
		ReadVal.DiscountCodeType = sdr("DiscountCodeType")
		ReadVal.DiscountCodeValue = sdr("DiscountCodeValue")
		ReadVal.NoOfUses = sdr("NoOfUses")
		ReadVal.NoUsed = sdr("NoUsed")
		ReadVal.Email = sdr("Email")
		ReadVal.ServiceType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ServiceType"), "Guid")
		ReadVal.ActivitySection = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivitySection"), "Guid")
		ReadVal.ActivityLevel = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityLevel"), "Guid")
		ReadVal.Audition = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Audition"), "Guid")
		ReadVal.ExamSession = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamSession"), "Guid")
		ReadVal.EventID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("EventID"), "Guid")
		ReadVal.Archive = sdr("Archive")
		Return ReadVal
	End Function

	''' <summary>
	''' Serves as the base query for all lookups. Callers append their own where and order by
	''' clauses, so this must stay a bare select.
	''' </summary>
	Public Function LookupSQL() As String
		Dim thisTableName As String = "tblDiscountCode"
		If Me.UseMasterDatabase = True Then
			thisTableName = thisTableName & "Master"
		End If

		Return "Select * from " & thisTableName
	End Function

  'Server Methoids
	Public Async Function GetDiscountCodeModelListByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
		Dim urlPartial As String
		' The Guid goes into the query string in its default hyphenated text form, which needs no
		' URL escaping.
		urlPartial = $"ServiceType={ServiceType}"
		' ConfigureAwait(False) lets the continuation run without the caller's synchronization
		' context, as in each server call in this class.
		Return Await Me.GetModelListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeModelListByServiceType", urlPartial).ConfigureAwait(False)
	End Function

	Public Async Function GetDiscountCodeModelListByDiscountCodeAsync(DiscountCode As String) As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
		Dim urlPartial As String
		' Unlike the Guid filters, the code is free text, so it is URL-escaped. Nothing becomes an
		' empty string first, because EscapeDataString throws on null.
		urlPartial = $"DiscountCode={Uri.EscapeDataString(If(DiscountCode, ""))}"
		Return Await Me.GetModelListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeModelListByDiscountCode", urlPartial).ConfigureAwait(False)
	End Function


	''' <summary>
	''' Saves one model through the base UpdateModelAsync. Its change flags are cleared only on
	''' success, so a failed save leaves the model still marked as changed and it can be sent again.
	''' </summary>
	Public Async Function UpdateDiscountCodeModelAsync(DiscountCodeModel As DiscountCodeModel) As Task(Of ServerReplyContext)
		Dim Retval As ServerReplyContext

		Retval = Await Me.UpdateModelAsync("DiscountCode", DiscountCodeModel).ConfigureAwait(False)
		If Retval.Success Then
			DiscountCodeModel.AcceptAllChanges()
		End If
		Return Retval
	End Function

	''' <summary>
	''' Sends only models that are added, modified or deleted; for example, a list of five with two
	''' edits sends two. An empty input list returns a new default reply without calling the server,
	''' while a non-empty list with no changes still calls it with an empty list.
	''' </summary>
	Public Async Function UpdateDiscountCodeModelListAsync(DiscountCodeModels As List(Of DiscountCodeModel)) As Task(Of ServerReplyContext)
		Dim Retval As ServerReplyContext
		Dim changedModels As List(Of DiscountCodeModel)

		If DiscountCodeModels.Count > 0 Then
			changedModels = (From m In DiscountCodeModels Where m.IsAddedOrModified() Or m.IsDeleted).ToList
			Retval = Await Me.UpdateModelListAsync("DiscountCode", changedModels).ConfigureAwait(False)
			If Retval.Success Then
				' Change flags are cleared only after the whole batch succeeds, so a failed batch
				' can be resent unchanged.
				For Each m As DiscountCodeModel In changedModels
					m.AcceptAllChanges()
				Next
			End If
		Else
			Retval = New ServerReplyContext
		End If
		Return Retval
	End Function

	Public Async Function GetDiscountCodeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DiscountCodeModel))
		' Passes the last sync time, the Offset/Take page window and the customer, owner and
		' split-mode filters unchanged to the base GetToSyncAsync.
		Return Await Me.GetToSyncAsync(Of DiscountCodeModel)("DiscountCode", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	Public Async Function UpdateDiscountCodeToSyncAsync(RecordInSync As Boolean, DiscountCodeModel As DiscountCodeModel) As Task(Of ServerReplyContext)
		' Wraps the model in a one-item list, so single and batch writes share the same upsert and
		' transaction logic.
		Return Await Me.UpdateDiscountCodeListToSyncAsync(RecordInSync, New List(Of DiscountCodeModel) From {DiscountCodeModel})
	End Function

	''' <summary>
	''' Upserts each model into the local table within one transaction: a keyed select decides
	''' between update and insert, and the commit happens only if every row succeeded. A failure
	''' part way therefore keeps none of this call's rows. RecordInSync chooses the timestamps. True
	''' clears ModifiedDateTime and stamps LastSyncDateTime with the current time, recording the row
	''' as matching the server. False stamps ModifiedDateTime with the current time and keeps the
	''' model's own LastSyncDateTime, leaving the row marked as a local change.
	''' </summary>
	Public Async Function UpdateDiscountCodeListToSyncAsync(RecordInSync As Boolean, DiscountCodeModels As List(Of DiscountCodeModel)) As Task(Of ServerReplyContext)
		Dim Retval As New ServerReplyContext
		Dim cmDoesExist As SqliteCommand
		Dim cmUpdate As SqliteCommand
		Dim cmInsert As SqliteCommand
		Dim thisTableName As String = "tblDiscountCode"
		Dim bExists As Boolean

		If Me.UseMasterDatabase = True Then
			thisTableName = thisTableName & "Master"
		End If

		Using Dbcon As New DatabaseConnection
			' True asks Microsoft.Data.Sqlite for a deferred transaction, so the database lock is
			' taken at the first statement rather than at begin.
			Using Transaction As SqliteTransaction = Dbcon.Connection.BeginTransaction(True)
				Try

					' The three commands are built once and reused for every model, with their
					' parameters cleared and refilled for each row.
					cmDoesExist = New SqliteCommand($"Select [DiscountCodeID] from {thisTableName} where DiscountCodeID = @DiscountCodeID", Dbcon.Connection, Transaction)
					cmDoesExist.CommandType = CommandType.Text

					cmUpdate = New SqliteCommand($"Update {thisTableName} Set [DiscountCodeID] = @DiscountCodeID,[DiscountCode] = @DiscountCode,[DiscountCodeDsc] = @DiscountCodeDsc,[DiscountCodeType] = @DiscountCodeType,[DiscountCodeValue] = @DiscountCodeValue,[NoOfUses] = @NoOfUses,[NoUsed] = @NoUsed,[Email] = @Email,[ServiceType] = @ServiceType,[ActivitySection] = @ActivitySection,[ActivityLevel] = @ActivityLevel,[Audition] = @Audition,[ExamSession] = @ExamSession,[EventID] = @EventID,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DiscountCodeID]= @DiscountCodeID", Dbcon.Connection, Transaction)
					cmUpdate.CommandType = CommandType.Text

					cmInsert = New SqliteCommand($"Insert into {thisTableName}([DiscountCodeID],[DiscountCode],[DiscountCodeDsc],[DiscountCodeType],[DiscountCodeValue],[NoOfUses],[NoUsed],[Email],[ServiceType],[ActivitySection],[ActivityLevel],[Audition],[ExamSession],[EventID],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DiscountCodeID,@DiscountCode,@DiscountCodeDsc,@DiscountCodeType,@DiscountCodeValue,@NoOfUses,@NoUsed,@Email,@ServiceType,@ActivitySection,@ActivityLevel,@Audition,@ExamSession,@EventID,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Dbcon.Connection, Transaction)
					cmInsert.CommandType = CommandType.Text

					For Each m As DiscountCodeModel In DiscountCodeModels
						bExists = False
						cmDoesExist.Parameters.Clear()
						' Binds the ID as text, matching how rows are stored and how ReadLookup
						' parses them back.
						cmDoesExist.Parameters.AddWithValue("@DiscountCodeID", m.DiscountCodeID.ToString)
						Try
							Using sdr As SqliteDataReader = Await cmDoesExist.ExecuteReaderAsync()
								' Any row read sets bExists. The Using closes the reader before
								' the update or insert runs on the same connection.
								Do While sdr.Read
									' exists
									bExists = True
								Loop
							End Using
						Catch ex As Exception
							Retval.Success = False
							Retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDoesExist)
							' Returning here leaves the transaction uncommitted, so disposing it
							' at the end of its Using discards rows written earlier in this call.
							Return Retval
						End Try

						If bExists Then
							cmUpdate.Parameters.Clear()
							Try
								' The update also sets DiscountCodeID, but to the same parameter
								' its Where clause matches, so the key never changes.
								' RecordDeleted is not in this update, so a soft-deleted row stays
								' deleted after being upserted.
								cmUpdate.Parameters.AddWithValue("@DiscountCodeID", m.DiscountCodeID.ToString)
								cmUpdate.Parameters.AddWithValue("@DiscountCode", m.DiscountCode)
								cmUpdate.Parameters.AddWithValue("@DiscountCodeDsc", m.DiscountCodeDsc)
								cmUpdate.Parameters.AddWithValue("@DiscountCodeType", m.DiscountCodeType)
								cmUpdate.Parameters.AddWithValue("@DiscountCodeValue", m.DiscountCodeValue)
								cmUpdate.Parameters.AddWithValue("@NoOfUses", m.NoOfUses)
								cmUpdate.Parameters.AddWithValue("@NoUsed", m.NoUsed)
								cmUpdate.Parameters.AddWithValue("@Email", m.Email)
								' Optional Guid links go through SetSQLiteNullable, the
								' counterpart of the ReadSQLiteNullable calls in ReadLookup.
								cmUpdate.Parameters.AddWithValue("@ServiceType", CoreFunctions.SetSQLiteNullable(m.ServiceType, "Guid"))
								cmUpdate.Parameters.AddWithValue("@ActivitySection", CoreFunctions.SetSQLiteNullable(m.ActivitySection, "Guid"))
								cmUpdate.Parameters.AddWithValue("@ActivityLevel", CoreFunctions.SetSQLiteNullable(m.ActivityLevel, "Guid"))
								cmUpdate.Parameters.AddWithValue("@Audition", CoreFunctions.SetSQLiteNullable(m.Audition, "Guid"))
								cmUpdate.Parameters.AddWithValue("@ExamSession", CoreFunctions.SetSQLiteNullable(m.ExamSession, "Guid"))
								cmUpdate.Parameters.AddWithValue("@EventID", CoreFunctions.SetSQLiteNullable(m.EventID, "Guid"))
								cmUpdate.Parameters.AddWithValue("@Archive", m.Archive)
								If RecordInSync Then
									cmUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									' Timestamps are stored as local-time text in yyyy-MM-dd
									' HH:mm:ss.fff form, with fixed-width fields (a morning hour
									' of 9 is written as 09), so they compare correctly as
									' strings.
									cmUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									cmUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
									cmUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Await cmUpdate.ExecuteNonQueryAsync()

							Catch ex As Exception
								Retval.Success = False
								Retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								Retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmUpdate)
								Return Retval
							End Try

						Else
							Try
								cmInsert.Parameters.Clear()
								' Binds the same values as the update. The SQL itself sets
								' RecordDeleted to 0, so new rows are visible to the lookups.
								cmInsert.Parameters.AddWithValue("@DiscountCodeID", m.DiscountCodeID.ToString)
								cmInsert.Parameters.AddWithValue("@DiscountCode", m.DiscountCode)
								cmInsert.Parameters.AddWithValue("@DiscountCodeDsc", m.DiscountCodeDsc)
								cmInsert.Parameters.AddWithValue("@DiscountCodeType", m.DiscountCodeType)
								cmInsert.Parameters.AddWithValue("@DiscountCodeValue", m.DiscountCodeValue)
								cmInsert.Parameters.AddWithValue("@NoOfUses", m.NoOfUses)
								cmInsert.Parameters.AddWithValue("@NoUsed", m.NoUsed)
								cmInsert.Parameters.AddWithValue("@Email", m.Email)
								cmInsert.Parameters.AddWithValue("@ServiceType", CoreFunctions.SetSQLiteNullable(m.ServiceType, "Guid"))
								cmInsert.Parameters.AddWithValue("@ActivitySection", CoreFunctions.SetSQLiteNullable(m.ActivitySection, "Guid"))
								cmInsert.Parameters.AddWithValue("@ActivityLevel", CoreFunctions.SetSQLiteNullable(m.ActivityLevel, "Guid"))
								cmInsert.Parameters.AddWithValue("@Audition", CoreFunctions.SetSQLiteNullable(m.Audition, "Guid"))
								cmInsert.Parameters.AddWithValue("@ExamSession", CoreFunctions.SetSQLiteNullable(m.ExamSession, "Guid"))
								cmInsert.Parameters.AddWithValue("@EventID", CoreFunctions.SetSQLiteNullable(m.EventID, "Guid"))
								cmInsert.Parameters.AddWithValue("@Archive", m.Archive)
								If RecordInSync Then
									cmInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									cmInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									cmInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
									cmInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Await cmInsert.ExecuteNonQueryAsync()

							Catch ex As Exception
								Retval.Success = False
								Retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								Retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmInsert)
								' Uses Exit For rather than Return, so control reaches the Success
								' check below, which skips the commit, giving the same outcome as
								' the other failure paths.
								Exit For
							End Try
						End If
					Next

				Catch ex As Exception
					' Catches failures outside the per-row handlers, such as building the
					' commands, and records the connection string instead of a command dump.
					Retval.Success = False
					Retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					Retval.ErrorContext.AdditionalInformation = "Connection String : " & Dbcon.Connection.ConnectionString
				End Try

				' Commits only when no row failed. Otherwise the transaction is disposed
				' uncommitted.
				If Retval.Success Then
					Transaction.Commit()
				End If
			End Using
		End Using
		Return Retval
	End Function

	''' <summary>
	''' When RecordInSync is True, the row is removed outright. When it is False, RecordDeleted is
	''' set to 1, a soft delete that the lookups skip through their RecordDeleted = 0 filter. An ID
	''' that is not present affects no rows and is not reported as an error.
	''' </summary>
	Public Async Function DeleteDiscountCodeToSyncAsync(RecordInSync As Boolean, DiscountCodeID As Guid) As Task(Of ServerReplyContext)
		Dim Retval As New ServerReplyContext
		Dim thisTableName As String = "tblDiscountCode"

		If Me.UseMasterDatabase = True Then
			thisTableName = thisTableName & "Master"
		End If

		Using Dbcon As New DatabaseConnection
			Using Transaction As SqliteTransaction = Dbcon.Connection.BeginTransaction(True)

				If RecordInSync Then
					Using cmDoDelete As New SqliteCommand("Delete from " & thisTableName & " where [DiscountCodeID] = @DiscountCodeID", Dbcon.Connection, Transaction)
						cmDoDelete.CommandType = CommandType.Text

						Try
							cmDoDelete.Parameters.AddWithValue("@DiscountCodeID", DiscountCodeID.ToString)
							Await cmDoDelete.ExecuteNonQueryAsync()

						Catch ex As Exception
							Retval.Success = False
							Retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDoDelete)
						End Try
					End Using
				Else
					Using cmDoArchive As New SqliteCommand("Update " & thisTableName & " Set RecordDeleted = 1 where [DiscountCodeID] = @DiscountCodeID", Dbcon.Connection, Transaction)
						cmDoArchive.CommandType = CommandType.Text

						Try
							cmDoArchive.Parameters.AddWithValue("@DiscountCodeID", DiscountCodeID.ToString)
							Await cmDoArchive.ExecuteNonQueryAsync()

						Catch ex As Exception
							Retval.Success = False
							Retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDoArchive)
						End Try
					End Using
				End If

				Transaction.Commit()
			End Using
		End Using
		Return Retval
	End Function

	''' <summary>
	''' Does the same hard or soft delete as DeleteDiscountCodeToSyncAsync, but for many IDs in one
	''' statement that uses an IN list.
	''' </summary>
	Public Async Function DeleteDiscountCodeListToSyncAsync(RecordInSync As Boolean, syncDiscountCodeIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim Retval As New ServerReplyContext
		Dim thisTableName As String = "tblDiscountCode"
		Dim selectionString As String = ""

		If Me.UseMasterDatabase = True Then
			thisTableName = thisTableName & "Master"
		End If

		' Builds a comma-separated list of quoted IDs. For two IDs a and b the loop yields
		' 'a','b', because a comma is added only before the second and later items.
		For Each recGuid As Guid In syncDiscountCodeIDGuids
			If selectionString <> "" Then
				selectionString = $"{selectionString},"
			End If
			selectionString = $"{selectionString}'{recGuid.ToString}'"
		Next

		Using Dbcon As New DatabaseConnection
			Using Transaction As SqliteTransaction = Dbcon.Connection.BeginTransaction(True)

				If RecordInSync Then
					Using cmDoDelete As New SqliteCommand("Delete from " & thisTableName & $" where [DiscountCodeID] In ({selectionString})", Dbcon.Connection, Transaction)
						cmDoDelete.CommandType = CommandType.Text

						Try
							Await cmDoDelete.ExecuteNonQueryAsync()

						Catch ex As Exception
							Retval.Success = False
							Retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDoDelete)
						End Try
					End Using
				Else
					Using cmDoArchive As New SqliteCommand("Update " & thisTableName & $" Set RecordDeleted = 1 where [DiscountCodeID] In ({selectionString})", Dbcon.Connection, Transaction)
						cmDoArchive.CommandType = CommandType.Text

						Try
							Await cmDoArchive.ExecuteNonQueryAsync()

						Catch ex As Exception
							Retval.Success = False
							Retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDoArchive)
						End Try
					End Using
				End If

				Transaction.Commit()
			End Using
		End Using
		Return Retval
	End Function


	''' <summary>
	''' Runs LookupSQL with an optional predicate, always excluding soft-deleted rows, and maps each
	''' row through ReadLookup. On failure ModelList is left unset and the error carries a dump of
	''' the command.
	''' </summary>
	Public Async Function DiscountCodeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDiscountCodeModel))
		Dim Retval As New ServerLKModelListReplyContext(Of LKDiscountCodeModel)
		Dim sQuery As String
		Dim DiscountCodeModelList As New List(Of LKDiscountCodeModel)
		Dim thisTableName As String = "tblDiscountCode"

		If Me.UseMasterDatabase = True Then
			thisTableName = thisTableName & "Master"
		End If

		sQuery = ""
		' A non-blank sort order from the base class is appended exactly as given, so it needs its
		' own order by keyword. A blank one falls back to ordering by the code.
		Dim sLookupOrderBy As String = Me.GetLookupListSortOrder
		If sLookupOrderBy = "" Then
			sLookupOrderBy = "order by " & thisTableName & ".DiscountCode"
		End If

		sQuery = LookupSQL()
		If Predicate = "" Then
			' Wraps the predicate in parentheses so an Or inside it cannot get past the deleted
			' filter: "A or B" becomes "where (A or B) and ...RecordDeleted = 0".
			sQuery = sQuery & " where " & thisTableName & ".RecordDeleted = 0 " & sLookupOrderBy
		Else
			sQuery = sQuery & " where (" & Predicate & ") and " & thisTableName & ".RecordDeleted = 0 " & sLookupOrderBy
		End If

		Using DbCon As New DatabaseConnection
			Using cmSelect As New SqliteCommand(sQuery, DbCon.Connection)
				Try

					cmSelect.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await cmSelect.ExecuteReaderAsync()
						Do While sdr.Read
							DiscountCodeModelList.Add(ReadLookup(sdr))
						Loop
					End Using
					Retval.ModelList = DiscountCodeModelList

				Catch ex As Exception
					Retval.Success = False
					Retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					Retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmSelect)

				End Try
			End Using
		End Using

		Return Retval
	End Function

	''' <summary>
	''' Reuses the list lookup with an ID predicate and returns the first match. The model is
	''' Nothing when no row matches or the row is soft-deleted, and errors are copied into the reply
	''' through SetError.
	''' </summary>
	Public Async Function DiscountCodeLookupItemAsync(DiscountCodeID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDiscountCodeModel))
		Dim Retval As New ServerLKModelReplyContext(Of LKDiscountCodeModel)
		Dim reply As ServerLKModelListReplyContext(Of LKDiscountCodeModel)
		Dim ThisTableName As String

		' Qualifies the predicate with the same table name that LookupSQL chooses, so the column
		' refers to the table in its from clause.
		ThisTableName = If(UseMasterDatabase = True, "tblDiscountCodeMaster", "tblDiscountCode")
		reply = Await Me.DiscountCodeLookupAsync($"{ThisTableName}.DiscountCodeID = '{DiscountCodeID}'")
		If reply.Success Then
			Retval.Model = reply.ModelList.FirstOrDefault
		Else
			Retval.SetError(reply.ErrorContext, "")
		End If
		Return Retval
	End Function

	Public Async Function DiscountCodeLookupByActivityLevelAsync(ActivityLevel As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiscountCodeModel))
		Dim ThisTableName As String

		ThisTableName = If(UseMasterDatabase = True, "tblDiscountCodeMaster", "tblDiscountCode")
		' Each LookupBy method follows this pattern: an equality predicate on one column,
		' qualified with the chosen table name, with the Guid quoted in its default hyphenated
		' text form.
		Return Await Me.DiscountCodeLookupAsync($"{ThisTableName}.ActivityLevel = '{ActivityLevel}'")
	End Function

	Public Async Function DiscountCodeLookupByActivitySectionAsync(ActivitySection As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiscountCodeModel))
		Dim ThisTableName As String

		ThisTableName = If(UseMasterDatabase = True, "tblDiscountCodeMaster", "tblDiscountCode")
		Return Await Me.DiscountCodeLookupAsync($"{ThisTableName}.ActivitySection = '{ActivitySection}'")
	End Function

	Public Async Function DiscountCodeLookupByAuditionAsync(Audition As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiscountCodeModel))
		Dim ThisTableName As String

		ThisTableName = If(UseMasterDatabase = True, "tblDiscountCodeMaster", "tblDiscountCode")
		Return Await Me.DiscountCodeLookupAsync($"{ThisTableName}.Audition = '{Audition}'")
	End Function

	Public Async Function DiscountCodeLookupByEventIDAsync(EventID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiscountCodeModel))
		Dim ThisTableName As String

		ThisTableName = If(UseMasterDatabase = True, "tblDiscountCodeMaster", "tblDiscountCode")
		Return Await Me.DiscountCodeLookupAsync($"{ThisTableName}.EventID = '{EventID}'")
	End Function

	Public Async Function DiscountCodeLookupByExamSessionAsync(ExamSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiscountCodeModel))
		Dim ThisTableName As String

		ThisTableName = If(UseMasterDatabase = True, "tblDiscountCodeMaster", "tblDiscountCode")
		Return Await Me.DiscountCodeLookupAsync($"{ThisTableName}.ExamSession = '{ExamSession}'")
	End Function

	Public Async Function DiscountCodeLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiscountCodeModel))
		Dim ThisTableName As String

		ThisTableName = If(UseMasterDatabase = True, "tblDiscountCodeMaster", "tblDiscountCode")
		Return Await Me.DiscountCodeLookupAsync($"{ThisTableName}.ServiceType = '{ServiceType}'")
	End Function

	Public Async Function DiscountCodeLookupByDiscountCodeAsync(DiscountCode As String) As Task(Of ServerLKModelListReplyContext(Of LKDiscountCodeModel))
		Dim ThisTableName As String

		ThisTableName = If(UseMasterDatabase = True, "tblDiscountCodeMaster", "tblDiscountCode")
		' Doubles any single quotes in the code so the value stays one SQL string literal; it's
		' becomes 'it''s'.
		Return Await Me.DiscountCodeLookupAsync($"{ThisTableName}.DiscountCode = '{Replace(DiscountCode, "'", "''")}'")
	End Function

	Public Async Function GetDiscountCodeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
		Dim urlPartial As String
		' IncludeArchive defaults to False and paging starts at Offset 0 with up to 10000 rows.
		' The Boolean is written as True or False in the query string.
		urlPartial = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await Me.GetModelListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeModelList", urlPartial).ConfigureAwait(False)
	End Function

	Public Async Function GetDiscountCodeModelAsync(DiscountCodeID As Guid) As Task(Of ServerModelReplyContext(Of DiscountCodeModel))
		Dim urlPartial As String
		' Fetches one model from the plain DiscountCode path, unlike the list calls, which add an
		' action name to the path.
		urlPartial = $"DiscountCodeID={DiscountCodeID}"
		Return Await Me.GetModelAsync(Of DiscountCodeModel)("DiscountCode", urlPartial).ConfigureAwait(False)
	End Function

	Public Async Function GetDiscountCodeModelListByActivityLevelAsync(ActivityLevel As Guid) As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
		Dim urlPartial As String
		' The remaining server lookups differ only in the filter name, used both as the action
		' suffix and as the query key.
		urlPartial = $"ActivityLevel={ActivityLevel}"
		Return Await Me.GetModelListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeModelListByActivityLevel", urlPartial).ConfigureAwait(False)
	End Function

	Public Async Function GetDiscountCodeModelListByActivitySectionAsync(ActivitySection As Guid) As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
		Dim urlPartial As String
		urlPartial = $"ActivitySection={ActivitySection}"
		Return Await Me.GetModelListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeModelListByActivitySection", urlPartial).ConfigureAwait(False)
	End Function

	Public Async Function GetDiscountCodeModelListByAuditionAsync(Audition As Guid) As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
		Dim urlPartial As String
		urlPartial = $"Audition={Audition}"
		Return Await Me.GetModelListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeModelListByAudition", urlPartial).ConfigureAwait(False)
	End Function

	Public Async Function GetDiscountCodeModelListByEventIDAsync(EventID As Guid) As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
		Dim urlPartial As String
		urlPartial = $"EventID={EventID}"
		Return Await Me.GetModelListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeModelListByEventID", urlPartial).ConfigureAwait(False)
	End Function

	Public Async Function GetDiscountCodeModelListByExamSessionAsync(ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
		Dim urlPartial As String
		urlPartial = $"ExamSession={ExamSession}"
		Return Await Me.GetModelListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeModelListByExamSession", urlPartial).ConfigureAwait(False)
	End Function

End Class
