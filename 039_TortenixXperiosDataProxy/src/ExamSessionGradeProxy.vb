' Keeps exam session grade records in a local SQLite table and talks to a remote service for the
' same records. UseMasterDatabase, set by the constructors, picks either the plain table or its
' "Master" copy, and every method builds its table name from it. ValidateLocalTable makes sure the
' table exists at the expected schema version before the sync and lookup methods read or write it.
' The sync methods write incoming records inside one transaction per call. The lookup methods
' build their query on LookupSQL and turn rows into models through ReadLookup. The web and sync
' calls pass route names and query strings to inherited base-class helpers.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Data.Common

Public Class ExamSessionGradeProxy
	Inherits TortenixBaseProxy

#Region "Constructors"
	''' <summary>
	''' Leaves every setting at whatever the base constructor gives it.
	''' </summary>
	Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' In this overload UseUnauthorisedAPIService defaults to True, while the UseMaster-only
	''' overload below defaults it to False.
	''' </summary>
	Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets no APIKey, so the key stays at whatever the base class holds.
	''' </summary>
	Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

#End Region

#Region "Public Functions"

	''' <summary>
	''' Returns True when the table already exists at the expected version. It returns False after
	''' dropping and recreating the table, or with Success False if any database step fails.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim replyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim tablename As String = "tblExamSessionGrade"
		If Me.UseMasterDatabase Then tablename &= "Master"
		Using cnn As New DatabaseConnection
			' This is the schema version the code expects. Changing it makes every existing table
			' compare as out of date, so each one is dropped and rebuilt on the next call.
			Dim versionNo As Integer = 1
			Dim versionReply = LocalDatabase.GetLocalObjectVersionNo(tablename, cnn.Connection)
			' A failed version lookup is passed back as a Boolean reply with value False, and the
			' table check never runs.
			If Not versionReply.Success Then Return versionReply.AsServerObjectReplyContext(False)
			Dim tableReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tablename, cnn.Connection)
			If Not tableReply.Success Then Return tableReply
			' A rebuild runs when either test fails. For example, a table that exists with stored
			' version 0 is dropped and recreated, and one that is missing is only created.
			If versionReply.ReplyObject <> versionNo OrElse Not tableReply.ReplyObject Then
				If tableReply.ReplyObject Then
					' The drop only runs when the table exists, so a missing table never causes a
					' drop error.
					Dim dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & tablename & "", cnn.Connection)
					If Not dropReply.Success Then
						replyContext.Success = False : replyContext.ErrorContext = dropReply.ErrorContext
						Return replyContext
					End If
				End If
				' The create script is a list of statements run in order. The loop stops at the
				' first failing statement and returns its error; any statements already run are
				' not undone.
				Dim sqLiteCreateSQL As List(Of String) = ExamSessionGradeModel.GetCreateSQLite(Me.UseMasterDatabase)
				For Each createSQL As String In sqLiteCreateSQL
					Dim createReply = LocalDatabase.ExecuteLocalSQL(createSQL, cnn.Connection)
					If Not createReply.Success Then
						replyContext.Success = False : replyContext.ErrorContext = createReply.ErrorContext
						Return replyContext
					End If
				Next
				replyContext.ReplyObject = False ' need to refresh cache
			End If
		End Using
		Return replyContext
	End Function

	''' <summary>
	''' Maps one row produced by LookupSQL. The three key columns are stored as text and parsed with
	''' Guid.Parse, which throws on null or badly formed text. The caller's Try block catches that
	''' throw and reports it.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKExamSessionGradeModel
		Return New LKExamSessionGradeModel() With {
				.ExamSessionGrade = Guid.Parse(CStr(sdr("ExamSessionGrade"))),
				.ExamSession = Guid.Parse(CStr(sdr("ExamSession"))),
				.ExamBoardGrade = Guid.Parse(CStr(sdr("ExamBoardGrade"))),
				.Cost = sdr("Cost"),
				.OfferAccompanist = sdr("OfferAccompanist"),
				.AccompanistCost = sdr("AccompanistCost"),
				.ExamBoardGradeDsc = sdr("ExamBoardGradeDsc"),
				.ExamBoardName = sdr("ExamBoardName")
			}
	End Function

	''' <summary>
	''' Gives the shared select with no where or order by clause, so callers can append both. The
	''' inner joins drop any grade row whose board grade or exam board has no matching record. The
	''' raw text passes through TransformLookupSQL together with UseMasterDatabase.
	''' </summary>
	Public Function LookupSQL() As String
		Return TransformLookupSQL("select tblExamSessionGrade.ExamSessionGrade,
							tblExamSessionGrade.ExamSession,
							tblExamSessionGrade.ExamBoardGrade,
							tblExamSessionGrade.Cost,
							tblExamSessionGrade.OfferAccompanist,
							tblExamSessionGrade.AccompanistCost,
							tblExamBoardGrade.ExamBoardGradeDsc,
							tblExamBoard.ExamBoardName
							from tblExamSessionGrade
							inner join tblExamBoardGrade on tblExamBoardGrade.ExamBoardGrade=tblExamSessionGrade.ExamBoardGrade
							inner join tblExamBoard on tblExamBoard.ExamBoard=tblExamBoardGrade.ExamBoard
		", Me.UseMasterDatabase)
	End Function

#End Region

#Region "Update to Sync Functions"

	''' <summary>
	''' Wraps the single model in a one-item list, so it takes the same transactional upsert path as
	''' a batch.
	''' </summary>
	Public Async Function UpdateExamSessionGradeToSyncAsync(RecordInSync As Boolean, ExamSessionGradeModel As ExamSessionGradeModel) As Task(Of ServerReplyContext)
		Return Await UpdateExamSessionGradeListToSyncAsync(RecordInSync, New List(Of ExamSessionGradeModel) From {ExamSessionGradeModel})
	End Function

	''' <summary>
	''' Upserts every model inside one transaction, reusing the same three commands for each model
	''' with their parameters cleared on each pass. With RecordInSync True, ModifiedDateTime is
	''' cleared and LastSyncDateTime is set to now. With it False, ModifiedDateTime is set to now
	''' and the model's own LastSyncDateTime is kept.
	''' </summary>
	Public Async Function UpdateExamSessionGradeListToSyncAsync(RecordInSync As Boolean, ExamSessionGradeModels As List(Of ExamSessionGradeModel)) As Task(Of ServerReplyContext)
		Dim replyContext As New ServerReplyContext
		Dim tablename As String = "tblExamSessionGrade"
		If Me.UseMasterDatabase Then tablename &= "Master"
		Using cnn As New DatabaseConnection
			Using syncTransaction As SqliteTransaction = cnn.Connection.BeginTransaction(True)
				Dim checkSQLiteCmd As New SqliteCommand("Select [ExamSessionGrade] from " & tablename & " where ExamSessionGrade = @ExamSessionGrade", cnn.Connection, syncTransaction)
				checkSQLiteCmd.CommandType = CommandType.Text
				Dim updateSQLiteCmd As New SqliteCommand("Update " & tablename & " Set [ExamSessionGrade] = @ExamSessionGrade,[ExamSession] = @ExamSession,[ExamBoardGrade] = @ExamBoardGrade,[Cost] = @Cost,[OfferAccompanist] = @OfferAccompanist,[AccompanistCost] = @AccompanistCost,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamSessionGrade]= @ExamSessionGrade", cnn.Connection, syncTransaction)
				updateSQLiteCmd.CommandType = CommandType.Text
				' The insert sets RecordDeleted to 0. The update statement above never sets that
				' column, so a row already flagged deleted keeps its flag when it is updated.
				Dim insertSQLiteCmd As New SqliteCommand("Insert into " & tablename & "([ExamSessionGrade],[ExamSession],[ExamBoardGrade],[Cost],[OfferAccompanist],[AccompanistCost],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamSessionGrade,@ExamSession,@ExamBoardGrade,@Cost,@OfferAccompanist,@AccompanistCost,@ModifiedDateTime,@LastSyncDateTime,0)", cnn.Connection, syncTransaction)
				insertSQLiteCmd.CommandType = CommandType.Text
				Try
					For Each gradeModel As ExamSessionGradeModel In ExamSessionGradeModels
						' Despite its name, this flag becomes True when a row with this key
						' already exists, and then the update branch runs.
						Dim newRecord As Boolean = False
						checkSQLiteCmd.Parameters.Clear()
						checkSQLiteCmd.Parameters.AddWithValue("@ExamSessionGrade", gradeModel.ExamSessionGrade.ToString)
						Try
							Using sdr = Await checkSQLiteCmd.ExecuteReaderAsync()
								' Reading even one row is enough to choose the update branch.
								Do While sdr.Read
									newRecord = True
								Loop
							End Using
						Catch ex As Exception
							replyContext.Success = False
							replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkSQLiteCmd)
							Return replyContext
						End Try
						If newRecord Then
							updateSQLiteCmd.Parameters.Clear()
							updateSQLiteCmd.Parameters.AddWithValue("@ExamSessionGrade", gradeModel.ExamSessionGrade.ToString)
							updateSQLiteCmd.Parameters.AddWithValue("@ExamSession", gradeModel.ExamSession.ToString)
							updateSQLiteCmd.Parameters.AddWithValue("@ExamBoardGrade", gradeModel.ExamBoardGrade.ToString)
							updateSQLiteCmd.Parameters.AddWithValue("@Cost", gradeModel.Cost)
							updateSQLiteCmd.Parameters.AddWithValue("@OfferAccompanist", gradeModel.OfferAccompanist)
							updateSQLiteCmd.Parameters.AddWithValue("@AccompanistCost", gradeModel.AccompanistCost)
							If RecordInSync Then
								updateSQLiteCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								' Timestamps are written as local-time text with millisecond
								' precision. In this fixed-width format, comparing the strings
								' orders them by time.
								updateSQLiteCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
							Else
								updateSQLiteCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								' The model's LastSyncDateTime is kept as it is, so a local edit
								' does not change when the record was last synced.
								updateSQLiteCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", gradeModel.LastSyncDateTime))
							End If
							Try
								Await updateSQLiteCmd.ExecuteNonQueryAsync()
							Catch ex As Exception
								replyContext.Success = False
								replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
								replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateSQLiteCmd)
								Return replyContext
							End Try
						Else
							insertSQLiteCmd.Parameters.Clear()
							insertSQLiteCmd.Parameters.AddWithValue("@ExamSessionGrade", gradeModel.ExamSessionGrade.ToString)
							insertSQLiteCmd.Parameters.AddWithValue("@ExamSession", gradeModel.ExamSession.ToString)
							insertSQLiteCmd.Parameters.AddWithValue("@ExamBoardGrade", gradeModel.ExamBoardGrade.ToString)
							insertSQLiteCmd.Parameters.AddWithValue("@Cost", gradeModel.Cost)
							insertSQLiteCmd.Parameters.AddWithValue("@OfferAccompanist", gradeModel.OfferAccompanist)
							insertSQLiteCmd.Parameters.AddWithValue("@AccompanistCost", gradeModel.AccompanistCost)
							If RecordInSync Then
								insertSQLiteCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								insertSQLiteCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
							Else
								insertSQLiteCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								insertSQLiteCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", gradeModel.LastSyncDateTime))
							End If
							Try
								Await insertSQLiteCmd.ExecuteNonQueryAsync()
							Catch ex As Exception
								replyContext.Success = False
								replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
								replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertSQLiteCmd)
								' As with the check and update failures, returning skips the
								' commit, and disposing the uncommitted transaction rolls back
								' the whole batch.
								Return replyContext
							End Try
						End If
					Next
				Catch ex As Exception
					replyContext.Success = False
					replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
					' After an unexpected error the commit below is skipped, so disposing the
					' transaction rolls back any rows already written.
					replyContext.ErrorContext.AdditionalInformation = "Connection String : " & cnn.Connection.ConnectionString
					Return replyContext
				End Try
				' The commit is reached only when every model was checked and written without
				' error. Any early Return leaves the transaction uncommitted.
				syncTransaction.Commit()
			End Using
		End Using
		Return replyContext
	End Function

	''' <summary>
	''' With RecordInSync True the row is removed outright. Otherwise only RecordDeleted is set to
	''' 1, and the lookup queries, which filter on RecordDeleted = 0, then no longer return the row.
	''' </summary>
	Public Async Function DeleteExamSessionGradeToSyncAsync(RecordInSync As Boolean, ExamSessionGrade As Guid) As Task(Of ServerReplyContext)
		Dim replyContext As New ServerReplyContext
		Dim tablename As String = "tblExamSessionGrade"
		If Me.UseMasterDatabase Then tablename &= "Master"
		Using cnn As New DatabaseConnection
			Using syncTransaction As SqliteTransaction = cnn.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using deleteSQLiteCmd As New SqliteCommand("Delete from " & tablename & " where [ExamSessionGrade] = @ExamSessionGrade", cnn.Connection, syncTransaction)
						deleteSQLiteCmd.CommandType = CommandType.Text
						Try
							deleteSQLiteCmd.Parameters.AddWithValue("@ExamSessionGrade", ExamSessionGrade.ToString)
							Await deleteSQLiteCmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							replyContext.Success = False
							replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSQLiteCmd)
						End Try
					End Using
				Else
					Using updateSQLiteCmd As New SqliteCommand("Update " & tablename & " Set RecordDeleted = 1 where [ExamSessionGrade] = @ExamSessionGrade", cnn.Connection, syncTransaction)
						updateSQLiteCmd.CommandType = CommandType.Text
						Try
							updateSQLiteCmd.Parameters.AddWithValue("@ExamSessionGrade", ExamSessionGrade.ToString)
							Await updateSQLiteCmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							replyContext.Success = False
							replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateSQLiteCmd)
						End Try
					End Using
				End If
				' The commit is reached whether or not the command threw. A failure shows up only
				' in the reply's Success and ErrorContext.
				syncTransaction.Commit()
			End Using
		End Using
		Return replyContext
	End Function

	''' <summary>
	''' Same hard-delete versus flag choice as the single-key version, applied to all keys in one
	''' statement.
	''' </summary>
	Public Async Function DeleteExamSessionGradeListToSyncAsync(RecordInSync As Boolean, syncExamSessionGradeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim replyContext As New ServerReplyContext
		Dim tablename As String = "tblExamSessionGrade"
		If Me.UseMasterDatabase Then tablename &= "Master"
		Dim csvGuids As String = ""
		' Builds a quoted, comma-separated list for the IN clause. For example, two keys become
		' 'key1','key2', with the comma added only before the second and later items.
		For Each syncExamSessionGradeGuid In syncExamSessionGradeGuids
			If csvGuids <> "" Then csvGuids &= ","
			csvGuids &= "'" + syncExamSessionGradeGuid.ToString + "'"
		Next
		Using cnn As New DatabaseConnection
			Using syncTransaction As SqliteTransaction = cnn.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using deleteSQLiteCmd As New SqliteCommand("Delete from " & tablename & " where [ExamSessionGrade] In (" & csvGuids & ")", cnn.Connection, syncTransaction)
						deleteSQLiteCmd.CommandType = CommandType.Text
						Try
							Await deleteSQLiteCmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							replyContext.Success = False
							replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSQLiteCmd)
						End Try
					End Using
				Else
					Using updateSQLiteCmd As New SqliteCommand("Update " & tablename & " Set RecordDeleted = 1 where [ExamSessionGrade] In (" & csvGuids & ")", cnn.Connection, syncTransaction)
						updateSQLiteCmd.CommandType = CommandType.Text
						Try
							Await updateSQLiteCmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							replyContext.Success = False
							replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateSQLiteCmd)
						End Try
					End Using
				End If
				' As in the single-key delete, the commit is reached whether or not the statement
				' failed.
				syncTransaction.Commit()
			End Using
		End Using
		Return replyContext
	End Function


