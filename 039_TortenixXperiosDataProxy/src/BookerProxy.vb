' BookerProxy reaches booker data in two ways: remote calls through the base proxy's
' GetModelListAsync, GetModelAsync, UpdateModelAsync and GetToSyncAsync, and a local SQLite table
' named tblBooker, or tblBookerMaster when UseMasterDatabase is set. ValidateLocalTable ensures
' that local table exists at the expected version, and the sync, delete and lookup methods all
' rely on it. The sync methods upsert key, archive flag and timestamps inside one transaction. The
' delete methods either remove rows or flag RecordDeleted. The lookup methods build a WHERE
' fragment that BookerLookupAsync appends to LookupSQL before mapping each row through ReadLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class BookerProxy
	Inherits TortenixBaseProxy
	''' <summary>
	''' Leaves every setting to the base constructor, including APIKey and the database flag.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' In this overload UseUnauthorisedAPIService defaults to True, while the Boolean-only overload
	''' below defaults it to False, so choosing an overload changes the service used.
	''' </summary>
	Public Sub New(APIKey As String,
					Optional UseMaster As Boolean = False,
					 Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets no API key, so whatever the base class holds for APIKey stays in place.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' Returns ReplyObject True when the table already existed at the expected version and False
	''' when it had to be created or rebuilt. Success is False if any step fails. Example: the
	''' stored version is 1 and the table exists, so the table is dropped, recreated, and
	''' ReplyObject is False.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		' Starts as True, meaning nothing had to change, and is only lowered to False after a
		' rebuild.
		Dim ServerReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName = "tblBooker"
		If Me.UseMasterDatabase Then TableName &= "Master"

		Using CN As New DatabaseConnection
			' The schema version this code expects; any other stored number forces a drop and
			' recreate.
			Dim objectVersionNo As Integer = 2

			Dim VersionReply = LocalDatabase.GetLocalObjectVersionNo(TableName, CN.Connection)
			If Not VersionReply.Success Then
				' Converts the failed version reply into the Boolean reply shape with ReplyObject
				' False, carrying its error across.
				ServerReply = VersionReply.AsServerObjectReplyContext(False)
				Return ServerReply
			End If

			Dim ExistsReply = LocalDatabase.TableExists(TableName, CN.Connection)
			' The existence reply is returned as is, so its error and ReplyObject reach the caller
			' unchanged.
			If Not ExistsReply.Success Then Return ExistsReply


			' Rebuilds when the version differs or the table is missing. Example: no table gives
			' Exists False, so the drop is skipped and the create runs; an existing table at
			' version 2 falls through untouched.
			If VersionReply.ReplyObject <> objectVersionNo OrElse Not ExistsReply.ReplyObject Then
				If ExistsReply.ReplyObject Then
					' The drop runs only when the table exists, because a plain DROP TABLE on a
					' missing table fails in SQLite.
					Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", CN.Connection)
					If Not DropReply.Success Then
						'Failed to drop table
						ServerReply.Success = False
						ServerReply.ErrorContext = DropReply.ErrorContext
						Return ServerReply
					End If
				End If

				'we need to create table 
				Dim CreateSQL = BookerModel.GetCreateSQLite(Me.UseMasterDatabase)
				' The statements run in order and the first failure stops the loop. No transaction
				' is opened here, so statements already run are not undone by this method.
				For Each cSQL In CreateSQL
					Dim CreateReply = LocalDatabase.ExecuteLocalSQL(cSQL, CN.Connection)
					If Not CreateReply.Success Then
						ServerReply.Success = False
						ServerReply.ErrorContext = CreateReply.ErrorContext
						Return ServerReply
					End If
				Next

				' False tells the caller the table was just created, so any rows it held before a
				' drop are gone.
				ServerReply.ReplyObject = False
			End If
		End Using


		Return ServerReply
	End Function

	''' <summary>
	''' Column names must match the select list in LookupSQL. Booker is stored as text and goes
	''' through Guid.Parse, so a non-Guid value throws. ZendevioContactID may be NULL.
	''' </summary>
	Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKBookerModel
		Return New LKBookerModel With {
	.Booker = Guid.Parse(CStr(sdr("Booker"))),
	.ContactName = sdr("ContactName"),
	.Individual = sdr("Individual"),
	.ContactCategory = sdr("ContactCategory"),
	.Title = sdr("Title"),
	.FirstName = sdr("FirstName"),
	.LastName = sdr("LastName"),
	.AddressLine1 = sdr("AddressLine1"),
	.AddressLine2 = sdr("AddressLine2"),
	.Town = sdr("Town"),
	.County = sdr("County"),
	.PostCode = sdr("PostCode"),
	.Email = sdr("Email"),
	.Mobile1 = sdr("Mobile1"),
	.LandLine1 = sdr("LandLine1"),
	.ZendevioContactID = CoreFunctions.ReadSQLiteNullable(Of Global.System.Guid)(sdr("ZendevioContactID"), "Guid"),
	.BlockAllCommunication = sdr("BlockAllCommunication"),
	.Archive = sdr("Archive")
		}
	End Function

	''' <summary>
	''' The inner join on tblContact.ContactID = Booker means a booker only appears in lookups when
	''' a matching contact row exists. The text is passed through the base TransformLookupSQL
	''' together with the master flag.
	''' </summary>
	Public Function LookupSQL() As String
		Return Me.TransformLookupSQL("select  Booker,
			ContactName,
			Individual,
			ContactCategory,
			Title,
			FirstName,
			LastName,
			AddressLine1,
			AddressLine2,
			Town,
			County,
			PostCode,
			Email,
			Mobile1,
			LandLine1,
			ZendevioContactID,
			BlockAllCommunication,
			tblBooker.Archive
			from
			tblBooker
			inner join tblContact on tblContact.ContactID=Booker
		", Me.UseMasterDatabase)
	End Function

	''' <summary>
	''' Builds a query-string predicate for the remote service; a null Town becomes empty and the
	''' value is URL-escaped, so "St Ives" is sent as "Town=St%20Ives".
	''' </summary>
	Public Async Function GetBookerModelListByTownAsync(Town As String) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))
		Dim Predicate = String.Format("Town={0}", Uri.EscapeDataString(If(Town, "")))
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelListByTown", Predicate).ConfigureAwait(False)
	End Function
	Public Async Function GetBookerModelListByEmailAsync(Email As String) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))
		Dim Predicate = String.Format("Email={0}", Uri.EscapeDataString(If(Email, "")))
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelListByEmail", Predicate).ConfigureAwait(False)
	End Function
	Public Async Function GetBookerModelListByWorkEmailAsync(WorkEmail As String) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))
		Dim Predicate = String.Format("WorkEmail={0}", Uri.EscapeDataString(If(WorkEmail, "")))
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelListByWorkEmail", Predicate).ConfigureAwait(False)
	End Function
	''' <summary>
	''' Individual is formatted by String.Format as "True" or "False" and is not escaped, while each
	''' text argument is escaped and null becomes empty.
	''' </summary>
	Public Async Function GetBookerModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))
		Dim Predicate = String.Format("Individual={0}&ContactName={1}&FirstName={2}&LastName={3}&Email={4}&FinanceEmail={5}", Individual, Uri.EscapeDataString(If(ContactName, "")), Uri.EscapeDataString(If(FirstName, "")), Uri.EscapeDataString(If(LastName, "")), Uri.EscapeDataString(If(Email, "")), Uri.EscapeDataString(If(FinanceEmail, "")))
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", Predicate).ConfigureAwait(False)
	End Function

	''' <summary>
	''' AcceptAllChanges runs only on success, so a model whose update failed keeps its change state
	''' and can be sent again.
	''' </summary>
	Public Async Function UpdateBookerModelAsync(BookerModel As BookerModel) As System.Threading.Tasks.Task(Of ServerReplyContext)
		Dim ServerReply = Await UpdateModelAsync(Of BookerModel)("Booker", BookerModel).ConfigureAwait(False)
		If ServerReply.Success = True Then
			BookerModel.AcceptAllChanges()

		End If
		Return ServerReply
	End Function
	''' <summary>
	''' Sends only added, modified or deleted models and then accepts changes on exactly those.
	''' Example: three models with one modified sends a list of one. An empty input skips the remote
	''' call and returns a fresh ServerReplyContext.
	''' </summary>
	Public Async Function UpdateBookerModelListAsync(BookerModels As List(Of BookerModel)) As System.Threading.Tasks.Task(Of ServerReplyContext)
		Dim ServerReply As ServerReplyContext
		If BookerModels.Count > 0 Then
			' Or, rather than OrElse, evaluates both flags for each model; the result is the same,
			' since the checks are plain Boolean tests.
			Dim bookerList = BookerModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
			ServerReply = Await UpdateModelListAsync(Of BookerModel)("Booker", bookerList).ConfigureAwait(False)

			If ServerReply.Success = True Then
				For Each BookerModel In bookerList
					BookerModel.AcceptAllChanges()
				Next
			End If
		Else
			ServerReply = New ServerReplyContext
		End If

		Return ServerReply
	End Function


	''' <summary>
	''' Pages through records changed since LastSyncDateTime using Offset and Take; all arguments
	''' are forwarded unchanged to the base GetToSyncAsync.
	''' </summary>
	Public Async Function GetBookerToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of BookerModel))
		Return Await GetToSyncAsync(Of BookerModel)("Booker", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Wraps the single model in a list so that single and batch writes share one upsert path and
	''' one transaction.
	''' </summary>
	Public Async Function UpdateBookerToSyncAsync(RecordInSync As Boolean, BookerModel As BookerModel) As System.Threading.Tasks.Task(Of ServerReplyContext)
		Return Await UpdateBookerListToSyncAsync(RecordInSync, New List(Of BookerModel) From {BookerModel})
	End Function
	''' <summary>
	''' For each model, a select checks whether the key already exists, then an update or an insert
	''' runs. The whole batch runs in one transaction (the True argument makes it deferred). Every
	''' failure returns before Commit, and disposing an uncommitted Microsoft.Data.Sqlite
	''' transaction rolls it back, so a failed batch leaves no partial rows.
	''' </summary>
	Public Async Function UpdateBookerListToSyncAsync(RecordInSync As Boolean, BookerModels As List(Of BookerModel)) As System.Threading.Tasks.Task(Of ServerReplyContext)

		Dim ServerReply As New ServerReplyContext
		Dim TableName = "tblBooker"
		If Me.UseMasterDatabase Then TableName &= "Master"

		Using SQLCon As New DatabaseConnection
			Using SQLTrn = SQLCon.Connection.BeginTransaction(True)
				' The three commands are built once and reused for every model; their parameters
				' are cleared at the start of each use so values from the previous model never
				' leak into the next.
				Using SQLCheckCommand As New Microsoft.Data.Sqlite.SqliteCommand("Select [Booker] from " & TableName & " where Booker = @Booker", SQLCon.Connection, SQLTrn)
					SQLCheckCommand.CommandType = CommandType.Text

					Using SQLUpdateCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set [Booker] = @Booker,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Booker]= @Booker", SQLCon.Connection, SQLTrn)
						SQLUpdateCommand.CommandType = CommandType.Text

						' New rows start with RecordDeleted 0, which is what makes them visible to
						' BookerLookupAsync.
						Using SQLInsertCommand = New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "([Booker],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Booker,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", SQLCon.Connection, SQLTrn)
							SQLInsertCommand.CommandType = CommandType.Text

							Try


								For Each Booker In BookerModels
									Dim RecordFound = False
									SQLCheckCommand.Parameters.Clear()
									' The Guid is stored as its default hyphenated text, the same
									' form that ReadLookup parses back with Guid.Parse and that
									' the lookup predicates quote.
									SQLCheckCommand.Parameters.AddWithValue("@Booker", Booker.Booker.ToString)
									Try
										Using sdr = Await SQLCheckCommand.ExecuteReaderAsync
											' The reader is drained to the end; any returned row
											' means the key exists and selects the update branch.
											Do While sdr.Read
												RecordFound = True
											Loop
										End Using
									Catch ex As System.Exception
										ServerReply.Success = False
										' Failures return at once with the error context, plus a
										' description of the failing command from
										' DocumentSQLiteCommand.
										ServerReply.ErrorContext = GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
										ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLCheckCommand)
										Return ServerReply

									End Try

									If RecordFound = True Then
										SQLUpdateCommand.Parameters.Clear()
										Try
											SQLUpdateCommand.Parameters.AddWithValue("@Booker", Booker.Booker.ToString)
											SQLUpdateCommand.Parameters.AddWithValue("@Archive", Booker.Archive)

											' In sync, ModifiedDateTime is cleared and
											' LastSyncDateTime becomes the current local time.
											' Otherwise ModifiedDateTime is set to now and the
											' model's own LastSyncDateTime is kept, which marks
											' the row as locally changed. The fixed yyyy-MM-dd
											' HH:mm:ss.fff text sorts in time order when compared
											' as strings.
											If RecordInSync Then ' we don't want to update modified date time as the data is supposed to be in sync.
												SQLUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)

												SQLUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
											Else
												SQLUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))

												SQLUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Booker.LastSyncDateTime))
											End If

											Await SQLUpdateCommand.ExecuteNonQueryAsync
										Catch ex As System.Exception
											ServerReply.Success = False
											ServerReply.ErrorContext = GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
											ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLUpdateCommand)
											Return ServerReply
										End Try

									Else
										SQLInsertCommand.Parameters.Clear()
										Try
											SQLInsertCommand.Parameters.AddWithValue("@Booker", Booker.Booker.ToString)
											SQLInsertCommand.Parameters.AddWithValue("@Archive", Booker.Archive)


											' The same timestamp rule as the update branch, so an
											' inserted row and an updated row come out in the same
											' state.
											If RecordInSync Then ' we don't want to update modified date time as the data is supposed to be in sync.
												SQLInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)

												SQLInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
											Else
												SQLInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
												SQLInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Booker.LastSyncDateTime))
											End If

											Await SQLInsertCommand.ExecuteNonQueryAsync
										Catch ex As System.Exception
											ServerReply.Success = False
											ServerReply.ErrorContext = GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
											ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLInsertCommand)
											Return ServerReply
										End Try
									End If

								Next
							Catch ex As Exception
								' Catches anything raised outside the inner handlers, such as an
								' iteration or parameter failure. It reports the connection string
								' instead of a command description.
								ServerReply.Success = False
								ServerReply.ErrorContext = GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
								ServerReply.ErrorContext.AdditionalInformation = "Connection String : " & SQLCon.Connection.ConnectionString
								Return ServerReply
							End Try
							' Reached only when every model succeeded, so the batch is committed
							' all at once.
							SQLTrn.Commit()
						End Using
					End Using
				End Using
			End Using
		End Using
		Return ServerReply
	End Function

	''' <summary>
	''' When RecordInSync is set, the row is physically deleted. Otherwise RecordDeleted is set to
	''' 1, which keeps the row but hides it from BookerLookupAsync. Errors are caught into the reply
	''' rather than thrown.
	''' </summary>
	Public Async Function DeleteBookerToSyncAsync(RecordInSync As Boolean, Booker As Guid) As Task(Of ServerReplyContext)
		Dim ServerReply As New ServerReplyContext
		Dim TableName = "tblBooker"
		If Me.UseMasterDatabase Then TableName &= "Master"
		Using SQLCon As New DatabaseConnection
			Using SQLTrn = SQLCon.Connection.BeginTransaction(True)
				'Hard deleting the record from the local database
				If RecordInSync Then
					'Record Deleted from Main DB as Data is in sync.
					Using Command As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [Booker] = @Booker", SQLCon.Connection, SQLTrn)
						Command.CommandType = CommandType.Text
						Try
							Command.Parameters.AddWithValue("@Booker", Booker.ToString)
							Await Command.ExecuteNonQueryAsync
						Catch ex As System.Exception
							ServerReply.Success = False
							ServerReply.ErrorContext = GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
							ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
						End Try
					End Using
				Else
					Using Command As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Booker] = @Booker", SQLCon.Connection, SQLTrn)
						Command.CommandType = CommandType.Text
						Try
							Command.Parameters.AddWithValue("@Booker", Booker.ToString)
							Await Command.ExecuteNonQueryAsync
						Catch ex As System.Exception
							ServerReply.Success = False
							ServerReply.ErrorContext = GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
							ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
						End Try
					End Using
				End If

				SQLTrn.Commit()
			End Using
		End Using

		Return ServerReply
	End Function

	''' <summary>
	''' The same two delete modes as DeleteBookerToSyncAsync, applied to many keys in one statement
	''' through an IN list.
	''' </summary>
	Public Async Function DeleteBookerListToSyncAsync(RecordInSync As Boolean, syncBookerGuids As List(Of Guid)) As Task(Of ServerReplyContext)

		Dim ServerReply As New ServerReplyContext
		Dim TableName = "tblBooker"
		If Me.UseMasterDatabase Then TableName &= "Master"
		Dim ValueStr = ""
		' Each key is quoted and joined with commas, so keys A and B give 'A','B'. Guid text holds
		' only hex digits and hyphens, so no quote escaping is needed.
		For Each Booker In syncBookerGuids
			If ValueStr <> "" Then ValueStr &= ","
			ValueStr &= "'" & Booker.ToString & "'"
		Next

		Using SQLCon As New DatabaseConnection
			Using SQLTrn = SQLCon.Connection.BeginTransaction(True)
				'Hard deleting the record from the local database
				If RecordInSync Then
					'Record Deleted from Main DB as Data is in sync.
					Using Command As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [Booker] In (" & ValueStr & ")", SQLCon.Connection, SQLTrn)
						Command.CommandType = CommandType.Text
						Try
							Await Command.ExecuteNonQueryAsync
						Catch ex As System.Exception
							ServerReply.Success = False
							ServerReply.ErrorContext = GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
							ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
						End Try
					End Using
				Else
					Using Command As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Booker] In (" & ValueStr & ")", SQLCon.Connection, SQLTrn)
						Command.CommandType = CommandType.Text
						Try
							Await Command.ExecuteNonQueryAsync
						Catch ex As System.Exception
							ServerReply.Success = False
							ServerReply.ErrorContext = GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
							ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
						End Try
					End Using
				End If

				SQLTrn.Commit()
			End Using
		End Using

		Return ServerReply
	End Function

	''' <summary>
	''' Runs LookupSQL against the local database, adds the RecordDeleted = 0 filter and the sort
	''' order, and maps each row through ReadLookup. The caller's predicate is wrapped in
	''' parentheses, so a predicate such as "a OR b" still stays under the RecordDeleted filter.
	''' </summary>
	Public Async Function BookerLookupAsync(Optional Predicate As String = "") As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim ServerReply As New ServerLKModelListReplyContext(Of LKBookerModel)
		Dim Results As New List(Of LKBookerModel)
		Dim TableName = "tblBooker"
		If Me.UseMasterDatabase Then TableName &= "Master"
		Dim SQLSelect = ""

		' The base class supplies the sort clause; when it is empty, results are ordered by the
		' table's Archive column in ascending order.
		Dim LookupOrder = Me.GetLookupListSortOrder
		If LookupOrder = "" Then
			LookupOrder &= "order by " & TableName & ".Archive"
		End If

		SQLSelect = Me.LookupSQL
		If Predicate = "" Then
			SQLSelect &= " where " & TableName & ".RecordDeleted = 0 " & LookupOrder
		Else
			SQLSelect &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & LookupOrder
		End If

		Using SQLCon As New DatabaseConnection
			Using Command As New Microsoft.Data.Sqlite.SqliteCommand(SQLSelect, SQLCon.Connection)
				Try
					Command.CommandType = CommandType.Text
					Using sdr = Await Command.ExecuteReaderAsync

						Do While sdr.Read
							' A row that ReadLookup cannot map, such as a non-Guid Booker, throws
							' into the catch. Because ModelList is assigned only after the loop, a
							' failure returns no partial list.
							Results.Add(ReadLookup(sdr))
						Loop
					End Using
					ServerReply.ModelList = Results
				Catch ex As System.Exception
					ServerReply.Success = False
					ServerReply.ErrorContext = GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
					ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
				End Try
			End Using
		End Using

		Return ServerReply
	End Function
	''' <summary>
	''' Returns the first matching lookup, or Nothing when no row matches, and copies the error
	''' through SetError when the lookup fails.
	''' </summary>
	Public Async Function BookerLookupItemAsync(Booker As Guid) As System.Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKBookerModel))
		Dim ServerReply As New ServerLKModelReplyContext(Of LKBookerModel)
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")
		' The Booker column is qualified with the table name because the query also joins
		' tblContact.
		Dim LookupReply = Await BookerLookupAsync(TableName & ".Booker = '" & Booker.ToString & "'")
		If LookupReply.Success Then
			ServerReply.Model = LookupReply.ModelList.FirstOrDefault
		Else
			ServerReply.SetError(LookupReply.ErrorContext, "")
		End If
		Return ServerReply
	End Function
	Public Async Function BookerLookupByBookerAsync(Booker As Guid) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")

		Return Await BookerLookupAsync(TableName & ".Booker = '" & Booker.ToString & "'")
	End Function
	Public Async Function BookerLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")

		' Single quotes in text arguments are doubled so the value stays one SQL string literal;
		' for example, O'Neil becomes 'O''Neil'.
		Return Await BookerLookupAsync("ContactName = '" & Replace(ContactName, "'", "''") & "' And ContactID = '" & ContactID.ToString & "'")
	End Function
	Public Async Function BookerLookupByLastNameContactIDAsync(LastName As String, ContactID As Guid) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")

		Return Await BookerLookupAsync("LastName = '" & Replace(LastName, "'", "''") & "' And ContactID = '" & ContactID.ToString & "'")
	End Function
	Public Async Function BookerLookupByPostCodeAsync(PostCode As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")
		Return Await BookerLookupAsync("PostCode = '" & Replace(PostCode, "'", "''") & "'")
	End Function
	Public Async Function BookerLookupByZendevioContactIDAsync(ZendevioContactID As Guid) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")
		' A Guid's text needs no quote doubling, so it is embedded directly between quotes.
		Return Await BookerLookupAsync("ZendevioContactID = '" & ZendevioContactID.ToString & "'")
	End Function

	Public Async Function BookerLookupByTownAsync(Town As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")
		Return Await BookerLookupAsync("Town = '" & Replace(Town, "'", "''") & "'")
	End Function
	Public Async Function BookerLookupByEmailAsync(Email As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")
		Return Await BookerLookupAsync("Email = '" & Replace(Email, "'", "''") & "'")
	End Function
	Public Async Function BookerLookupByWorkEmailAsync(WorkEmail As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")
		Return Await BookerLookupAsync("WorkEmail = '" & Replace(WorkEmail, "'", "''") & "'")
	End Function
	''' <summary>
	''' All six conditions must match exactly and are joined with And; each text value has its
	''' quotes doubled, as in the other lookups.
	''' </summary>
	Public Async Function BookerLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
		Dim TableName = If(Me.UseMasterDatabase, "tblBookerMaster", "tblBooker")
		' Individual is stored as 0 or 1, so it is compared as a number.
		Return Await BookerLookupAsync("Individual = " & If(Individual, 1, 0) & " And ContactName = '" & Replace(ContactName, "'", "''") & "' And FirstName = '" & Replace(FirstName, "'", "''") & "' And LastName = '" & Replace(LastName, "'", "''") & "' And Email = '" & Replace(Email, "'", "''") & "' And FinanceEmail = '" & Replace(FinanceEmail, "'", "''") & "'")
	End Function

	''' <summary>
	''' With the defaults, the predicate is IncludeArchive=False&amp;Offset=0&amp;Take=10000, so a
	''' single call returns at most 10000 models.
	''' </summary>
	Public Async Function GetBookerModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))

		Dim Predicate = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelList", Predicate).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Fetches one model from the base "Booker" route. The Guid is formatted in its default
	''' hyphenated form, which needs no URL escaping.
	''' </summary>
	Public Async Function GetBookerModelAsync(Booker As System.Guid, IncludeContact As Boolean) As System.Threading.Tasks.Task(Of ServerModelReplyContext(Of BookerModel))

		Dim Predicate = String.Format("Booker={0}&IncludeContact={1}", Booker, IncludeContact)
		Return Await GetModelAsync(Of BookerModel)("Booker", Predicate).ConfigureAwait(False)
	End Function
	Public Async Function GetBookerModelListByBookerAsync(Booker As System.Guid) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))

		Dim Predicate = String.Format("Booker={0}", Booker)
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelListByBooker", Predicate).ConfigureAwait(False)
	End Function
	Public Async Function GetBookerModelListByContactNameContactIDAsync(ContactName As String, ContactID As System.Guid) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))

		' Only ContactName is escaped; the ContactID Guid is inserted as its default text.
		Dim Predicate = String.Format("ContactName={0}&ContactID={1}", Uri.EscapeDataString(If(ContactName, "")), ContactID)
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelListByContactNameContactID", Predicate).ConfigureAwait(False)
	End Function
	Public Async Function GetBookerModelListByLastNameContactIDAsync(LastName As String, ContactID As System.Guid) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))

		Dim Predicate = String.Format("LastName={0}&ContactID={1}", Uri.EscapeDataString(If(LastName, "")), ContactID)
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelListByLastNameContactID", Predicate).ConfigureAwait(False)
	End Function
	Public Async Function GetBookerModelListByPostCodeAsync(PostCode As String) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))

		Dim Predicate = String.Format("PostCode={0}", Uri.EscapeDataString(If(PostCode, "")))
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelListByPostCode", Predicate).ConfigureAwait(False)
	End Function

	''' <summary>
	''' The Guid predicate needs no escaping and is passed to the matching remote list route.
	''' </summary>
	Public Async Function GetBookerModelListByZendevioContactIDAsync(ZendevioContactID As System.Guid) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of BookerModel))

		Dim Predicate = String.Format("ZendevioContactID={0}", ZendevioContactID)
		Return Await GetModelListAsync(Of BookerModel)("Booker/GetBookerModelListByZendevioContactID", Predicate).ConfigureAwait(False)
	End Function

End Class
