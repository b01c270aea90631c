' Keeps one teacher-activity table in the local SQLite database in step with the remote service,
' and passes other teacher-activity requests to the inherited API helpers. ValidateLocalTable
' creates or rebuilds the table before any local read or write. The sync helpers then fetch server
' rows, upsert or delete them locally, and mark local rows as in sync or pending. The lookup
' methods read rows that are not deleted through one shared query builder. Every local method
' derives its table name from UseMasterDatabase, so the value set at construction decides whether
' the plain or the "Master" table is used.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
''' <summary>
''' The inherited base supplies the remote calls (GetModelListAsync, UpdateModelListAsync,
''' GetToSyncAsync and the others) and the UseMasterDatabase, APIKey and UseUnauthorisedAPIService
''' settings. Members here only add routes, query strings and local SQLite handling.
''' </summary>
Public Class TeacherActivityProxy
	Inherits TortenixBaseProxy

#Region " API enabled proxy method "
	''' <summary>
	''' Leaves every setting at the base defaults, so the plain table and the base's own API mode
	''' are used.
	''' </summary>
	Public Sub New()
		MyBase.New()

	End Sub
	''' <summary>
	''' With only a key given, this overload defaults UseUnauthorisedAPIService to True, while the
	''' Boolean-only overload below defaults it to False.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Sets no APIKey, so remote calls depend on whatever the base provides without one.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub
#End Region

#Region " Local database methods "
	''' <summary>
	''' Validates the local table but testing that the table exists
	''' and if the schema is up-to-date with the created version
	''' Creates the table if it does not exist
	''' </summary>
	''' <returns>ServerObjectReplyContext(Of Boolean)</returns>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		' ReplyObject starts True, meaning "table already current". It is set to False only when
		' the table had to be created or rebuilt, so callers can tell that the local data is now
		' empty and needs a full sync.
		Dim sReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim sTableName As String = "tblTeacherActivity"
		' The master variant is a separate table whose name carries the "Master" suffix. Each
		' method here repeats this naming rule.
		If UseMasterDatabase = True Then sTableName += "Master"
#Region " Validating Local Database "

		Using oConnection As New DatabaseConnection
			Dim iVersionNo As Integer = 1

			' The stored schema version for the table is compared below against iVersionNo.
			' Raising iVersionNo forces every existing local table to be dropped and recreated on
			' the next validation.
			Dim vReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(sTableName, oConnection.Connection)

			If vReply.Success = False Then
				' Converts the failed Integer reply into a Boolean reply that carries its error,
				' with ReplyObject False.
				sReply = vReply.AsServerObjectReplyContext(False)
				ValidateLocalTable = sReply : Exit Function
			End If

			' The version lookup alone cannot tell a missing table from an old one, so existence
			' is checked separately to decide whether a drop is needed.
			Dim eReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(sTableName, oConnection.Connection)

			If eReply.Success = False Then
				ValidateLocalTable = eReply : Exit Function
			End If

			' Example: a stored version of 0 with an existing table fails the version test, so the
			' table is dropped and recreated. A stored version of 1 with no table skips the drop
			' and only creates it. Version 1 with the table present leaves everything as it is.
			If vReply.ReplyObject <> iVersionNo OrElse eReply.ReplyObject = False Then
				If eReply.ReplyObject = True Then
					' Dropping discards all local rows. Data is only rebuilt by a later sync,
					' never migrated here.
					Dim dReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & sTableName & "", oConnection.Connection)

					If dReply.Success = False Then
						sReply.Success = False
						sReply.ErrorContext = dReply.ErrorContext

						Return sReply
					End If
				End If

				' The model supplies the create statements for the chosen table, possibly several,
				' such as table plus indexes. They run in order and stop at the first failure,
				' which can leave a partly built table.
				Dim sCreateSQL As List(Of String) = TeacherActivityModel.GetCreateSQLite(UseMasterDatabase)

				For Each sSQL In sCreateSQL
					Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sSQL, oConnection.Connection)
					If createReply.Success = False Then
						sReply.Success = False
						sReply.ErrorContext = createReply.ErrorContext

						Return sReply
					End If
				Next

				' Set only after every create statement succeeded, signalling to the caller that
				' the table is new.
				sReply.ReplyObject = False
			End If

		End Using
