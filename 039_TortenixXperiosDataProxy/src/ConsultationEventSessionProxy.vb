Imports Tortenix.Xperios.Core
Imports Microsoft.Data
Imports Microsoft.Data.Sqlite
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventSessionProxy
	Inherits TortenixBaseProxy

	Public Sub New()
	End Sub

	''' <summary>
	''' You can call this constructor when you want specify the API key to be used.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' You can call this constructor when you want to use the base proxy class for remote or local
	''' SQLite access. This constuctor should only be used for services. If your application has Users
	''' and Customers then use the other New constructor
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		' UseMasterDatabase chooses between the Master and normal local tables for every
		' SQLite method of this instance.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

#Region "Local Database SQLite"

	''' <summary>
	''' Validates that the local SQLite table structure matches the table description for
	''' this proxy class. If the table is out of date then the table structure will be 
	''' dropped and a new table inserted. It is important that you keep the table version number
	''' updated whenever you modify a table in the SQLite database. In the back office run an 
	''' SQL query like so `SELECT VersionNo from SchemaVersion where ObjectName = 'ConsultationEventSession'` to 
	''' get the version number to update here.
	''' </summary>
	''' <returns>False if the table was dropped and re-inserted</returns>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		' The reply starts as True and is set to False only after the table has been rebuilt,
		' as the returns tag describes.
		Dim Reply As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName As String = "tblConsultationEventSession"
		' The Master flag selects a separate table. Every method in this class applies the
		' same suffix, so all of them read and write the same table for a given instance.
		If Me.UseMasterDatabase Then TableName &= "Master"
		Using dc As DatabaseConnection = New DatabaseConnection
			' This number must match the schema version of the local table. Any mismatch drops
			' the table, which discards every local row, including rows changed locally but
			' not yet sent to the server.
			Dim RequirementVersionNo As Integer = 1
			Dim VersionCR As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dc.Connection)
			If VersionCR.Success = False Then
				' A failed version read returns before anything is dropped, so the existing
				' table is left untouched.
				Reply = VersionCR.AsServerObjectReplyContext(False)
				Return Reply
			End If

			Dim TableExistsCR As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dc.Connection)
			If TableExistsCR.Success = False Then
				Return TableExistsCR
			End If

			' The table is rebuilt when the stored version differs or when it is missing. Drop
			' is issued only when the table exists, so a first run just creates it.
			If VersionCR.ReplyObject <> RequirementVersionNo OrElse TableExistsCR.ReplyObject = False Then
				If TableExistsCR.ReplyObject = True Then
					Dim CR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dc.Connection)
					If CR.Success = False Then
						Reply.Success = False
						Reply.ErrorContext = CR.ErrorContext
						Return Reply
					End If
				End If

				Dim SQL As List(Of String) = ConsultationEventSessionModel.GetCreateSQLite(Me.UseMasterDatabase)
				For Each statement In SQL
					Dim CreateCR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(statement, dc.Connection)
					If CreateCR.Success = False Then
						Reply.Success = False
						Reply.ErrorContext = CreateCR.ErrorContext
						Return Reply
					End If
				Next

				Reply.ReplyObject = False 'Table was dropped and re-inserted
			End If
		End Using
		Return Reply
	End Function

	''' <summary>
	''' Creates a new LKConsultationEventSessionModel from the current data record pointed to by the Sqlite data reader.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKConsultationEventSessionModel
		' The key columns are stored as text and parsed back with Guid.Parse, which throws on
		' a null or malformed value. FromDate and ToDate are cast directly. Only
		' LastNotification may be null.
		Return New LKConsultationEventSessionModel With {
				.ConsultationEventSession = Guid.Parse(CType(sdr("ConsultationEventSession"), String)),
				.ConsultationEvent = Guid.Parse(CType(sdr("ConsultationEvent"), String)),
				.TeacherID = Guid.Parse(CType(sdr("TeacherID"), String)),
				.FromDate = CType(sdr("FromDate"), Date),
				.ToDate = CType(sdr("ToDate"), Date),
				.LastNotification = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LastNotification"), "DateTime")
		}
	End Function

	''' <summary>
	''' Returns the select Sql for the lookup.
	''' </summary>
	''' <returns>Sql</returns>
	Public Function LookupSQL() As String
		Dim TableName As String = "tblConsultationEventSession"
		If Me.UseMasterDatabase Then TableName &= "Master"
		Return "Select * from " & TableName & ""
	End Function

#End Region


#Region "Web Methods"

	''' <summary>
	''' Invokes the web service method `ConsultationEventSessionProxy/DeleteConsultationEventSessionBookings`.
	''' </summary>
	''' <returns><c>ServerModelListReplyContext(Of <see cref="ConsultationEventSession_DeleteConsultationEventSessionBookingsModel"/>)</c></returns>
	Public Async Function DeleteConsultationEventSessionBookingsAsync(ConsultationEventSession As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_DeleteConsultationEventSessionBookingsModel))
		' The Guid is formatted in its hyphenated text form for the query string.
		Dim Querystring As String = String.Format("ConsultationEventSession={0}", ConsultationEventSession)
		Return Await Me.GetModelListAsync(Of ConsultationEventSession_DeleteConsultationEventSessionBookingsModel)("ConsultationEventSession/DeleteConsultationEventSessionBookings", Querystring).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Invokes the web service method `ConsultationEventSession/GetConsultationEventSessionModelList`.
	''' </summary>
	''' <returns><c>ServerModelListReplyContext(Of <see cref="ConsultationEventSessionModel"/>)</c></returns>
	Public Async Function GetConsultationEventSessionModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ConsultationEventSessionModel))
		' Booleans go into the query string as True or False, and Guids in their hyphenated
		' form. Take defaults to 10000 rows per page starting at Offset.
		Dim Querystring As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await Me.GetModelListAsync(Of ConsultationEventSessionModel)("ConsultationEventSession/GetConsultationEventSessionModelList", Querystring).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Invokes the web service method `ConsultationEventSession`.
	''' </summary>
	Public Async Function GetConsultationEventSessionModelAsync(ConsultationEventSession As Guid) As Task(Of ServerModelReplyContext(Of ConsultationEventSessionModel))
		Dim Querystring As String = String.Format("ConsultationEventSession={0}", ConsultationEventSession)
		Return Await Me.GetModelAsync(Of ConsultationEventSessionModel)("ConsultationEventSession", Querystring).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/GetConsultationEventSessionModelListByConsultationEvent`.
	''' </summary>
	''' <param name="ConsultationEvent">Filter by `ConsultationEventSessionModel.ConsultationEvent`</param>
	''' <returns><see cref="ServerModelListReplyContext(Of ConsultationEventSessionModel)"/></returns>
	Public Async Function GetConsultationEventSessionModelListByConsultationEventAsync(ConsultationEvent As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSessionModel))
		Dim queryString As String = String.Format("ConsultationEvent={0}", ConsultationEvent)
		Return Await Me.GetModelListAsync(Of ConsultationEventSessionModel)("ConsultationEventSession/GetConsultationEventSessionModelListByConsultationEvent", queryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/GetConsultationEventSessionModelListByTeacherID`.
	''' </summary>
	''' <param name="TeacherID">Filter by `ConsultationEventSessionModel.TeacherID`</param>
	''' <returns><see cref="ServerModelListReplyContext(Of ConsultationEventSessionModel)"/></returns>
	Public Async Function GetConsultationEventSessionModelListByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSessionModel))
		Dim queryString As String = String.Format("TeacherID={0}", TeacherID)
		Return Await Me.GetModelListAsync(Of ConsultationEventSessionModel)("ConsultationEventSession/GetConsultationEventSessionModelListByTeacherID", queryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/UpdateConsultationEventSessionModel`.
	''' </summary>
	''' <returns><see cref="ServerReplyContext"/></returns>
	''' <remarks>This function will automatically call the `ConsultationEventSessionModel.AcceptAllChanges` method
	''' if the web service call was successful.
	''' </remarks>
	Public Async Function UpdateConsultationEventSessionModelAsync(ConsultationEventSessionModel As ConsultationEventSessionModel) As Task(Of ServerReplyContext)
		Dim Reply As ServerReplyContext = Await Me.UpdateModelAsync(Of ConsultationEventSessionModel)("ConsultationEventSession", ConsultationEventSessionModel).ConfigureAwait(False)
		If Reply.Success = True Then
			' On failure the model keeps its pending changes, so the same model can be passed
			' in again.
			ConsultationEventSessionModel.AcceptAllChanges()
		End If
		Return Reply
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/UpdateConsultationEventSessionModelList`.
	''' </summary>
	''' <returns><see cref="ServerReplyContext"/></returns>
	''' <remarks>This function will automatically call the `ConsultationEventSessionModel.AcceptAllChanges` method
	''' for all Added, Modified or Deleted records if the web service call was successful.
	''' </remarks>
	Public Async Function UpdateConsultationEventSessionModelListAsync(ConsultationEventSessionModels As List(Of ConsultationEventSessionModel)) As Task(Of ServerReplyContext)
		' An empty list makes no web call and returns a new ServerReplyContext.
		If ConsultationEventSessionModels.Count > 0 Then
			' Only added, modified or deleted models are sent. Unchanged models in the list
			' are skipped and keep their state.
			Dim SendList As List(Of ConsultationEventSessionModel) = ConsultationEventSessionModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted).ToList
			Dim Reply As ServerReplyContext = Await Me.UpdateModelListAsync(Of ConsultationEventSessionModel)("ConsultationEventSession", SendList).ConfigureAwait(False)
			If Reply.Success = True Then
				' Changes are accepted only on the models that were sent, and only after the
				' server reports success. After a failure every model keeps its pending
				' changes, so the list can be sent again.
				For Each Model In SendList
					Model.AcceptAllChanges()
				Next
			End If
			Return Reply
		End If
		Return New ServerReplyContext
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/GetConsultationEventSessionToSync`.
	''' </summary>
	''' <returns><see cref="ServerLKModelListReplyContext(Of ConsultationEventSessionModel)"/></returns>
	Public Async Function GetConsultationEventSessionToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ConsultationEventSessionModel))
		' Paging works through Offset and Take, so callers repeat the call with a larger
		' Offset to fetch further pages since LastSyncDateTime.
		Return Await Me.GetToSyncAsync(Of ConsultationEventSessionModel)("ConsultationEventSession", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Updates a single record in the local SQLite table.
	''' </summary>
	''' <returns><see cref="ServerReplyContext"/></returns>
	Public Async Function UpdateConsultationEventSessionToSyncAsync(RecordInSync As Boolean, ConsultationEventSessionModel As ConsultationEventSessionModel) As Task(Of ServerReplyContext)
		' A single model is wrapped in a one-item list, so it goes through the same
		' transaction and upsert logic as a batch.
		Return Await UpdateConsultationEventSessionListToSyncAsync(RecordInSync, New List(Of ConsultationEventSessionModel) From {ConsultationEventSessionModel})
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/UpdateConsultationEventSessionListToSync`.
	''' </summary>
	''' <returns><see cref="ServerReplyContext"/></returns>
	Public Async Function UpdateConsultationEventSessionListToSyncAsync(RecordInSync As Boolean, ConsultationEventSessionModels As List(Of ConsultationEventSessionModel)) As Task(Of ServerReplyContext)
		Dim CR As New ServerReplyContext
		Dim TableName As String = "tblConsultationEventSession"
		If Me.UseMasterDatabase Then TableName &= "Master"
		Using dc As New DatabaseConnection
			' True requests a deferred transaction, so SQLite takes its locks only at the
			' first read or write rather than at begin. All models in the list are written
			' inside this one transaction.
			Using Trans As SqliteTransaction = dc.Connection.BeginTransaction(True)
				' This select only probes whether the key is already in the table. Each model
				' then takes either the update or the insert path, so the loop acts as an
				' upsert keyed on ConsultationEventSession.
				Dim UpdateCMD As SqliteCommand = New SqliteCommand("Select [ConsultationEventSession] from " & TableName & " where ConsultationEventSession = @ConsultationEventSession", dc.Connection, Trans)
				UpdateCMD.CommandType = System.Data.CommandType.Text
				' The SET list assigns the key to itself. Only the WHERE clause picks the row,
				' so the update never moves a row to a different key.
				Dim UpdateWithLastSyncDateTimeCMD As SqliteCommand = New SqliteCommand("Update " & TableName & " " &
							"Set [ConsultationEventSession] = @ConsultationEventSession," &
							"[ConsultationEvent] = @ConsultationEvent," &
							"[TeacherID] = @TeacherID," &
							"[FromDate] = @FromDate," &
							"[ToDate] = @ToDate," &
							"[LastNotification] = @LastNotification," &
							"[ModifiedDateTime] = @ModifiedDateTime, " &
							"[LastSyncDateTime] = @LastSyncDateTime " &
							"Where  [ConsultationEventSession]= @ConsultationEventSession", dc.Connection, Trans)
				UpdateWithLastSyncDateTimeCMD.CommandType = System.Data.CommandType.Text
				' New rows always start with RecordDeleted = 0. The lookups filter on that
				' value, so a row must be inserted this way to appear in them.
				Dim InsertCMD As SqliteCommand = New SqliteCommand("Insert into " & TableName & "(" &
									  "[ConsultationEventSession]," &
									  "[ConsultationEvent]," &
									  "[TeacherID]," &
									  "[FromDate]," &
									  "[ToDate]," &
									  "[LastNotification]," &
									  "[ModifiedDateTime]," &
									  "[LastSyncDateTime]," &
									  "[RecordDeleted]" &
									  ") values (" &
									  "@ConsultationEventSession," &
									  "@ConsultationEvent," &
									  "@TeacherID," &
									  "@FromDate," &
									  "@ToDate," &
									  "@LastNotification," &
									  "@ModifiedDateTime," &
									  "@LastSyncDateTime," &
									  "0)", dc.Connection, Trans)
				InsertCMD.CommandType = System.Data.CommandType.Text

				Try
					For Each Model In ConsultationEventSessionModels
						Dim RecordExists As Boolean = False
						' The three commands are built once and reused for every model, so
						' their parameters must be cleared before each model is bound.
						UpdateCMD.Parameters.Clear()
						' Keys are written and compared as Guid.ToString text. Every lookup,
						' update and delete in this class relies on that same text form to
						' match stored rows.
						UpdateCMD.Parameters.AddWithValue("@ConsultationEventSession", Model.ConsultationEventSession.ToString)
						Try
							Using sdr As SqliteDataReader = Await UpdateCMD.ExecuteReaderAsync
								' The loop only sets a flag. Any returned row means the key
								' exists, and a duplicate key would not change the outcome.
								While sdr.Read
									RecordExists = True
								End While
							End Using
						Catch ex As Exception
							CR.Success = False
							CR.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							CR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
							Return CR
						End Try
						If RecordExists = True Then
							UpdateWithLastSyncDateTimeCMD.Parameters.Clear()
							Try
								UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@ConsultationEventSession", Model.ConsultationEventSession.ToString)
								UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@ConsultationEvent", Model.ConsultationEvent.ToString)
								UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@TeacherID", Model.TeacherID.ToString)
								' Dates are stored as local-time text in the form yyyy-MM-dd
								' HH:mm:ss.fff. ToLocalTime treats an Unspecified Kind as UTC,
								' so a UTC 13:05 in a zone one hour ahead is written as
								' 14:05:00.000.
								UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.FromDate.ToLocalTime))
								UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.ToDate.ToLocalTime))
								UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@LastNotification", CoreFunctions.SetSQLiteNullable(Model.LastNotification, "DateTime"))
								' RecordInSync True means the row now matches the server, so
								' ModifiedDateTime is cleared and LastSyncDateTime is stamped
								' with the current local time. False marks the row as changed
								' locally by stamping ModifiedDateTime, and keeps the model's
								' own LastSyncDateTime.
								If RecordInSync = True Then
									UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									UpdateWithLastSyncDateTimeCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
								End If
								Await UpdateWithLastSyncDateTimeCMD.ExecuteNonQueryAsync
							Catch ex As Exception
								CR.Success = False
								CR.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
								CR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateWithLastSyncDateTimeCMD)
								Return CR
							End Try
						Else
							Try
								InsertCMD.Parameters.Clear()
								InsertCMD.Parameters.AddWithValue("@ConsultationEventSession", Model.ConsultationEventSession.ToString)
								InsertCMD.Parameters.AddWithValue("@ConsultationEvent", Model.ConsultationEvent.ToString)
								InsertCMD.Parameters.AddWithValue("@TeacherID", Model.TeacherID.ToString)
								InsertCMD.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.FromDate.ToLocalTime))
								InsertCMD.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.ToDate.ToLocalTime))
								InsertCMD.Parameters.AddWithValue("@LastNotification", CoreFunctions.SetSQLiteNullable(Model.LastNotification, "DateTime"))
								' Same split as the update branch: an in-sync row gets a null
								' ModifiedDateTime and a fresh LastSyncDateTime, while a
								' locally changed row gets ModifiedDateTime set and keeps the
								' model's LastSyncDateTime.
								If RecordInSync = True Then
									InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
								End If
								Await InsertCMD.ExecuteNonQueryAsync
							Catch ex As Exception
								CR.Success = False
								CR.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
								CR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCMD)
								Return CR
							End Try
						End If
					Next
				Catch ex As Exception
					CR.Success = False
					CR.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					' This outer handler catches failures outside the per-statement handlers,
					' such as errors while iterating the list, and records the connection
					' string as extra detail.
					CR.ErrorContext.AdditionalInformation = "Connection String : " & dc.Connection.ConnectionString
					Return CR
				End Try
				Trans.Commit()
			End Using
		End Using
		Return CR
	End Function

#End Region

#Region "Reports"

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/SelectBookingData`.
	''' </summary>
	''' <param name="ConsultationEventSession">Filter by `ConsultationEventSession`</param>
	''' <returns><see cref="ServerModelListReplyContext(Of ConsultationEventSession_SelectBookingDataModel)"/></returns>
	Public Async Function SelectBookingDataAsync(ConsultationEventSession As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_SelectBookingDataModel))
		Dim queryString As String = String.Format("ConsultationEventSession={0}", ConsultationEventSession)
		Return Await Me.GetModelListAsync(Of ConsultationEventSession_SelectBookingDataModel)("ConsultationEventSession/SelectBookingData", queryString).ConfigureAwait(False)
	End Function

#End Region

#Region "Sync"

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/DeleteConsultationEventSessionToSync`.
	''' </summary>
	''' <returns><see cref="ServerReplyContext"/></returns>
	Public Async Function DeleteConsultationEventSessionToSyncAsync(RecordInSync As Boolean, ConsultationEventSession As Guid) As Task(Of ServerReplyContext)
		Dim Reply As New ServerReplyContext
		Dim TableName As String = "tblConsultationEventSession"
		If Me.UseMasterDatabase Then TableName &= "Master"
		Using dc As New DatabaseConnection
			Using Trans As SqliteTransaction = dc.Connection.BeginTransaction(True)
				' When the server already knows about the deletion, the row is removed
				' outright. Otherwise it is kept with RecordDeleted = 1, which hides it from
				' every lookup while leaving it in the table.
				If RecordInSync = True Then
					Using DL As New SqliteCommand("Delete from " & TableName & " where [ConsultationEventSession] = @ConsultationEventSession", dc.Connection, Trans)
						DL.CommandType = System.Data.CommandType.Text
						Try
							DL.Parameters.AddWithValue("@ConsultationEventSession", ConsultationEventSession.ToString)
							Await DL.ExecuteNonQueryAsync
						Catch ex As Exception
							Reply.Success = False
							Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DL)
						End Try
					End Using
				Else
					Using Update As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ConsultationEventSession] = @ConsultationEventSession", dc.Connection, Trans)
						Update.CommandType = System.Data.CommandType.Text
						Try
							Update.Parameters.AddWithValue("@ConsultationEventSession", ConsultationEventSession.ToString)
							Await Update.ExecuteNonQueryAsync
						Catch ex As Exception
							Reply.Success = False
							Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Update)
						End Try
					End Using
				End If
				Trans.Commit()
			End Using
		End Using
		Return Reply
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/DeleteConsultationEventSessionListToSync`.
	''' </summary>
	''' <returns><see cref="ServerReplyContext"/></returns>
	Public Async Function DeleteConsultationEventSessionListToSyncAsync(RecordInSync As Boolean, syncConsultationEventSessionGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim Reply As New ServerReplyContext
		Dim TableName As String = "tblConsultationEventSession"
		If Me.UseMasterDatabase Then TableName &= "Master"
		' This builds a quoted, comma-separated list for the IN clause. For example, two keys
		' give 'a…','b…'. Guid text holds only hex digits and hyphens, so the quotes cannot be
		' broken. An empty list yields IN (), which SQLite accepts and which matches no rows.
		Dim SyncConsultationEventSessionGuidsStringList As String = ""
		For Each ConsultationEventSession In syncConsultationEventSessionGuids
			If SyncConsultationEventSessionGuidsStringList <> "" Then
				SyncConsultationEventSessionGuidsStringList &= ","
			End If
			SyncConsultationEventSessionGuidsStringList &= "'" & ConsultationEventSession.ToString & "'"
		Next
		Using dc As New DatabaseConnection
			Using Trans As SqliteTransaction = dc.Connection.BeginTransaction(True)
				' Same rule as the single delete: in sync means a hard delete, and not in sync
				' means the rows are flagged with RecordDeleted = 1 and kept.
				If RecordInSync = True Then
					Using DL As New SqliteCommand("Delete from " & TableName & " where [ConsultationEventSession] In (" & SyncConsultationEventSessionGuidsStringList & ")", dc.Connection, Trans)
						DL.CommandType = System.Data.CommandType.Text
						Try
							Await DL.ExecuteNonQueryAsync
						Catch ex As Exception
							Reply.Success = False
							Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DL)
						End Try
					End Using
				Else
					Using Update As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ConsultationEventSession] In (" & SyncConsultationEventSessionGuidsStringList & ")", dc.Connection, Trans)
						Update.CommandType = System.Data.CommandType.Text
						Try
							Await Update.ExecuteNonQueryAsync
						Catch ex As Exception
							Reply.Success = False
							Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Update)
						End Try
					End Using
				End If
				Trans.Commit()
			End Using
		End Using
		Return Reply
	End Function

#End Region

#Region "Lookups"

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/ConsultationEventSessionLookup`.
	''' </summary>
	''' <returns><see cref="ServerLKModelListReplyContext(Of LKConsultationEventSessionModel)"/></returns>
	Public Async Function ConsultationEventSessionLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventSessionModel))
		Dim Reply As New ServerLKModelListReplyContext(Of LKConsultationEventSessionModel)
		Dim Result As New List(Of LKConsultationEventSessionModel)
		Dim TableName As String = "tblConsultationEventSession"
		If Me.UseMasterDatabase Then TableName &= "Master"
		Dim SelectSQL As String = ""
		Dim OrderBy As String = Me.GetLookupListSortOrder
		' The sort order falls back to ConsultationEvent only when the base class returns an
		' empty string.
		If OrderBy = "" Then OrderBy = "order by " & TableName & ".ConsultationEvent"
		SelectSQL = Me.LookupSQL
		' Predicate is placed into the SQL as raw text, so callers must pass a where-clause
		' fragment rather than a value. The fragment is wrapped in parentheses so that an OR
		' inside it cannot get around the RecordDeleted = 0 filter.
		If Predicate = "" Then
			SelectSQL &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
		Else
			SelectSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
		End If
		Using dc As New DatabaseConnection
			Using cmd As New SqliteCommand(SelectSQL, dc.Connection)
				Try
					cmd.CommandType = System.Data.CommandType.Text
					Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
						While sdr.Read = True
							' ReadLookup reads the columns by name from the Select * in
							' LookupSQL. The table must therefore keep those column names.
							Result.Add(ConsultationEventSessionProxy.ReadLookup(sdr))
						End While
					End Using
					Reply.ModelList = Result
				Catch ex As Exception
					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using
		Return Reply
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/ConsultationEventSessionLookupItem`.
	''' </summary>
	''' <returns><see cref="ServerLKModelReplyContext(Of LKConsultationEventSessionModel)"/></returns>
	Public Async Function ConsultationEventSessionLookupItemAsync(ConsultationEventSession As Guid) As Task(Of ServerLKModelReplyContext(Of LKConsultationEventSessionModel))
		Dim Reply As New ServerLKModelReplyContext(Of LKConsultationEventSessionModel)
		Dim TableName As String = ""
		TableName = If(Me.UseMasterDatabase = True, "tblConsultationEventSessionMaster", "tblConsultationEventSession")
		' The predicate names the table explicitly so it matches the Master or normal table
		' chosen inside the lookup. The key is quoted because it is stored as text.
		Dim LookupModelReply As ServerLKModelListReplyContext(Of LKConsultationEventSessionModel) = Await Me.ConsultationEventSessionLookupAsync(String.Format(TableName & ".ConsultationEventSession = '{0}'", ConsultationEventSession))
		If LookupModelReply.Success Then
			' FirstOrDefault returns Nothing when no undeleted row has this key. Success stays
			' true in that case, so callers must check Model as well as Success.
			Reply.Model = LookupModelReply.ModelList.FirstOrDefault
		Else
			' On failure Model is left unset and only the error from the lookup is passed on.
			Reply.SetError(LookupModelReply.ErrorContext, "")
		End If
		Return Reply
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/ConsultationEventSessionLookupByConsultationEvent`.
	''' </summary>
	''' <param name="ConsultationEvent">Filter by `ConsultationEventSession.ConsultationEvent`</param>
	''' <returns><see cref="ServerLKModelListReplyContext(Of LKConsultationEventSessionModel)"/></returns>
	Public Async Function ConsultationEventSessionLookupByConsultationEventAsync(ConsultationEvent As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventSessionModel))
		Dim TableName As String = ""
		TableName = If(Me.UseMasterDatabase = True, "tblConsultationEventSessionMaster", "tblConsultationEventSession")
		Return Await Me.ConsultationEventSessionLookupAsync(String.Format("{0}.ConsultationEvent = '{1}'", TableName, ConsultationEvent))
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/ConsultationEventSessionLookupByTeacherID`.
	''' </summary>
	''' <param name="TeacherID">Filter by `ConsultationEventSession.TeacherID`</param>
	''' <returns><see cref="ServerLKModelListReplyContext(Of LKConsultationEventSessionModel)"/></returns>
	Public Async Function ConsultationEventSessionLookupByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventSessionModel))
		Dim TableName As String = ""
		TableName = If(Me.UseMasterDatabase = True, "tblConsultationEventSessionMaster", "tblConsultationEventSession")
		Return Await Me.ConsultationEventSessionLookupAsync(String.Format("{0}.TeacherID = '{1}'", TableName, TeacherID))
	End Function

#End Region

#Region "Procedures"

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/ProcessEventBookingReminders`.
	''' </summary>
	Public Async Function ProcessEventBookingRemindersAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
		' InTestMode is sent as True or False text in the query string of the POST.
		Dim queryString As String = String.Format("InTestMode={0}", InTestMode)
		Return Await Me.PostAsync("ConsultationEventSession/ProcessEventBookingReminders", queryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Invokes the web service method `api/ConsultationEventSessionProxy/ProcessEventSessionNotifications`.
	''' </summary>
	Public Async Function ProcessEventSessionNotificationsAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
		' InTestMode is sent as True or False text in the query string of the POST.
		Dim queryString As String = String.Format("InTestMode={0}", InTestMode)
		Return Await Me.PostAsync("ConsultationEventSession/ProcessEventSessionNotifications", queryString).ConfigureAwait(False)
	End Function

