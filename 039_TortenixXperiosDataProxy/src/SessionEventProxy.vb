' Keeps session event records in a local SQLite table and exchanges them with a remote API service
' through the base proxy. Every SQLite method builds the table name as tblSessionEvent, with
' Master appended when UseMasterDatabase is set, so the constructor choice decides which table
' every later call touches. ValidateLocalTable creates or rebuilds that table. The write methods
' upsert or delete rows inside a transaction and stamp ModifiedDateTime or LastSyncDateTime
' according to RecordInSync. The lookup methods return only rows with RecordDeleted = 0, read
' through ReadLookup, and the API methods pass resource names and query strings to the base class
' helpers.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class SessionEventProxy
	Inherits TortenixBaseProxy

	Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload,
	''' so which overload is called changes the service mode even when the flag is omitted.
	''' </summary>
	Sub New(APIKey As String,
			Optional UseMaster As Boolean = False,
			Optional UseUnauthorisedAPIService As Boolean = True)
		'Only to be used when using unauthorised API Service and deliberately providing APIKey
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets the table choice and service mode without setting an API key, leaving APIKey at
	''' whatever the base class holds.
	''' </summary>
	Sub New(UseMaster As Boolean,
			Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

#Region " SQLite Functions "
	''' <summary>
	''' ReplyObject is True when the table already existed at the expected version and nothing was
	''' changed, and False when it was created or rebuilt. For example, a stored version of 0 on an
	''' existing table drops and recreates it and returns False, while a stored version of 1 on an
	''' existing table returns True untouched.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

		'This code checks the Local Table and modifies it as required. Not that this function is called during Sync
		Dim ror As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim tableName As String = "tblSessionEvent"

		If UseMasterDatabase Then tableName += "Master"
		Using localDatabaseConnection As New DatabaseConnection()

			' The expected schema version: any table whose stored version differs from this number
			' is dropped and recreated from SessionEventModel.GetCreateSQLite.
			Dim LocalTableVersionNo As Integer = 1
			Dim VersionReplyContext As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, localDatabaseConnection.Connection)

			If Not VersionReplyContext.Success Then

				' Carries the version lookup error over into the Boolean reply type so callers get
				' one result shape.
				ror = VersionReplyContext.AsServerObjectReplyContext(False)
				Return ror

			End If

			Dim TableExistsReplyContext As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, localDatabaseConnection.Connection)

			If Not TableExistsReplyContext.Success Then Return TableExistsReplyContext

			' A rebuild is triggered either by a version mismatch or by the table being absent; a
			' missing table is created even if the version lookup matched.
			If VersionReplyContext.ReplyObject <> LocalTableVersionNo OrElse Not TableExistsReplyContext.ReplyObject Then

				' The drop runs only when the table exists, because a plain DROP TABLE on a
				' missing table fails.
				If TableExistsReplyContext.ReplyObject Then

					' Dropping discards every row in the local table, including rows not yet
					' synced.
					Dim reply2 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", localDatabaseConnection.Connection)

					If Not reply2.Success Then

						ror.Success = False
						ror.ErrorContext = reply2.ErrorContext

						Return ror

					End If

				End If

				' The create statements run one by one on the connection without a transaction, so
				' a failure part way leaves the earlier statements applied.
				Dim sql As List(Of String) = SessionEventModel.GetCreateSQLite(UseMasterDatabase)

				For Each s As String In sql

					Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, localDatabaseConnection.Connection)
					If Not createReply.Success Then

						ror.Success = False
						ror.ErrorContext = createReply.ErrorContext

						Return ror

					End If

				Next

				' False tells the caller the table was (re)created and is now empty.
				ror.ReplyObject = False

			End If

		End Using

		Return ror

	End Function

	''' <summary>
	''' Reads the current row by column name. SessionEvent and SessionID are stored as Guid text and
	''' parsed back, so a null or malformed value throws and is caught by the calling lookup's Try
	''' block.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKSessionEventModel

		With sdr

			Return New LKSessionEventModel With
			{
				.SessionEvent = Guid.Parse(CType(sdr.Item("SessionEvent"), String)),
				.SessionID = Guid.Parse(CType(sdr.Item("SessionID"), String)),
				.DateTimeStamp = CType(sdr.Item("DateTimeStamp"), DateTime),
				.EventJson = CType(sdr.Item("EventJson"), String)
			}

		End With

	End Function

	''' <summary>
	''' Returns an unfiltered select; callers append the where clause and sort order.
	''' </summary>
	Function LookupSQL() As String

		Dim tableName As String = "tblSessionEvent"

		If UseMasterDatabase Then tableName += "Master"
		Dim sql As String = "Select * from " & tableName & ""

		Return sql

	End Function

	'Update
	Public Async Function UpdateSessionEventToSyncAsync(
							  RecordInSync As Boolean,
							  SessionEventModel As SessionEventModel) As Task(Of ServerReplyContext)

		' Wraps the single model in a one-item list so single and batch updates share the same
		' transaction and upsert path.
		Return Await UpdateSessionEventListToSyncAsync(RecordInSync, New List(Of SessionEventModel) From {SessionEventModel})

	End Function

	''' <summary>
	''' For each model, checks whether its SessionEvent key exists, then updates or inserts it, all
	''' in one transaction. Any failure returns early before Commit, so disposing the transaction
	''' rolls back the writes already made in this call.
	''' </summary>
	Public Async Function UpdateSessionEventListToSyncAsync(
							  RecordInSync As Boolean,
							  SessionEventModels As List(Of SessionEventModel)) As Task(Of ServerReplyContext)

		Dim rc As New ServerReplyContext

		Dim tableName As String = "tblSessionEvent"

		If UseMasterDatabase Then tableName += "Master"

		Using dc As New DatabaseConnection, tran As SqliteTransaction = dc.Connection.BeginTransaction(True)

			'This implementation assumes that the Local Table is Exactly the Same as the CloudEF Table
			Dim sqlexists As New SqliteCommand("Select [SessionEvent] from " & tableName & " where SessionEvent = @SessionEvent", dc.Connection, tran)
			sqlexists.CommandType = CommandType.Text

			Dim sqlupdate As New SqliteCommand(
		"Update " & tableName & " Set [SessionEvent] = @SessionEvent,[SessionID] = @SessionID,[DateTimeStamp] = @DateTimeStamp,[EventJson] = @EventJson,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SessionEvent]= @SessionEvent", dc.Connection, tran)
			sqlupdate.CommandType = CommandType.Text

			Dim sqlinsert As New SqliteCommand(
		"Insert into " & tableName & "([SessionEvent],[SessionID],[DateTimeStamp],[EventJson],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SessionEvent,@SessionID,@DateTimeStamp,@EventJson,@ModifiedDateTime,@LastSyncDateTime,0)", dc.Connection, tran)
			sqlinsert.CommandType = CommandType.Text

			Try

				For Each SessionEventModel As SessionEventModel In SessionEventModels

					' Becomes True when the existence query returns any row for this key.
					Dim Success As Boolean = False

					' The three commands are reused across the loop, so each one's parameters are
					' cleared before being rebound for the next model.
					sqlexists.Parameters.Clear()
					sqlexists.Parameters.AddWithValue("@SessionEvent", SessionEventModel.SessionEvent.ToString)

					Try

						Using sdr As SqliteDataReader = Await sqlexists.ExecuteReaderAsync

							While sdr.Read

								Success = True

							End While

						End Using

					Catch ex As Exception

						rc.Success = False
						rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlexists)

						Return rc

					End Try

					If Success Then

						sqlupdate.Parameters.Clear()

						Try

							sqlupdate.Parameters.AddWithValue("@SessionEvent", SessionEventModel.SessionEvent.ToString)
							sqlupdate.Parameters.AddWithValue("@SessionID", SessionEventModel.SessionID.ToString)
							' DateTimeStamp is converted to local time and stored as text with
							' milliseconds, so a local time of 14:05:09.123 is written as that
							' clock time in yyyy-MM-dd HH:mm:ss.fff form.
							sqlupdate.Parameters.AddWithValue("@DateTimeStamp", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SessionEventModel.DateTimeStamp.ToLocalTime))
							sqlupdate.Parameters.AddWithValue("@EventJson", SessionEventModel.EventJson)
							' With RecordInSync the row is marked as matching the server:
							' ModifiedDateTime is cleared and LastSyncDateTime set to now.
							' Otherwise ModifiedDateTime is set to now to mark a local change, and
							' LastSyncDateTime keeps the model's own value.
							If RecordInSync Then
								sqlupdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								sqlupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
							Else
								sqlupdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								' LastSyncDateTime is formatted as given, with no ToLocalTime
								' conversion, unlike DateTimeStamp.
								sqlupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SessionEventModel.LastSyncDateTime))
							End If

							Await sqlupdate.ExecuteNonQueryAsync

						Catch ex As Exception

							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlupdate)

							Return rc

						End Try


					Else

						' New rows always start with RecordDeleted = 0, so they are visible to the
						' lookups.
						Try

							sqlinsert.Parameters.Clear()
							sqlinsert.Parameters.AddWithValue("@SessionEvent", SessionEventModel.SessionEvent.ToString)
							sqlinsert.Parameters.AddWithValue("@SessionID", SessionEventModel.SessionID.ToString)
							sqlinsert.Parameters.AddWithValue("@DateTimeStamp", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SessionEventModel.DateTimeStamp.ToLocalTime))
							sqlinsert.Parameters.AddWithValue("@EventJson", SessionEventModel.EventJson)
							If RecordInSync Then
								sqlinsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								sqlinsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
							Else
								sqlinsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								sqlinsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SessionEventModel.LastSyncDateTime))
							End If

							Await sqlinsert.ExecuteNonQueryAsync

						Catch ex As Exception

							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlinsert)

							Return rc

						End Try


					End If

				Next

			Catch ex As Exception

				' Catches errors outside the per-command handlers, such as binding the existence
				' parameters, and records the connection string instead of a command dump.
				rc.Success = False
				rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				rc.ErrorContext.AdditionalInformation = "Connection String : " & dc.Connection.ConnectionString
				Return rc

			End Try

			' Reached only after every model was written; an empty list commits an empty
			' transaction and returns rc unchanged.
			tran.Commit()
		End Using

		Return rc

	End Function

	''' <summary>
	''' With RecordInSync the row is removed outright; otherwise only RecordDeleted is set to 1, so
	''' lookups stop returning it while the row stays in the table.
	''' </summary>
	Public Async Function DeleteSessionEventToSyncAsync(
							  RecordInSync As Boolean,
							  SessionEvent As Guid) As Task(Of ServerReplyContext)

		Dim rc As New ServerReplyContext

		Dim tableName As String = "tblSessionEvent"

		If UseMasterDatabase Then tableName += "Master"

		Using dc As New DatabaseConnection, tran As SqliteTransaction = dc.Connection.BeginTransaction(True)

			If RecordInSync Then

				Using sqldelete As New SqliteCommand(
						"Delete from " & tableName & " where [SessionEvent] = @SessionEvent", dc.Connection, tran)
					sqldelete.CommandType = CommandType.Text

					Try

						sqldelete.Parameters.AddWithValue("@SessionEvent", SessionEvent.ToString)

						Await sqldelete.ExecuteNonQueryAsync

					Catch ex As Exception

						' The error is recorded but execution continues to Commit, so the caller
						' learns of the failure only through rc.
						rc.Success = False
						rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqldelete)

					End Try


				End Using

			Else

				Using sqlspoof As New SqliteCommand(
						"Update " & tableName & " Set RecordDeleted = 1 where [SessionEvent] = @SessionEvent", dc.Connection, tran)
					sqlspoof.CommandType = CommandType.Text

					Try

						sqlspoof.Parameters.AddWithValue("@SessionEvent", SessionEvent.ToString)

						Await sqlspoof.ExecuteNonQueryAsync

					Catch ex As Exception

						rc.Success = False
						rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlspoof)

					End Try


				End Using

			End If

			' Commit runs whether or not the command succeeded; a failed statement leaves nothing
			' to commit.
			tran.Commit()
		End Using

		Return rc

	End Function

	''' <summary>
	''' Same hard or soft delete as the single-key version, applied to many keys in one statement.
	''' </summary>
	Public Async Function DeleteSessionEventListToSyncAsync(
							  RecordInSync As Boolean,
							  syncSessionEventGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		'SYNC USE ONLY

		Dim rc As New ServerReplyContext

		Dim tableName As String = "tblSessionEvent"

		If UseMasterDatabase Then tableName += "Master"

		Dim inGuidList As String = ""

		' Builds a comma-separated list of quoted Guid strings, so keys g1 and g2 become
		' 'g1','g2'. An empty input list yields In (), which SQLite accepts and which matches no
		' row.
		For Each SessionEventID In syncSessionEventGuids

			' The comma is added only before the second and later entries, so there is no leading
			' or trailing separator.
			If inGuidList <> "" Then
				inGuidList += ","
			End If
			inGuidList += "'" & SessionEventID.ToString & "'"

		Next


		Using dc As New DatabaseConnection, tran As SqliteTransaction = dc.Connection.BeginTransaction(True)

			If RecordInSync Then

				Using sqldelete As New SqliteCommand(
						"Delete from " & tableName & " where [SessionEvent] In (" & inGuidList & ")", dc.Connection, tran)
					sqldelete.CommandType = CommandType.Text

					Try

						Await sqldelete.ExecuteNonQueryAsync

					Catch ex As Exception

						rc.Success = False
						rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqldelete)

					End Try


				End Using

			Else

				Using sqlspoof As New SqliteCommand(
						"Update " & tableName & " Set RecordDeleted = 1 where [SessionEvent] In (" & inGuidList & ")", dc.Connection, tran)
					sqlspoof.CommandType = CommandType.Text

					Try

						Await sqlspoof.ExecuteNonQueryAsync

					Catch ex As Exception

						rc.Success = False
						rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlspoof)

					End Try

				End Using

			End If


			tran.Commit()
		End Using

		Return rc

	End Function

	''' <summary>
	''' Predicate is inserted verbatim into the SQL text. It is wrapped in parentheses so an OR
	''' inside it cannot bypass the RecordDeleted = 0 filter.
	''' </summary>
	Public Async Function SessionEventLookupAsync(
		Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSessionEventModel))

		Dim rc As New ServerLKModelListReplyContext(Of LKSessionEventModel)
		Dim ml As New List(Of LKSessionEventModel)

		Dim tableName As String = "tblSessionEvent"

		If UseMasterDatabase Then tableName += "Master"

		Dim sql As String = ""
		Dim sortOrder As String = GetLookupListSortOrder()

		' GetLookupListSortOrder comes from the base class; when it returns an empty string,
		' results are ordered by SessionID.
		If sortOrder = "" Then sortOrder = "order by " & tableName & ".SessionID"
		sql = LookupSQL()

		If Predicate = "" Then
			sql += " where " & tableName & ".RecordDeleted = 0 " & sortOrder
		Else
			sql += " where (" & Predicate & ")" & " and " & tableName & ".RecordDeleted = 0 " & sortOrder
		End If

		' This read runs on its own connection with no transaction.
		Using dc As New DatabaseConnection, cmd As New SqliteCommand(sql, dc.Connection)

			Try

				cmd.CommandType = CommandType.Text

				Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

					While sdr.Read

						ml.Add(ReadLookup(sdr))

					End While

				End Using

				' ModelList is assigned only on success; on error it keeps its default and Success
				' is False.
				rc.ModelList = ml

			Catch ex As Exception

				rc.Success = False
				rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

			End Try


		End Using

		Return rc

	End Function

	''' <summary>
	''' Returns the first match for the key, or a reply with Model set to Nothing when no live row
	''' has that SessionEvent.
	''' </summary>
	Public Async Function SessionEventLookupItemAsync(
		SessionEvent As Guid) As Task(Of ServerLKModelReplyContext(Of LKSessionEventModel))

		Dim ror As New ServerLKModelReplyContext(Of LKSessionEventModel)

		' The predicate qualifies its column with the same table name that SessionEventLookupAsync
		' selects from, so both must follow the UseMasterDatabase choice.
		Dim tablename As String = If(UseMasterDatabase, "tblSessionEventMaster", "tblSessionEvent")
		' The Guid is written in its default ToString form, which is the same form the write
		' methods store, so the text comparison matches.
		Dim rc = Await SessionEventLookupAsync(String.Format(tablename + ".SessionEvent = '{0}'", SessionEvent))

		If rc.Success Then
			ror.Model = rc.ModelList.FirstOrDefault
		Else
			ror.SetError(rc.ErrorContext, "")
		End If

		Return ror

	End Function

	Public Async Function SessionEventLookupBySessionIDAsync(
		SessionID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSessionEventModel))
		' Returns every non-deleted event for the session, using the lookup's default or
		' configured sort order.
		Dim tablename = If(UseMasterDatabase, "tblSessionEventMaster", "tblSessionEvent")
		Return Await SessionEventLookupAsync(String.Format("{0}.SessionID = '{1}'",
												   tablename, SessionID))
	End Function

