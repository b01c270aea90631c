' Keeps SLA request change records in step between a remote API and a local SQLite table, which is
' tblSLARequestChange or, when UseMasterDatabase is set, tblSLARequestChangeMaster. Server calls
' pass an endpoint path and a query-style predicate to base-class helpers. Local calls open a
' DatabaseConnection and run SQL directly. ValidateLocalTable creates or rebuilds the table at the
' expected version, so it should run before the local reads and writes. Local writes stamp
' ModifiedDateTime and LastSyncDateTime according to whether the record is already in sync, and
' deletions either remove rows or set a RecordDeleted flag that the lookups filter out.
Option Explicit On

#Region " Imports "
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json
#End Region

#Region " SLARequestChangeProxy "
Public Class SLARequestChangeProxy
	Inherits TortenixBaseProxy

#Region " Constructors "
	''' <summary>
	''' Leaves every setting at the base-class defaults.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here, but to False in the overload below, so the
	''' two overloads can differ even when the same flags are passed.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets no APIKey, so any key comes from the base class or has to be assigned later.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub
#End Region

#Region " Validate Table "
	''' <summary>
	''' Validate the local SQLite table to match the latest SQL table, or create if needed.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

		' ReplyObject starts as True, meaning the table was already current. It is set to False
		' only once the table has been rebuilt.
		Dim loResponse As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		' The master variant adds a suffix, giving "tblSLARequestChangeMaster".
		Dim lcTableName As String = "tblSLARequestChange"

		If Me.UseMasterDatabase Then lcTableName &= "Master"

		Using loConn As New DatabaseConnection

			' Local schema version this code expects. When the stored version differs, the table
			' is dropped and recreated, so a schema change needs this number raised.
			Dim liDBVersion As Integer = 1

			' Reads the version recorded for the table. A failure is returned at once, with
			' ReplyObject set to False.
			Dim loExistingResponse = LocalDatabase.GetLocalObjectVersionNo(lcTableName, loConn.Connection)
			If loExistingResponse.Success = False Then
				loResponse = loExistingResponse.AsServerObjectReplyContext(Of Boolean)(False)
				Return loResponse
			End If

			Dim loTableExistsResponse = LocalDatabase.TableExists(lcTableName, loConn.Connection)
			If loTableExistsResponse.Success = False Then
				Return loTableExistsResponse
			End If

			' Rebuilds the table when the version differs or the table is missing. For example, a
			' stored version of 0 with the table present leads to a drop and then a create.
			If loExistingResponse.ReplyObject <> liDBVersion OrElse loTableExistsResponse.ReplyObject = False Then
				If loTableExistsResponse.ReplyObject = True Then
					' Dropping the table discards all local rows, which then have to be synced
					' again.
					Dim loDeleteResponse = LocalDatabase.ExecuteLocalSQL("Drop table " & lcTableName, loConn.Connection)
					If loDeleteResponse.Success = False Then
						loResponse.Success = False
						loResponse.ErrorContext = loDeleteResponse.ErrorContext
						Return loResponse
					End If
				End If

				' GetCreateSQLite can return several statements. Each runs in order, and the first
				' failure stops the rest and returns its error.
				Dim loSQLs = SLARequestChangeModel.GetCreateSQLite(UseMasterDatabase)
				For Each lcSQL In loSQLs
					Dim createReply = LocalDatabase.ExecuteLocalSQL(lcSQL, loConn.Connection)
					If createReply.Success = False Then
						loResponse.Success = False
						loResponse.ErrorContext = createReply.ErrorContext
						Return loResponse
					End If
				Next

				' Tells the caller the table was rebuilt and is now empty.
				loResponse.ReplyObject = False
			End If

		End Using

		Return loResponse
	End Function
#End Region

#Region " ReadLookup "
	''' <summary>
	''' Maps one reader row to a lookup model. Columns read through ReadSQLiteNullable may be null.
	''' The others are converted directly, so they need a value: Guid.Parse needs a valid Guid
	''' string, and CDate, CByte and CInt need values convertible to those types.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKSLARequestChangeModel
		Return New LKSLARequestChangeModel() With {
			.SLARequestChange = Guid.Parse(sdr.Item("SLARequestChange")),
			.RequestDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr.Item("RequestDate"), "DateTime"),
			.ContactID = Guid.Parse(sdr.Item("ContactID")),
			.SchoolID = Guid.Parse(sdr.Item("SchoolID")),
			.ActivityPlan = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("ActivityPlan"), "Guid"),
			.Activity = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("Activity"), "Guid"),
			.RequiredWeekStart = CDate(sdr.Item("RequiredWeekStart")),
			.RequiredDayNo = CByte(sdr.Item("RequiredDayNo")),
			.RequiredTime = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr.Item("RequiredTime"), "DateTime"),
			.RequiredDuration = CInt(sdr.Item("RequiredDuration")),
			.Actioned = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr.Item("Actioned"), "DateTime"),
			.Notes = CStr(sdr.Item("Notes"))
			}
	End Function

	''' <summary>
	''' Returns the unfiltered base query. SLARequestChangeLookupAsync adds the where clause and the
	''' sort order.
	''' </summary>
	Public Function LookupSQL() As String
		Dim lcTableName As String = "tblSLARequestChange"
		If Me.UseMasterDatabase Then lcTableName &= "Master"
		Return ("Select * from " & lcTableName)
	End Function
#End Region

#Region " Proxy Functions "
	Public Async Function SelectBySchoolAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of SLARequestChange_SelectBySchoolModel))
		' The Guid is formatted in the default hyphenated form, giving
		' "SchoolID=xxxxxxxx-xxxx-...".
		Dim lcPredicate As String = String.Format("SchoolID={0}", SchoolID)
		Return Await Me.GetModelListAsync(Of SLARequestChange_SelectBySchoolModel)("SLARequestChange/SelectBySchool", lcPredicate).ConfigureAwait(False)
	End Function

	Public Async Function UpdateSLARequestChangeModelAsync(SLARequestChangeModel As SLARequestChangeModel) As Task(Of ServerReplyContext)
		' Changes are accepted only when the server reports success, so after a failed call the
		' model keeps its pending changes and can be sent again.
		Dim loServerReply = Await UpdateModelAsync("SLARequestChange", SLARequestChangeModel).ConfigureAwait(False)
		If loServerReply.Success Then SLARequestChangeModel.AcceptAllChanges()
		Return loServerReply
	End Function

	Public Async Function UpdateSLARequestChangeModelListAsync(SLARequestChangeModels As List(Of SLARequestChangeModel)) As Task(Of ServerReplyContext)
		' An empty input list returns a fresh ServerReplyContext without calling the server.
		If SLARequestChangeModels.Count > 0 Then
			' Sends only added, modified or deleted models. Unchanged models are left out, and
			' AcceptAllChanges is not called on them.
			Dim loModels = (From m In SLARequestChangeModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim loServerReply = Await UpdateModelListAsync("SLARequestChange", loModels)
			If loServerReply.Success Then
				For Each loModel In loModels
					loModel.AcceptAllChanges()
				Next
			End If
			Return loServerReply
		Else
			Return New ServerReplyContext
		End If
	End Function

	Public Async Function GetSLARequestChangeToSyncAsync(LastSyncDateTime As System.DateTime, Offset As Integer, Take As Integer, CustomerID As System.Guid, Owner As System.Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SLARequestChangeModel))
		' All paging and filtering is handled by the base GetToSyncAsync. Offset and Take select a
		' window of records changed since LastSyncDateTime.
		Return Await Me.GetToSyncAsync(Of SLARequestChangeModel)("SLARequestChange", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	Public Async Function UpdateSLARequestChangeToSyncAsync(RecordInSync As Boolean, SLARequestChangeModel As SLARequestChangeModel) As Task(Of ServerReplyContext)
		' Wraps the single model in a list, so it follows the same upsert path and runs in its own
		' transaction.
		Return Await UpdateSLARequestChangeListToSyncAsync(RecordInSync, New List(Of SLARequestChangeModel) From {SLARequestChangeModel})
	End Function

	''' <summary>
	''' Writes each model to the local table inside one transaction. A select by key decides between
	''' an UPDATE and an INSERT for each model.
	''' </summary>
	Public Async Function UpdateSLARequestChangeListToSyncAsync(RecordInSync As Boolean, SLARequestChangeModels As List(Of SLARequestChangeModel)) As Task(Of ServerReplyContext)
		Dim loResponse As New ServerReplyContext
		Dim lcTableName As String = "tblSLARequestChange"

		If Me.UseMasterDatabase Then lcTableName &= "Master"

		Using loConn As New DatabaseConnection
			' Opens the transaction through Microsoft.Data.Sqlite's deferred overload, so the
			' database lock is taken at the first statement rather than straight away.
			Using loTran = loConn.Connection.BeginTransaction(True)

				' Existence probe. It runs once per model, with its single parameter replaced each
				' time.
				Using loSelectCommand As New SqliteCommand("Select [SLARequestChange] from " & lcTableName & " where SLARequestChange = @SLARequestChange", loConn.Connection, loTran)
					loSelectCommand.CommandType = Data.CommandType.Text

					' Despite its name, this command runs the UPDATE. It is used when the select
					' finds the key.
					Using loInsertCommand As New SqliteCommand(
					"Update " & lcTableName & " Set" &
									" [SLARequestChange] = @SLARequestChange," &
									"[RequestDate] = @RequestDate," &
									"[ContactID] = @ContactID," &
									"[SchoolID] = @SchoolID," &
									"[ActivityPlan] = @ActivityPlan," &
									"[Activity] = @Activity," &
									"[RequiredWeekStart] = @RequiredWeekStart," &
									"[RequiredDayNo] = @RequiredDayNo," &
									"[RequiredTime] = @RequiredTime," &
									"[RequiredDuration] = @RequiredDuration," &
									"[Actioned] = @Actioned," &
									"[Notes] = @Notes," &
									"[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where " &
									" [SLARequestChange]= @SLARequestChange", loConn.Connection, loTran)
						loInsertCommand.CommandType = Data.CommandType.Text

						' Despite its name, this command runs the INSERT. It is used when the key
						' is absent, and it always writes RecordDeleted = 0.
						Using loUpdateCommand As New SqliteCommand(
						"Insert into " & lcTableName & "([SLARequestChange],[RequestDate],[ContactID],[SchoolID],[ActivityPlan],[Activity],[RequiredWeekStart],[RequiredDayNo],[RequiredTime],[RequiredDuration],[Actioned],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SLARequestChange,@RequestDate,@ContactID,@SchoolID,@ActivityPlan,@Activity,@RequiredWeekStart,@RequiredDayNo,@RequiredTime,@RequiredDuration,@Actioned,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)", loConn.Connection, loTran)
							loUpdateCommand.CommandType = Data.CommandType.Text

							Try
								For Each loModel In SLARequestChangeModels
									Dim lbExists As Boolean = False
									' Clearing first is needed because the same command object is
									' reused across the loop, and adding @SLARequestChange again
									' would duplicate the parameter.
									loSelectCommand.Parameters.Clear()
									loSelectCommand.Parameters.AddWithValue("@SLARequestChange", loModel.SLARequestChange.ToString)

									Try
										Dim loReader As SqliteDataReader = Await loSelectCommand.ExecuteReaderAsync()
										Try
											' Reads every returned row, and any row marks the key
											' as present. Reading a key that matches no row leaves
											' lbExists False.
											While loReader.Read
												lbExists = True
											End While
										Finally
											If loReader IsNot Nothing Then loReader.Dispose()
										End Try
									Catch ex As Exception
										loResponse.Success = False
										loResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
										loResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(loSelectCommand)
										Return loResponse
									End Try

									' Existing rows are updated in place. New keys fall through to
									' the insert branch.
									If lbExists Then
										loInsertCommand.Parameters.Clear()
										Try
											loInsertCommand.Parameters.AddWithValue("@SLARequestChange", loModel.SLARequestChange.ToString)
											loInsertCommand.Parameters.AddWithValue("@RequestDate", CoreFunctions.SetSQLiteNullable(loModel.RequestDate, "DateTime"))
											loInsertCommand.Parameters.AddWithValue("@ContactID", loModel.ContactID.ToString)
											loInsertCommand.Parameters.AddWithValue("@SchoolID", loModel.SchoolID.ToString)
											loInsertCommand.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(loModel.ActivityPlan, "Guid"))
											loInsertCommand.Parameters.AddWithValue("@Activity", CoreFunctions.SetSQLiteNullable(loModel.Activity, "Guid"))
											' Dates are stored as text in the form yyyy-MM-dd
											' HH:mm:ss.fff. RequiredWeekStart is converted to
											' local time first, while the nullable dates go
											' through SetSQLiteNullable.
											loInsertCommand.Parameters.AddWithValue("@RequiredWeekStart", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", loModel.RequiredWeekStart.ToLocalTime))
											loInsertCommand.Parameters.AddWithValue("@RequiredDayNo", loModel.RequiredDayNo)
											loInsertCommand.Parameters.AddWithValue("@RequiredTime", CoreFunctions.SetSQLiteNullable(loModel.RequiredTime, "DateTime"))
											loInsertCommand.Parameters.AddWithValue("@RequiredDuration", loModel.RequiredDuration)
											loInsertCommand.Parameters.AddWithValue("@Actioned", CoreFunctions.SetSQLiteNullable(loModel.Actioned, "DateTime"))
											loInsertCommand.Parameters.AddWithValue("@Notes", loModel.Notes)
											' A record that is in sync gets a null
											' ModifiedDateTime and a LastSyncDateTime of now.
											' Otherwise ModifiedDateTime is now, marking a pending
											' local change, and the model's own LastSyncDateTime
											' is kept.
											If RecordInSync Then
												loInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
												loInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
											Else
												loInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
												loInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", loModel.LastSyncDateTime))
											End If
											' Any failure while building parameters or executing
											' returns right away, with the failing command text
											' and parameters attached as AdditionalInformation.
											Await loInsertCommand.ExecuteNonQueryAsync
										Catch ex As Exception
											loResponse.Success = False
											loResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
											loResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(loInsertCommand)
											Return loResponse
										End Try
									Else
										Try
											loUpdateCommand.Parameters.Clear()
											' The parameter set matches the update branch, so the
											' two SQL texts must keep the same parameter names.
											loUpdateCommand.Parameters.AddWithValue("@SLARequestChange", loModel.SLARequestChange.ToString)
											loUpdateCommand.Parameters.AddWithValue("@RequestDate", CoreFunctions.SetSQLiteNullable(loModel.RequestDate, "DateTime"))
											loUpdateCommand.Parameters.AddWithValue("@ContactID", loModel.ContactID.ToString)
											loUpdateCommand.Parameters.AddWithValue("@SchoolID", loModel.SchoolID.ToString)
											loUpdateCommand.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(loModel.ActivityPlan, "Guid"))
											loUpdateCommand.Parameters.AddWithValue("@Activity", CoreFunctions.SetSQLiteNullable(loModel.Activity, "Guid"))
											loUpdateCommand.Parameters.AddWithValue("@RequiredWeekStart", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", loModel.RequiredWeekStart.ToLocalTime))
											loUpdateCommand.Parameters.AddWithValue("@RequiredDayNo", loModel.RequiredDayNo)
											loUpdateCommand.Parameters.AddWithValue("@RequiredTime", CoreFunctions.SetSQLiteNullable(loModel.RequiredTime, "DateTime"))
											loUpdateCommand.Parameters.AddWithValue("@RequiredDuration", loModel.RequiredDuration)
											loUpdateCommand.Parameters.AddWithValue("@Actioned", CoreFunctions.SetSQLiteNullable(loModel.Actioned, "DateTime"))
											loUpdateCommand.Parameters.AddWithValue("@Notes", loModel.Notes)
											' Applies the same in-sync timestamp rule as the
											' update branch.
											If RecordInSync Then
												loUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
												loUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
											Else
												loUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
												loUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", loModel.LastSyncDateTime))
											End If
											Await loUpdateCommand.ExecuteNonQueryAsync
										Catch ex As Exception
											loResponse.Success = False
											loResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
											loResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(loUpdateCommand)
											' Returning before the commit rolls back the rows written earlier in this batch.
											Return loResponse
										End Try
									End If

								Next

							Catch ex As Exception
								' Handles exceptions not caught by the inner blocks, and attaches
								' the connection string instead of a command dump.
								loResponse.Success = False
								loResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								loResponse.ErrorContext.AdditionalInformation = "Connection String : " & loConn.Connection.ConnectionString
								Return loResponse
							End Try
						End Using
					End Using
				End Using

				' Runs only after the loop finishes without returning, so the batch is written all
				' at once or not at all.
				loTran.Commit()
			End Using
		End Using
		Return loResponse
	End Function

	''' <summary>
	''' Removes one record by key. It deletes the row when RecordInSync is True, and otherwise sets
	''' RecordDeleted = 1 so the deletion stays local and can be synced later.
	''' </summary>
	Public Async Function DeleteSLARequestChangeToSyncAsync(RecordInSync As Boolean, SLARequestChange As Guid) As Task(Of ServerReplyContext)
		Dim loResponse As New ServerReplyContext
		Dim lcTableName As String = "tblSLARequestChange"

		If Me.UseMasterDatabase Then lcTableName &= "Master"

		Using loConn As New DatabaseConnection
			Using loTran = loConn.Connection.BeginTransaction(True)
				' A physical delete is used when the record needs no further sync. A soft delete
				' keeps the row, but the lookups filter it out.
				If RecordInSync = True Then
					Using loDeleteCommand As New SqliteCommand("Delete from " & lcTableName & " where [SLARequestChange] = @SLARequestChange", loConn.Connection, loTran)
						loDeleteCommand.CommandType = Data.CommandType.Text

						Try
							loDeleteCommand.Parameters.AddWithValue("@SLARequestChange", SLARequestChange.ToString)
							Await loDeleteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							loResponse.Success = False
							loResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							loResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(loDeleteCommand)
						End Try
					End Using

				Else
					Using loUpdateCommand As New SqliteCommand("Update " & lcTableName & " Set RecordDeleted = 1 where [SLARequestChange] = @SLARequestChange", loConn.Connection, loTran)
						loUpdateCommand.CommandType = Data.CommandType.Text

						Try
							loUpdateCommand.Parameters.AddWithValue("@SLARequestChange", SLARequestChange.ToString)
							Await loUpdateCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							loResponse.Success = False
							loResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							loResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(loUpdateCommand)
						End Try
					End Using

				End If

				loTran.Commit()
			End Using
		End Using
		Return loResponse
	End Function

	''' <summary>
	''' Same choice between delete and soft delete as the single-key version, applied to many keys
	''' in one statement.
	''' </summary>
	Public Async Function DeleteSLARequestChangeListToSyncAsync(RecordInSync As Boolean, syncSLARequestChangeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim loResponse As New ServerReplyContext
		Dim lcTableName As String = "tblSLARequestChange"

		If Me.UseMasterDatabase Then lcTableName &= "Master"

		' Builds a quoted, comma-separated list for the IN clause. Keys G1 and G2 give
		' "'G1','G2'".
		Dim lcGuidCriteria = ""
		For Each lgGuid In syncSLARequestChangeGuids
			If lcGuidCriteria <> "" Then lcGuidCriteria &= ","
			lcGuidCriteria &= "'" & lgGuid.ToString & "'"
		Next

		Using loConn As New DatabaseConnection
			Using loTran = loConn.Connection.BeginTransaction(True)
				If RecordInSync = True Then
					' The keys are embedded in the SQL text, not bound as parameters, so the
					' statement changes with the list length.
					Using loDeleteCommand As New SqliteCommand("Delete from " & lcTableName & " where [SLARequestChange] In ( " & lcGuidCriteria & ")", loConn.Connection, loTran)
						loDeleteCommand.CommandType = Data.CommandType.Text

						Try
							Await loDeleteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							loResponse.Success = False
							loResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							loResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(loDeleteCommand)
						End Try
					End Using

				Else
					Using loUpdateCommand As New SqliteCommand("Update " & lcTableName & " Set RecordDeleted = 1 where [SLARequestChange] In ( " & lcGuidCriteria & ")", loConn.Connection, loTran)
						loUpdateCommand.CommandType = Data.CommandType.Text

						Try
							Await loUpdateCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							loResponse.Success = False
							loResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							loResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(loUpdateCommand)
						End Try
					End Using

				End If

				loTran.Commit()
			End Using
		End Using
		Return loResponse
	End Function

	''' <summary>
	''' Reads non-deleted lookup rows from the local table, optionally narrowed by a raw SQL
	''' predicate.
	''' </summary>
	Public Async Function SLARequestChangeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSLARequestChangeModel))
		Dim loResponse As New ServerLKModelListReplyContext(Of LKSLARequestChangeModel)
		Dim loList As New List(Of LKSLARequestChangeModel)

		Dim lcTableName As String = "tblSLARequestChange"

		If Me.UseMasterDatabase Then lcTableName &= "Master"

		Dim lcSQL As String = ""
		' The base class may supply a sort order. When it returns an empty string, rows are
		' ordered by RequestDate.
		Dim lcSortOrder As String = Me.GetLookupListSortOrder
		If lcSortOrder = "" Then
			lcSortOrder = "order by " & lcTableName & ".RequestDate"
		End If

		lcSQL = Me.LookupSQL

		If Predicate = "" Then
			lcSQL &= " where " & lcTableName & ".RecordDeleted = 0 " & lcSortOrder
		Else
			' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
			' RecordDeleted filter. For example, "A or B" becomes "where (A or B) and
			' tbl.RecordDeleted = 0 order by ...".
			lcSQL &= " where (" & Predicate & ") and " & lcTableName & ".RecordDeleted = 0 " & lcSortOrder
		End If

		Using loConn As New DatabaseConnection
			Using loCMD As New SqliteCommand(lcSQL, loConn.Connection)
				Try
					loCMD.CommandType = CommandType.Text
					Dim loReader As SqliteDataReader = Await loCMD.ExecuteReaderAsync()
					Try
						While loReader.Read
							' Each row goes through ReadLookup, so a row that fails conversion
							' jumps to the catch, and the partial list is not returned.
							loList.Add(ReadLookup(loReader))
						End While
						loResponse.ModelList = loList
						' Returning inside the Try still runs the Finally, which disposes the
						' reader.
						Return loResponse

					Finally
						If loReader IsNot Nothing Then loReader.Dispose()
					End Try
				Catch ex As Exception
					loResponse.Success = False
					loResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					loResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(loCMD)
					Return loResponse
				End Try
			End Using
		End Using

	End Function

	''' <summary>
	''' Fetches one lookup record by key through the list lookup. It matches on the qualified
	''' column, e.g. "tblSLARequestChange.SLARequestChange = '&lt;guid&gt;'".
	''' </summary>
	Public Async Function SLARequestChangeLookupItemAsync(SLARequestChange As Guid) As Task(Of ServerLKModelReplyContext(Of LKSLARequestChangeModel))
		Dim loServerReply As New ServerLKModelReplyContext(Of LKSLARequestChangeModel)

		Dim lcTableName As String = If(Me.UseMasterDatabase, "tblSLARequestChangeMaster", "tblSLARequestChange")

		Dim loListReply = Await SLARequestChangeLookupAsync(String.Format(lcTableName & ".SLARequestChange = '{0}'", SLARequestChange))
		If loListReply.Success Then
			' FirstOrDefault gives Nothing when no row matches, so a missing record still yields a
			' successful reply with no model.
			loServerReply.Model = loListReply.ModelList.FirstOrDefault
		Else
			' Copies the list call's error into the single-item reply.
			loServerReply.SetError(loListReply.ErrorContext, "")
		End If

		Return loServerReply
	End Function

	Public Async Function SLARequestChangeLookupByActivityAsync(Activity As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSLARequestChangeModel))
		Dim lcTableName As String = If(Me.UseMasterDatabase, "tblSLARequestChangeMaster", "tblSLARequestChange")
		' The table prefix matches the name used in the lookup's RecordDeleted filter, keeping the
		' column reference qualified.
		Return Await SLARequestChangeLookupAsync(String.Format("{0}.Activity = '{1}'", lcTableName, Activity))
	End Function

	Public Async Function SLARequestChangeLookupByActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSLARequestChangeModel))
		Dim lcTableName As String = If(Me.UseMasterDatabase, "tblSLARequestChangeMaster", "tblSLARequestChange")
		' Filters local lookup rows by ActivityPlan. Rows whose ActivityPlan is null never match.
		Return Await SLARequestChangeLookupAsync(String.Format("{0}.ActivityPlan = '{1}'", lcTableName, ActivityPlan))
	End Function

	Public Async Function SLARequestChangeLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSLARequestChangeModel))
		Dim lcTableName As String = If(Me.UseMasterDatabase, "tblSLARequestChangeMaster", "tblSLARequestChange")
		' Filters local lookup rows by contact, returning every non-deleted match in lookup sort
		' order.
		Return Await SLARequestChangeLookupAsync(String.Format("{0}.ContactID = '{1}'", lcTableName, ContactID))
	End Function

	Public Async Function SLARequestChangeLookupBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSLARequestChangeModel))
		Dim lcTableName As String = If(Me.UseMasterDatabase, "tblSLARequestChangeMaster", "tblSLARequestChange")
		' Filters local lookup rows by school. This is a local counterpart to the server-side
		' GetSLARequestChangeModelListBySchoolIDAsync.
		Return Await SLARequestChangeLookupAsync(String.Format("{0}.SchoolID = '{1}'", lcTableName, SchoolID))
	End Function

	Public Async Function GetSLARequestChangeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SLARequestChangeModel))
		' With the defaults this gives "IncludeArchive=False&Offset=0&Take=10000", since Boolean
		' values format as True or False.
		Dim lcPredicate As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await Me.GetModelListAsync(Of SLARequestChangeModel)("SLARequestChange/GetSLARequestChangeModelList", lcPredicate).ConfigureAwait(False)
	End Function

	Public Async Function GetSLARequestChangeModelAsync(SLARequestChange As Guid) As Task(Of ServerModelReplyContext(Of SLARequestChangeModel))
		Dim lcPredicate As String = String.Format("SLARequestChange={0}", SLARequestChange)
		' Requests a single model from the base SLARequestChange endpoint, identified only by the
		' predicate.
		Return Await Me.GetModelAsync(Of SLARequestChangeModel)("SLARequestChange", lcPredicate).ConfigureAwait(False)
	End Function

	Public Async Function GetSLARequestChangeModelListByActivityAsync(Activity As Guid) As Task(Of ServerModelListReplyContext(Of SLARequestChangeModel))
		Dim lcPredicate As String = String.Format("Activity={0}", Activity)
		' Server-side list filtered by Activity. The result is full models, not the local lookup
		' type.
		Return Await Me.GetModelListAsync(Of SLARequestChangeModel)("SLARequestChange/GetSLARequestChangeModelListByActivity", lcPredicate).ConfigureAwait(False)
	End Function

	Public Async Function GetSLARequestChangeModelListByActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of SLARequestChangeModel))
		Dim lcPredicate As String = String.Format("ActivityPlan={0}", ActivityPlan)
		' Server-side list filtered by ActivityPlan, using the same predicate format as the other
		' server calls.
		Return Await Me.GetModelListAsync(Of SLARequestChangeModel)("SLARequestChange/GetSLARequestChangeModelListByActivityPlan", lcPredicate).ConfigureAwait(False)
	End Function

	Public Async Function GetSLARequestChangeModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of SLARequestChangeModel))
		Dim lcPredicate As String = String.Format("ContactID={0}", ContactID)
		' Server-side list filtered by ContactID. Like the other server calls, it does not touch
		' the local table.
		Return Await Me.GetModelListAsync(Of SLARequestChangeModel)("SLARequestChange/GetSLARequestChangeModelListByContactID", lcPredicate).ConfigureAwait(False)
	End Function

	Public Async Function GetSLARequestChangeModelListBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of SLARequestChangeModel))
		Dim lcPredicate As String = String.Format("SchoolID={0}", SchoolID)
		' Server-side list filtered by SchoolID, sent to a different endpoint from
		' SelectBySchoolAsync, which returns its own model type.
		Return Await Me.GetModelListAsync(Of SLARequestChangeModel)("SLARequestChange/GetSLARequestChangeModelListBySchoolID", lcPredicate).ConfigureAwait(False)
	End Function

#End Region


End Class
#End Region
