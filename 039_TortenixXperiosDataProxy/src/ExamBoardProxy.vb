Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports System.Reflection

Partial Public Class ExamBoardProxy
	Inherits TortenixBaseProxy

	Public Sub New()


	End Sub


	''' <summary>
	''' Constructor used when export is used or the admin part of the API is used.
	''' </summary>
	''' <param name="APIKey">String - API Key (guid as a string)</param>
	''' <param name="UseMaster">Boolean - Use master database  (optional, default = false)</param>
	''' <param name="UseUnauthorisedAPIService">Boolean - True if throwing unauthorised exceptions is okay.</param>
	''' <remarks></remarks>
	Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		' This constructor defaults UseUnauthorisedAPIService to True. The Boolean-only
		' constructor below defaults it to False.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Constructor - takes the master database flag and the unauthorised service flag.
	''' </summary>
	''' <param name="UseMaster">Boolean - Use master database</param>
	''' <param name="UseUnauthorisedAPIService">Boolean - True if throwing unauthorised exceptions is okay.</param>
	''' <remarks></remarks>
	Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

		' No APIKey is set here, so whatever the base proxy holds by default is used.
		Me.UseMasterDatabase = UseMaster
	End Sub


	''' <summary>
	''' Check Local Table Exists.
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

		' The reply is True only when the table already existed at ModelVersion. It is set to
		' False once the table has been created or rebuilt.
		Dim ret As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

		Dim TableName As String = "tblExamBoard"
		' The Master suffix selects the separate master-database table. Every method below builds
		' the table name the same way.
		If UseMasterDatabase Then TableName += "Master"

		Using dbConn As New DatabaseConnection

			' Raise this number whenever the columns from ExamBoardModel.GetCreateSQLite change,
			' so existing local tables get rebuilt.
			Dim ModelVersion As Integer = 1

			Dim VersionReply = LocalDatabase.GetLocalObjectVersionNo(TableName, dbConn.Connection)
			If Not VersionReply.Success Then
				ret = VersionReply.AsServerObjectReplyContext(Of Boolean)(False)
				Return (ret)
			End If

			Dim CheckReply = LocalDatabase.TableExists(TableName, dbConn.Connection)
			If Not CheckReply.Success Then Return (CheckReply)

			' The table is rebuilt when the stored version differs from ModelVersion or the table
			' is missing. Any rebuild discards every local row, so the next sync must refill it.
			If (VersionReply.ReplyObject <> ModelVersion) OrElse (Not CheckReply.ReplyObject) Then
				' The table is dropped only if it exists, because dropping a missing table would
				' fail.
				If CheckReply.ReplyObject Then
					Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " + TableName + "", dbConn.Connection)
					If Not DropReply.Success Then
						ret.Success = False
						ret.ErrorContext = DropReply.ErrorContext
						Return (ret)
					End If
				End If
				Dim CreateSQL = ExamBoardModel.GetCreateSQLite(UseMasterDatabase)
				For Each SQL In CreateSQL
					Dim CreateReply = LocalDatabase.ExecuteLocalSQL(SQL, dbConn.Connection)
					If Not CreateReply.Success Then
						ret.Success = False
						ret.ErrorContext = CreateReply.ErrorContext
						Return (ret)
					End If
				Next
				ret.ReplyObject = False
			End If
		End Using

		Return (ret)
	End Function


	''' <summary>
	''' Lookup Model creation.
	''' </summary>
	''' <param name="sdr"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKExamBoardModel
		Dim ret As New LKExamBoardModel With {
			.ExamBoard = Guid.Parse(sdr("ExamBoard")),
			.ExamBoardName = sdr("ExamBoardName"),
			.Archive = sdr("Archive"),
			.GradeCnt = CoreFunctions.ReadSQLiteNullable(Of Integer)(sdr("GradeCnt"), "Integer")
		}
		Return (ret)
	End Function

	''' <summary>
	''' Lookup SQL used for this Model. 
	''' </summary>
	Public Function LookupSQL() As String
		Return (
			TransformLookupSQL(
			"select ExamBoard,
			ExamBoardName,
			Archive,
			(Select count(*) from tblExamBoardGrade where tblExamBoardGrade.ExamBoard=tblExamBoard.ExamBoard and Archive=0) as GradeCnt
			from tblExamBoard
		", UseMasterDatabase)
		)

	End Function


	''' <summary>
	''' Synchronising ExamBoard List data from the coordinating redundent server.
	''' </summary>
	''' <param name="RecordInSync">Boolean - Set true for sync update (keep LastSyncDateTime but clear modifiedDateTime), False to set modifiedDateTime.</param>
	''' <param name="ExamBoardModels">List(of ExamBoardModel) - of models to update.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function UpdateExamBoardListToSyncAsync(RecordInSync As Boolean, ExamBoardModels As List(Of ExamBoardModel)) As Task(Of ServerReplyContext)

		Dim ret As New ServerReplyContext

		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then TableName += "Master"

		Using dbConn As New DatabaseConnection

			' One deferred transaction covers the whole list. The lock is taken at the first
			' statement, and all rows are committed together.
			Using dbTrans As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
				Try

					Using dbSelect As New SqliteCommand("Select [ExamBoard] from " + TableName + " where ExamBoard = @ExamBoard", dbConn.Connection, dbTrans)
						dbSelect.CommandType = CommandType.Text

						' dbInsert holds the UPDATE statement, and dbUpdate below holds the
						' INSERT. The ItemFound branch uses them accordingly. The UPDATE leaves
						' RecordDeleted unchanged, so a soft-deleted row stays hidden after it is
						' updated.
						Using dbInsert As New SqliteCommand("Update " + TableName + " Set [ExamBoard] = @ExamBoard,[ExamBoardName] = @ExamBoardName,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamBoard]= @ExamBoard", dbConn.Connection, dbTrans)
							dbInsert.CommandType = CommandType.Text

							' The INSERT always writes RecordDeleted = 0, so a newly added row is
							' visible to lookups straight away.
							Using dbUpdate As New SqliteCommand("Insert into " + TableName + "([ExamBoard],[ExamBoardName],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamBoard,@ExamBoardName,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbConn.Connection, dbTrans)
								dbUpdate.CommandType = CommandType.Text
								' Each model is looked up by its Guid text first. An existing row
								' is updated and a missing row is inserted, so the same list can
								' be applied again without creating duplicates.
								For Each Model In ExamBoardModels
									Dim ItemFound As Boolean = False
									dbSelect.Parameters.Clear()
									dbSelect.Parameters.AddWithValue("@ExamBoard", Model.ExamBoard.ToString)
									Try
										Using sdr As SqliteDataReader = Await dbSelect.ExecuteReaderAsync
											While sdr.Read
												ItemFound = True
											End While
										End Using
									Catch ex As Exception
										ret.Success = False
										ret.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
										ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbSelect)
										' Returning from inside the Using disposes the transaction
										' without a commit, so rows written earlier in this call
										' are rolled back.
										Return (ret)
									End Try

									If ItemFound Then

										dbInsert.Parameters.Clear()
										Try
											dbInsert.Parameters.AddWithValue("@ExamBoard", Model.ExamBoard.ToString)
											dbInsert.Parameters.AddWithValue("@ExamBoardName", Model.ExamBoardName)
											dbInsert.Parameters.AddWithValue("@Archive", Model.Archive)
											' RecordInSync clears ModifiedDateTime and stamps
											' LastSyncDateTime with the current local time,
											' marking the row as matching the server. Otherwise
											' ModifiedDateTime is stamped and the model's own
											' LastSyncDateTime is kept.
											If RecordInSync Then
												dbInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
												dbInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
											Else
												dbInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
												dbInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
											End If
											Await dbInsert.ExecuteNonQueryAsync
										Catch ex As Exception
											ret.Success = False
											ret.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
											ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbInsert)
											' Returning here also disposes the transaction
											' uncommitted, undoing earlier rows in the list.
											Return (ret)
										End Try
									Else
										Try
											dbUpdate.Parameters.Clear()
											dbUpdate.Parameters.AddWithValue("@ExamBoard", Model.ExamBoard.ToString)
											dbUpdate.Parameters.AddWithValue("@ExamBoardName", Model.ExamBoardName)
											dbUpdate.Parameters.AddWithValue("@Archive", Model.Archive)
											If RecordInSync Then
												dbUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
												dbUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
											Else
												dbUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
												dbUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
											End If
											Await dbUpdate.ExecuteNonQueryAsync
										Catch ex As Exception
											ret.Success = False
											ret.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
											ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbUpdate)
											Return (ret)
										End Try
									End If
								Next
							End Using
						End Using
					End Using

				Catch ex As Exception
					ret.Success = False
					ret.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
					ret.ErrorContext.AdditionalInformation = "Connection String : " + dbConn.Connection.ConnectionString
					Return (ret)
				End Try
				dbTrans.Commit()
			End Using

		End Using
		Return (ret)
	End Function

	''' <summary>
	''' Synchronising ExamBoard from the coordinating redundent server.
	''' </summary>
	''' <param name="RecordInSync">Boolean - Set true for sync update (keep LastSyncDateTime but clear modifiedDateTime), False to set modifiedDateTime.</param>
	''' <param name="ExamBoard">String - of ExamBoard to delete to sync.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function DeleteExamBoardToSyncAsync(RecordInSync As Boolean, ExamBoard As Guid) As Task(Of ServerReplyContext)

		Dim ret As New ServerReplyContext

		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName += "Master"
		End If

		Using dbConn As New DatabaseConnection
			Using dbTrans As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
				' RecordInSync removes the row outright. Otherwise RecordDeleted is set to 1,
				' which hides the row from ExamBoardLookupAsync because it only returns rows with
				' RecordDeleted = 0.
				If RecordInSync Then
					Using dbDelete As New SqliteCommand("Delete from " + TableName + " where [ExamBoard] = @ExamBoard", dbConn.Connection, dbTrans)
						dbDelete.CommandType = CommandType.Text
						Try
							' The Guid is bound as text because ExamBoard is read back with
							' Guid.Parse. It must match the stored string form.
							dbDelete.Parameters.AddWithValue("@ExamBoard", ExamBoard.ToString)
							Await dbDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							ret.Success = False
							ret.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbDelete)
						End Try
					End Using
				Else
					Using dbUpdate As New SqliteCommand("Update " + TableName + " Set RecordDeleted = 1 where [ExamBoard] = @ExamBoard", dbConn.Connection, dbTrans)
						dbUpdate.CommandType = CommandType.Text
						Try
							dbUpdate.Parameters.AddWithValue("@ExamBoard", ExamBoard.ToString)
							Await dbUpdate.ExecuteNonQueryAsync
						Catch ex As Exception
							ret.Success = False
							ret.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbUpdate)
						End Try
					End Using
				End If

				dbTrans.Commit()
			End Using
		End Using
		Return (ret)
	End Function


	''' <summary>
	'''  Synchronising ExamBoard List data from the coordinating redundent server.
	''' </summary>
	''' <param name="RecordInSync">Boolean - Set true for sync update (keep LastSyncDateTime but clear modifiedDateTime), False to set modifiedDateTime.</param>
	''' <param name="syncExamBoardGuids">List(of Guids) - of models to delete</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function DeleteExamBoardListToSyncAsync(RecordInSync As Boolean, syncExamBoardGuids As List(Of Guid)) As Task(Of ServerReplyContext)

		Dim ret As New ServerReplyContext

		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName += "Master"
		End If
		' Each Guid becomes a quoted 36-character string of hex digits and hyphens. For example,
		' three ids give three quoted values joined by two commas.
		Dim InList As String = ""
		For Each id In syncExamBoardGuids
			If InList <> "" Then InList += ","
			InList += "'" + id.ToString + "'"
		Next

		Using dbConn As New DatabaseConnection

			Using dbTrans As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
				' This follows the same hard-delete versus soft-delete rule as
				' DeleteExamBoardToSyncAsync, applied to every id in the list within one
				' statement.
				If RecordInSync Then
					Using dbDelete As New SqliteCommand("Delete from " + TableName + " where [ExamBoard] In (" + InList + ")", dbConn.Connection, dbTrans)
						dbDelete.CommandType = CommandType.Text
						Try
							Await dbDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							ret.Success = False
							ret.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbDelete)
						End Try
					End Using
				Else
					Using dbUpdate As New SqliteCommand("Update " + TableName + " Set RecordDeleted = 1 where [ExamBoard] In (" + InList + ")", dbConn.Connection, dbTrans)
						dbUpdate.CommandType = CommandType.Text
						Try
							Await dbUpdate.ExecuteNonQueryAsync
						Catch ex As Exception
							ret.Success = False
							ret.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbUpdate)
						End Try
					End Using
				End If

				dbTrans.Commit()
			End Using
		End Using
		Return (ret)
	End Function

	''' <summary>
	''' Lookup function to retirve ExamBoard list models.
	''' </summary>
	''' <param name="Predicate"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function ExamBoardLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamBoardModel))
		Dim ret As New ServerLKModelListReplyContext(Of LKExamBoardModel)
		Dim RetList As New List(Of LKExamBoardModel)

		Dim TableName As String = "tblExamBoard"
		If UseMasterDatabase Then
			TableName += "Master"
		End If
		Dim SQLQuery As String = ""

		'Get Sort Order
		Dim SortOrder As String = GetLookupListSortOrder()
		' When no sort order has been configured, results are sorted by ExamBoardName.
		If SortOrder = "" Then
			SortOrder = "order by " + TableName + ".ExamBoardName"
		End If

		SQLQuery = LookupSQL()

		' Predicates must qualify columns with the table name, as ExamBoardLookupItemAsync does,
		' because the lookup SQL contains a sub-select on tblExamBoardGrade.
		If Predicate = "" Then
			SQLQuery += " where " + TableName + ".RecordDeleted = 0 " + SortOrder
		Else
			' The caller's predicate is wrapped in parentheses so that an OR inside it cannot
			' bypass the RecordDeleted filter.
			SQLQuery += " where (" + Predicate + ") and " + TableName + ".RecordDeleted = 0 " + SortOrder
		End If

		Using dbConn As New DatabaseConnection

			Using dbCmd As New SqliteCommand(SQLQuery, dbConn.Connection)
				Try
					dbCmd.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await dbCmd.ExecuteReaderAsync
						While (sdr.Read)
							RetList.Add(ReadLookup(sdr))
						End While
					End Using

					ret.ModelList = RetList
				Catch ex As Exception
					ret.Success = False
					ret.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
					ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbCmd)
				End Try
			End Using
		End Using

		Return (ret)
	End Function

	''' <summary>
	''' Lookup single Model Function.
	''' </summary>
	''' <param name="ExamBoard"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function ExamBoardLookupItemAsync(ExamBoard As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamBoardModel))
		Dim ret As New ServerLKModelReplyContext(Of LKExamBoardModel)

		Dim TableName = If(UseMasterDatabase, "tblExamBoardMaster", "tblExamBoard")
		Dim Predicate As String = String.Format(TableName + ".ExamBoard = '{0}'", ExamBoard)

		Dim LKListReply = Await ExamBoardLookupAsync(Predicate)
		If LKListReply.Success Then
			' When no row matches, Model is Nothing while the reply still reports success.
			ret.Model = LKListReply.ModelList.FirstOrDefault
		Else
			ret.SetError(LKListReply.ErrorContext, "")
		End If

		Return (ret)
	End Function

	''' <summary>
	''' Get the List of ExamBoard models filtered according to the list of parameters.
	''' </summary>
	''' <param name="IncludeArchive">Boolean (optional - default = false) Include archived records.</param>
	''' <param name="Offset">Integer (optional - default = 0) The index offset of records to return (for paged lists)</param>
	''' <param name="Take">Integer (optional - default = 10000) The number of records to return.</param>
	''' <returns></returns>
	''' <remarks>Normal people users call. </remarks>
	Public Async Function GetExamBoardModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As _
		Task(Of ServerModelListReplyContext(Of ExamBoardModel))

		' The Boolean is formatted as "True" or "False" in the query string.
		Dim ParamString As String = String.Format("IncludeArchive={0}" +
																 "&Offset={1}" +
																 "&Take={2}",
																IncludeArchive,
																Offset,
																Take)

		Return (Await GetModelListAsync(Of ExamBoardModel)("ExamBoard/GetExamBoardModelList", ParamString).ConfigureAwait(False))
	End Function

	''' <summary>
	''' Get the specified ExamBoard.
	''' </summary>
	''' <param name="ExamBoard">Guid - Identifier for the ExamBoard model to be returned.</param>
	''' <param name="ExamBoardDependantsMask">Integer - mask of the dependants to return.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function GetExamBoardModelAsync(ByVal ExamBoard As Guid, ByVal ExamBoardDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ExamBoardModel))

		Dim ParamString As String = String.Format("ExamBoard={0}" +
																"&ExamBoardDependantsMask={1}",
																ExamBoard,
																ExamBoardDependantsMask)


		Return (Await GetModelAsync(Of ExamBoardModel)("ExamBoard", ParamString).ConfigureAwait(False))
	End Function

	''' <summary>
	''' Update ExamBoard model.
	''' </summary>
	''' <param name="ExamBoardModel">ExamBoardModel </param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function UpdateExamBoardModelAsync(ExamBoardModel As ExamBoardModel) As Task(Of ServerReplyContext)

		Dim ret = Await UpdateModelAsync(Of ExamBoardModel)("ExamBoard", ExamBoardModel).ConfigureAwait(False)
		If ret.Success Then
			' Changes are accepted only after a successful server update, so a failed update
			' leaves the model still marked as changed.
			ExamBoardModel.AcceptAllChanges()
		End If

		Return (ret)
	End Function

	''' <summary>
	''' Update ExamBoardModel List
	''' </summary>
	''' <param name="ExamBoardModels">List(of ExamBoardModel)</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function UpdateExamBoardModelListAsync(ExamBoardModels As List(Of ExamBoardModel)) As Task(Of ServerReplyContext)
		If ExamBoardModels.Count > 0 Then
			' Only models that were added, modified or deleted are sent. Unchanged models are
			' neither sent nor reset.
			Dim SendExamBoardModels = (From m In ExamBoardModels
																Where m.IsAddedOrModified Or m.IsDeleted
																).ToList

			Dim ret = Await UpdateModelListAsync(Of ExamBoardModel)("ExamBoard", SendExamBoardModels).ConfigureAwait(False)
			' Change tracking is reset only after the server accepts the list. On failure the
			' flags remain set, so the same models are sent again on a retry.
			If ret.Success Then
				For Each m In SendExamBoardModels
					m.AcceptAllChanges()
				Next
			End If
			Return (ret)
		Else
			' An empty input list returns a default reply without contacting the server.
			Return (New ServerReplyContext)
		End If
	End Function

	''' <summary>
	''' Synchronising ExamBoardModelList from the coordinating redundent server.
	''' </summary>
	''' <param name="LastSyncDateTime">Date - Restrict models with modified dates on the server greater than or equal to this date.</param>
	''' <param name="Offset">Integer - 0 based record start offset for paged lists.</param>
	''' <param name="Take">Integer - Number of records to return.</param>
	''' <param name="CustomerID">Guid - of the customer context we are returning data for, pass Guid.Empty for Default context.</param>
	''' <param name="Owner">Guid - of the owner of the table - Pass Guid.Empty for CustomerID used.</param>
	''' <param name="SyncSplitMode">SyncSplitModeEnum - the Sync Split Mode to determine if we are returning Master, Customer or User level records.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function GetExamBoardToSyncAsync(LastSyncDateTime As Date,
																			 Offset As Integer,
																			 Take As Integer,
																			 CustomerID As Guid,
																			 Owner As Guid,
																			 SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ExamBoardModel))
		' The "ExamBoard" route name and the sync-window arguments are passed through unchanged to
		' the shared base-proxy call.
		Return (Await GetToSyncAsync(Of ExamBoardModel)("ExamBoard", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False))
	End Function
	''' <summary>
	''' Synchronising ExamBoard from the coordinating redundent server.
	''' </summary>
	''' <param name="RecordInSync">Boolean - Set true for sync update (keep LastSyncDateTime but clear modifiedDateTime), False to set modifiedDateTime.</param>
	''' <param name="ExamBoardModel">ExamBoardModel </param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function UpdateExamBoardToSyncAsync(RecordInSync As Boolean, ExamBoardModel As ExamBoardModel) As Task(Of ServerReplyContext)
		' A single model is passed through the list version, so it follows the same
		' update-or-insert and timestamp rules.
		Return (Await UpdateExamBoardListToSyncAsync(RecordInSync, New List(Of ExamBoardModel) From {ExamBoardModel}))
	End Function


End Class
