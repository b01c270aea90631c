Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class LanguageProxy
	Inherits TortenixBaseProxy
#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the constructor below.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub
#End Region

	''' <summary>
	''' The reply is True when the local table was already current. The reply fails when the version
	''' lookup, the existence check or the drop fails. With UseMasterDatabase the table name gets a
	''' Master suffix.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

		Dim TableName As String = "tblLanguage"
		If UseMasterDatabase Then TableName &= "Master"

		Using db As New DatabaseConnection
			' Raising this number makes the next validation drop and recreate the table, and all
			' local rows in it are lost.
			Dim currentTableVersion As Integer = 1
			Dim ObjectVersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)

			If ObjectVersionReply.Success = False Then
				reply = ObjectVersionReply.AsServerObjectReplyContext(Of Boolean)(False)
				Return reply
			End If

			Dim TableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, db.Connection)
			If TableExistsReply.Success = False Then
				Return TableExistsReply
			End If
			' The table is kept only when it exists and its recorded version equals
			' currentTableVersion. Any other case rebuilds it.
			If Not (ObjectVersionReply.ReplyObject = currentTableVersion AndAlso TableExistsReply.ReplyObject = True) Then

				' The table is dropped only if it exists, so a missing table goes straight to
				' creation.
				If TableExistsReply.ReplyObject = True Then
					Dim DropTableReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}", db.Connection)
					If DropTableReply.Success = False Then
						reply.Success = False
						reply.ErrorContext = DropTableReply.ErrorContext
						Return reply
					End If
				End If

				Dim createSQL As List(Of String) = Tortenix.Xperios.Models.LanguageModel.GetCreateSQLite(UseMasterDatabase)

				For Each s In createSQL
					Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, db.Connection)
					If CreateReply.Success = False Then
						reply.Success = False
						reply.ErrorContext = CreateReply.ErrorContext
						Return reply
					End If
				Next

				' False tells the caller the table was created in this call rather than found
				' current.
				reply.ReplyObject = False
			End If

		End Using

		Return reply
	End Function

#Region " LookupListItem Functions "

	''' <summary>
	''' Columns are read by name, so the column order of Select * does not matter. Language is
	''' stored as text and must parse as a Guid.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKLanguageModel
		Return New LKLanguageModel With {
			.Language = Guid.Parse(CStr(sdr("Language"))),
			.LanguageDsc = CStr(sdr("LanguageDsc")),
			.LanguageCode = CStr(sdr("LanguageCode")),
			.Archive = CBool(sdr("Archive"))
		}
	End Function

	''' <summary>
	''' The statement has no where or order clause. Callers append both.
	''' </summary>
	Public Function LookupSQL() As String
		Dim TableName As String = "tblLanguage"
		If UseMasterDatabase Then TableName &= "Master"

		' Build the Select SQL
		Return $"Select * from {TableName}"
	End Function

#End Region