#End Region

		Return sReply
	End Function

	''' <summary>
	''' Maps the current reader row to a lookup model. TeacherActivity, TeacherID and Activity must
	''' hold GUID text or Guid.Parse throws, while ToAssessment may be null. The caller's Try turns
	''' such a throw into an error reply.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeacherActivityModel
		Dim lkTeacherActivity As New LKTeacherActivityModel With {
			.TeacherActivity = Guid.Parse(sdr("TeacherActivity")),
			.TeacherID = Guid.Parse(sdr("TeacherID")),
			.Activity = Guid.Parse(sdr("Activity")),
			.ToAssessment = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ToAssessment"), "Guid")
		}

		Return lkTeacherActivity
	End Function
	''' <summary>
	''' Returns only the SELECT part; callers append the WHERE clause and sort order themselves.
	''' </summary>
	Public Function LookupSQL() As String
		Dim sTableName As String = "tblTeacherActivity"

		If UseMasterDatabase = True Then sTableName += "Master"

		Return "Select * from " & sTableName & ""
	End Function

#End Region

#Region " API method calls "
#Region " Custom result set methods "
	''' <summary>
	''' The Guid is written into the query string in its default hyphenated form. The result shape
	''' comes from the server, not from the local table.
	''' </summary>
	Public Async Function SelectTeacherActivitiesByTeacherAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherActivity_SelectTeacherActivitiesByTeacherModel))
		Dim sParameters As String = $"TeacherID={TeacherID}"

		Return Await GetModelListAsync(Of TeacherActivity_SelectTeacherActivitiesByTeacherModel)("TeacherActivity/SelectTeacherActivitiesByTeacher", sParameters).ConfigureAwait(False)
	End Function
#End Region

#Region " Data Sync methods "
	''' <summary>
	''' Sends local changes to the server and clears their change flags only after the server
	''' accepts them.
	''' </summary>
	Public Async Function UpdateTeacherActivityModelListAsync(TeacherActivityModels As List(Of TeacherActivityModel)) As Task(Of ServerReplyContext)
		' An empty input returns a fresh reply with no server call. A non-empty input with no
		' changed rows still calls the server, with an empty list.
		If TeacherActivityModels.Count > 0 Then
			' Only rows that are added, modified or deleted are sent. Unchanged rows are left out
			' of both the request and the AcceptAllChanges step.
			Dim syncTeacherActivityModels As List(Of TeacherActivityModel) = TeacherActivityModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()

			Dim svrReply As ServerReplyContext = Await UpdateModelListAsync(Of TeacherActivityModel)("TeacherActivity", syncTeacherActivityModels).ConfigureAwait(False)

			' On failure the flags are left in place, so the same rows are picked up again on the
			' next attempt.
			If svrReply.Success = True Then
				For Each m In syncTeacherActivityModels
					m.AcceptAllChanges()
				Next
			End If

			Return svrReply
		End If

		Return New ServerReplyContext
	End Function
#End Region
#Region " Data Sync helper methods "
	''' <summary>
	''' Forwards the paging window (Offset, Take), the last sync time and the customer, owner and
	''' split-mode filters to the base sync fetch for the TeacherActivity route.
	''' </summary>
	Public Async Function GetTeacherActivityToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TeacherActivityModel))
		Return Await GetToSyncAsync(Of TeacherActivityModel)("TeacherActivity", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Wraps the single model in a one-item list so it goes through the same transactional upsert
	''' as a batch.
	''' </summary>
	Public Async Function UpdateTeacherActivityToSyncAsync(RecordInSync As Boolean, TeacherActivityModel As TeacherActivityModel) As Task(Of ServerReplyContext)
		Return Await UpdateTeacherActivityListToSyncAsync(RecordInSync, New List(Of TeacherActivityModel) From {TeacherActivityModel})
	End Function

	''' <summary>
	''' Upserts each model into the local table inside one transaction. RecordInSync True stores the
	''' row as matching the server: ModifiedDateTime null and LastSyncDateTime now. False stores it
	''' as locally changed: ModifiedDateTime now and the model's own LastSyncDateTime kept.
	''' </summary>
	Public Async Function UpdateTeacherActivityListToSyncAsync(RecordInSync As Boolean, TeacherActivityModels As List(Of TeacherActivityModel)) As Task(Of ServerReplyContext)
		Dim sReply As New ServerReplyContext
		Dim sTableName As String = "tblTeacherActivity"
		If UseMasterDatabase = True Then sTableName += "Master"

		Using oConnection As New DatabaseConnection
			' In Microsoft.Data.Sqlite the True argument requests a deferred transaction. The
			' three commands below share it, so the whole batch commits or rolls back together.
			Using Transaction As SqliteTransaction = oConnection.Connection.BeginTransaction(True)
				' The existence check decides per row whether an UPDATE or an INSERT is run. The
				' commands are built once and reused for every model.
				Using checkCommand As New SqliteCommand("Select [TeacherActivity] from " & sTableName & " where TeacherActivity = @TeacherActivity", oConnection.Connection, Transaction)
					checkCommand.CommandType = CommandType.Text

					' Despite its name, insertCommand holds the UPDATE statement and is run when
					' the row already exists.
					Using insertCommand As New SqliteCommand("Update " & sTableName & " Set [TeacherActivity] = @TeacherActivity,[TeacherID] = @TeacherID,[Activity] = @Activity,[ToAssessment] = @ToAssessment,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherActivity]= @TeacherActivity", oConnection.Connection, Transaction)
						insertCommand.CommandType = CommandType.Text

						' updateCommand holds the INSERT statement and is run for new rows. New
						' rows always start with RecordDeleted = 0, so a re-synced row that was
						' soft-deleted only becomes visible again through the UPDATE path if that
						' path resets the flag, which it does not.
						Using updateCommand As New SqliteCommand("Insert into " & sTableName & "([TeacherActivity],[TeacherID],[Activity],[ToAssessment],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherActivity,@TeacherID,@Activity,@ToAssessment,@ModifiedDateTime,@LastSyncDateTime,0)", oConnection.Connection, Transaction)
							updateCommand.CommandType = CommandType.Text

							Try
								For Each obj In TeacherActivityModels
									Dim RecordExists As Boolean = False

									' Parameters are cleared on each pass because AddWithValue
									' appends. Without this, the second model would add duplicate
									' parameter names.
									checkCommand.Parameters.Clear()
									checkCommand.Parameters.AddWithValue("@TeacherActivity", obj.TeacherActivity.ToString)
									Try
										Using sdrread As SqliteDataReader = Await checkCommand.ExecuteReaderAsync
											' Any returned row marks the record as existing. The
											' key is compared as text, matching how the GUIDs are
											' stored.
											While sdrread.Read = True
												RecordExists = True
											End While
										End Using
									Catch ex As Exception
										sReply.Success = False
										sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
										sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkCommand)

										Return sReply
									End Try

									' Timestamps are written as "yyyy-MM-dd HH:mm:ss.fff" text in
									' local time, so stored values sort and compare as strings.
									If RecordExists = True Then
										insertCommand.Parameters.Clear()
										Try
											insertCommand.Parameters.AddWithValue("@TeacherActivity", obj.TeacherActivity.ToString)
											insertCommand.Parameters.AddWithValue("@TeacherID", obj.TeacherID.ToString)
											insertCommand.Parameters.AddWithValue("@Activity", obj.Activity.ToString)
											insertCommand.Parameters.AddWithValue("@ToAssessment", CoreFunctions.SetSQLiteNullable(obj.ToAssessment, "Guid"))

											If RecordInSync = True Then
												insertCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
												insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
											Else
												insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
												insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", obj.LastSyncDateTime))
											End If

											Await insertCommand.ExecuteNonQueryAsync
										Catch ex As Exception
											sReply.Success = False
											sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
											sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)

											Return sReply
										End Try
									Else
										' Same parameter set as the UPDATE branch. Only the SQL
										' statement differs.
										Try
											updateCommand.Parameters.Clear()
											updateCommand.Parameters.AddWithValue("@TeacherActivity", obj.TeacherActivity.ToString)
											updateCommand.Parameters.AddWithValue("@TeacherID", obj.TeacherID.ToString)
											updateCommand.Parameters.AddWithValue("@Activity", obj.Activity.ToString)
											updateCommand.Parameters.AddWithValue("@ToAssessment", CoreFunctions.SetSQLiteNullable(obj.ToAssessment, "Guid"))

											If RecordInSync = True Then
												updateCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
												updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
											Else
												updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
												updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", obj.LastSyncDateTime))
											End If

											Await updateCommand.ExecuteNonQueryAsync
										Catch ex As Exception
											sReply.Success = False
											sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
											sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
											' Returning before the commit rolls back the rows written earlier in this batch.
											Return sReply
										End Try
									End If
								Next
							Catch ex As Exception
								' Catches failures outside the per-command handlers, such as
								' reading a model property. The connection string is attached for
								' diagnosis instead of the command text.
								sReply.Success = False
								sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
								sReply.ErrorContext.AdditionalInformation = $"Connection String : {oConnection.Connection.ConnectionString}"
								Return sReply

							End Try
							' Reached only when every model was written. Any earlier Return leaves
							' the transaction uncommitted.
							Transaction.Commit()
						End Using
					End Using
				End Using
			End Using
		End Using

		Return sReply
	End Function

	''' <summary>
	''' RecordInSync True removes the row physically, because the server already knows of the
	''' deletion. False only sets RecordDeleted = 1, which hides the row from the lookup methods
	''' while keeping it for a later sync.
	''' </summary>
	Public Async Function DeleteTeacherActivityToSyncAsync(RecordInSync As Boolean, TeacherActivity As Guid) As Task(Of ServerReplyContext)

		Dim sReply As New ServerReplyContext
		Dim sTableName As String = "tblTeacherActivity"
		If UseMasterDatabase = True Then sTableName += "Master"

		Using oConnection As New DatabaseConnection
			Using Transaction As SqliteTransaction = oConnection.Connection.BeginTransaction(True)
				' Errors are recorded in sReply rather than thrown. The caller must check Success,
				' because the method still completes normally.
				If RecordInSync = True Then
					Using pCmd As New SqliteCommand("Delete from " & sTableName & " where [TeacherActivity] = @TeacherActivity", oConnection.Connection, Transaction)
						pCmd.CommandType = CommandType.Text
						Try
							pCmd.Parameters.AddWithValue("@TeacherActivity", TeacherActivity.ToString)
							Await pCmd.ExecuteNonQueryAsync
						Catch ex As Exception
							sReply.Success = False
							sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(pCmd)
						End Try
					End Using
				Else
					' The soft delete leaves ModifiedDateTime unchanged, so any later step that
					' finds deletions has to rely on the RecordDeleted flag.
					Using pCmd As New SqliteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [TeacherActivity] = @TeacherActivity", oConnection.Connection, Transaction)
						pCmd.CommandType = CommandType.Text
						Try
							pCmd.Parameters.AddWithValue("@TeacherActivity", TeacherActivity.ToString)
							Await pCmd.ExecuteNonQueryAsync
						Catch ex As Exception
							sReply.Success = False
							sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(pCmd)
						End Try
					End Using
				End If
				Transaction.Commit()
			End Using
		End Using

		Return sReply
	End Function

	''' <summary>
	''' Batch form of the single delete: one statement covers all given ids, under the same
	''' RecordInSync rule for a hard or a soft delete.
	''' </summary>
	Public Async Function DeleteTeacherActivityListToSyncAsync(RecordInSync As Boolean, syncTeacherActivityGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim sReply As New ServerReplyContext
		Dim sTableName As String = "tblTeacherActivity"
		If UseMasterDatabase = True Then sTableName += "Master"
		Dim sGUIDs As String = ""
		' Builds the IN list inline. Each Guid is quoted and joined by commas, so two ids give
		' 'id1','id2'.
		For Each obj In syncTeacherActivityGuids
			If sGUIDs <> "" Then sGUIDs += ","
			sGUIDs += "'" & obj.ToString & "'"
		Next

#Region "Delete Record from Local Database"

		Using oConnection As New DatabaseConnection
			Using Transaction As SqliteTransaction = oConnection.Connection.BeginTransaction(True)
				' Hard delete of every listed id in a single statement.
				If RecordInSync = True Then
					Using pCmd As New SqliteCommand("Delete from " & sTableName & " where [TeacherActivity] In (" & sGUIDs & ")", oConnection.Connection, Transaction)
						pCmd.CommandType = CommandType.Text
						Try
							Await pCmd.ExecuteNonQueryAsync
						Catch ex As Exception
							sReply.Success = False
							sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(pCmd)
						End Try
					End Using
				Else
					' Soft delete: the rows stay, flagged as deleted, for the later sync to pick
					' up.
					Using pCmd As New SqliteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [TeacherActivity] In (" & sGUIDs & ")", oConnection.Connection, Transaction)
						pCmd.CommandType = CommandType.Text
						Try
							Await pCmd.ExecuteNonQueryAsync
						Catch ex As Exception
							sReply.Success = False
							sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(pCmd)
						End Try
					End Using
				End If
				Transaction.Commit()
			End Using
		End Using

#End Region

		Return sReply
	End Function
#End Region
#Region " Lookup methods "
	''' <summary>
	''' Shared reader for all lookups. Rows with RecordDeleted = 1 are always excluded, and the
	''' optional Predicate is raw SQL added to the WHERE clause.
	''' </summary>
	Public Async Function TeacherActivityLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTeacherActivityModel))

		Dim cmdText As String = ""

		Dim lkReply As New ServerLKModelListReplyContext(Of LKTeacherActivityModel)
		Dim lkTeacherActivityModels As New List(Of LKTeacherActivityModel)

		Dim sTableName As String = "tblTeacherActivity"
		If UseMasterDatabase = True Then sTableName += "Master"

		cmdText = ""

		' The base may supply a sort order. When it returns an empty string, the rows are sorted
		' by TeacherID.
		Dim sOrderBy As String = GetLookupListSortOrder()

		' The column is qualified with the table name so the default order matches the chosen
		' plain or master table.
		If sOrderBy = "" Then sOrderBy = "order by " & sTableName & ".TeacherID"
		cmdText = LookupSQL()
		If Predicate = "" Then
			cmdText += " where " & sTableName & ".RecordDeleted = 0 " & sOrderBy
		Else
			' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
			' deleted-row filter. Example: "a = 1 or b = 2" becomes "where (a = 1 or b = 2) and
			' tbl.RecordDeleted = 0 order by ...".
			cmdText += " where (" & Predicate & ") and " & sTableName & ".RecordDeleted = 0 " & sOrderBy
		End If

#Region "Get Record from Local Database"

		Using oConnection As New DatabaseConnection
			Using pCmd As New SqliteCommand(cmdText, oConnection.Connection)
				Try
					pCmd.CommandType = CommandType.Text

					' Each row goes through ReadLookup, so a row with an unparseable GUID ends the
					' whole read in the Catch below instead of being skipped.
					Using sdr As SqliteDataReader = Await pCmd.ExecuteReaderAsync
						While sdr.Read = True
							lkTeacherActivityModels.Add(ReadLookup(sdr))
						End While
					End Using

					' No matches still give a successful reply, with an empty list rather than
					' Nothing.
					lkReply.ModelList = lkTeacherActivityModels
					Return lkReply
				Catch ex As Exception
					lkReply.Success = False
					lkReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
					lkReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(pCmd)

					Return lkReply
				End Try
			End Using
		End Using
#End Region

	End Function
	''' <summary>
	''' Looks up one row by its key through the shared lookup. Deleted rows therefore count as not
	''' found.
	''' </summary>
	Public Async Function TeacherActivityLookupItemAsync(TeacherActivity As Guid) As Task(Of ServerLKModelReplyContext(Of LKTeacherActivityModel))
		Dim sReply As New ServerLKModelReplyContext(Of LKTeacherActivityModel)
		' The predicate must name the same table that TeacherActivityLookupAsync queries, so the
		' plain or master choice is repeated here.
		Dim sTableName As String = If(UseMasterDatabase = True, "tblTeacherActivityMaster", "tblTeacherActivity")

		Dim svrReply As ServerLKModelListReplyContext(Of LKTeacherActivityModel) = Await TeacherActivityLookupAsync($"{sTableName}.TeacherActivity = '{TeacherActivity}'")

		If svrReply.Success = True Then
			' FirstOrDefault leaves Model as Nothing when no row matches. Callers must treat
			' Nothing on a successful reply as "not found".
			sReply.Model = svrReply.ModelList.FirstOrDefault
		Else
			sReply.SetError(svrReply.ErrorContext, "")
		End If

		Return sReply
	End Function
	''' <summary>
	''' Returns every row that is not deleted for the activity, sorted by the shared lookup order.
	''' The by-assessment and by-teacher lookups below follow the same pattern on their own columns.
	''' </summary>
	Public Async Function TeacherActivityLookupByActivityAsync(Activity As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherActivityModel))

		Dim sTableName As String = If(UseMasterDatabase = True, "tblTeacherActivityMaster", "tblTeacherActivity")

		Dim lkReply As ServerLKModelListReplyContext(Of LKTeacherActivityModel) = Await TeacherActivityLookupAsync($"{sTableName}.Activity = '{Activity}'")

		Return lkReply
	End Function
	Public Async Function TeacherActivityLookupByToAssessmentAsync(ToAssessment As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherActivityModel))

		Dim sTableName As String = If(UseMasterDatabase = True, "tblTeacherActivityMaster", "tblTeacherActivity")

		Dim lkReply As ServerLKModelListReplyContext(Of LKTeacherActivityModel) = Await TeacherActivityLookupAsync($"{sTableName}.ToAssessment = '{ToAssessment}'")

		Return lkReply
	End Function
	Public Async Function TeacherActivityLookupByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherActivityModel))

		Dim sTableName As String = If(UseMasterDatabase = True, "tblTeacherActivityMaster", "tblTeacherActivity")

		Dim lkReply As ServerLKModelListReplyContext(Of LKTeacherActivityModel) = Await TeacherActivityLookupAsync($"{sTableName}.TeacherID = '{TeacherID}'")

		Return lkReply
	End Function
#End Region
#Region " Model Methods "
	''' <summary>
	''' Pages the server list through Offset and Take, with up to 10000 rows by default.
	''' IncludeArchive is sent as the text "True" or "False".
	''' </summary>
	Public Async Function GetTeacherActivityModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeacherActivityModel))
		Dim sParameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

		Return Await GetModelListAsync(Of TeacherActivityModel)("TeacherActivity/GetTeacherActivityModelList", sParameters).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Uses the bare TeacherActivity route with the key as a query parameter, unlike the list
	''' methods, which add a sub-route.
	''' </summary>
	Public Async Function GetTeacherActivityModelAsync(TeacherActivity As Guid) As Task(Of ServerModelReplyContext(Of TeacherActivityModel))
		Dim sParameters As String = $"TeacherActivity={TeacherActivity}"

		Return Await GetModelAsync(Of TeacherActivityModel)("TeacherActivity", sParameters).ConfigureAwait(False)
	End Function
	Public Async Function GetTeacherActivityModelListByActivityAsync(Activity As Guid) As Task(Of ServerModelListReplyContext(Of TeacherActivityModel))
		Dim sParameters As String = $"Activity={Activity}"

		Return Await GetModelListAsync(Of TeacherActivityModel)("TeacherActivity/GetTeacherActivityModelListByActivity", sParameters).ConfigureAwait(False)
	End Function
	Public Async Function GetTeacherActivityModelListByToAssessmentAsync(ToAssessment As Guid) As Task(Of ServerModelListReplyContext(Of TeacherActivityModel))
		Dim sParameters As String = $"ToAssessment={ToAssessment}"

		Return Await GetModelListAsync(Of TeacherActivityModel)("TeacherActivity/GetTeacherActivityModelListByToAssessment", sParameters).ConfigureAwait(False)
	End Function
	Public Async Function GetTeacherActivityModelListByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherActivityModel))
		Dim sParameters As String = $"TeacherID={TeacherID}"

		Return Await GetModelListAsync(Of TeacherActivityModel)("TeacherActivity/GetTeacherActivityModelListByTeacherID", sParameters).ConfigureAwait(False)
	End Function
	''' <summary>
	''' Sends one model to the server and clears its change flags only when the update succeeds, so
	''' a failed save can be retried with the same state.
	''' </summary>
	Public Async Function UpdateTeacherActivityModelAsync(TeacherActivityModel As TeacherActivityModel) As Task(Of ServerReplyContext)
		Dim svrReply As ServerReplyContext = Await UpdateModelAsync(Of TeacherActivityModel)("TeacherActivity", TeacherActivityModel).ConfigureAwait(False)
		If svrReply.Success = True Then TeacherActivityModel.AcceptAllChanges()

		Return svrReply
	End Function
#End Region

#End Region
End Class