#End Region

#Region "Lookup Functions"

	''' <summary>
	''' Appends a where clause to LookupSQL that always excludes rows with RecordDeleted set. A
	''' caller's predicate is wrapped in parentheses, so "a or b" becomes "(a or b) and ...
	''' RecordDeleted = 0" and its OR cannot bypass the deleted filter.
	''' </summary>
	Public Async Function ExamSessionGradeLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamSessionGradeModel))
		Dim replyContext As New ServerLKModelListReplyContext(Of LKExamSessionGradeModel)
		Dim outputList As New List(Of LKExamSessionGradeModel)
		Dim tablename As String = "tblExamSessionGrade"
		If Me.UseMasterDatabase Then tablename &= "Master"
		Dim sql As String = ""
		Dim orderBy As String = Me.GetLookupListSortOrder()
		' When GetLookupListSortOrder returns an empty string, results are ordered by ExamSession.
		If orderBy = "" Then orderBy = "order by " & tablename & ".ExamSession"
		sql = LookupSQL()
		If Predicate = "" Then
			sql &= " where " & tablename & ".RecordDeleted = 0 " & orderBy
		Else
			sql &= " where (" & Predicate & ") and " & tablename & ".RecordDeleted = 0 " & orderBy
		End If
		Using cnn As New DatabaseConnection
			Using cmd As New SqliteCommand(sql, cnn.Connection)
				Try
					cmd.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
						Do While sdr.Read
							outputList.Add(ExamSessionGradeProxy.ReadLookup(sdr))
						Loop
					End Using
					' ModelList is assigned only after every row has been read. If reading fails
					' partway, the rows gathered so far are not returned.
					replyContext.ModelList = outputList
				Catch ex As Exception
					replyContext.Success = False
					replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
					replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using
		Return replyContext
	End Function

	Public Async Function ExamSessionGradeLookupItemAsync(ExamSessionGrade As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamSessionGradeModel))
		Dim replyContext As New ServerLKModelReplyContext(Of LKExamSessionGradeModel)
		Dim tablename As String = If(Me.UseMasterDatabase, "tblExamSessionGradeMaster", "tblExamSessionGrade")
		' Reuses the list lookup, filtered on the key column of the table chosen by
		' UseMasterDatabase.
		Dim lookupReply = Await ExamSessionGradeLookupAsync(String.Format(tablename & ".ExamSessionGrade = '{0}'", ExamSessionGrade))
		' FirstOrDefault gives Nothing when no row matches, including a row that is flagged
		' deleted, and that case still reports success. On failure the list reply's error is
		' copied across.
		If lookupReply.Success Then replyContext.Model = lookupReply.ModelList.FirstOrDefault Else replyContext.SetError(lookupReply.ErrorContext, "")
		Return replyContext
	End Function

	''' <summary>
	''' Returns every non-deleted row that uses the given exam board grade, through the shared
	''' lookup and its default sort.
	''' </summary>
	Public Async Function ExamSessionGradeLookupByExamBoardGradeAsync(ExamBoardGrade As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionGradeModel))
		Dim tablename As String = If(Me.UseMasterDatabase, "tblExamSessionGradeMaster", "tblExamSessionGrade")
		Return Await ExamSessionGradeLookupAsync(String.Format("{0}.ExamBoardGrade = '{1}'", tablename, ExamBoardGrade))
	End Function


	''' <summary>
	''' Returns every non-deleted row for the given exam session, through the shared lookup and its
	''' default sort.
	''' </summary>
	Public Async Function ExamSessionGradeLookupByExamSessionAsync(ExamSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionGradeModel))
		Dim tablename As String = If(Me.UseMasterDatabase, "tblExamSessionGradeMaster", "tblExamSessionGrade")
		Return Await ExamSessionGradeLookupAsync(String.Format("{0}.ExamSession = '{1}'", tablename, ExamSession))
	End Function


#End Region

#Region "Web Service Calls"

#Region "Get Functions"

	''' <summary>
	''' Builds the query string from the paging arguments. With the defaults this is
	''' IncludeArchive=False&amp;Offset=0&amp;Take=10000.
	''' </summary>
	Public Async Function GetExamSessionGradeModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))
		Dim qsNVC As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await Me.GetModelListAsync(Of ExamSessionGradeModel)("ExamSessionGrade/GetExamSessionGradeModelList", qsNVC).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Unlike the list calls, this one passes only "ExamSessionGrade" as the route.
	''' </summary>
	Public Async Function GetExamSessionGradeModelAsync(ExamSessionGrade As Guid) As Task(Of ServerModelReplyContext(Of ExamSessionGradeModel))
		Dim qsNVC As String = String.Format("ExamSessionGrade={0}", ExamSessionGrade)
		Return Await Me.GetModelAsync(Of ExamSessionGradeModel)("ExamSessionGrade", qsNVC).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Sends the board grade key as the only query-string value to the list route for that filter.
	''' </summary>
	Public Async Function GetExamSessionGradeModelListByExamBoardGradeAsync(ExamBoardGrade As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))
		Dim qsNVC As String = String.Format("ExamBoardGrade={0}", ExamBoardGrade)
		Return Await Me.GetModelListAsync(Of ExamSessionGradeModel)("ExamSessionGrade/GetExamSessionGradeModelListByExamBoardGrade", qsNVC).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Sends the session key as the only query-string value to the list route for that filter.
	''' </summary>
	Public Async Function GetExamSessionGradeModelListByExamSessionAsync(ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))
		Dim qsNVC As String = String.Format("ExamSession={0}", ExamSession)
		Return Await Me.GetModelListAsync(Of ExamSessionGradeModel)("ExamSessionGrade/GetExamSessionGradeModelListByExamSession", qsNVC).ConfigureAwait(False)
	End Function


