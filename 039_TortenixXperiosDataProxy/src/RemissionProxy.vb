' Keeps a local SQLite copy of remission records and forwards remission reads and writes to a
' remote service through the inherited helpers. The local table is tblRemission, or
' tblRemissionMaster when UseMasterDatabase is set, and each method works that name out again from
' the flag. ValidateLocalTable builds or rebuilds the table at the expected version, and the other
' local methods query that table. The sync methods upsert or delete rows inside one SQLite
' transaction per call. The lookup methods turn rows into LKRemissionModel objects through
' ReadLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Threading.Tasks
Imports System.Web
Imports Microsoft.VisualBasic.FileIO
Imports System.Linq
Imports Newtonsoft.Json

Public Class RemissionProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base class
	''' gives them.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Here UseUnauthorisedAPIService defaults to True, while the Boolean-only overload below
	''' defaults it to False.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)

		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey

	End Sub

	''' <summary>
	''' Sets no APIKey, so any key comes from the base class.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)

		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster

	End Sub

#Region "Check for Table Existence"

	''' <summary>
	''' Returns ReplyObject True when the table already exists at the expected version. Returns
	''' False after it has dropped and recreated the table, and a failed reply on any database
	''' error. For example, if the table exists with stored version 0, it is dropped, the create
	''' scripts run and the result is False.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

		Dim reply As New ServerObjectReplyContext(Of Boolean)
		reply.ReplyObject = True

#Region "Get Table Name"
		Dim TableName As String = "tblRemission"
		If UseMasterDatabase Then TableName &= "Master"
#End Region

#Region "Check Table Existence and Create if Necessary"
		Using dbc As New DatabaseConnection
			' Raising this number makes the next call drop and rebuild any existing table, because
			' its stored version will no longer match.
			Dim objectVersionNo As Integer = 1 '// The Object Version Number
			' This reply carries the stored object version number, not existence. A failure is
			' turned into a Boolean reply holding False.
			Dim tableExistsReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, dbc.Connection)
			If Not tableExistsReply.Success Then
				Return tableExistsReply.AsServerObjectReplyContext(Of Boolean)(False)
			End If
			' This reply carries whether the table exists, and drives the drop step below.
			Dim createTableReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, dbc.Connection)
			If Not createTableReply.Success Then Return createTableReply

			' The table is rebuilt when its version differs or when it is missing. If both checks
			' pass, ReplyObject stays True.
			If (tableExistsReply.ReplyObject <> objectVersionNo) OrElse (Not createTableReply.ReplyObject) Then

				' The drop runs only when the table exists, because a plain SQLite DROP TABLE
				' errors on a missing table.
				If createTableReply.ReplyObject Then
					Dim DropTableReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {tableName}", dbc.Connection)
					If Not DropTableReply.Success Then
						reply.Success = False
						reply.ErrorContext = DropTableReply.ErrorContext
						Return reply
					End If
				End If

				' The scripts get the same flag that chose the table name, and they run in list
				' order. The first failing script stops the rebuild and returns its error.
				Dim CreateScripts As List(Of String) = RemissionModel.GetCreateSQLite(UseMasterDatabase)
				For Each Script In CreateScripts
					Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(Script, dbc.Connection)
					If Not CreateReply.Success Then
						reply.Success = False
						reply.ErrorContext = CreateReply.ErrorContext
						Return reply
					End If
				Next
				' False tells the caller the table was just created, so any earlier local rows
				' were dropped with it.
				reply.ReplyObject = False
			End If
		End Using
#End Region

		Return reply

	End Function

#End Region

#Region "Select Lookup SQLite"
	''' <summary>
	''' Maps the reader's current row. Remission is stored as text and parsed with Guid.Parse.
	''' Funding and ServiceType may be null, so they go through ReadSQLiteNullable. The other
	''' columns are converted by late binding, so every named column must be present in the row, as
	''' the Select * in LookupSQL provides.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKRemissionModel

		Return New LKRemissionModel With {
			.Remission = Guid.Parse(sdr!Remission),
			.RemissionDsc = sdr!RemissionDsc,
			.RemissionFullDsc = sdr!RemissionFullDsc,
			.RemissionType = sdr!RemissionType,
			.RemissionValue = sdr!RemissionValue,
			.AvailableOnline = sdr!AvailableOnline,
			.AvailableForSchoolsPortal = sdr!AvailableForSchoolsPortal,
			.RequestEvidence = sdr!RequestEvidence,
			.Funding = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr!Funding, "Guid"),
			.ServiceTypeCategoryGroup = sdr!ServiceTypeCategoryGroup,
			.ServiceType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr!ServiceType, "Guid"),
			.FromSchoolYear = sdr!FromSchoolYear,
			.ToSchoolYear = sdr!ToSchoolYear,
			.Archive = sdr!Archive
		}

	End Function
	''' <summary>
	''' Gives only the unfiltered select. RemissionLookupAsync appends the where clause and the sort
	''' order.
	''' </summary>
	Public Function LookupSQL() As String

		Dim TableName As String = "tblRemission"
		If UseMasterDatabase Then TableName &= "Master"

		Return $"Select * from {TableName}"

	End Function
