' Serves Prospectus records in two ways: remote calls that build a query string and pass it with a
' route to the base-class helpers, and local SQLite work against tblProspectus, or
' tblProspectusMaster when UseMasterDatabase is set. ValidateLocalTable has to run first so that
' the local table exists in its current shape. The sync methods then upsert rows or delete them,
' using one transaction per call. The lookup methods read rows that are not flagged deleted,
' building their query with LookupSQL and mapping each row with ReadLookup. Outcomes come back
' through reply contexts that carry Success and ErrorContext.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Text.Json
Imports Microsoft.Data.Sqlite

''' <summary>
''' Connection choice, the API key and the unauthorised-service switch are set on the base class,
''' and every method here reads them.
''' </summary>
Public Class ProspectusProxy
	Inherits TortenixBaseProxy


#Region "{ Constructors }"

	''' <summary>
	''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at whatever values the base
	''' class gives them.
	''' </summary>
	Public Sub New()
		'Called Base Class Constructor
	End Sub

	''' <summary>
	''' Here UseUnauthorisedAPIService defaults to True, while the API-key-less overload below
	''' defaults it to False.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets no API key, so remote calls made through this instance run with the base class's
	''' default key.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

#End Region

#Region "{ Standard SQLite Functions }"

	''' <summary>
	''' Returns True when the table already existed at the expected version and False when it was
	''' just created. A failure at any step sets Success to False and carries the error from that
	''' step.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

		' Starts out assuming the table is current; the rebuild branch below turns this to False.
		Dim rpyCheck As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

		'Define Table
		Dim strTableName As String = "tblProspectus"
		' The master variant sits in its own table, so each mode keeps and checks its own copy.
		If UseMasterDatabase Then strTableName = strTableName & "Master"

		Using config As New DatabaseConnection

			'Check Validation
			Dim intVersionNo As Integer = 2

			' A failed version read is converted to a Boolean reply holding False, so the caller
			' sees the failure and not a half-checked table.
			Dim rpyVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strTableName, config.Connection)
			If Not rpyVersionNo.Success Then Return rpyVersionNo.AsServerObjectReplyContext(Of Boolean)(False)

			Dim rpyTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strTableName, config.Connection)
			If Not rpyTableExists.Success Then Return rpyTableExists
			' A rebuild happens when the stored version is not 2 or the table is missing. With
			' stored version 1 and the table present, the table is dropped and then created. With
			' version 2 and no table, only the create step runs.
			If rpyVersionNo.ReplyObject <> intVersionNo OrElse rpyTableExists.ReplyObject = False Then

				' The table is dropped only when it exists, so a fresh database goes straight to
				' creation without a failing DROP.
				If rpyTableExists.ReplyObject Then
					Dim rpyResp As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "", config.Connection)
					If Not rpyResp.Success Then
						rpyCheck.Success = False
						rpyCheck.ErrorContext = rpyResp.ErrorContext
						Return rpyCheck
					End If
				End If

				'Create Table
				Dim lstSyncCreateSQL As List(Of String) = ProspectusModel.GetCreateSQLite(Me.UseMasterDatabase)
				' The create statements run in list order, and the first failing statement stops
				' the loop and returns its error.
				For Each strSQL As String In lstSyncCreateSQL
					Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(strSQL, config.Connection)
					If Not createReply.Success Then
						rpyCheck.Success = False
						rpyCheck.ErrorContext = createReply.ErrorContext
						Return rpyCheck
					End If
				Next

				' False tells the caller the table has just been created and holds no rows, so a
				' full sync is needed to fill it.
				rpyCheck.ReplyObject = False
			End If

		End Using

		Return rpyCheck

	End Function

#End Region

	' These functions complete non standard lookups. These are non-cached based calls Not Select Count(*) From... statements.

#Region "{ Proxy Non-Standard Functions }"

#Region "{ Common/Lookup Functions }"

	''' <summary>
	''' Shared, so it uses no instance state. It reads columns by name, so it depends on the column
	''' names that LookupSQL's Select * returns. Prospectus and BusinessType go through Guid.Parse
	''' and must hold Guid text. SchoolType and SchoolCategory may be null and are read through the
	''' nullable helper.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKProspectusModel

		Return New LKProspectusModel With {
			.Prospectus = Guid.Parse(sdr("Prospectus")),
			.ProspectusDsc = sdr("ProspectusDsc"),
			.Assignable = sdr("Assignable"),
			.BusinessType = Guid.Parse(sdr("BusinessType")),
			.SchoolType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SchoolType"), "Guid"),
			.SchoolCategory = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SchoolCategory"), "Guid"),
			.Archive = sdr("Archive")
		}

	End Function

	''' <summary>
	''' Returns the bare select with no where or order clause. ProspectusLookupAsync appends both,
	''' so this text must stay free of them.
	''' </summary>
	Public Function LookupSQL() As String
		Dim strTableName As String = "tblProspectus"
		If UseMasterDatabase Then
			strTableName = strTableName & "Master"
		End If
		Return "Select * from " & strTableName & ""

	End Function