#Region " Update Sync functions - Called by ClientSync service "

	''' <summary>
    ''' Update the given LanguageModel to the local SQLite database. Set the RecordInSync flag at the same time
    ''' - if the record is not yet in the local database, insert it.
    ''' </summary>
	Public Async Function UpdateLanguageListToSyncAsync(RecordInSync As Boolean, LanguageModels As List(Of LanguageModel)) As Task(Of ServerReplyContext)
		' Each model is checked by key and then updated or inserted.
		Dim reply As New ServerReplyContext()

		Dim TableName As String = "tblLanguage"
		If UseMasterDatabase Then TableName &= "Master"

		Using db As New DatabaseConnection

			' All three commands share this one transaction, so the whole list is written in a
			' single commit.
			Using transaction As SqliteTransaction = db.Connection.BeginTransaction(True)

				' Reading any row means the key already exists locally. The key decides between
				' update and insert.
				Dim checkSQL As String = $"Select [Language] from {TableName} where Language = @Language"
				Using checkCmd As New SqliteCommand(checkSQL, db.Connection, transaction)
					checkCmd.CommandType = CommandType.Text
					' Update command
					Dim updateSQL As String = $"Update {TableName} Set [Language] = @Language,[LanguageDsc] = @LanguageDsc,[LanguageCode] = @LanguageCode,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Language]= @Language"
					Using updateCmd As New SqliteCommand(updateSQL, db.Connection, transaction)
						updateCmd.CommandType = CommandType.Text
						' Insert command
						Dim insertSQL As String = $"Insert into {TableName}([Language],[LanguageDsc],[LanguageCode],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Language,@LanguageDsc,@LanguageCode,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
						Using insertCmd As New SqliteCommand(insertSQL, db.Connection, transaction)
							insertCmd.CommandType = CommandType.Text
							Try
								' Check if the record already exists in the SQLite db. If so, execute an Update otherwise Insert.
								For Each m In LanguageModels
									Dim LocalRecordExist As Boolean = False

									' The commands are reused for every model and AddWithValue
									' appends, so the parameters must be cleared first or each
									' name would be added again.
									checkCmd.Parameters.Clear()
									checkCmd.Parameters.AddWithValue("@Language", m.Language.ToString)
									Try
										Using rdr As SqliteDataReader = Await checkCmd.ExecuteReaderAsync
											While rdr.Read
												LocalRecordExist = True
											End While
										End Using
									Catch ex As Exception
										reply.Success = False
										reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
										reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkCmd)
										Return reply
									End Try

									If LocalRecordExist Then

										updateCmd.Parameters.Clear()

										Try
											updateCmd.Parameters.AddWithValue("@Language", m.Language.ToString)
											updateCmd.Parameters.AddWithValue("@LanguageDsc", m.LanguageDsc)
											updateCmd.Parameters.AddWithValue("@LanguageCode", m.LanguageCode)
											updateCmd.Parameters.AddWithValue("@Archive", m.Archive)

											' When in sync, ModifiedDateTime is cleared and
											' LastSyncDateTime is stamped now. Otherwise
											' ModifiedDateTime is stamped now and the model's
											' LastSyncDateTime is kept, so the row still counts as
											' a local change.
											If RecordInSync Then
												updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
												updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
											Else
												updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
												updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
											End If

											Await updateCmd.ExecuteNonQueryAsync
										Catch ex As Exception
											reply.Success = False
											reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
											reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
											Return reply
										End Try
									Else
										' Insert the record into the local table

										Try
											insertCmd.Parameters.Clear()
											insertCmd.Parameters.AddWithValue("@Language", m.Language.ToString)
											insertCmd.Parameters.AddWithValue("@LanguageDsc", m.LanguageDsc)
											insertCmd.Parameters.AddWithValue("@LanguageCode", m.LanguageCode)
											insertCmd.Parameters.AddWithValue("@Archive", m.Archive)
											If RecordInSync Then
												insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
												insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
											Else
												insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
												insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
											End If
											Await insertCmd.ExecuteNonQueryAsync
										Catch ex As Exception
											reply.Success = False
											reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
											reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
											Return reply
										End Try
									End If

								Next

							Catch ex As Exception
								reply.Success = False
								reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
								reply.ErrorContext.AdditionalInformation = $"Connection String : {db.Connection.ConnectionString}"
								Return reply
							End Try

							transaction.Commit()

						End Using
					End Using
				End Using
			End Using
		End Using

		Return reply
	End Function

	''' <summary>
    ''' Delete the given LanguageModel. If the RecordInSync flag is true, the record will be physically deleted
    ''' from the local SQLite database, otherwise it will be marked as deleted for later Sync by the
    ''' ClientSync service.
    ''' </summary>

	Public Async Function DeleteLanguageToSyncAsync(RecordInSync As Boolean, Language As Guid) As Task(Of ServerReplyContext)
		' When in sync the row is physically removed. Otherwise it is marked RecordDeleted = 1 so
		' lookups hide it until the sync service handles it. An unknown key affects no rows.
		Dim reply As New ServerReplyContext()

		Dim TableName As String = "tblLanguage"
		If UseMasterDatabase Then TableName &= "Master"

		Using db As New DatabaseConnection

			Using transaction As SqliteTransaction = db.Connection.BeginTransaction(True)

				If RecordInSync Then
					' Delete any associated local data
					Using sqlDeleteCommand As New SqliteCommand($"Delete from {TableName} where [Language] = @Language", db.Connection, transaction)
						sqlDeleteCommand.CommandType = CommandType.Text
						Try
							sqlDeleteCommand.Parameters.AddWithValue("@Language", Language.ToString)
							Await sqlDeleteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							reply.Success = False
							reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
							reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDeleteCommand)
						End Try
					End Using
				Else
					' Otherwise mark the record as deleted, syncService will help to delete the record in the future
					Using sqlcommand As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [Language] = @Language", db.Connection, transaction)
						sqlcommand.CommandType = CommandType.Text
						Try
							sqlcommand.Parameters.AddWithValue("@Language", Language.ToString)
							Await sqlcommand.ExecuteNonQueryAsync
						Catch ex As Exception
							reply.Success = False
							reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
							reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcommand)
						End Try
					End Using
				End If

				transaction.Commit()

			End Using
		End Using

		Return reply
	End Function

	''' <summary>
	''' This behaves like DeleteLanguageToSyncAsync, but for many keys in one statement and one
	''' transaction.
	''' </summary>
	Public Async Function DeleteLanguageListToSyncAsync(RecordInSync As Boolean, syncLanguageGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim reply As New ServerReplyContext()

		Dim TableName As String = "tblLanguage"
		If UseMasterDatabase Then TableName &= "Master"

		' Guids are quoted and comma-joined, so two ids give 'id1','id2'. Guid.ToString gives the
		' same hyphenated lowercase text that UpdateLanguageListToSyncAsync writes, which the In
		' match depends on.
		Dim LanguageGuids As String = ""
		For Each g In syncLanguageGuids
			If LanguageGuids <> "" Then LanguageGuids &= ","
			LanguageGuids &= $"'{g.ToString}'"
		Next

		Using db As New DatabaseConnection
			Using transaction As SqliteTransaction = db.Connection.BeginTransaction(True)

				If RecordInSync Then
					' Delete any associated local data
					Using sqlDeleteCommand As New SqliteCommand($"Delete from {TableName} where [Language] In ({LanguageGuids})", db.Connection, transaction)
						sqlDeleteCommand.CommandType = CommandType.Text
						Try
							Await sqlDeleteCommand.ExecuteNonQueryAsync

						Catch ex As Exception
							reply.Success = False
							reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
							reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDeleteCommand)
						End Try
					End Using
				Else
					' Otherwise mark the record as deleted, syncService will help to delete the record in the future
					Using sqlcommand As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [Language] In ({LanguageGuids})", db.Connection, transaction)
						sqlcommand.CommandType = CommandType.Text
						Try
							Await sqlcommand.ExecuteNonQueryAsync
						Catch ex As Exception
							reply.Success = False
							reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
							reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcommand)
						End Try
					End Using
				End If

				transaction.Commit()

			End Using
		End Using

		Return reply
	End Function

#End Region


#Region " Language Lookup and LookupItem methods "

	Public Async Function LanguageLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLanguageModel))
		Dim reply As New ServerLKModelListReplyContext(Of LKLanguageModel)
		Dim resultList As New List(Of LKLanguageModel)

		Dim TableName As String = "tblLanguage"
		If UseMasterDatabase Then TableName &= "Master"

		' Build the Select SQL
		Dim SelectSQL As String = ""

		' A sort order from GetLookupListSortOrder wins. It is appended as is, so it must include
		' the order by keywords.
		Dim orderBy As String = GetLookupListSortOrder()
		If orderBy = "" Then orderBy = $"order by {TableName}.LanguageDsc"

		SelectSQL = LookupSQL()
		If Predicate = "" Then
			SelectSQL &= $" where {TableName}.RecordDeleted = 0 {orderBy}"
		Else
			' The caller's predicate is wrapped in parentheses so that an Or inside it cannot
			' bypass the RecordDeleted filter.
			SelectSQL &= $" where ({Predicate}) and {TableName}.RecordDeleted = 0 {orderBy}"
		End If

		Using db As New DatabaseConnection
			Using cmd As New SqliteCommand(SelectSQL, db.Connection)
				Try
					cmd.CommandType = CommandType.Text

					Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
						While rdr.Read
							resultList.Add(ReadLookup(rdr))
						End While
					End Using

					reply.ModelList = resultList

				Catch ex As Exception
					reply.Success = False
					reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using

		Return reply
	End Function

	Public Async Function LanguageLookupItemAsync(Language As Guid) As Task(Of ServerLKModelReplyContext(Of LKLanguageModel))
		Dim reply As New ServerLKModelReplyContext(Of LKLanguageModel)

		' This must be the same table name that LookupSQL uses, so that the qualified Language
		' column resolves.
		Dim TableName As String = If(UseMasterDatabase, "tblLanguageMaster", "tblLanguage")

		Dim lookupReply As ServerLKModelListReplyContext(Of LKLanguageModel) = Await LanguageLookupAsync($"{TableName}.Language = '{Language}'")
		If lookupReply.Success Then
			' The result is Nothing when no row matches or the row is marked deleted.
			reply.Model = lookupReply.ModelList.FirstOrDefault
		Else
			reply.SetError(lookupReply.ErrorContext, "")
		End If

		Return reply
	End Function

#End Region

#Region " Get Web Function: Description "

    ''' <summary>
    ''' Retrieve a list of LanguageModel using Api Path [Language/GetLanguageModelList]. On success a ReplyObject will be returned containing 
    ''' the requested list of the requested LanguageModel.
    ''' </summary>
    ''' <param name="IncludeArchive">If True, archived records will be included in the returned list.</param>
    ''' <param name="Offset">A value to indicate the record in the database from which the export will commence.</param>
    ''' <param name="Take">A value to indicate how many records the list should contain i.e. the actual page size.</param>
    ''' <remarks>
    ''' Because of the potential large number of records, call is paged as follows:
    ''' Offset, indicating the start record from which the data will be fetched
    ''' Take, indicating how many records should be downloaded thus effectively controlling the page size.
    ''' Note that the default value for Take is 10000, if more rows are required, the calling program has to specify the value.
    ''' </remarks>

	Public Async Function GetLanguageModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LanguageModel))
		' With the defaults this gives IncludeArchive=False&Offset=0&Take=10000.
		Dim _params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetModelListAsync(Of LanguageModel)("Language/GetLanguageModelList", _params).ConfigureAwait(False)
	End Function