#End Region

#Region "Update Synchronised Status"

	''' <summary>
	''' Wraps the single model in a list so it takes the same transactional upsert path as a batch.
	''' </summary>
	Public Async Function UpdateRemissionToSyncAsync(RecordInSync As Boolean, RemissionModel As RemissionModel) As Task(Of ServerReplyContext)
		Return Await Me.UpdateRemissionListToSyncAsync(RecordInSync, New List(Of RemissionModel) From {RemissionModel})
	End Function

	''' <summary>
	''' Upserts each model in turn. A key lookup decides between update and insert, and the whole
	''' batch shares one transaction that is committed only at the end. An empty list commits
	''' nothing and returns the new reply unchanged.
	''' </summary>
	Public Async Function UpdateRemissionListToSyncAsync(RecordInSync As Boolean, RemissionModels As List(Of RemissionModel)) As Task(Of ServerReplyContext)

		Dim reply As New ServerReplyContext
		Dim TableName As String = "tblRemission"
		If UseMasterDatabase Then TableName &= "Master"

		Using dbc As New DatabaseConnection
			' In Microsoft.Data.Sqlite the True argument asks for a deferred transaction, so locks
			' are taken when the first statement runs.
			Using tran As SqliteTransaction = dbc.Connection.BeginTransaction(True)
				' The three commands are built once and reused for every model. That is why each
				' use clears and re-adds its parameters.
				Dim checkCommand As New SqliteCommand($"Select [Remission] from {TableName} where Remission = @Remission", dbc.Connection, tran)
				checkCommand.CommandType = Data.CommandType.Text
				' RecordDeleted is not in this SET list, so updating a soft-deleted row leaves it
				' flagged as deleted.
				Dim updateCommand As New SqliteCommand($"Update {TableName} Set [Remission] = @Remission,[RemissionDsc] = @RemissionDsc,[RemissionFullDsc] = @RemissionFullDsc,[RemissionType] = @RemissionType,[RemissionValue] = @RemissionValue,[AvailableOnline] = @AvailableOnline,[AvailableForSchoolsPortal] = @AvailableForSchoolsPortal,[RequestEvidence] = @RequestEvidence,[Funding] = @Funding,[ServiceTypeCategoryGroup] = @ServiceTypeCategoryGroup,[ServiceType] = @ServiceType,[FromSchoolYear] = @FromSchoolYear,[ToSchoolYear] = @ToSchoolYear,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Remission]= @Remission", dbc.Connection, tran)
				updateCommand.CommandType = Data.CommandType.Text
				' New rows always start with RecordDeleted = 0, which makes them visible to
				' RemissionLookupAsync.
				Dim insertCommand As New SqliteCommand($"Insert into {TableName}([Remission],[RemissionDsc],[RemissionFullDsc],[RemissionType],[RemissionValue],[AvailableOnline],[AvailableForSchoolsPortal],[RequestEvidence],[Funding],[ServiceTypeCategoryGroup],[ServiceType],[FromSchoolYear],[ToSchoolYear],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Remission,@RemissionDsc,@RemissionFullDsc,@RemissionType,@RemissionValue,@AvailableOnline,@AvailableForSchoolsPortal,@RequestEvidence,@Funding,@ServiceTypeCategoryGroup,@ServiceType,@FromSchoolYear,@ToSchoolYear,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, tran)
				insertCommand.CommandType = Data.CommandType.Text
				Try
					For Each RemissionModel In RemissionModels

						Dim RecordFound As Boolean = False

						checkCommand.Parameters.Clear()
						' Keys are bound as Guid.ToString text, the same form used on insert, so
						' the text comparison finds existing rows.
						checkCommand.Parameters.AddWithValue("@Remission", RemissionModel.Remission.ToString)
						Try
							Using sdr As SqliteDataReader = Await checkCommand.ExecuteReaderAsync
								' Any returned row counts as a match. The loop only drains the
								' reader.
								While sdr.Read
									RecordFound = True
								End While
							End Using
						Catch ex As Exception
							reply.Success = False
							reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(checkCommand)
							Return reply
						End Try

						If RecordFound Then

							'--------------------------------------------------------------------------------------------
							' Update Record
							'--------------------------------------------------------------------------------------------
							updateCommand.Parameters.Clear()

							Try
								updateCommand.Parameters.AddWithValue("@Remission", RemissionModel.Remission.ToString)
								updateCommand.Parameters.AddWithValue("@RemissionDsc", RemissionModel.RemissionDsc)
								updateCommand.Parameters.AddWithValue("@RemissionFullDsc", RemissionModel.RemissionFullDsc)
								updateCommand.Parameters.AddWithValue("@RemissionType", RemissionModel.RemissionType)
								updateCommand.Parameters.AddWithValue("@RemissionValue", RemissionModel.RemissionValue)
								updateCommand.Parameters.AddWithValue("@AvailableOnline", RemissionModel.AvailableOnline)
								updateCommand.Parameters.AddWithValue("@AvailableForSchoolsPortal", RemissionModel.AvailableForSchoolsPortal)
								updateCommand.Parameters.AddWithValue("@RequestEvidence", RemissionModel.RequestEvidence)
								updateCommand.Parameters.AddWithValue("@Funding", CoreFunctions.SetSQLiteNullable(RemissionModel.Funding, "Guid"))
								updateCommand.Parameters.AddWithValue("@ServiceTypeCategoryGroup", RemissionModel.ServiceTypeCategoryGroup)
								updateCommand.Parameters.AddWithValue("@ServiceType", CoreFunctions.SetSQLiteNullable(RemissionModel.ServiceType, "Guid"))
								updateCommand.Parameters.AddWithValue("@FromSchoolYear", RemissionModel.FromSchoolYear)
								updateCommand.Parameters.AddWithValue("@ToSchoolYear", RemissionModel.ToSchoolYear)
								updateCommand.Parameters.AddWithValue("@Archive", RemissionModel.Archive)
								' When RecordInSync is set, ModifiedDateTime is cleared and
								' LastSyncDateTime set to now. Otherwise ModifiedDateTime is set
								' to now and the model's own LastSyncDateTime is kept. Both are
								' written as fixed-width yyyy-MM-dd HH:mm:ss.fff text, which sorts
								' in time order as plain strings.
								If RecordInSync Then
									updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									updateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									updateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
									updateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{RemissionModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If

								Await updateCommand.ExecuteNonQueryAsync
							Catch ex As Exception
								reply.Success = False
								reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCommand)
								Return reply
							End Try

						Else

							'--------------------------------------------------------------------------------------------
							' Insert Record
							'--------------------------------------------------------------------------------------------
							Try
								insertCommand.Parameters.Clear()

								insertCommand.Parameters.AddWithValue("@Remission", RemissionModel.Remission.ToString)
								insertCommand.Parameters.AddWithValue("@RemissionDsc", RemissionModel.RemissionDsc)
								insertCommand.Parameters.AddWithValue("@RemissionFullDsc", RemissionModel.RemissionFullDsc)
								insertCommand.Parameters.AddWithValue("@RemissionType", RemissionModel.RemissionType)
								insertCommand.Parameters.AddWithValue("@RemissionValue", RemissionModel.RemissionValue)
								insertCommand.Parameters.AddWithValue("@AvailableOnline", RemissionModel.AvailableOnline)
								insertCommand.Parameters.AddWithValue("@AvailableForSchoolsPortal", RemissionModel.AvailableForSchoolsPortal)
								insertCommand.Parameters.AddWithValue("@RequestEvidence", RemissionModel.RequestEvidence)
								insertCommand.Parameters.AddWithValue("@Funding", CoreFunctions.SetSQLiteNullable(RemissionModel.Funding, "Guid"))
								insertCommand.Parameters.AddWithValue("@ServiceTypeCategoryGroup", RemissionModel.ServiceTypeCategoryGroup)
								insertCommand.Parameters.AddWithValue("@ServiceType", CoreFunctions.SetSQLiteNullable(RemissionModel.ServiceType, "Guid"))
								insertCommand.Parameters.AddWithValue("@FromSchoolYear", RemissionModel.FromSchoolYear)
								insertCommand.Parameters.AddWithValue("@ToSchoolYear", RemissionModel.ToSchoolYear)
								insertCommand.Parameters.AddWithValue("@Archive", RemissionModel.Archive)
								' The timestamps follow the same RecordInSync rule as the update
								' branch above.
								If RecordInSync Then
									insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									insertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									insertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
									insertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{RemissionModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If

								Await insertCommand.ExecuteNonQueryAsync
							Catch ex As Exception
								reply.Success = False
								reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertCommand)
								' An insert failure returns before tran.Commit, so rows written
								' before the failing record are rolled back.
								Return reply
							End Try

						End If

					Next
				Catch ex As Exception
					' Catches errors raised outside the per-command handlers. It attaches the
					' connection string rather than a command description.
					reply.Success = False
					reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					reply.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
					Return reply
				End Try
				' Reached only when every model has been written. Each failing path returns
				' earlier, and the transaction is disposed uncommitted.
				tran.Commit()
			End Using
		End Using

		Return reply

	End Function

	''' <summary>
	''' When RecordInSync is set the row is physically deleted. Otherwise it is flagged
	''' RecordDeleted = 1, which keeps the row but hides it from RemissionLookupAsync.
	''' </summary>
	Public Async Function DeleteRemissionToSyncAsync(RecordInSync As Boolean, Remission As Guid) As Task(Of ServerReplyContext)

		Dim reply As New ServerReplyContext
		Dim TableName As String = "tblRemission"
		If UseMasterDatabase Then TableName &= "Master"

		Using dbc As New DatabaseConnection
			Using tran As SqliteTransaction = dbc.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using deleteCommand As New SqliteCommand($"Delete from {TableName} where [Remission] = @Remission", dbc.Connection, tran)
						deleteCommand.CommandType = Data.CommandType.Text
						Try
							deleteCommand.Parameters.AddWithValue("@Remission", Remission.ToString)
							Await deleteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							reply.Success = False
							reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCommand)
						End Try
					End Using
				Else
					Using deleteCommand As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [Remission] = @Remission", dbc.Connection, tran)
						deleteCommand.CommandType = Data.CommandType.Text
						Try
							deleteCommand.Parameters.AddWithValue("@Remission", Remission.ToString)
							Await deleteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							reply.Success = False
							reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCommand)
						End Try
					End Using
				End If
				' Commit is reached whether or not the command failed, so the outcome is carried
				' only by reply.Success.
				tran.Commit()
			End Using
		End Using

		Return reply

	End Function

	''' <summary>
	''' Same delete rules as the single-key version, applied to every key in one statement.
	''' </summary>
	Public Async Function DeleteRemissionListToSyncAsync(RecordInSync As Boolean, syncRemissionGuids As List(Of Guid)) As Task(Of ServerReplyContext)

		Dim reply As New ServerReplyContext
		Dim TableName As String = "tblRemission"
		If UseMasterDatabase Then TableName &= "Master"

		' Builds a quoted, comma-separated list from Guid.ToString, the same text form used when
		' rows are written. For example, two keys give '<first>','<second>'.
		Dim IDs As String = ""
		For Each gd In syncRemissionGuids
			If IDs <> "" Then IDs &= ","
			IDs &= "'" & gd.ToString & "'"
		Next

		Using dbc As New DatabaseConnection
			Using tran As SqliteTransaction = dbc.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using deleteCommand As New SqliteCommand($"Delete from {TableName} where [Remission] In ({IDs})", dbc.Connection, tran)
						deleteCommand.CommandType = Data.CommandType.Text
						Try
							Await deleteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							reply.Success = False
							reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCommand)
						End Try
					End Using
				Else
					Using deleteCommand As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [Remission] In ({IDs})", dbc.Connection, tran)
						deleteCommand.CommandType = Data.CommandType.Text
						Try
							Await deleteCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							reply.Success = False
							reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCommand)
						End Try
					End Using
				End If
				' As with the single-key delete, commit runs either way and reply.Success reports
				' any failure.
				tran.Commit()
			End Using
		End Using

		Return reply

	End Function

#End Region

	''' <summary>
	''' Predicate is raw SQL, put in parentheses and ANDed with the RecordDeleted = 0 filter. With
	''' an empty predicate and no configured sort on tblRemission, the SQL becomes "Select * from
	''' tblRemission where tblRemission.RecordDeleted = 0 order by tblRemission.RemissionDsc".
	''' </summary>
	Public Async Function RemissionLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKRemissionModel))

		Dim reply As New ServerLKModelListReplyContext(Of LKRemissionModel)

		Dim ModelList As New List(Of LKRemissionModel)

		Dim SQL As String = ""

		Dim TableName As String = "tblRemission"
		If UseMasterDatabase Then TableName &= "Master"


		SQL = ""

		' A sort order from GetLookupListSortOrder wins. The RemissionDsc order applies only when
		' that returns an empty string.
		Dim SortOrder As String = GetLookupListSortOrder()
		If SortOrder = "" Then SortOrder = $"order by {TableName}.RemissionDsc"
		SQL = LookupSQL()

		If Predicate = "" Then
			SQL &= $" where {TableName}.RecordDeleted = 0 {SortOrder}"
		Else
			SQL &= $" where ({Predicate}) and {TableName}.RecordDeleted = 0 {SortOrder}"
		End If


		Using dbc As New DatabaseConnection
			Using cmd As New SqliteCommand(SQL, dbc.Connection)
				Try
					cmd.CommandType = Data.CommandType.Text
					Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
						While sdr.Read
							ModelList.Add(ReadLookup(sdr))
						End While
					End Using
					' The list may be empty. That still counts as a success reply.
					reply.ModelList = ModelList
					Return reply
				Catch ex As Exception
					reply.Success = False
					reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
					Return reply
				End Try
			End Using
		End Using

	End Function

	''' <summary>
	''' A missing or soft-deleted key leaves Model as Nothing in a reply that is still successful.
	''' Only query errors are copied across through SetError.
	''' </summary>
	Public Async Function RemissionLookupItemAsync(Remission As Guid) As Task(Of ServerLKModelReplyContext(Of LKRemissionModel))

		Dim reply As New ServerLKModelReplyContext(Of LKRemissionModel)
		' The predicate is qualified with the table name, so it must match the name
		' RemissionLookupAsync selects from.
		Dim TableName As String = If(Me.UseMasterDatabase, "tblRemissionMaster", "tblRemission")

		Dim replyList As ServerLKModelListReplyContext(Of LKRemissionModel) = Await RemissionLookupAsync($"{TableName}.Remission = '{Remission.ToString}'")

		If replyList.Success Then
			reply.Model = replyList.ModelList.FirstOrDefault
		Else
			reply.SetError(replyList.ErrorContext, "")
		End If

		Return reply

	End Function

	''' <summary>
	''' Filters on the stored Funding text, and returns the shared lookup reply as it is.
	''' </summary>
	Public Async Function RemissionLookupByFundingAsync(Funding As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRemissionModel))

		Dim TableName As String = If(Me.UseMasterDatabase, "tblRemissionMaster", "tblRemission")

		Dim replyList As ServerLKModelListReplyContext(Of LKRemissionModel) = Await RemissionLookupAsync($"{TableName}.Funding = '{Funding.ToString}'")

		Return replyList

	End Function

	''' <summary>
	''' Filters on the stored ServiceType text, and returns the shared lookup reply as it is.
	''' </summary>
	Public Async Function RemissionLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRemissionModel))

		Dim TableName As String = If(Me.UseMasterDatabase, "tblRemissionMaster", "tblRemission")

		Dim replyList As ServerLKModelListReplyContext(Of LKRemissionModel) = Await RemissionLookupAsync($"{TableName}.ServiceType = '{ServiceType.ToString}'")

		Return replyList

	End Function

	''' <summary>
	''' Calls the remote service rather than the local table. With the defaults the query becomes
	''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
	''' </summary>
	Public Async Function GetRemissionModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of RemissionModel))

		' Set Parameters
		Dim Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

		Return Await GetModelListAsync(Of RemissionModel)("Remission/GetRemissionModelList", Params).ConfigureAwait(False)

	End Function

	Public Async Function GetRemissionModelAsync(Remission As Guid) As Task(Of ServerModelReplyContext(Of RemissionModel))

		' Set Parameters
		Dim Params As String = $"Remission={Remission}"
		' The single-model read uses the bare "Remission" route, unlike the named list routes.
		Return Await GetModelAsync(Of RemissionModel)("Remission", Params).ConfigureAwait(False)

	End Function

	Public Async Function GetRemissionModelListByFundingAsync(Funding As Guid) As Task(Of ServerModelListReplyContext(Of RemissionModel))

		' Set Parameters
		Dim Params As String = $"Funding={Funding}"
		Return Await GetModelListAsync(Of RemissionModel)("Remission/GetRemissionModelListByFunding", Params).ConfigureAwait(False)

	End Function

	Public Async Function GetRemissionModelListByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of RemissionModel))

		' Set Parameters
		Dim Params As String = $"ServiceType={ServiceType}"
		Return Await GetModelListAsync(Of RemissionModel)("Remission/GetRemissionModelListByServiceType", Params).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Changes are accepted only after the service reports success, so a failed send leaves the
	''' model marked as changed.
	''' </summary>
	Public Async Function UpdateRemissionModelAsync(RemissionModel As RemissionModel) As Task(Of ServerReplyContext)

		Dim reply As ServerReplyContext = Await UpdateModelAsync(Of RemissionModel)("Remission", RemissionModel).ConfigureAwait(False)
		If reply.Success Then RemissionModel.AcceptAllChanges()
		Return reply

	End Function

	''' <summary>
	''' Only added, modified or deleted models are sent, and only those have their changes accepted
	''' on success. An empty input returns a new reply without calling the service. A non-empty list
	''' of unchanged models still makes the call with an empty list.
	''' </summary>
	Public Async Function UpdateRemissionModelListAsync(RemissionModels As List(Of RemissionModel)) As Task(Of ServerReplyContext)

		If RemissionModels.Count > 0 Then
			Dim sendModels As List(Of RemissionModel) = RemissionModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of RemissionModel)("Remission", sendModels).ConfigureAwait(False)
			If reply.Success Then
				For Each m In sendModels
					m.AcceptAllChanges()
				Next
			End If
			Return reply
		Else
			Return New ServerReplyContext
		End If

	End Function

	''' <summary>
	''' Passes the sync window, paging, customer, owner and split mode through unchanged to the
	''' generic sync read under the "Remission" name.
	''' </summary>
	Public Async Function GetRemissionToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of RemissionModel))

		Return Await GetToSyncAsync(Of RemissionModel)("Remission", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

	End Function

End Class