#End Region

#Region "API Service Function"
    ' List Get
    Public Async Function GetSessionEventModelListAsync(
                                Optional IncludeArchive As Boolean = False,
                                Optional Offset As Integer = 0,
                                Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SessionEventModel))

        ' Booleans format as True or False, so the default call sends
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim rq As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
                                        IncludeArchive, Offset, Take)

        ' ConfigureAwait(False) means the continuation does not need to resume on the caller's
        ' synchronisation context.
        Return Await GetModelListAsync(Of SessionEventModel)(
                                        "SessionEvent/GetSessionEventModelList", rq) _
                                    .ConfigureAwait(False)

    End Function
    'Single Get
    Public Async Function GetSessionEventModelAsync(
                                    SessionEvent As Guid) As Task(Of ServerModelReplyContext(Of SessionEventModel))

        Dim rq As String = String.Format("SessionEvent={0}",
                                        SessionEvent)

        Return Await GetModelAsync(Of SessionEventModel)(
                                        "SessionEvent", rq) _
                                    .ConfigureAwait(False)

    End Function

	Public Async Function GetSessionEventModelListBySessionIDAsync(
								   SessionID As Guid) As Task(Of ServerModelListReplyContext(Of SessionEventModel))

		Dim rq As String = String.Format("SessionID={0}",
										 SessionID)

		Return Await GetModelListAsync(Of SessionEventModel)(
										"SessionEvent/GetSessionEventModelListBySessionID", rq) _
									.ConfigureAwait(False)

	End Function

	Public Async Function UpdateSessionEventModelAsync(
									SessionEventModel As SessionEventModel) As Task(Of ServerReplyContext)

		' AcceptAllChanges runs only after the server accepts the update, so on failure the model
		' keeps its pending change state and can be sent again.
		Dim ror = Await UpdateModelAsync("SessionEvent", SessionEventModel).ConfigureAwait(False)
		If ror.Success Then
			SessionEventModel.AcceptAllChanges()
		End If
		Return ror

	End Function

	Public Async Function UpdateSessionEventModelListAsync(
								   SessionEventModels As List(Of SessionEventModel)) As Task(Of ServerReplyContext)

		' An empty input list makes no service call and returns a fresh ServerReplyContext.
		If SessionEventModels.Count > 0 Then

			' Only added, modified or deleted models are sent; if none qualify, an empty list is
			' still passed to UpdateModelListAsync.
			Dim newList = SessionEventModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim ror = Await UpdateModelListAsync("SessionEvent", newList).ConfigureAwait(False)

			If ror.Success Then
				' Only the models that were sent have their changes accepted; unchanged models are
				' left as they were.
				For Each m In newList
					m.AcceptAllChanges()
				Next
			End If

			Return ror

		End If

		Return New ServerReplyContext

	End Function

#End Region

#Region " Server-only Entrypoint "
	''' <summary>
	''' Passes the resource name together with the paging values, the LastSyncDateTime cut-off,
	''' CustomerID, Owner and split mode to the base GetToSyncAsync helper.
	''' </summary>
	Public Async Function GetSessionEventToSyncAsync(
										LastSyncDateTime As Date,
										Offset As Integer,
										Take As Integer,
										CustomerID As Guid,
										Owner As Guid,
										SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SessionEventModel))

		Return Await GetToSyncAsync(Of SessionEventModel)("SessionEvent", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

	End Function

#End Region

End Class