#End Region

#Region "{ Non-Standard Lookup Proxy Functions }"

	' Date: 20.03.2025
	' Comments: Built automatically when adding stored procedures.

	Public Async Function SelectByPartnerAttributesAsync(ServiceType As Guid, BusinessType As Guid, SchoolType As Guid, SchoolCategory As Guid, LanguageCode As String) As Task(Of ServerModelListReplyContext(Of Prospectus_SelectByPartnerAttributesModel))

		'Create Request String
		Dim strRequestString As String = $"ServiceType={ServiceType}&BusinessType={BusinessType}&SchoolType={SchoolType}&SchoolCategory={SchoolCategory}&LanguageCode={Uri.EscapeDataString(If(LanguageCode, ""))}"
		' The Guids go into the query unescaped because their default text form holds only hex
		' digits and hyphens. LanguageCode is escaped, and Nothing is sent as an empty value.
		Return Await GetModelListAsync(Of Prospectus_SelectByPartnerAttributesModel)("Prospectus/SelectByPartnerAttributes", strRequestString).ConfigureAwait(False)

	End Function

	' Date: 27.05.2025
	' Comments: Built automatically when adding stored procedures.

	Public Async Function GetProspectusModelListBySchoolTypeAsync(SchoolType As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusModel))

		'Create Request String
		Dim strRequestString As String = $"SchoolType={SchoolType}"
		' The route is the entity name followed by the server-side operation, and the Guid is
		' passed as a single query parameter.
		Return Await GetModelListAsync(Of ProspectusModel)("Prospectus/GetProspectusModelListBySchoolType", strRequestString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' AcceptAllChanges runs only after a successful update, so a model whose update failed keeps
	''' its change state and can be sent again.
	''' </summary>
	Public Async Function UpdateProspectusModelAsync(ProspectusModel As ProspectusModel) As Task(Of ServerReplyContext)

		Dim rpyGen = Await UpdateModelAsync("Prospectus", ProspectusModel).ConfigureAwait(False)
		If rpyGen.Success Then ProspectusModel.AcceptAllChanges()
		Return rpyGen

	End Function


	''' <summary>
	''' An empty input list returns a new default reply without calling the server.
	''' </summary>
	Public Async Function UpdateProspectusModelListAsync(ProspectusModels As List(Of ProspectusModel)) As Task(Of ServerReplyContext)

		If ProspectusModels.Count > 0 Then
			' Only models that were added, modified or deleted are sent; unchanged models are left
			' out of the request.
			Dim lstRoles As List(Of ProspectusModel) = ProspectusModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
			Dim rpyGen = Await UpdateModelListAsync("Prospectus", lstRoles).ConfigureAwait(False)
			If rpyGen.Success Then
				' Change state is cleared only on the models that were actually sent, and only
				' when the server call succeeded.
				For Each ProspectusModel In lstRoles
					ProspectusModel.AcceptAllChanges()
				Next
			End If
			Return rpyGen
		Else
			Return New ServerReplyContext
		End If

	End Function

	''' <summary>
	''' The server pages the results through Offset and Take and filters them by the last sync time,
	''' the customer, the owner and the split mode.
	''' </summary>
	Public Async Function GetProspectusToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ProspectusModel))

		Return Await GetToSyncAsync(Of ProspectusModel)("Prospectus", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

	End Function

	Public Async Function UpdateProspectusToSyncAsync(RecordInSync As Boolean, ProspectusModel As ProspectusModel) As Task(Of ServerReplyContext)

		' Wraps the single model in a one-item list so that it goes through the same transactional
		' upsert as the list version.
		Return Await UpdateProspectusListToSyncAsync(RecordInSync, New List(Of ProspectusModel) From {ProspectusModel})

	End Function

	''' <summary>
	''' Upserts each model into the local table. When RecordInSync is True, ModifiedDateTime is
	''' cleared and LastSyncDateTime is set to now. Otherwise the row is stamped with a modification
	''' time now and keeps the model's own LastSyncDateTime.
	''' </summary>
	Public Async Function UpdateProspectusListToSyncAsync(RecordInSync As Boolean, ProspectusModels As List(Of ProspectusModel)) As Task(Of ServerReplyContext)

		Dim rpyResp As New ServerReplyContext
		Dim strTableName As String = "tblProspectus"
		If UseMasterDatabase Then strTableName = strTableName & "Master"

		Using Srv As New DatabaseConnection
			' Opened as deferred, so the transaction takes locks only at its first read or write.
			' An early Return skips Commit, and disposing the transaction then undoes every row
			' written earlier in this call.
			Using SqlTrans As SqliteTransaction = Srv.Connection.BeginTransaction(True)
				' The three commands are built once and reused for each model, with their
				' parameters cleared before every use.
				Dim sqlSelect As New SqliteCommand("Select [Prospectus] from " & strTableName & " where Prospectus = @Prospectus", Srv.Connection, SqlTrans)
				sqlSelect.CommandType = CommandType.Text

				Dim sqlUpdate As New SqliteCommand("Update " & strTableName & " Set [Prospectus] = @Prospectus,[ProspectusDsc] = @ProspectusDsc,[Assignable] = @Assignable,[BusinessType] = @BusinessType,[SchoolType] = @SchoolType,[SchoolCategory] = @SchoolCategory,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where " & " [Prospectus]= @Prospectus", Srv.Connection, SqlTrans)
				sqlUpdate.CommandType = CommandType.Text

				' Inserts always set RecordDeleted to 0. The update statement leaves RecordDeleted
				' alone, so a row that was flagged deleted stays flagged after an update.
				Dim sqlInsert As New SqliteCommand("Insert into " & strTableName & "([Prospectus],[ProspectusDsc],[Assignable],[BusinessType],[SchoolType],[SchoolCategory],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " & "values (@Prospectus,@ProspectusDsc,@Assignable,@BusinessType,@SchoolType,@SchoolCategory,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Srv.Connection, SqlTrans)
				sqlInsert.CommandType = CommandType.Text

				Try
					For Each Prospectus In ProspectusModels
						' Set to True if the key select returns any row, and that choice decides
						' between update and insert.
						Dim intRecordExists As Boolean = False
						sqlSelect.Parameters.Clear()
						' Guid keys are stored and compared as their text form, the same form used
						' by every other query in this class.
						sqlSelect.Parameters.AddWithValue("@Prospectus", Prospectus.Prospectus.ToString)
						Try
							Using sdrData = Await sqlSelect.ExecuteReaderAsync
								Do While sdrData.Read
									intRecordExists = True
								Loop
							End Using
						Catch ex As Exception
							rpyResp.Success = False
							rpyResp.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							rpyResp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
							Return rpyResp
						End Try
						If intRecordExists = True Then
							sqlUpdate.Parameters.Clear()
							Try
								sqlUpdate.Parameters.AddWithValue("@Prospectus", Prospectus.Prospectus.ToString)
								sqlUpdate.Parameters.AddWithValue("@ProspectusDsc", Prospectus.ProspectusDsc)
								sqlUpdate.Parameters.AddWithValue("@Assignable", Prospectus.Assignable)
								sqlUpdate.Parameters.AddWithValue("@BusinessType", Prospectus.BusinessType.ToString)
								sqlUpdate.Parameters.AddWithValue("@SchoolType", CoreFunctions.SetSQLiteNullable(Prospectus.SchoolType, "Guid"))
								sqlUpdate.Parameters.AddWithValue("@SchoolCategory", CoreFunctions.SetSQLiteNullable(Prospectus.SchoolCategory, "Guid"))
								sqlUpdate.Parameters.AddWithValue("@Archive", Prospectus.Archive)
								If RecordInSync Then
									sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									' The yyyy-MM-dd HH:mm:ss.fff text uses local time, and
									' because of its layout it sorts in time order at millisecond
									' precision.
									sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
									' On the not-in-sync path the model's own last sync time is
									' kept, so the sync history of the record is not moved
									' forward.
									sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Prospectus.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Await sqlUpdate.ExecuteNonQueryAsync
							Catch ex As Exception
								rpyResp.Success = False
								rpyResp.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
								rpyResp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
								Return rpyResp
							End Try
						Else
							Try
								sqlInsert.Parameters.Clear()
								sqlInsert.Parameters.AddWithValue("@Prospectus", Prospectus.Prospectus.ToString)
								sqlInsert.Parameters.AddWithValue("@ProspectusDsc", Prospectus.ProspectusDsc)
								sqlInsert.Parameters.AddWithValue("@Assignable", Prospectus.Assignable)
								sqlInsert.Parameters.AddWithValue("@BusinessType", Prospectus.BusinessType.ToString)
								sqlInsert.Parameters.AddWithValue("@SchoolType", CoreFunctions.SetSQLiteNullable(Prospectus.SchoolType, "Guid"))
								sqlInsert.Parameters.AddWithValue("@SchoolCategory", CoreFunctions.SetSQLiteNullable(Prospectus.SchoolCategory, "Guid"))
								sqlInsert.Parameters.AddWithValue("@Archive", Prospectus.Archive)
								If RecordInSync Then
									sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
									sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Prospectus.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Await sqlInsert.ExecuteNonQueryAsync
							Catch ex As Exception
								rpyResp.Success = False
								rpyResp.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
								rpyResp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
								Return rpyResp
							End Try
						End If
					Next
				Catch ex As Exception
					rpyResp.Success = False
					rpyResp.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
					' This outer catch handles errors outside the per-command handlers and records
					' the connection string in place of a command dump.
					rpyResp.ErrorContext.AdditionalInformation = "Connection String : " & Srv.Connection.ConnectionString
					Return rpyResp
				End Try
				' Commit is reached only after every model was written without error.
				SqlTrans.Commit()
			End Using
		End Using

		Return rpyResp

	End Function

	''' <summary>
	''' When RecordInSync is True the row is physically removed. Otherwise only RecordDeleted is set
	''' to 1, which the lookup queries filter out.
	''' </summary>
	Public Async Function DeleteProspectusToSyncAsync(RecordInSync As Boolean, Prospectus As Guid) As Task(Of ServerReplyContext)

		Dim rvwDelete As New ServerReplyContext
		Dim strTableName As String = "tblProspectus"
		If UseMasterDatabase Then strTableName = strTableName & "Master"

		Using Srv As New DatabaseConnection
			Using SqlTrans As SqliteTransaction = Srv.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using SQLDelete As New SqliteCommand("Delete from " & strTableName & " where [Prospectus] = @Prospectus", Srv.Connection, SqlTrans)
						SQLDelete.CommandType = CommandType.Text
						Try
							SQLDelete.Parameters.AddWithValue("@Prospectus", Prospectus.ToString)
							Await SQLDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							rvwDelete.Success = False
							rvwDelete.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							rvwDelete.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLDelete)
						End Try
					End Using
				Else
					Using SQLDelete As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [Prospectus] = @Prospectus", Srv.Connection, SqlTrans)
						SQLDelete.CommandType = CommandType.Text
						Try
							SQLDelete.Parameters.AddWithValue("@Prospectus", Prospectus.ToString)
							Await SQLDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							rvwDelete.Success = False
							rvwDelete.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							rvwDelete.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLDelete)
						End Try
					End Using
				End If
				' Commit runs even after a caught command error; in that case the reply still
				' reports Success as False.
				SqlTrans.Commit()

			End Using
		End Using

		Return rvwDelete

	End Function

	''' <summary>
	''' Applies the same hard-delete or soft-delete choice as the single-key method, but to a whole
	''' set of keys in one statement.
	''' </summary>
	Public Async Function DeleteProspectusListToSyncAsync(RecordInSync As Boolean, syncProspectusGuids As List(Of Guid)) As Task(Of ServerReplyContext)

		Dim rvwDelete As New ServerReplyContext
		Dim strTableName As String = "tblProspectus"
		If UseMasterDatabase Then strTableName = strTableName & "Master"

		' Builds a quoted, comma-separated key list. For two Guids a and b, the result is 'a','b'.
		' Guid text contains no quotes, so no escaping is needed.
		Dim strinList As String = ""
		For Each ODBRec In syncProspectusGuids
			If strinList <> "" Then strinList = strinList & ","
			strinList = strinList & "'" & ODBRec.ToString & "'"
		Next

		Using Srv As New DatabaseConnection
			Using SqlTrans As SqliteTransaction = Srv.Connection.BeginTransaction(True)
				If RecordInSync Then
					' An empty key list gives an empty In () clause, which SQLite accepts and
					' which matches no rows.
					Using SQLDelete As New SqliteCommand("Delete from " & strTableName & " where [Prospectus] In (" & strinList & ")", Srv.Connection, SqlTrans)
						SQLDelete.CommandType = CommandType.Text
						Try
							Await SQLDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							rvwDelete.Success = False
							rvwDelete.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							rvwDelete.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLDelete)
						End Try
					End Using
				Else
					Using SQLDelete As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [Prospectus] In (" & strinList & ")", Srv.Connection, SqlTrans)
						SQLDelete.CommandType = CommandType.Text
						Try
							Await SQLDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							rvwDelete.Success = False
							rvwDelete.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
							rvwDelete.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLDelete)
						End Try
					End Using
				End If
				SqlTrans.Commit()

			End Using
		End Using

		Return rvwDelete

	End Function