#End Region

#Region " Get Web Function: List Item Only "

    ''' <summary>
    ''' Fetches the LanguageModel with the given primary key values from the Data Api.
    ''' </summary>
    ''' <param name="Language">Primary database key field.</param>
	Public Async Function GetLanguageModelAsync(Language As Guid) As Task(Of ServerModelReplyContext(Of LanguageModel))
		Dim _params As String = $"Language={Language}"

		Return Await GetModelAsync(Of LanguageModel)("Language", _params).ConfigureAwait(False)
	End Function

#End Region

#Region " Update Web Function "

    ''' <summary>
    ''' Updates changes made to the given LanguageModel through the Data Api. On success the changes
    ''' of the given LanguageModel are accepted.
    ''' </summary>
	Public Async Function UpdateLanguageModelAsync(LanguageModel As LanguageModel) As Task(Of ServerReplyContext)
		' Changes are accepted only on success, so a failed model keeps its change flags for a
		' retry.
		Dim reply As ServerReplyContext = Await UpdateModelAsync("Language", LanguageModel).ConfigureAwait(False)
		If reply.Success Then
			LanguageModel.AcceptAllChanges()
		End If

		Return reply
	End Function

#End Region

#Region " Update Web Function: List "

    ''' <summary>
    ''' <p>Update/Insert/Delete the given list of LanguageModel by posting the transmission object 
    ''' ModelListTransmitObject containing list of LanguageModel objects to the web server.</p>
    ''' <p>Note that this function expects the given list of LanguageModel that had been properly
    ''' flagged for update/insert/delete by the client program.</p>
    ''' <p>The IsArchived flag on the database record must already have been set by the client
    ''' program or will be set by the web server on Insert or during any other data validation process.</p>
    '''</summary>
	Public Async Function UpdateLanguageModelListAsync(LanguageModels As List(Of LanguageModel)) As Task(Of ServerReplyContext)
		' An empty list makes no web call and returns a new reply.
		If LanguageModels.Count > 0 Then
			' Only added, modified or deleted models are posted. Unchanged models keep their
			' current state.
			Dim changedModels As List(Of LanguageModel) = (From m In LanguageModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim reply As ServerReplyContext = Await UpdateModelListAsync("Language", changedModels).ConfigureAwait(False)
			If reply.Success Then
				For Each m In changedModels
					m.AcceptAllChanges()
				Next
			End If
			Return reply
		Else
			Return New ServerReplyContext
		End If
	End Function
#End Region

    ''' <summary>
    ''' Call the Sync API call to get LanguageModel from Api. Avoid
    ''' using parameterised call as the Api call is generic.
    ''' </summary>
	Public Async Function GetLanguageToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of LanguageModel))
		Return Await GetToSyncAsync(Of LanguageModel)("Language", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	Public Async Function UpdateLanguageToSyncAsync(RecordInSync As Boolean, LanguageModel As LanguageModel) As Task(Of ServerReplyContext)

		' The single model is wrapped in a list so it goes through the same check, update or
		' insert path and transaction as the list version.
		Dim reply As ServerReplyContext = Await UpdateLanguageListToSyncAsync(RecordInSync, New List(Of LanguageModel) From {LanguageModel})

		Return reply

	End Function

End Class
