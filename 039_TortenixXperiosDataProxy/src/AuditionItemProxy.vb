' Keeps a local SQLite table of audition items and reads it for lookups, alongside thin wrappers
' over the base proxy's remote calls on the "AuditionItem" routes. ValidateLocalTable creates or
' rebuilds the table that the other local methods read and write. The sync write methods upsert or
' delete rows inside one transaction per call, and RecordInSync decides whether a row is stamped
' as synced or as locally modified, and whether a delete removes the row or only flags
' RecordDeleted. Lookups build raw SQL over the same table and always exclude flagged rows.
' UseMasterDatabase, set by the constructors, switches every local method to the table name with
' the "Master" suffix.
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models
Partial Public Class AuditionItemProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService as the base class initialises
	''' them.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Sets the API key for remote calls. Here the unauthorised service flag defaults to True,
	''' unlike the overload below.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Sets no API key, and the unauthorised service flag defaults to False in this overload.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' Returns ReplyObject True when the table already exists at the expected version, and False
	''' when it had to be created or rebuilt, so a caller can tell a fresh empty table from existing
	''' data. Any failure returns Success False with the error context of the step that failed.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim sRetVal As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}

		Dim tableName As String = "tblAuditionItem"
		' For example, UseMasterDatabase True gives "tblAuditionItemMaster". Every local method
		' derives the name the same way, so all of them address the same table.
		If UseMasterDatabase Then tableName = tableName & "Master"


		Using con As DatabaseConnection = New DatabaseConnection()
			' This is the schema version the create statements below are taken to match. If it is
			' raised, every local table with an older stored version is dropped and recreated on
			' the next call.
			Dim latestTableVersionNo As Integer = 1
			' The stored version is fetched before the existence check. A failure there is
			' converted to a Boolean reply carrying False.
			Dim serverRCLocalTableVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, con.Connection)
			If Not serverRCLocalTableVersionNo.Success Then
				sRetVal = serverRCLocalTableVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
				Return sRetVal
			End If
			Dim serverRCTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, con.Connection)
			If Not serverRCTableExists.Success Then
				Return serverRCTableExists
			End If


			' Rebuild when the versions differ or the table is missing. A table at version 0 that
			' exists is dropped and then recreated. A table at version 1 that is missing is only
			' created, with no drop. Dropping discards every local row, including any not yet
			' synced.
			If (serverRCLocalTableVersionNo.ReplyObject <> latestTableVersionNo) OrElse (Not serverRCTableExists.ReplyObject) Then
				If serverRCTableExists.ReplyObject Then
					Dim serverRCDropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", con.Connection)
					If Not serverRCDropTable.Success Then
						sRetVal.Success = False
						sRetVal.ErrorContext = serverRCDropTable.ErrorContext
						Return sRetVal
					End If
				End If

				' The create statements run in list order and stop at the first failure. A failure
				' returns at once, so later statements in the list are not run.
				Dim sqlStmts As List(Of String) = AuditionItemModel.GetCreateSQLite(Me.UseMasterDatabase)
				For Each sqlStmt As String In sqlStmts
					Dim roRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sqlStmt, con.Connection)
					If Not roRC.Success Then
						sRetVal.Success = False
						sRetVal.ErrorContext = roRC.ErrorContext
						Return sRetVal
					End If
				Next
				' Signals to the caller that the table is new and holds no data.
				sRetVal.ReplyObject = False

			End If

		End Using


		Return sRetVal
	End Function

	''' <summary>
	''' Maps the reader's current row to a lookup model. The key columns are stored as GUID text
	''' (see the ToString calls in the sync writes) and are parsed back here. The other columns are
	''' assigned through late binding. The mapping relies on the query returning these exact column
	''' names, which the Select * in LookupSQL provides.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionItemModel
		Return New LKAuditionItemModel() With {.AuditionItem = Guid.Parse(sdr("AuditionItem")),
			.AuditionItemDsc = sdr("AuditionItemDsc"),
			.Audition = Guid.Parse(sdr("Audition")),
			.Position = sdr("Position"),
			.AuditionItemInstructions = sdr("AuditionItemInstructions"),
			.Mandatory = sdr("Mandatory"),
			.RequestGenre = sdr("RequestGenre"),
			.RequestSubject = sdr("RequestSubject"),
			.RequestSubjectLearningDuration = sdr("RequestSubjectLearningDuration"),
			.RequestExam = sdr("RequestExam"),
			.RequestLearningAt = sdr("RequestLearningAt"),
			.RequestLearningAtMandatory = sdr("RequestLearningAtMandatory"),
			.RequestTeacherName = sdr("RequestTeacherName"),
			.RequestTeacherNameMandatory = sdr("RequestTeacherNameMandatory"),
			.RequestTimeSlot = sdr("RequestTimeSlot"),
			.Archive = sdr("Archive")}
	End Function
	''' <summary>
	''' Base query with no filter or order. AuditionItemLookupAsync appends the where clause and
	''' sort order to it.
	''' </summary>
	Public Function LookupSQL() As String
		Dim tableName As String = "tblAuditionItem"
		If UseMasterDatabase Then tableName = tableName & "Master"
		Return "Select * from " & tableName & ""
	End Function


	''' <summary>
	''' Wraps a single model in a list so it follows the same transactional upsert path as a batch.
	''' </summary>
	Public Async Function UpdateAuditionItemToSyncAsync(RecordInSync As Boolean, AuditionItemModel As AuditionItemModel) As Task(Of ServerReplyContext)
		Dim AuditionItemModels As List(Of AuditionItemModel) = New List(Of AuditionItemModel)
		AuditionItemModels.Add(AuditionItemModel)
		Return Await UpdateAuditionItemListToSyncAsync(RecordInSync, AuditionItemModels)
	End Function
	''' <summary>
	''' Upserts each model by checking whether its key exists, then updating or inserting. All items
	''' share one transaction. The True argument asks Microsoft.Data.Sqlite for a deferred
	''' transaction, so locks are taken when the first statement runs. Any per-item failure returns
	''' before Commit, and disposing the uncommitted transaction rolls back every row written
	''' earlier in the batch.
	''' </summary>
	Public Async Function UpdateAuditionItemListToSyncAsync(RecordInSync As Boolean, AuditionItemModels As List(Of AuditionItemModel)) As Task(Of ServerReplyContext)
		Dim sRetVal As ServerReplyContext = New ServerReplyContext()
		Dim tableName As String = "tblAuditionItem"
		If UseMasterDatabase Then tableName = tableName & "Master"

		Using con As DatabaseConnection = New DatabaseConnection()
			Using trans As SqliteTransaction = con.Connection.BeginTransaction(True)
				Try
					Dim sSQLSel As String = "Select [AuditionItem] from " & tableName & " where AuditionItem = @AuditionItem"
					' The three commands are built once and reused for every item. Their
					' parameters are cleared and re-added each time, so values never leak from one
					' item to the next.
					Dim cmdSel As SqliteCommand = New SqliteCommand(sSQLSel, con.Connection, trans)
					cmdSel.CommandType = CommandType.Text

					Dim sSQLUpd As String = "Update " & tableName & " Set [AuditionItem] = @AuditionItem,[AuditionItemDsc] = @AuditionItemDsc,[Audition] = @Audition,[Position] = @Position,[AuditionItemInstructions] = @AuditionItemInstructions,[Mandatory] = @Mandatory,[RequestGenre] = @RequestGenre,[RequestSubject] = @RequestSubject,[RequestSubjectLearningDuration] = @RequestSubjectLearningDuration,[RequestExam] = @RequestExam,[RequestLearningAt] = @RequestLearningAt,[RequestLearningAtMandatory] = @RequestLearningAtMandatory,[RequestTeacherName] = @RequestTeacherName,[RequestTeacherNameMandatory] = @RequestTeacherNameMandatory,[RequestTimeSlot] = @RequestTimeSlot,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionItem]= @AuditionItem"
					Dim cmdUpd As SqliteCommand = New SqliteCommand(sSQLUpd, con.Connection, trans)
					cmdUpd.CommandType = CommandType.Text

					' The insert fixes RecordDeleted at 0 so new rows are visible to lookups. The
					' update does not set RecordDeleted, so a row already flagged stays flagged
					' after being rewritten.
					Dim sSQLIns As String = "Insert into " & tableName & "([AuditionItem],[AuditionItemDsc],[Audition],[Position],[AuditionItemInstructions],[Mandatory],[RequestGenre],[RequestSubject],[RequestSubjectLearningDuration],[RequestExam],[RequestLearningAt],[RequestLearningAtMandatory],[RequestTeacherName],[RequestTeacherNameMandatory],[RequestTimeSlot],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionItem,@AuditionItemDsc,@Audition,@Position,@AuditionItemInstructions,@Mandatory,@RequestGenre,@RequestSubject,@RequestSubjectLearningDuration,@RequestExam,@RequestLearningAt,@RequestLearningAtMandatory,@RequestTeacherName,@RequestTeacherNameMandatory,@RequestTimeSlot,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
					Dim cmdIns As SqliteCommand = New SqliteCommand(sSQLIns, con.Connection, trans)
					cmdIns.CommandType = CommandType.Text

					For Each AuditionItemModel As AuditionItemModel In AuditionItemModels
						Dim bRecordFound As Boolean = False
						cmdSel.Parameters.Clear()
						' The key is bound as GUID text, the same form the insert stores and
						' ReadLookup parses. A differently formatted key would not match.
						cmdSel.Parameters.AddWithValue("@AuditionItem", AuditionItemModel.AuditionItem.ToString())
						Try
							Using sdr As SqliteDataReader = Await cmdSel.ExecuteReaderAsync()
								' The rows are only drained. Finding at least one row for the key
								' is enough to choose the update path.
								While sdr.Read()
									bRecordFound = True
								End While
							End Using
						Catch ex As Exception
							sRetVal.Success = False
							sRetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							sRetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSel)
							Return sRetVal
						End Try

						If bRecordFound Then
							cmdUpd.Parameters.Clear()
							Try
								cmdUpd.Parameters.AddWithValue("@AuditionItem", AuditionItemModel.AuditionItem.ToString())
								cmdUpd.Parameters.AddWithValue("@AuditionItemDsc", AuditionItemModel.AuditionItemDsc)
								cmdUpd.Parameters.AddWithValue("@Audition", AuditionItemModel.Audition.ToString())
								cmdUpd.Parameters.AddWithValue("@Position", AuditionItemModel.Position)
								cmdUpd.Parameters.AddWithValue("@AuditionItemInstructions", AuditionItemModel.AuditionItemInstructions)
								cmdUpd.Parameters.AddWithValue("@Mandatory", AuditionItemModel.Mandatory)
								cmdUpd.Parameters.AddWithValue("@RequestGenre", AuditionItemModel.RequestGenre)
								cmdUpd.Parameters.AddWithValue("@RequestSubject", AuditionItemModel.RequestSubject)
								cmdUpd.Parameters.AddWithValue("@RequestSubjectLearningDuration", AuditionItemModel.RequestSubjectLearningDuration)
								cmdUpd.Parameters.AddWithValue("@RequestExam", AuditionItemModel.RequestExam)
								cmdUpd.Parameters.AddWithValue("@RequestLearningAt", AuditionItemModel.RequestLearningAt)
								cmdUpd.Parameters.AddWithValue("@RequestLearningAtMandatory", AuditionItemModel.RequestLearningAtMandatory)
								cmdUpd.Parameters.AddWithValue("@RequestTeacherName", AuditionItemModel.RequestTeacherName)
								cmdUpd.Parameters.AddWithValue("@RequestTeacherNameMandatory", AuditionItemModel.RequestTeacherNameMandatory)
								cmdUpd.Parameters.AddWithValue("@RequestTimeSlot", AuditionItemModel.RequestTimeSlot)
								cmdUpd.Parameters.AddWithValue("@Archive", AuditionItemModel.Archive)
								' When RecordInSync is True, the data is treated as matching the
								' server: ModifiedDateTime is cleared and LastSyncDateTime becomes
								' the current local time. When it is False, the row is marked as
								' locally modified now and keeps the model's own LastSyncDateTime.
								' Times are stored as text in yyyy-MM-dd HH:mm:ss.fff form, so
								' they sort and compare as strings down to the millisecond.
								If RecordInSync Then
									cmdUpd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									cmdUpd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									cmdUpd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									cmdUpd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", AuditionItemModel.LastSyncDateTime))
								End If
								Dim iRecCnt As Integer = Await cmdUpd.ExecuteNonQueryAsync()
							Catch ex As Exception
								sRetVal.Success = False
								sRetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
								sRetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpd)
								Return sRetVal
							End Try
						Else
							' The insert path uses the same column values and the same
							' RecordInSync timestamp rules as the update path.
							Try
								cmdIns.Parameters.Clear()
								cmdIns.Parameters.AddWithValue("@AuditionItem", AuditionItemModel.AuditionItem.ToString())
								cmdIns.Parameters.AddWithValue("@AuditionItemDsc", AuditionItemModel.AuditionItemDsc)
								cmdIns.Parameters.AddWithValue("@Audition", AuditionItemModel.Audition.ToString())
								cmdIns.Parameters.AddWithValue("@Position", AuditionItemModel.Position)
								cmdIns.Parameters.AddWithValue("@AuditionItemInstructions", AuditionItemModel.AuditionItemInstructions)
								cmdIns.Parameters.AddWithValue("@Mandatory", AuditionItemModel.Mandatory)
								cmdIns.Parameters.AddWithValue("@RequestGenre", AuditionItemModel.RequestGenre)
								cmdIns.Parameters.AddWithValue("@RequestSubject", AuditionItemModel.RequestSubject)
								cmdIns.Parameters.AddWithValue("@RequestSubjectLearningDuration", AuditionItemModel.RequestSubjectLearningDuration)
								cmdIns.Parameters.AddWithValue("@RequestExam", AuditionItemModel.RequestExam)
								cmdIns.Parameters.AddWithValue("@RequestLearningAt", AuditionItemModel.RequestLearningAt)
								cmdIns.Parameters.AddWithValue("@RequestLearningAtMandatory", AuditionItemModel.RequestLearningAtMandatory)
								cmdIns.Parameters.AddWithValue("@RequestTeacherName", AuditionItemModel.RequestTeacherName)
								cmdIns.Parameters.AddWithValue("@RequestTeacherNameMandatory", AuditionItemModel.RequestTeacherNameMandatory)
								cmdIns.Parameters.AddWithValue("@RequestTimeSlot", AuditionItemModel.RequestTimeSlot)
								cmdIns.Parameters.AddWithValue("@Archive", AuditionItemModel.Archive)
								' These are the same two timestamp cases as the update, so an
								' inserted row and an updated row end up stamped identically.
								If RecordInSync Then
									cmdIns.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									cmdIns.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									cmdIns.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									cmdIns.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", AuditionItemModel.LastSyncDateTime))
								End If
								Dim iRecCnt As Integer = Await cmdIns.ExecuteNonQueryAsync()
							Catch ex As Exception
								sRetVal.Success = False
								sRetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
								sRetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdIns)
								Return sRetVal
							End Try
						End If
					Next

				Catch ex As Exception
					' Catches failures outside the per-item handlers, such as building the
					' commands. Here the connection string is recorded instead of the SQL text.
					sRetVal.Success = False
					sRetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
					sRetVal.ErrorContext.AdditionalInformation = "Connection String : " & con.Connection.ConnectionString
					Return sRetVal
				End Try

				' Commit runs only when every item was written.
				trans.Commit()
			End Using

		End Using

		Return sRetVal
	End Function
	''' <summary>
	''' With RecordInSync True, the row is removed outright. Otherwise it is only flagged
	''' RecordDeleted = 1, so it stays in the table while the lookups skip it. Errors are recorded
	''' in the reply rather than thrown.
	''' </summary>
	Public Async Function DeleteAuditionItemToSyncAsync(RecordInSync As Boolean, AuditionItem As Guid) As Task(Of ServerReplyContext)
		Dim sRetVal As ServerReplyContext = New ServerReplyContext()
		Dim tableName As String = "tblAuditionItem"
		If UseMasterDatabase Then tableName = tableName & "Master"

		Using con As DatabaseConnection = New DatabaseConnection()
			Using trans As SqliteTransaction = con.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using cmd As SqliteCommand = New SqliteCommand("Delete from " & tableName & " where [AuditionItem] = @AuditionItem", con.Connection, trans)
						cmd.CommandType = CommandType.Text
						Try
							' The key is bound as GUID text to match how the rows store it.
							cmd.Parameters.AddWithValue("@AuditionItem", AuditionItem.ToString())
							Dim iRecCnt As Integer = Await cmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							sRetVal.Success = False
							sRetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							sRetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				Else
					' This is the soft delete: the row stays in place and only its RecordDeleted
					' flag is set.
					Using cmd As SqliteCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AuditionItem] = @AuditionItem", con.Connection, trans)
						cmd.CommandType = CommandType.Text
						Try
							cmd.Parameters.AddWithValue("@AuditionItem", AuditionItem.ToString())
							Dim iRecCnt As Integer = Await cmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							sRetVal.Success = False
							sRetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							sRetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				End If
				trans.Commit()
			End Using

		End Using
		Return sRetVal
	End Function
	''' <summary>
	''' This is the batch form of the delete above. It uses the same hard-delete or soft-delete
	''' choice, but the keys are written into the SQL text as an IN list rather than bound as
	''' parameters.
	''' </summary>
	Public Async Function DeleteAuditionItemListToSyncAsync(RecordInSync As Boolean, syncAuditionItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim sRetVal As ServerReplyContext = New ServerReplyContext()

		Dim tableName As String = "tblAuditionItem"
		If UseMasterDatabase Then tableName = tableName & "Master"

		Dim tableData As String = ""
		' Each GUID is quoted and comma separated. Two keys give the text 'g1','g2' inside the IN
		' parentheses, using each key's ToString form.
		For Each AuditionItem As Guid In syncAuditionItemGuids
			If tableData <> "" Then tableData = tableData & ","
			tableData = tableData & "'" & AuditionItem.ToString & "'"
		Next

		Using con As DatabaseConnection = New DatabaseConnection()
			Using trans As SqliteTransaction = con.Connection.BeginTransaction(True)
				If RecordInSync Then
					' A single statement removes every listed row inside the transaction.
					Using cmd As SqliteCommand = New SqliteCommand("Delete from " & tableName & " where [AuditionItem] In (" & tableData & ")", con.Connection, trans)
						cmd.CommandType = CommandType.Text
						Try
							Dim iRecCnt As Integer = Await cmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							sRetVal.Success = False
							sRetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							sRetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				Else
					' The batch soft delete flags every listed row in one statement.
					Using cmd As SqliteCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AuditionItem] In (" & tableData & ")", con.Connection, trans)
						cmd.CommandType = CommandType.Text
						Try
							Dim iRecCnt As Integer = Await cmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							sRetVal.Success = False
							sRetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							sRetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				End If
				trans.Commit()
			End Using

		End Using

		Return sRetVal
	End Function

	''' <summary>
	''' Predicate is raw SQL placed in parentheses and ANDed with RecordDeleted = 0. For example,
	''' Predicate "X" with no configured sort gives: Select * from tblAuditionItem where (X) and
	''' tblAuditionItem.RecordDeleted = 0 order by tblAuditionItem.AuditionItemDsc. Column
	''' references inside the predicate must use the same table name, including the Master suffix
	''' when it applies.
	''' </summary>
	Public Async Function AuditionItemLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAuditionItemModel))
		Dim sRetVal As ServerLKModelListReplyContext(Of LKAuditionItemModel) = New ServerLKModelListReplyContext(Of LKAuditionItemModel)()
		Dim LKAuditionItems As List(Of LKAuditionItemModel) = New List(Of LKAuditionItemModel)
		Dim tableName As String = "tblAuditionItem"
		If UseMasterDatabase Then tableName = tableName & "Master"
		Dim sSQL As String = ""
		' A non-empty sort order from the base class replaces the default ordering by description,
		' and is appended as given.
		Dim sortOrder As String = GetLookupListSortOrder()
		If sortOrder = "" Then sortOrder = "order by " & tableName & ".AuditionItemDsc"
		sSQL = LookupSQL()
		If Predicate = "" Then
			sSQL = sSQL & " where " & tableName & ".RecordDeleted = 0 " & sortOrder
		Else
			sSQL = sSQL & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
		End If
		Using con As DatabaseConnection = New DatabaseConnection()
			Using cmd As SqliteCommand = New SqliteCommand(sSQL, con.Connection)
				Try
					cmd.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
						While sdr.Read()
							LKAuditionItems.Add(ReadLookup(sdr))
						End While
					End Using
					' ModelList is set only after every row has been read. On an error, the reply
					' keeps whatever list the constructor left.
					sRetVal.ModelList = LKAuditionItems
				Catch ex As Exception
					sRetVal.Success = False
					sRetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
					sRetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using

		Return sRetVal
	End Function
	''' <summary>
	''' Reuses the list lookup with a key predicate and takes the first row. Model is Nothing when
	''' the key is absent or the row is soft-deleted. A lookup failure copies the error context into
	''' this reply.
	''' </summary>
	Public Async Function AuditionItemLookupItemAsync(AuditionItem As Guid) As Task(Of ServerLKModelReplyContext(Of LKAuditionItemModel))
		Dim sRetVal As ServerLKModelReplyContext(Of LKAuditionItemModel) = New ServerLKModelReplyContext(Of LKAuditionItemModel)()
		Dim tableName As String = "tblAuditionItem"
		If UseMasterDatabase Then tableName = tableName & "Master"
		' The GUID is formatted into the predicate in its default text form, matching how keys are
		' stored.
		Dim sRc As ServerLKModelListReplyContext(Of LKAuditionItemModel) = Await AuditionItemLookupAsync(String.Format(tableName & ".AuditionItem = '{0}'", AuditionItem))
		If sRc.Success Then
			sRetVal.Model = sRc.ModelList.FirstOrDefault()
		Else
			sRetVal.SetError(sRc.ErrorContext, "")
		End If
		Return sRetVal
	End Function
	''' <summary>
	''' Returns every non-deleted item whose Audition column equals the given key, sorted as the
	''' list lookup sorts.
	''' </summary>
	Public Async Function AuditionItemLookupByAuditionAsync(Audition As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionItemModel))
		Dim sRetVal As ServerLKModelListReplyContext(Of LKAuditionItemModel) = New ServerLKModelListReplyContext(Of LKAuditionItemModel)()
		Dim tableName As String = "tblAuditionItem"
		If UseMasterDatabase Then tableName = tableName & "Master"
		sRetVal = Await AuditionItemLookupAsync(String.Format("{0}.Audition = '{1}'", tableName, Audition))
		Return sRetVal
	End Function

	''' <summary>
	''' Calls the remote list route with the query string IncludeArchive, Offset and Take. For
	''' example, the defaults send IncludeArchive=False&amp;Offset=0&amp;Take=10000.
	''' ConfigureAwait(False) lets the continuation run off the caller's synchronisation context.
	''' </summary>
	Public Async Function GetAuditionItemModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AuditionItemModel))
		Dim sRetVal As ServerModelListReplyContext(Of AuditionItemModel)
		Dim sbParam As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		sRetVal = Await GetModelListAsync(Of AuditionItemModel)("AuditionItem/GetAuditionItemModelList", sbParam).ConfigureAwait(False)
		Return sRetVal
	End Function
	''' <summary>
	''' Fetches one model from the remote "AuditionItem" route by its key.
	''' </summary>
	Public Async Function GetAuditionItemModelAsync(AuditionItem As Guid) As Task(Of ServerModelReplyContext(Of AuditionItemModel))
		Dim sRetVal As ServerModelReplyContext(Of AuditionItemModel)
		Dim sbParam As String = String.Format("AuditionItem={0}", AuditionItem)
		sRetVal = Await GetModelAsync(Of AuditionItemModel)("AuditionItem", sbParam).ConfigureAwait(False)
		Return sRetVal
	End Function
	''' <summary>
	''' Fetches the remote list of items belonging to one audition.
	''' </summary>
	Public Async Function GetAuditionItemModelListByAuditionAsync(Audition As Guid) As Task(Of ServerModelListReplyContext(Of AuditionItemModel))
		Dim sRetVal As ServerModelListReplyContext(Of AuditionItemModel)
		Dim sbParam As String = String.Format("Audition={0}", Audition)
		sRetVal = Await GetModelListAsync(Of AuditionItemModel)("AuditionItem/GetAuditionItemModelListByAudition", sbParam).ConfigureAwait(False)
		Return sRetVal
	End Function
	''' <summary>
	''' AcceptAllChanges runs only after the server reports success, so a failed send leaves the
	''' model's change tracking as it was and the change can be sent again.
	''' </summary>
	Public Async Function UpdateAuditionItemModelAsync(AuditionItemModel As AuditionItemModel) As Task(Of ServerReplyContext)
		Dim sRetVal As ServerReplyContext
		sRetVal = Await UpdateModelAsync(Of AuditionItemModel)("AuditionItem", AuditionItemModel).ConfigureAwait(False)
		If sRetVal.Success Then
			AuditionItemModel.AcceptAllChanges()
		End If
		Return sRetVal
	End Function
	''' <summary>
	''' Sends only the models that are added, modified or deleted, and accepts changes on exactly
	''' those models after a successful reply. An empty input list returns a default reply with no
	''' remote call. A non-empty list with nothing changed still calls the server with an empty
	''' list.
	''' </summary>
	Public Async Function UpdateAuditionItemModelListAsync(AuditionItemModels As List(Of AuditionItemModel)) As Task(Of ServerReplyContext)
		Dim sRetVal As ServerReplyContext
		If AuditionItemModels.Count > 0 Then
			Dim ModifiedAuditionItemModels As List(Of AuditionItemModel) = AuditionItemModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
			sRetVal = Await UpdateModelListAsync(Of AuditionItemModel)("AuditionItem", ModifiedAuditionItemModels).ConfigureAwait(False)
			If sRetVal.Success Then
				For Each Model As BaseModel In ModifiedAuditionItemModels
					Model.AcceptAllChanges()
				Next
			End If
		Else
			sRetVal = New ServerReplyContext()
		End If
		Return sRetVal
	End Function

	''' <summary>
	''' Asks the server for items changed since LastSyncDateTime, paged by Offset and Take, and
	''' scoped by the customer, owner and split mode that are passed through to the base class
	''' unchanged.
	''' </summary>
	Public Async Function GetAuditionItemToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AuditionItemModel))
		Dim sRetVal As ServerLKModelListReplyContext(Of AuditionItemModel)
		sRetVal = Await GetToSyncAsync(Of AuditionItemModel)("AuditionItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
		Return sRetVal
	End Function

End Class
