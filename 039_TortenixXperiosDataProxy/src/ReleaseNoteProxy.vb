' Keeps a local SQLite copy of release notes and passes other release note requests to the remote
' service through inherited helpers. Every local method works out its own table name:
' "tblReleaseNote", or "tblReleaseNoteMaster" when UseMasterDatabase is set. ValidateLocalTable
' should run before the other local methods, because it creates the table or drops and rebuilds it
' when the stored version differs. The sync methods write or delete rows inside one transaction
' per call, and the lookups read back rows that are not flagged RecordDeleted.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models


Public Class ReleaseNoteProxy : Inherits TortenixBaseProxy
	''' <summary>
	''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey exactly as the base class
	''' sets them.
	''' </summary>
	Public Sub New()
	End Sub
	''' <summary>
	''' In this overload UseUnauthorisedAPIService defaults to True, but in the overload below it
	''' defaults to False.
	''' </summary>
	Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Sets no APIKey, so this overload only changes the two flags.
	''' </summary>
	Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' A reply of True means the table already existed at version 1. False means it was just
	''' created or rebuilt, so it now holds no rows. A reply with Success False carries the error
	''' from the failing step.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

		Dim sr As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim lTable As String = "tblReleaseNote"
		If Me.UseMasterDatabase Then lTable &= "Master"


		Using DBC As New DatabaseConnection

			'Create the local table
			Const versionNo As Integer = 1
			'Get Local Table Version Numbers
			Dim localObjectVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(lTable, DBC.Connection)
			' Turns the failed Integer reply into a Boolean reply with the same error and
			' ReplyObject False.
			If localObjectVersionNo.Success = False Then Return localObjectVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
			Dim localTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(lTable, DBC.Connection)
			If localTableExists.Success = False Then Return localTableExists

			' If the stored version is 0 and the table exists, it is dropped and recreated. If the
			' version is 1 but the table is missing, it is only created.
			If localObjectVersionNo.ReplyObject <> versionNo OrElse localTableExists.ReplyObject = False Then

				If localTableExists.ReplyObject = True Then
					' Dropping the table discards every cached release note row in it.
					Dim dropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & lTable & "", DBC.Connection)
					If dropReply.Success = False Then
						sr.Success = False
						sr.ErrorContext = dropReply.ErrorContext
						Return sr
					End If

				End If
				' The statements run in list order without a transaction. If one fails, the loop
				' returns at once and any statements already run stay in place.
				Dim lsSQL As List(Of String) = ReleaseNoteModel.GetCreateSQLite(Me.UseMasterDatabase)
				For Each sSQL As String In lsSQL
					Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sSQL, DBC.Connection)
					If createReply.Success = False Then
						sr.Success = False
						sr.ErrorContext = createReply.ErrorContext
						Return sr
					End If
				Next

				' Tells the caller the table is freshly built and empty.
				sr.ReplyObject = False

			End If


		End Using

		Return sr

	End Function
	''' <summary>
	''' Columns are read by name. ReleaseNote must hold GUID text or Guid.Parse throws, and a DBNull
	''' in any of these columns makes CType throw.
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKReleaseNoteModel

		Dim m As New LKReleaseNoteModel
		m.ReleaseNote = Guid.Parse(CType(sdr("ReleaseNote"), String))
		m.ReleaseNoteDsc = CType(sdr("ReleaseNoteDsc"), String)
		m.ReleaseNoteDate = CType(sdr("ReleaseNoteDate"), Date)
		m.Archive = CType(sdr("Archive"), Boolean)

		Return m

	End Function
	''' <summary>
	''' Gives only the unfiltered select. ReleaseNoteLookupAsync adds the where clause and the sort
	''' order.
	''' </summary>
	Public Function LookupSQL() As String

		Dim lTable As String = "tblReleaseNote"
		If UseMasterDatabase Then lTable &= "Master"

		Return "Select * from " & lTable & ""

	End Function

	Protected Overrides Function IsSharedTable() As Boolean

		Return True

	End Function
	''' <summary>
	''' <para>Returns the latest release note</para>
	''' </summary>

	Public Async Function SelectLatestAsync() As Task(Of ServerModelListReplyContext(Of ReleaseNote_SelectLatestModel))

		' The SelectLatest endpoint takes no query parameters.
		Dim sParameters As String = $""
		Return Await GetModelListAsync(Of ReleaseNote_SelectLatestModel)("ReleaseNote/SelectLatest", sParameters).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Wraps one model in a list, so it gets the same transaction and error handling as the list
	''' version.
	''' </summary>
	Public Async Function UpdateReleaseNoteToSyncAsync(ByVal RecordInSync As Boolean, ByVal ReleaseNoteModel As ReleaseNoteModel) As Task(Of ServerReplyContext)

		Return Await UpdateReleaseNoteListToSyncAsync(RecordInSync, New List(Of ReleaseNoteModel) From {ReleaseNoteModel})

	End Function

	''' <summary>
	''' Upserts each model: a select by key decides between update and insert. With RecordInSync
	''' True, ModifiedDateTime is null and LastSyncDateTime is now, so the row counts as matching
	''' the server. With False, ModifiedDateTime is now, which marks a local change, and the model's
	''' own LastSyncDateTime is kept. An empty list commits an empty transaction and returns sr
	''' untouched.
	''' </summary>
	Public Async Function UpdateReleaseNoteListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ReleaseNoteModels As List(Of ReleaseNoteModel)) As Task(Of ServerReplyContext)

		Dim sr As New ServerReplyContext

		Dim lTable As String = "tblReleaseNote"
		If UseMasterDatabase Then lTable &= "Master"

		Using DBC As New DatabaseConnection

			' True requests a deferred transaction, so SQLite takes the write lock at the first
			' write rather than at begin. When the select, update or insert catch returns early, the
			' transaction is never committed. Disposing it then rolls back every row written
			' earlier in this call.
			Using tActionQuery As SqliteTransaction = DBC.Connection.BeginTransaction(True)

				Using selectCMD As New SqliteCommand("Select [ReleaseNote] from " & lTable & " where ReleaseNote = @ReleaseNote", DBC.Connection, tActionQuery)
					selectCMD.CommandType = CommandType.Text

					Using updateCMD As New SqliteCommand("Update " & lTable & " Set [ReleaseNote] = @ReleaseNote,[ReleaseNoteDsc] = @ReleaseNoteDsc,[ReleaseNoteDate] = @ReleaseNoteDate,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReleaseNote]= @ReleaseNote", DBC.Connection, tActionQuery)
						updateCMD.CommandType = CommandType.Text

						Using insertCMD As New SqliteCommand("Insert into " & lTable & "([ReleaseNote],[ReleaseNoteDsc],[ReleaseNoteDate],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReleaseNote,@ReleaseNoteDsc,@ReleaseNoteDate,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DBC.Connection, tActionQuery)
							insertCMD.CommandType = CommandType.Text
							Try

								' If a list holds the same key twice, the second copy finds the
								' row the first one inserted and updates it, so the last copy
								' wins.
								For Each noteModel As ReleaseNoteModel In ReleaseNoteModels

									Dim bRecordExists As Boolean = False
									selectCMD.Parameters.Clear()
									' Keys are stored as Guid.ToString text (hyphenated "D" form).
									' Delete and lookup build their keys the same way, so matches
									' depend on this format.
									selectCMD.Parameters.AddWithValue("@ReleaseNote", noteModel.ReleaseNote.ToString)

									Try
										Using sdr As SqliteDataReader = Await selectCMD.ExecuteReaderAsync
											' Only whether any row comes back matters. The key
											' value is never read.
											Do While sdr.Read
												bRecordExists = True

											Loop
										End Using

									Catch ex As Exception
										sr.Success = False
										sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
										sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCMD)
										Return sr
									End Try


									If bRecordExists = True Then
										updateCMD.Parameters.Clear()
										Try
											updateCMD.Parameters.AddWithValue("@ReleaseNote", noteModel.ReleaseNote.ToString)
											updateCMD.Parameters.AddWithValue("@ReleaseNoteDsc", noteModel.ReleaseNoteDsc)
											' Dates are stored as fixed-width text (year-month-day
											' hour:minute:second.millisecond), so they sort in
											' time order. ToLocalTime converts Utc values and
											' treats Unspecified ones as Utc; Local values pass
											' through unchanged.
											updateCMD.Parameters.AddWithValue("@ReleaseNoteDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", noteModel.ReleaseNoteDate.ToLocalTime))

											updateCMD.Parameters.AddWithValue("@Archive", noteModel.Archive)
											If RecordInSync = True Then
												updateCMD.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
												' Date.Now is already local time, so it needs no
												' conversion.
												updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))

											Else
												updateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
												' The model's LastSyncDateTime is formatted as it
												' is, with no ToLocalTime, unlike ReleaseNoteDate.
												updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", noteModel.LastSyncDateTime))
											End If

											Await updateCMD.ExecuteNonQueryAsync

										Catch ex As Exception
											sr.Success = False
											sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
											sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
											Return sr
										End Try

									Else
										Try
											' The insert SQL sets RecordDeleted to the literal 0,
											' so new rows always show in lookups.
											insertCMD.Parameters.Clear()

											insertCMD.Parameters.AddWithValue("@ReleaseNote", noteModel.ReleaseNote.ToString)
											insertCMD.Parameters.AddWithValue("@ReleaseNoteDsc", noteModel.ReleaseNoteDsc)
											insertCMD.Parameters.AddWithValue("@ReleaseNoteDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", noteModel.ReleaseNoteDate.ToLocalTime))

											insertCMD.Parameters.AddWithValue("@Archive", noteModel.Archive)
											If RecordInSync = True Then
												insertCMD.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
												insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
											Else
												insertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
												insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", noteModel.LastSyncDateTime))
											End If
											Await insertCMD.ExecuteNonQueryAsync

										Catch ex As Exception
											sr.Success = False
											sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
											sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCMD)
											Return sr
										End Try

									End If

								Next

							Catch ex As Exception
								' Catches errors outside the three inner handlers, such as a
								' failure while enumerating the list, and records the connection
								' string rather than a command.
								sr.Success = False
								sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
								sr.ErrorContext.AdditionalInformation = "Connection String : " & DBC.Connection.ConnectionString
								Return sr
							End Try

						End Using

					End Using

				End Using

				' Reached only when every row was written, because every failure path returns
				' before this point.
				tActionQuery.Commit()

			End Using

		End Using

		Return sr

	End Function
	''' <summary>
	''' With RecordInSync True the row is removed. With False it is only flagged RecordDeleted = 1,
	''' which hides it from ReleaseNoteLookupAsync. An unknown key affects no rows and reports no
	''' error. A failing command sets sr to failure but does not return, so Commit below still runs.
	''' </summary>
	Public Async Function DeleteReleaseNoteToSyncAsync(ByVal RecordInSync As Boolean, ByVal ReleaseNote As Guid) As Task(Of ServerReplyContext)

		Dim sr As New ServerReplyContext

		Dim lTable As String = "tblReleaseNote"
		If UseMasterDatabase Then lTable &= "Master"

		Using DBC As New DatabaseConnection

			Using tActionQuery As SqliteTransaction = DBC.Connection.BeginTransaction(True)

				If RecordInSync = True Then

					'Actual Hard Delete
					Using deleteCMD As New SqliteCommand("Delete from " & lTable & " where [ReleaseNote] = @ReleaseNote", DBC.Connection, tActionQuery)
						deleteCMD.CommandType = CommandType.Text
						Try
							' The key text must use the same ToString form as the upsert, or no
							' row matches.
							deleteCMD.Parameters.AddWithValue("@ReleaseNote", ReleaseNote.ToString)
							Await deleteCMD.ExecuteNonQueryAsync

						Catch ex As Exception
							sr.Success = False
							sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
						End Try

					End Using

				Else
					'Flag as deleted (Record will be hard deleted when update comes back in)
					Using updateCMD As New SqliteCommand("Update " & lTable & " Set RecordDeleted = 1 where [ReleaseNote] = @ReleaseNote", DBC.Connection, tActionQuery)
						updateCMD.CommandType = CommandType.Text
						Try
							updateCMD.Parameters.AddWithValue("@ReleaseNote", ReleaseNote.ToString)
							Await updateCMD.ExecuteNonQueryAsync

						Catch ex As Exception
							sr.Success = False
							sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
						End Try

					End Using

				End If


				tActionQuery.Commit()

			End Using

		End Using

		Return sr

	End Function
	''' <summary>
	''' Same hard and soft delete split as DeleteReleaseNoteToSyncAsync, applied to many keys in one
	''' statement. The keys are written into the SQL text as literals, not bound as parameters.
	''' </summary>
	Public Async Function DeleteReleaseNoteListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncReleaseNoteGuids As List(Of Guid)) As Task(Of ServerReplyContext)

		Dim sr As New ServerReplyContext

		Dim lTable As String = "tblReleaseNote"
		If UseMasterDatabase Then lTable &= "Master"

		Dim sciReleaseNoteGuids As String = ""
		For Each ReleaseNote As Guid In syncReleaseNoteGuids
			If sciReleaseNoteGuids <> "" Then
				sciReleaseNoteGuids &= ","
			End If
			' Two GUIDs a and b give the text 'a','b', which goes into the IN (...) clause.
			sciReleaseNoteGuids &= "'" & ReleaseNote.ToString & "'"
		Next


		Using DBC As New DatabaseConnection

			Using tActionQuery As SqliteTransaction = DBC.Connection.BeginTransaction(True)

				If RecordInSync = True Then

					'Actual Hard Delete
					Using deleteCMD As New SqliteCommand("Delete from " & lTable & " where [ReleaseNote] In (" & sciReleaseNoteGuids & ")", DBC.Connection, tActionQuery)
						' Hard delete of every listed key in one statement.
						deleteCMD.CommandType = CommandType.Text
						Try
							Await deleteCMD.ExecuteNonQueryAsync

						Catch ex As Exception
							sr.Success = False
							sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
						End Try

					End Using

				Else
					'Flag as deleted (Record will be hard deleted when update comes back in)
					Using updateCMD As New SqliteCommand("Update " & lTable & " Set RecordDeleted = 1 where [ReleaseNote] In (" & sciReleaseNoteGuids & ")", DBC.Connection, tActionQuery)
						updateCMD.CommandType = CommandType.Text
						Try
							Await updateCMD.ExecuteNonQueryAsync

						Catch ex As Exception
							sr.Success = False
							sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
							sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
						End Try

					End Using

				End If


				' Runs even after a caught command failure, since neither catch block returns.
				tActionQuery.Commit()

			End Using

		End Using

		Return sr

	End Function
	''' <summary>
	''' Predicate is raw SQL placed in parentheses before the RecordDeleted filter is added. For
	''' example, "A or B" becomes "where (A or B) and tblReleaseNote.RecordDeleted = 0 order by …",
	''' so the OR cannot bypass the filter.
	''' </summary>
	Public Async Function ReleaseNoteLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReleaseNoteModel))
		Dim srLKList As New ServerLKModelListReplyContext(Of LKReleaseNoteModel)
		Dim glLookupList As New List(Of LKReleaseNoteModel)
		Dim lTable As String = "tblReleaseNote"
		If UseMasterDatabase Then lTable &= "Master"
		Dim gssSQL As String = ""
		Dim sSortOrder As String = GetLookupListSortOrder()
		' An empty sort order from GetLookupListSortOrder falls back to sorting by description.
		If sSortOrder = "" Then
			sSortOrder = "order by " & lTable & ".ReleaseNoteDsc"
		End If

		gssSQL = LookupSQL()
		If Predicate = "" Then

			gssSQL &= " where " & lTable & ".RecordDeleted = 0 " & sSortOrder
		Else
			gssSQL &= " where (" & Predicate & ") and " & lTable & ".RecordDeleted = 0 " & sSortOrder

		End If

		Using DBC As New DatabaseConnection

			Using cmd As New SqliteCommand(gssSQL, DBC.Connection)

				Try
					cmd.CommandType = CommandType.Text

					Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

						Do While sdr.Read()
							glLookupList.Add(ReadLookup(sdr))

						Loop

					End Using

					' When no rows match, ModelList is an empty list, not Nothing, and Success is
					' left unchanged.
					srLKList.ModelList = glLookupList
					Return srLKList

				Catch ex As Exception
					srLKList.Success = False
					srLKList.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
					srLKList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					Return srLKList
				End Try

			End Using

		End Using

	End Function
	''' <summary>
	''' Reuses the list lookup with a key predicate. A missing or soft-deleted note gives a
	''' successful reply whose Model is Nothing, through FirstOrDefault.
	''' </summary>
	Public Async Function ReleaseNoteLookupItemAsync(ByVal ReleaseNote As Guid) As Task(Of ServerLKModelReplyContext(Of LKReleaseNoteModel))
		Dim sr As New ServerLKModelReplyContext(Of LKReleaseNoteModel)

		'Get the Lookup
		Dim sTable As String = If(UseMasterDatabase, "tblReleaseNoteMaster", "tblReleaseNote")
		Dim lklc As ServerLKModelListReplyContext(Of LKReleaseNoteModel) =
			Await ReleaseNoteLookupAsync(String.Format(sTable & ".ReleaseNote = '{0}'", ReleaseNote))

		If lklc.Success Then
			sr.Model = lklc.ModelList.FirstOrDefault
		Else
			sr.SetError(lklc.ErrorContext, "")
		End If

		Return sr

	End Function

	Public Async Function GetReleaseNoteModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReleaseNoteModel))
		' Booleans become "True"/"False" in the query string. By default the first 10000 notes are
		' requested.
		Dim sParameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetModelListAsync(Of ReleaseNoteModel)("ReleaseNote/GetReleaseNoteModelList", sParameters).ConfigureAwait(False)

	End Function
	Public Async Function GetReleaseNoteModelAsync(ByVal ReleaseNote As Guid) As Task(Of ServerModelReplyContext(Of ReleaseNoteModel))
		Dim sParameters As String = $"ReleaseNote={ReleaseNote}"
		' The key goes into the query string, in GUID "D" form, for the "ReleaseNote" route.
		Return Await GetModelAsync(Of ReleaseNoteModel)("ReleaseNote", sParameters).ConfigureAwait(False)

	End Function
	Public Async Function UpdateReleaseNoteModelAsync(ByVal ReleaseNoteModel As ReleaseNoteModel) As Task(Of ServerReplyContext)

		' Change tracking is cleared only on success, so a model that failed to save keeps its
		' pending state and can be sent again.
		Dim sr As ServerReplyContext = Await UpdateModelAsync("ReleaseNote", ReleaseNoteModel).ConfigureAwait(False)
		If sr.Success Then
			ReleaseNoteModel.AcceptAllChanges()
		End If
		Return sr

	End Function
	Public Async Function UpdateReleaseNoteModelListAsync(ByVal ReleaseNoteModels As List(Of ReleaseNoteModel)) As Task(Of ServerReplyContext)
		If ReleaseNoteModels.Count > 0 Then
			' Only added, modified or deleted models are sent. If none have changed, an empty list
			' is still posted. Or is not short-circuiting, so both checks run for each model.
			Dim ChangeList As List(Of ReleaseNoteModel) = ReleaseNoteModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim sr As ServerReplyContext = Await UpdateModelListAsync("ReleaseNote", ChangeList).ConfigureAwait(False)
			If sr.Success Then
				For Each m As ReleaseNoteModel In ChangeList
					m.AcceptAllChanges()
				Next
			End If
			Return sr
		Else
			' An empty input makes no service call and returns a new default reply.
			Return New ServerReplyContext

		End If

	End Function
	Public Async Function GetReleaseNoteToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer,
			ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReleaseNoteModel))

		' All paging, customer, owner and split-mode filtering is passed to the inherited
		' GetToSyncAsync under the "ReleaseNote" route.
		Return Await GetToSyncAsync(Of ReleaseNoteModel)("ReleaseNote", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

	End Function

End Class
