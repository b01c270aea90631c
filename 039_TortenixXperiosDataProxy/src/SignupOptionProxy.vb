Option Explicit On
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Reflection
Public Class SignupOptionProxy
	Inherits TortenixBaseProxy

	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Class Constructor
	''' </summary>
	''' <param name="UseMaster"></param>
	''' <param name="APIKey"></param>
	''' <param name="UseUnauthorisedAPIService"></param>
	Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		' With an API key, UseUnauthorisedAPIService defaults to True. The other constructor
		' defaults it to False.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Class Constructor
	''' </summary>
	''' <param name="UseMaster"></param>
	''' <param name="UseUnauthorisedAPIService"></param>
	Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
	End Sub
	''' <summary>
	''' Validates that the local table exists and is the correct structure
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim ReturnValue = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		' The master variant of the table uses the "Master" suffix. Every method in this class
		' repeats this rule and must agree on it.
		Dim LocalTableName = "tblSignupOption"
		If UseMasterDatabase = True Then
			LocalTableName &= "Master"
		End If
		Using LocalConnection = New DatabaseConnection
			' Raise this number whenever the statements from SignupOptionModel.GetCreateSQLite
			' change, so existing local tables are dropped and recreated with the new structure.
			Dim ObjectVersionNo = 1
			'Check we have the right version structure
			Dim TableVersion = LocalDatabase.GetLocalObjectVersionNo(LocalTableName, LocalConnection.Connection)
			If TableVersion.Success = False Then
				ReturnValue = TableVersion.AsServerObjectReplyContext(False)
				Return ReturnValue
			End If
			Dim TableExists = LocalDatabase.TableExists(LocalTableName, LocalConnection.Connection)
			If TableExists.Success = False Then
				Return TableExists
			End If
			' The table is rebuilt when its stored version differs from ObjectVersionNo or when it
			' is missing. Dropping it discards every local row. ReplyObject then becomes False,
			' which tells the caller the table was just created and holds no rows.
			If TableVersion.ReplyObject <> ObjectVersionNo OrElse TableExists.ReplyObject = False Then
				If TableExists.ReplyObject = True Then
					Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "", LocalConnection.Connection)
					If DropReply.Success = False Then
						ReturnValue.Success = DropReply.Success
						ReturnValue.ErrorContext = DropReply.ErrorContext
						Return ReturnValue
					End If
				End If
				Dim CreateSQLCommand = SignupOptionModel.GetCreateSQLite(UseMasterDatabase)
				For Each CreateSQL In CreateSQLCommand
					Dim CreateReply = LocalDatabase.ExecuteLocalSQL(CreateSQL, LocalConnection.Connection)
					If CreateReply.Success = False Then
						ReturnValue.Success = CreateReply.Success
						ReturnValue.ErrorContext = CreateReply.ErrorContext
						Return ReturnValue
					End If
				Next
				ReturnValue.ReplyObject = False
			End If
		End Using
		Return ReturnValue
	End Function
	''' <summary>
	''' Read a lookup sqlitedatareader
	''' </summary>
	''' <param name="sdr">The datareader object</param>
	''' <returns>The new LKSignupOptionModel </returns>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKSignupOptionModel
		' Column names must match the table created by GetCreateSQLite. SignupOption is stored as
		' GUID text and parsed back here, and only TemplateNo is read as nullable.
		Return New LKSignupOptionModel With {
				.SignupOption = Guid.Parse(CStr(sdr.Item("SignupOption"))),
				.SignupDsc = CStr(sdr.Item("SignupDsc")),
				.SignupFullDsc = CStr(sdr.Item("SignupFullDsc")),
				.TemplateNo = ReadSQLiteNullable(Of Integer)(sdr.Item("TemplateNo"), "Integer"),
				.Archive = CType(sdr.Item("Archive"), Boolean)
			}
	End Function
	''' <summary>
	''' SQL script for the Lookup table SignupOptionModel
	''' </summary>
	''' <returns>The SQL Statement</returns>
	Public Function LookupSQL() As String
		Dim LocalTableName = "tblSignupOption"
		If UseMasterDatabase = True Then
			LocalTableName &= "Master"
		End If
		' No where clause is included here, because SignupOptionLookupAsync appends its own "
		' where ..." after this text.
		Return "Select * from " & LocalTableName & ""
	End Function
	''' <summary>
	''' Update a List of SignupOptionModel to Local Data to be synched
	''' </summary>
	''' <param name="SignupOptionModels">The List of SignupOptionModels</param>
	''' <param name="RecordInSync">Is the Model Record in Sync - Will update the LastSyncDateTime, rather than the ModifiedDateTime</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function UpdateSignupOptionListToSyncAsync(RecordInSync As Boolean, SignupOptionModels As List(Of SignupOptionModel)) As Task(Of ServerReplyContext)
		Dim ReturnValue As New ServerReplyContext
		Dim LocalTableName = "tblSignupOption"
		If UseMasterDatabase Then
			LocalTableName &= "Master"
		End If

		Using Connection As New DatabaseConnection

			' The whole list is written in one transaction. The three commands are built once and
			' reused for each model, which is why parameters are cleared on every pass.
			Using Transaction = Connection.Connection.BeginTransaction(True)
				Dim SelectSQLiteCommand As New SqliteCommand($"Select [SignupOption] from {LocalTableName} where SignupOption = @SignupOption", Connection.Connection, Transaction)
				SelectSQLiteCommand.CommandType = Data.CommandType.Text

				Dim UpdateSQLiteCommand As New SqliteCommand($"Update {LocalTableName} Set [SignupOption] = @SignupOption,[SignupDsc] = @SignupDsc,[SignupFullDsc] = @SignupFullDsc,[TemplateNo] = @TemplateNo,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SignupOption]= @SignupOption", Connection.Connection, Transaction)
				UpdateSQLiteCommand.CommandType = Data.CommandType.Text

				Dim InsertSQLiteCommand As New SqliteCommand($"Insert into {LocalTableName}([SignupOption],[SignupDsc],[SignupFullDsc],[TemplateNo],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SignupOption,@SignupDsc,@SignupFullDsc,@TemplateNo,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Connection.Connection, Transaction)
				InsertSQLiteCommand.CommandType = Data.CommandType.Text
				Try
					For Each SignupOptionModel In SignupOptionModels
						Dim FoundLocalRecord = False
						'With the model build the sql statements
						SelectSQLiteCommand.Parameters.Clear()
						SelectSQLiteCommand.Parameters.AddWithValue("@SignupOption", SignupOptionModel.SignupOption.ToString)
						Try
							Using sdr = Await SelectSQLiteCommand.ExecuteReaderAsync
								While sdr.Read()
									FoundLocalRecord = True
								End While
							End Using
						Catch ex As Exception
							ReturnValue.Success = False
							ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
							ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectSQLiteCommand)
							' Returning here leaves the Using block without Commit. Disposing the
							' transaction then rolls back every row written earlier in this call.
							Return ReturnValue
						End Try
						' A row with the same SignupOption key means an update, otherwise an
						' insert. This keeps one local row per key without relying on a conflict
						' clause.
						If FoundLocalRecord Then
							'It's an update
							UpdateSQLiteCommand.Parameters.Clear()
							Try
								UpdateSQLiteCommand.Parameters.AddWithValue("@SignupOption", SignupOptionModel.SignupOption.ToString)
								UpdateSQLiteCommand.Parameters.AddWithValue("@SignupDsc", SignupOptionModel.SignupDsc)
								UpdateSQLiteCommand.Parameters.AddWithValue("@SignupFullDsc", SignupOptionModel.SignupFullDsc)
								UpdateSQLiteCommand.Parameters.AddWithValue("@TemplateNo", SetSQLiteNullable(SignupOptionModel.TemplateNo, "Integer"))
								UpdateSQLiteCommand.Parameters.AddWithValue("@Archive", SignupOptionModel.Archive)
								' When the record is in sync, ModifiedDateTime is cleared and
								' LastSyncDateTime is stamped now. Otherwise ModifiedDateTime is
								' stamped now, which marks the row as changed locally.
								If RecordInSync Then
									UpdateSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									' Timestamps are written as fixed-width "yyyy-MM-dd
									' HH:mm:ss.fff" text, so comparing them as strings orders them
									' by time.
									UpdateSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									UpdateSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
									UpdateSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{SignupOptionModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Await UpdateSQLiteCommand.ExecuteNonQueryAsync
							Catch ex As Exception
								ReturnValue.Success = False
								ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
								ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLiteCommand)
								Return ReturnValue
							End Try
						Else
							'It's an insert
							Try
								InsertSQLiteCommand.Parameters.Clear()
								InsertSQLiteCommand.Parameters.AddWithValue("@SignupOption", SignupOptionModel.SignupOption.ToString)
								InsertSQLiteCommand.Parameters.AddWithValue("@SignupDsc", SignupOptionModel.SignupDsc)
								InsertSQLiteCommand.Parameters.AddWithValue("@SignupFullDsc", SignupOptionModel.SignupFullDsc)
								InsertSQLiteCommand.Parameters.AddWithValue("@TemplateNo", SetSQLiteNullable(SignupOptionModel.TemplateNo, "Integer"))
								InsertSQLiteCommand.Parameters.AddWithValue("@Archive", SignupOptionModel.Archive)
								If RecordInSync Then
									InsertSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									InsertSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									InsertSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
									InsertSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{SignupOptionModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Await InsertSQLiteCommand.ExecuteNonQueryAsync
							Catch ex As Exception
								ReturnValue.Success = False
								ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
								ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQLiteCommand)
								' Like the select and update failures, this returns before Commit, so
								' rows written before the failing insert are rolled back.
								Return ReturnValue
							End Try
						End If
					Next
				Catch ex As Exception
					ReturnValue.Success = False
					ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
					ReturnValue.ErrorContext.AdditionalInformation = $"Connection String : {Connection.Connection.ConnectionString}"
					Return ReturnValue
				End Try
				' Reached only when every model was written; the failure paths return before it.
				Transaction.Commit()
			End Using
		End Using

		Return ReturnValue
	End Function
	''' <summary>
	''' Delete a SignupOptionModel in the local data
	''' </summary>
	''' <param name="RecordInSync">True if record is in sync with host - does a soft delete by updating the record deleted flag</param>
	''' <param name="SignupOption">The SignupOptionModel Primary key</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function DeleteSignupOptionToSyncAsync(RecordInSync As Boolean, SignupOption As Guid) As Task(Of ServerReplyContext)
		Dim ReturnValue As New ServerReplyContext
		Dim LocalTableName = "tblSignupOption"
		If UseMasterDatabase Then
			LocalTableName &= "Master"
		End If
		Using Connection As New DatabaseConnection

			Using Transaction = Connection.Connection.BeginTransaction(True)
				' When RecordInSync is true the row is removed outright. When it is false the row
				' stays with RecordDeleted = 1, and lookups then leave it out.
				If RecordInSync Then
					Using SQLiteCommand As New SqliteCommand($"Delete from {LocalTableName} where [SignupOption] = @SignupOption", Connection.Connection, Transaction)
						SQLiteCommand.CommandType = Data.CommandType.Text

						Try
							SQLiteCommand.Parameters.AddWithValue("@SignupOption", SignupOption.ToString)
							Await SQLiteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							ReturnValue.Success = False
							ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
							ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
						End Try
					End Using
				Else
					Using SQLiteCommand As New SqliteCommand($"Update {LocalTableName} Set RecordDeleted = 1 where [SignupOption] = @SignupOption", Connection.Connection, Transaction)
						SQLiteCommand.CommandType = Data.CommandType.Text

						Try
							SQLiteCommand.Parameters.AddWithValue("@SignupOption", SignupOption.ToString)
							Await SQLiteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							ReturnValue.Success = False
							ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
							ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
						End Try
					End Using
				End If
				' Commit runs even when the command failed. The caller must check Success on the
				' returned context.
				Transaction.Commit()
			End Using
		End Using

		Return ReturnValue
	End Function
	''' <summary>
	''' Deletes a list of a SignupOptionModel in the local data
	''' </summary>
	''' <param name="RecordInSync">True if record is in sync with host - does a soft delete by updating the record deleted flag</param>
	''' <param name="syncSignupOptionGuids">The list of SignupOptionModel guids to delete</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function DeleteSignupOptionListToSyncAsync(RecordInSync As Boolean, syncSignupOptionGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim ReturnValue As New ServerReplyContext
		Dim LocalTableName = "tblSignupOption"
		If UseMasterDatabase Then
			LocalTableName &= "Master"
		End If
		' This builds a quoted list for the IN clause; two keys become 'key1','key2'.
		' Guid.ToString yields only hex digits and hyphens, so each quoted value stays one
		' literal.
		Dim GuidsToDelete As String = ""
		For Each SyncGuid In syncSignupOptionGuids
			If GuidsToDelete <> "" Then
				GuidsToDelete &= ","
			End If
			GuidsToDelete &= $"'{SyncGuid.ToString}'"
		Next
		Using Connection As New DatabaseConnection

			Using Transaction = Connection.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using SQLiteCommand As New SqliteCommand($"Delete from {LocalTableName} where [SignupOption] In ({GuidsToDelete})", Connection.Connection, Transaction)
						SQLiteCommand.CommandType = Data.CommandType.Text

						Try
							Await SQLiteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							ReturnValue.Success = False
							ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
							ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
						End Try
					End Using
				Else
					Using SQLiteCommand As New SqliteCommand($"Update {LocalTableName} Set RecordDeleted = 1 where [SignupOption] In ({GuidsToDelete})", Connection.Connection, Transaction)
						SQLiteCommand.CommandType = Data.CommandType.Text

						Try
							Await SQLiteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							ReturnValue.Success = False
							ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
							ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
						End Try
					End Using
				End If
				' This commits whether or not the command succeeded, as in the single-record
				' delete.
				Transaction.Commit()
			End Using
		End Using

		Return ReturnValue
	End Function
	''' <summary>
	''' Gets the Lookup list of SignupOptionModel from the local database
	''' </summary>
	''' <param name="Predicate">The predicate to apply to the query</param>
	''' <returns>ServerLKModelListReplyContext of LKSignupOptionModel</returns>
	Public Async Function SignupOptionLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSignupOptionModel))
		Dim ReturnValue = New ServerLKModelListReplyContext(Of LKSignupOptionModel)
		Dim SignupOptionList As New List(Of LKSignupOptionModel)
		Dim LocalTableName = "tblSignupOption"
		If UseMasterDatabase = True Then
			LocalTableName &= "Master"
		End If
		Dim SQLScript = ""
		' If no configured sort order exists, lookups sort by SignupDsc.
		Dim strOrderByClause = GetLookupListSortOrder()
		If strOrderByClause = "" Then
			strOrderByClause = $"order by {LocalTableName}.SignupDsc"
		End If

		SQLScript = LookupSQL()
		' The predicate is raw SQL text. Wrapping it in parentheses stops an OR inside it from
		' bypassing the RecordDeleted = 0 filter, so soft-deleted rows are always excluded.
		If Predicate = "" Then
			SQLScript &= $" where {LocalTableName}.RecordDeleted = 0 " & strOrderByClause
		Else
			SQLScript &= $" where ({Predicate}) and {LocalTableName}.RecordDeleted = 0 " & strOrderByClause

		End If
		Using Connection As New DatabaseConnection
			Using SQLiteCommand = New SqliteCommand(SQLScript, Connection.Connection)
				Try
					SQLiteCommand.CommandType = Data.CommandType.Text
					Using sdr = Await SQLiteCommand.ExecuteReaderAsync
						While sdr.Read()
							SignupOptionList.Add(ReadLookup(sdr))
						End While
					End Using
					ReturnValue.ModelList = SignupOptionList
				Catch ex As Exception
					ReturnValue.Success = False
					ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
					ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommand)
					Return ReturnValue
				End Try
			End Using
		End Using
		Return ReturnValue
	End Function
	''' <summary>
	''' Gets a single Lookup Item of the LKSignupOptionModel
	''' </summary>
	''' <param name="SignupOption">SignupOptionModel of the SignupOptionModel</param>
	''' <returns>ServerLKModelReplyContext of LKSignupOptionModel</returns>
	Public Async Function SignupOptionLookupItemAsync(SignupOption As Guid) As Task(Of ServerLKModelReplyContext(Of LKSignupOptionModel))
		Dim ReturnValue = New ServerLKModelReplyContext(Of LKSignupOptionModel)
		Dim LocalTableName = "tblSignupOption"
		If UseMasterDatabase Then
			' Assigning the full name gives the same result as appending "Master" in the other
			' methods. Both must stay in step.
			LocalTableName = "tblSignupOptionMaster"
		End If

		' The column is qualified with the table name to match the filter the lookup adds. The key
		' comes from Guid.ToString, so the quoted literal holds only hex digits and hyphens.
		Dim sor = Await SignupOptionLookupAsync($"{LocalTableName}.SignupOption = '{SignupOption.ToString}'")
		If sor.Success Then
			' No matching row leaves Model as Nothing while Success stays true, so callers must
			' test for Nothing rather than for an error.
			ReturnValue.Model = sor.ModelList.FirstOrDefault
		Else
			ReturnValue.SetError(sor.ErrorContext)
		End If
		Return ReturnValue
	End Function

#Region "New API's"
	''' <summary>
	''' Get a list of SignupOptionModel
	''' </summary>
	''' <remarks></remarks>
	Public Async Function GetSignupOptionModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SignupOptionModel))
		' By default one call returns at most 10000 records starting at 0. Callers page further by
		' raising Offset. Booleans go into the query string as True or False.
		Dim QueryParameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetModelListAsync(Of SignupOptionModel)("SignupOption/GetSignupOptionModelList", QueryParameters).ConfigureAwait(False)
	End Function
	''' <summary>
	''' Get a signup option that relates to the unique key passed in
	''' </summary>
	''' <param name="SignupOption"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function GetSignupOptionModelAsync(SignupOption As Guid) As Task(Of ServerModelReplyContext(Of SignupOptionModel))
		Dim QueryParameters = $"SignupOption={SignupOption}"
		Return Await GetModelAsync(Of SignupOptionModel)("SignupOption", QueryParameters).ConfigureAwait(False)
	End Function
	''' <summary>
	''' Posts a signup option
	''' </summary>
	''' <param name="SignupOptionModel">The signup option to post</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function UpdateSignupOptionModelAsync(SignupOptionModel As SignupOptionModel) As Task(Of ServerReplyContext)
		' Changes are accepted only after a successful post, so a failed post keeps the model's
		' change state and it can be sent again.
		Dim ReturnValue = Await UpdateModelAsync(Of SignupOptionModel)("SignupOption", SignupOptionModel).ConfigureAwait(False)
		If ReturnValue.Success Then
			SignupOptionModel.AcceptAllChanges()
		End If
		Return ReturnValue
	End Function
	''' <summary>
	''' Post List of SignupOptionModel to web api
	''' </summary>
	''' <param name="SignupOptionModels">List(Of SignupOptionModel)</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function UpdateSignupOptionModelListAsync(SignupOptionModels As List(Of SignupOptionModel)) As Task(Of ServerReplyContext)
		If SignupOptionModels.Count > 0 Then
			' Only added, modified or deleted models are posted. If none qualify, the service is
			' still called with an empty list.
			Dim ModelsToUpdate = (From m In SignupOptionModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
			Dim updated = Await UpdateModelListAsync(Of SignupOptionModel)("SignupOption", ModelsToUpdate).ConfigureAwait(False)
			If updated.Success Then
				For Each model In ModelsToUpdate
					model.AcceptAllChanges()
				Next
			End If
			Return updated
		End If
		' An empty input list never reaches the service and returns a default reply context.
		Return New ServerReplyContext
	End Function
#End Region
	''' <summary>
	''' Gets a List of SignupOption that require syncing to the local database
	''' </summary>
	''' <param name="LastSyncDateTime">The date time to check against</param>
	''' <param name="Offset">The offset of records</param>
	''' <param name="Take">The number of records to take</param>
	''' <param name="CustomerID">The global customer id</param>
	''' <param name="Owner">The current owner account no</param>
	''' <returns>ServerLKModelListReplyContext(Of SignupOptionModel)</returns>
	Public Async Function GetSignupOptionToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SignupOptionModel))
		Return Await GetToSyncAsync(Of SignupOptionModel)("SignupOption", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function
	''' <summary>
	''' Update the local database with the passed in SignupOptionModel record
	''' </summary>
	''' <param name="RecordInSync">Is the record in sync with the database</param>
	''' <param name="SignupOptionModel">The single signupoptionmodel to be synced</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function UpdateSignupOptionToSyncAsync(RecordInSync As Boolean, SignupOptionModel As SignupOptionModel) As Task(Of ServerReplyContext)
		' A single model goes through the list path, so it gets the same
		' select-then-insert-or-update handling and a transaction of its own.
		Return Await UpdateSignupOptionListToSyncAsync(RecordInSync, New List(Of SignupOptionModel) From {SignupOptionModel})
	End Function

End Class