#End Region

#End Region

	' Date: 17.01.2025
	' Comments: Built automatically when adding stored procedures.

	Public Async Function SelectInappropriateServiceRequestsAsync(VenueID As Guid, LanguageCode As String) As Task(Of ServerModelListReplyContext(Of Prospectus_SelectInappropriateServiceRequestsModel))

		'Create Request String
		Dim strRequestString As String = $"VenueID={VenueID}&LanguageCode={Uri.EscapeDataString(If(LanguageCode, ""))}"
		' The venue Guid is sent as it is, while LanguageCode is escaped and Nothing becomes an
		' empty value.
		Return Await GetModelListAsync(Of Prospectus_SelectInappropriateServiceRequestsModel)("Prospectus/SelectInappropriateServiceRequests", strRequestString).ConfigureAwait(False)

	End Function

	' Date: 09.12.2024
	' Comments: Built automatically when adding stored procedures.

#Region "{ Lookup Functions }"

	''' <summary>
	''' Qualifies the key column with the active table name. When no row matches, FirstOrDefault
	''' leaves Model as Nothing while Success stays unchanged. A failed query copies the error into
	''' this reply.
	''' </summary>
	Public Async Function ProspectusLookupItemAsync(Prospectus As Guid) As Task(Of ServerLKModelReplyContext(Of LKProspectusModel))

		Dim rvwLookup As New ServerLKModelReplyContext(Of LKProspectusModel)

		Dim strTableName As String = If(UseMasterDatabase, "tblProspectusMaster", "tblProspectus")
		' The predicate is inserted as raw SQL text; the Guid's text form fills the quoted
		' literal.
		Dim rvwSelect = Await ProspectusLookupAsync(String.Format(strTableName & ".Prospectus = '{0}'", Prospectus))
		If rvwSelect.Success Then
			rvwLookup.Model = rvwSelect.ModelList.FirstOrDefault
		Else
			rvwLookup.SetError(rvwSelect.ErrorContext, "")
		End If

		Return rvwLookup

	End Function

	''' <summary>
	''' Passes a single equality predicate to ProspectusLookupAsync, and the SchoolCategory and
	''' SchoolType variants below follow the same pattern.
	''' </summary>
	Public Async Function ProspectusLookupByBusinessTypeAsync(BusinessType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusModel))
		Dim strTableName As String = If(UseMasterDatabase, "tblProspectusMaster", "tblProspectus")
		Return Await ProspectusLookupAsync($"{strTableName}.BusinessType = '{BusinessType}'")
	End Function

	Public Async Function ProspectusLookupBySchoolCategoryAsync(SchoolCategory As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusModel))
		Dim strTableName As String = If(UseMasterDatabase, "tblProspectusMaster", "tblProspectus")
		Return Await ProspectusLookupAsync($"{strTableName}.SchoolCategory = '{SchoolCategory}'")
	End Function

	Public Async Function ProspectusLookupBySchoolTypeAsync(SchoolType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusModel))
		Dim strTableName As String = If(UseMasterDatabase, "tblProspectusMaster", "tblProspectus")
		Return Await ProspectusLookupAsync($"{strTableName}.SchoolType = '{SchoolType}'")
	End Function

	''' <summary>
	''' Builds the query from LookupSQL, an optional predicate, the RecordDeleted filter and the
	''' sort order. For the predicate tblProspectus.SchoolType = 'x', the text becomes: Select *
	''' from tblProspectus where (tblProspectus.SchoolType = 'x') and tblProspectus.RecordDeleted =
	''' 0 order by tblProspectus.ProspectusDsc.
	''' </summary>
	Public Async Function ProspectusLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKProspectusModel))

		Dim rvwLookup As New ServerLKModelListReplyContext(Of LKProspectusModel)
		Dim lstLookupModels As New List(Of LKProspectusModel)

		Dim strTableName As String = "tblProspectus"
		If UseMasterDatabase Then
			strTableName = "tblProspectusMaster"
		End If

		Dim strSQL As String = ""

		' A non-empty sort order from the base class replaces the default. Because it is appended
		' directly, it has to contain its own order by keyword.
		Dim strSortOrder As String = GetLookupListSortOrder()
		If strSortOrder = "" Then
			strSortOrder = "order by " & strTableName & ".ProspectusDsc"
		End If

		strSQL = LookupSQL()
		If Predicate = "" Then
			strSQL = strSQL & " where " & strTableName & ".RecordDeleted = 0 " & strSortOrder
		Else
			' The parentheses keep a predicate that contains OR from bypassing the RecordDeleted
			' filter.
			strSQL = strSQL & " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strSortOrder
		End If

		Using Srv As New DatabaseConnection
			Using command As New SqliteCommand(strSQL, Srv.Connection)
				Try
					command.CommandType = CommandType.Text
					Using reader = Await command.ExecuteReaderAsync()
						While reader.Read()
							' Each row is mapped by ReadLookup, so a value in a Guid column that
							' does not parse is caught below as a query failure.
							lstLookupModels.Add(ReadLookup(reader))
						End While
					End Using
					' When no rows match, ModelList is an empty list and not Nothing.
					rvwLookup.ModelList = lstLookupModels
					Return rvwLookup
				Catch ex As Exception
					rvwLookup.Success = False
					rvwLookup.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
					rvwLookup.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
					Return rvwLookup
				End Try
			End Using
		End Using

	End Function

#End Region
	' Date: 09.01.2025
	' Comments: Built automatically when adding stored procedures.

	Public Async Function SelectServiceRequestParamsAsync(EntityID As Guid, ServiceTypeCategory As Integer, Language As Guid) As Task(Of ServerModelListReplyContext(Of Prospectus_SelectServiceRequestParamsModel))

		'Create Request String
		Dim strRequestString As String = $"EntityID={EntityID}&ServiceTypeCategory={ServiceTypeCategory}&Language={Language}"
		' Both Guids and the integer category are sent as their plain text forms, with no
		' escaping.
		Return Await GetModelListAsync(Of Prospectus_SelectServiceRequestParamsModel)("Prospectus/SelectServiceRequestParams", strRequestString).ConfigureAwait(False)

	End Function

	' Date: 08.01.2025
	' Comments: Built automatically when adding stored procedures.

	Public Async Function GetProspectusModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ProspectusModel))

		'Create Request String
		Dim strRequestString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		' IncludeArchive is sent as True or False. By default the call starts at offset 0 and asks
		' for up to 10000 rows.
		Return Await GetModelListAsync(Of ProspectusModel)("Prospectus/GetProspectusModelList", strRequestString).ConfigureAwait(False)

	End Function

	' Date: 12.11.2024
	' Comments: Built automatically when adding stored procedures.

	Public Async Function GetProspectusModelAsync(Prospectus As Guid) As Task(Of ServerModelReplyContext(Of ProspectusModel))

		'Create Request String
		Dim strRequestString As String = $"Prospectus={Prospectus}"
		' A single model is fetched from the bare entity route, with the key passed as a query
		' parameter.
		Return Await GetModelAsync(Of ProspectusModel)("Prospectus", strRequestString).ConfigureAwait(False)

	End Function

	' Date: 18.11.2024
	' Comments: Built automatically when adding stored procedures.

	Public Async Function GetProspectusModelListByBusinessTypeAsync(BusinessType As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusModel))

		'Create Request String
		Dim strRequestString As String = $"BusinessType={BusinessType}"
		' Follows the same route-plus-single-Guid pattern as the other GetProspectusModelListBy
		' calls.
		Return Await GetModelListAsync(Of ProspectusModel)("Prospectus/GetProspectusModelListByBusinessType", strRequestString).ConfigureAwait(False)

	End Function

	' Date: 22.11.2024
	' Comments: Built automatically when adding stored procedures.

	Public Async Function GetProspectusModelListBySchoolCategoryAsync(SchoolCategory As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusModel))

		'Create Request String
		Dim strRequestString As String = $"SchoolCategory={SchoolCategory}"
		' The SchoolCategory Guid is the only filter sent, and the server returns full
		' ProspectusModel objects.
		Return Await GetModelListAsync(Of ProspectusModel)("Prospectus/GetProspectusModelListBySchoolCategory", strRequestString).ConfigureAwait(False)

	End Function

End Class