#End Region

#Region "Update Functions"

	''' <summary>
	''' AcceptAllChanges runs only after a successful reply, so a failed call leaves the model's
	''' pending-change state as it was.
	''' </summary>
	Public Async Function UpdateExamSessionGradeModelAsync(ExamSessionGradeModel As ExamSessionGradeModel) As Task(Of ServerReplyContext)
		Dim updateReply As ServerReplyContext = Await Me.UpdateModelAsync("ExamSessionGrade", ExamSessionGradeModel).ConfigureAwait(False)
		If updateReply.Success Then ExamSessionGradeModel.AcceptAllChanges()
		Return updateReply
	End Function

	''' <summary>
	''' Sends only models that are added, modified or deleted, and accepts changes on just those
	''' models after success. An empty input list returns a new reply without calling the service. A
	''' non-empty list with nothing pending still makes the call with an empty list.
	''' </summary>
	Public Async Function UpdateExamSessionGradeModelListAsync(ExamSessionGradeModels As List(Of ExamSessionGradeModel)) As Task(Of ServerReplyContext)
		If ExamSessionGradeModels.Count > 0 Then
			Dim updateModels As List(Of ExamSessionGradeModel) = (From m In ExamSessionGradeModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim updateReply As ServerReplyContext = Await Me.UpdateModelListAsync("ExamSessionGrade", updateModels).ConfigureAwait(False)
			If updateReply.Success Then
				For Each m In updateModels
					m.AcceptAllChanges()
				Next
			End If
			Return updateReply
		Else
			Return New ServerReplyContext()
		End If
	End Function

#End Region

#End Region

#Region "Sync Functions"

	''' <summary>
	''' Passes the sync window, the paging values, the customer and owner keys, and the split mode
	''' straight to the inherited GetToSyncAsync under the "ExamSessionGrade" name.
	''' </summary>
	Public Async Function GetExamSessionGradeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ExamSessionGradeModel))
		Return Await GetToSyncAsync(Of ExamSessionGradeModel)("ExamSessionGrade", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

#End Region

End Class