#End Region

#Region "View Model"

	''' <summary>
	''' Runs the web service view SelectByDebtor.
	''' </summary>
	''' <param name="Debtor">Filter by `Debtor`</param>
	''' <returns>View data Or Model is nothing If error, Success flag Is false and <c> ErrorContext</c> contains details of the error</returns>
	Public Async Function SelectByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_SelectByDebtorModel))
		Dim queryString As String = String.Format("Debtor={0}", Debtor)
		Return Await Me.GetModelListAsync(Of ConsultationEventSession_SelectByDebtorModel)("ConsultationEventSession/SelectByDebtor", queryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Runs the web service view SelectDashboardByTeacherEvent.
	''' </summary>
	''' <param name="TeacherID">Filter by `TeacherID`</param>
	''' <param name="ConsultationEvent">Filter by `ConsultationEvent`</param>
	''' <returns>View data Or Model is nothing If error, Success flag Is false and <c> ErrorContext</c> contains details of the error</returns>
	Public Async Function SelectDashboardByTeacherEventAsync(TeacherID As Guid, ConsultationEvent As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_SelectDashboardByTeacherEventModel))
		' The parameter order in the query string does not matter. Both filters are always
		' sent.
		Dim queryString As String = String.Format("TeacherID={0}&ConsultationEvent={1}", TeacherID, ConsultationEvent)
		Return Await Me.GetModelListAsync(Of ConsultationEventSession_SelectDashboardByTeacherEventModel)("ConsultationEventSession/SelectDashboardByTeacherEvent", queryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Runs the web service view SelectManifestByTeacher.
	''' </summary>
	''' <param name="ConsultationEvent">Filter by `ConsultationEvent`</param>
	''' <param name="TeacherID">Filter by `TeacherID`</param>
	''' <returns>View data Or Model is nothing If error, Success flag Is false and <c> ErrorContext</c> contains details of the error</returns>
	Public Async Function SelectManifestByTeacherAsync(ConsultationEvent As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_SelectManifestByTeacherModel))
		Dim queryString As String = String.Format("ConsultationEvent={0}&TeacherID={1}", ConsultationEvent, TeacherID)
		Return Await Me.GetModelListAsync(Of ConsultationEventSession_SelectManifestByTeacherModel)("ConsultationEventSession/SelectManifestByTeacher", queryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Runs the web service view SelectSummaryByDebtor.
	''' </summary>
	''' <param name="Debtor">Filter by `Debtor`</param>
	''' <returns>View data Or Model is nothing If error, Success flag Is false and <c> ErrorContext</c> contains details of the error</returns>
	Public Async Function SelectSummaryByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_SelectSummaryByDebtorModel))
		Dim queryString As String = String.Format("Debtor={0}", Debtor)
		Return Await Me.GetModelListAsync(Of ConsultationEventSession_SelectSummaryByDebtorModel)("ConsultationEventSession/SelectSummaryByDebtor", queryString).ConfigureAwait(False)
	End Function

#End Region

#Region "View Procedure"

	''' <summary>
	''' Runs the web service view SendNotifications.
	''' </summary>
	''' <returns>View data Or Model is nothing If error, Success flag Is false and <c> ErrorContext</c> contains details of the error</returns>
	Public Async Function SendNotificationsAsync() As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_SendNotificationsModel))
		' This endpoint takes no parameters, so the query string is empty.
		Dim queryString As String = String.Format("")
		Return Await Me.GetModelListAsync(Of ConsultationEventSession_SendNotificationsModel)("ConsultationEventSession/SendNotifications", queryString).ConfigureAwait(False)
	End Function

#End Region

End Class
