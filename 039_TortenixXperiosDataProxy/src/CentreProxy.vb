' Gives access to centre records in two ways: remote calls that turn arguments into a query string
' for the inherited API helpers, and a local SQLite table named tblCentre, or tblCentreMaster when
' UseMasterDatabase is set. ValidateLocalTable checks that local table against a version number
' and drops and rebuilds it when the number differs, which prepares the table the other local
' methods read and write. The sync methods write server rows into that table, and RecordInSync
' decides whether each row is stamped as matching the server or as changed locally. Every local
' lookup goes through CentreLookupAsync, which joins centres to contacts and hides rows flagged
' RecordDeleted.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Reflection
Imports System.Net.Mail
Imports System.Net.Http
Imports System.Net.Http.Headers

Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models

''' <summary>
''' The API and SQLite helpers come from TortenixBaseProxy. Each local method works out the table
''' name again from UseMasterDatabase, so changing that flag between calls switches the table it
''' touches.
''' </summary>
Public Class CentreProxy

	Inherits TortenixBaseProxy

#Region "Constructors"

	''' <summary>
	''' Leaves APIKey and both flags at whatever the base class sets.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload,
	''' so the overload chosen decides that flag's value when the argument is left out.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets no APIKey, unlike the overload above.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

#End Region

#Region "Local Database Functions"

	''' <summary>
	''' ReplyObject is True when the table already exists at VERSION_NO, and False when it had to be
	''' created or rebuilt. If the stored version is 1 and the table exists, the table is dropped,
	''' the create statements run, and False is returned. If the stored version is 2 but the table
	''' is missing, the drop is skipped and the table is created, again returning False. Any failing
	''' step sets Success to False and copies that step's ErrorContext.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

		Dim testTable As String = "tblCentre"
		' Changing this value makes every existing local table mismatch, so the next call drops
		' and recreates it and loses the rows it held.
		Const VERSION_NO As Integer = 2

		Dim returnContext As New ServerObjectReplyContext(Of Boolean) With {
		  .ReplyObject = True
		}

		' The same suffix rule is used throughout, so the master flag must match the one the table
		' was built with.
		If UseMasterDatabase Then testTable &= "Master"

		Using DatabaseConnection = New DatabaseConnection()

			' The version is read before the existence check, and a failed read is returned as a
			' Boolean reply with value False.
			Dim versionNoContext As ServerObjectReplyContext(Of Integer) = GetLocalObjectVersionNo(testTable, DatabaseConnection.Connection)

			If Not versionNoContext.Success Then
				Return versionNoContext.AsServerObjectReplyContext(Of Boolean)(False)
			End If

			Dim tableExistsContext As ServerObjectReplyContext(Of Boolean) = TableExists(testTable, DatabaseConnection.Connection)

			If Not tableExistsContext.Success Then
				Return tableExistsContext
			End If

			' Both conditions are needed: a matching version number for a table that no longer
			' exists still falls through to the create step.
			If versionNoContext.ReplyObject = VERSION_NO AndAlso tableExistsContext.ReplyObject Then
				Return returnContext
			End If

			' The drop is issued only for an existing table, because a plain DROP TABLE in SQLite
			' fails when the table is absent.
			If tableExistsContext.ReplyObject Then
				' Different version no so drop and re-create
				Dim returnDropTable As ServerReplyContext = ExecuteLocalSQL("Drop table " & testTable & "", DatabaseConnection.Connection)
				If Not returnDropTable.Success Then
					returnContext.Success = False
					returnContext.ErrorContext = returnDropTable.ErrorContext
					Return returnContext
				End If
			End If

			' The statements run in list order and stop at the first failure; there is no
			' transaction here, so statements that already ran stay applied.
			Dim createStatements As List(Of String) = CentreModel.GetCreateSQLite(UseMasterDatabase)

			For Each createStatement In createStatements
				Dim returnCreate As ServerReplyContext = ExecuteLocalSQL(createStatement, DatabaseConnection.Connection)
				If Not returnCreate.Success Then
					returnContext.Success = False
					returnContext.ErrorContext = returnCreate.ErrorContext
					Return returnContext
				End If
			Next

			' False tells the caller that the table was created or rebuilt in this call rather
			' than found ready.
			returnContext.ReplyObject = False
		End Using
		Return returnContext
	End Function

#End Region

#Region "Drop Down List Ups"

	''' <summary>
	''' Column names must match the select list in LookupSQL. If CentreID does not parse as a Guid,
	''' Guid.Parse throws, and CentreLookupAsync's catch turns that into an error reply. Area and
	''' Manager go through ReadSQLiteNullable so a stored null becomes an empty nullable. The other
	''' columns are assigned straight from the reader.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKCentreModel
		Return New LKCentreModel() With {
				.CentreID = Guid.Parse(sdr("CentreID")),
				.ContactName = sdr("ContactName"),
				.Area = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Area"), "Guid"),
				.Manager = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Manager"), "Guid"),
				.Email = sdr("Email"),
				.WorkEmail = sdr("WorkEmail"),
				.Mobile1 = sdr("Mobile1"),
				.AddressLine1 = sdr("AddressLine1"),
				.AddressLine2 = sdr("AddressLine2"),
				.Town = sdr("Town"),
				.County = sdr("County"),
				.PostCode = sdr("PostCode"),
				.Archive = sdr("Archive")
		}
	End Function

	''' <summary>
	''' Because of the inner join on ContactID = CentreID, a centre with no contact row carrying the
	''' same ID is never returned. Archive is qualified so its value comes from the centre table.
	''' The text and UseMasterDatabase are passed to TransformLookupSQL before use.
	''' </summary>
	Public Function LookupSQL() As String
		Return TransformLookupSQL("select	CentreID,
			ContactName,
			Area,
			Manager,
			Email,
			WorkEmail,
			Mobile1,
			AddressLine1,
			AddressLine2,
			Town,
			County,
			PostCode,
			tblCentre.Archive
			from
			tblCentre
			inner join tblContact on tblContact.ContactID=CentreID
		", UseMasterDatabase)
	End Function


#End Region

#Region "List Ups"

	''' <summary>
	''' Text arguments pass through Uri.EscapeDataString after Nothing is turned into an empty
	''' string, so "a b" is sent as "a%20b". The Guid and the mask are inserted with their default
	''' text form.
	''' </summary>
	Public Async Function GetCentreModelListByLastNameContactIDAsync(LastName As String, ContactID As Guid, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
		Dim APIPredicate As String = $"LastName={Uri.EscapeDataString(If(LastName, ""))}&ContactID={ContactID}&CentreDependantsMask={CentreDependantsMask}"
		Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByLastNameContactID", APIPredicate).ConfigureAwait(False)
	End Function

	''' <summary>
	''' PostCode is escaped the same way, so a space inside a postcode becomes %20 instead of
	''' splitting the query string.
	''' </summary>
	Public Async Function GetCentreModelListByPostCodeAsync(PostCode As String, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
		Dim APIPredicate As String = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}&CentreDependantsMask={CentreDependantsMask}"
		Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByPostCode", APIPredicate).ConfigureAwait(False)
	End Function

    ''' <summary>
    ''' No escaping is applied because the default text of a Guid or an Integer has no characters
    ''' that are reserved in a query string.
    ''' </summary>
    Public Async Function GetCentreModelListByZendevioContactIDAsync(ZendevioContactID As Guid, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim APIPredicate As String = $"ZendevioContactID={ZendevioContactID}&CentreDependantsMask={CentreDependantsMask}"
        Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByZendevioContactID", APIPredicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Town is escaped, so a value with "&amp;" or "=" cannot add extra query parameters.
    ''' </summary>
    Public Async Function GetCentreModelListByTownAsync(Town As String, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim APIPredicate As String = $"Town={Uri.EscapeDataString(If(Town, ""))}&CentreDependantsMask={CentreDependantsMask}"
        Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByTown", APIPredicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Email is escaped, so characters such as "+" and "@" reach the API encoded.
    ''' </summary>
    Public Async Function GetCentreModelListByEmailAsync(Email As String, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim APIPredicate As String = $"Email={Uri.EscapeDataString(If(Email, ""))}&CentreDependantsMask={CentreDependantsMask}"
        Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByEmail", APIPredicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same escaping rule as the Email call, applied to the WorkEmail field.
    ''' </summary>
    Public Async Function GetCentreModelListByWorkEmailAsync(WorkEmail As String, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim APIPredicate As String = $"WorkEmail={Uri.EscapeDataString(If(WorkEmail, ""))}&CentreDependantsMask={CentreDependantsMask}"
        Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByWorkEmail", APIPredicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Individual is interpolated as "True" or "False" here, whereas the local lookup with the same
    ''' criteria compares it as 1 or 0. The five text fields are each escaped, with Nothing sent as
    ''' an empty value.
    ''' </summary>
    Public Async Function GetCentreModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim APIPredicate As String = $"Individual={Individual}&ContactName={Uri.EscapeDataString(If(ContactName, ""))}&FirstName={Uri.EscapeDataString(If(FirstName, ""))}&LastName={Uri.EscapeDataString(If(LastName, ""))}&Email={Uri.EscapeDataString(If(Email, ""))}&FinanceEmail={Uri.EscapeDataString(If(FinanceEmail, ""))}&CentreDependantsMask={CentreDependantsMask}"
        Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", APIPredicate).ConfigureAwait(False)
    End Function

#End Region

#Region "Update Changes"
	''' <summary>
	''' AcceptAllChanges runs only after a successful update, so a failed call leaves the model's
	''' change tracking intact and the same model can be sent again.
	''' </summary>
	Public Async Function UpdateCentreModelAsync(CentreModel As CentreModel) As Task(Of ServerReplyContext)
		Dim returnContext As ServerReplyContext = Await UpdateModelAsync("Centre", CentreModel).ConfigureAwait(False)

		If returnContext.Success Then
			CentreModel.AcceptAllChanges()
		End If

		Return returnContext
	End Function

    ''' <summary>
    ''' An empty input list returns a new ServerReplyContext without any API call. A non-empty list
    ''' with no pending changes still calls UpdateModelListAsync with an empty list. Only the models
    ''' that were sent have their changes accepted.
    ''' </summary>
    Public Async Function UpdateCentreModelListAsync(CentreModels As List(Of CentreModel)) As Task(Of ServerReplyContext)

		If CentreModels.Count > 0 Then

			' The non-short-circuit Or evaluates both checks for each model; a model is kept if it
			' is added, modified or deleted.
			Dim changes As List(Of CentreModel) = CentreModels.Where(Function(m As CentreModel) m.IsAddedOrModified() Or m.IsDeleted()).ToList()

			Dim returnContext As ServerReplyContext = Await UpdateModelListAsync("Centre", changes).ConfigureAwait(False)

			If returnContext.Success Then
				For Each centre In changes
					centre.AcceptAllChanges()
				Next
			End If

			Return returnContext
		End If

		Return New ServerReplyContext()
	End Function
#End Region

#Region "Sync Changes"

	''' <summary>
	''' Offset and Take page through rows changed since LastSyncDateTime; all filtering and
	''' splitting happens in the inherited GetToSyncAsync.
	''' </summary>
	Public Async Function GetCentreToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of CentreModel))
		Return Await GetToSyncAsync(Of CentreModel)("Centre", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

    ''' <summary>
    ''' Wraps the single model in a list so it follows the same upsert-and-commit path as a batch.
    ''' </summary>
    Public Async Function UpdateCentreToSyncAsync(RecordInSync As Boolean, CentreModel As CentreModel) As Task(Of ServerReplyContext)
        Return Await UpdateCentreListToSyncAsync(RecordInSync, New List(Of CentreModel) From {CentreModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction: an existence check picks
    ''' UPDATE or INSERT. Only CentreID, Area, Manager, Prospectus, Archive and the two timestamps
    ''' are written. The first failure returns at once, before Commit, so nothing from the call is
    ''' committed.
    ''' </summary>
    Public Async Function UpdateCentreListToSyncAsync(RecordInSync As Boolean, CentreModels As List(Of CentreModel)) As Task(Of ServerReplyContext)

		Dim returnContext As New ServerReplyContext

		Dim tableName As String = "tblCentre"

		If UseMasterDatabase Then tableName &= "Master"

		Using DatabaseConnection = New DatabaseConnection

			' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so the
			' write lock is taken at the first write. Every row in the list shares this one
			' commit.
			Using tranasction As SqliteTransaction = DatabaseConnection.Connection.BeginTransaction(True)

			' The three commands are built once and reused for every model; only their parameters
			' change per row.
			Using checkID As SqliteCommand = New SqliteCommand("Select [CentreID] from " & tableName & " where CentreID = @CentreID", DatabaseConnection.Connection, tranasction)

				checkID.CommandType = CommandType.Text

				' The update leaves RecordDeleted untouched, so a row already flagged as deleted
				' stays hidden from lookups after being updated.
				Using updateCommand = New SqliteCommand("Update " & tableName & " Set [CentreID] = @CentreID,[Area] = @Area,[Manager] = @Manager,[Prospectus] = @Prospectus,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CentreID]= @CentreID", DatabaseConnection.Connection, tranasction)

					updateCommand.CommandType = CommandType.Text

					' New rows always start with RecordDeleted set to 0.
					Using insertCommand = New SqliteCommand("Insert into " & tableName & "([CentreID],[Area],[Manager],[Prospectus],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CentreID,@Area,@Manager,@Prospectus,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DatabaseConnection.Connection, tranasction)

						insertCommand.CommandType = CommandType.Text

						Try

							For Each centre In CentreModels

								Dim recordExists As Boolean = False

								' Parameters are cleared on each pass so the next row binds its
								' own value instead of adding a second parameter with the same
								' name.
								checkID.Parameters.Clear()

								checkID.Parameters.AddWithValue("@CentreID", centre.CentreID.ToString())

								Try
									Using sdr = Await checkID.ExecuteReaderAsync().ConfigureAwait(False)

										' Any returned row marks the ID as present; the count does
										' not matter.
										While sdr.Read()
											recordExists = True
										End While

									End Using

								Catch ex As Exception

									returnContext.Success = False
									returnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
									returnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(checkID)

									Return returnContext

								End Try


								If recordExists Then
									updateCommand.Parameters.Clear()

									Try

										updateCommand.Parameters.AddWithValue("@CentreID", centre.CentreID.ToString())
										' SetSQLiteNullable converts an empty nullable Guid into a
										' database null before binding.
										updateCommand.Parameters.AddWithValue("@Area", CoreFunctions.SetSQLiteNullable(centre.Area, "Guid"))
										updateCommand.Parameters.AddWithValue("@Manager", CoreFunctions.SetSQLiteNullable(centre.Manager, "Guid"))
										updateCommand.Parameters.AddWithValue("@Prospectus", CoreFunctions.SetSQLiteNullable(centre.Prospectus, "Guid"))
										updateCommand.Parameters.AddWithValue("@Archive", centre.Archive)

										' When RecordInSync is True, ModifiedDateTime is cleared
										' and LastSyncDateTime is set to now, marking the row as
										' matching the server. When it is False, ModifiedDateTime
										' is set to now and the model's own LastSyncDateTime is
										' kept, marking a local change. Both use local time as
										' text in yyyy-MM-dd HH:mm:ss.fff form, so string order
										' follows time order.
										If RecordInSync Then
											updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
											updateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
										Else
											updateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
											updateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{centre.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
										End If

										Await updateCommand.ExecuteNonQueryAsync().ConfigureAwait(False)

									Catch ex As Exception

										returnContext.Success = False
										returnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
										returnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCommand)

										' Returning here skips Commit, so the Using blocks dispose
										' the transaction with none of this call's rows committed.
										Return returnContext

									End Try
								Else
									Try

										insertCommand.Parameters.Clear()
										insertCommand.Parameters.AddWithValue("@CentreID", centre.CentreID.ToString())
										insertCommand.Parameters.AddWithValue("@Area", CoreFunctions.SetSQLiteNullable(centre.Area, "Guid"))
										insertCommand.Parameters.AddWithValue("@Manager", CoreFunctions.SetSQLiteNullable(centre.Manager, "Guid"))
										insertCommand.Parameters.AddWithValue("@Prospectus", CoreFunctions.SetSQLiteNullable(centre.Prospectus, "Guid"))
										insertCommand.Parameters.AddWithValue("@Archive", centre.Archive)

										If RecordInSync Then
											insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
											insertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
										Else
											insertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
											insertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{centre.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
										End If

										Await insertCommand.ExecuteNonQueryAsync().ConfigureAwait(False)

									Catch ex As Exception

										returnContext.Success = False
										returnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
										returnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertCommand)

										Return returnContext

									End Try
								End If
							Next
						Catch ex As Exception

							' Catches failures outside the per-command handlers, such as binding
							' the checkID parameter or iterating the list, and records the
							' connection string in place of a command dump.
							returnContext.Success = False
							returnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
							returnContext.ErrorContext.AdditionalInformation = "Connection String : " & DatabaseConnection.Connection.ConnectionString

							Return returnContext

						End Try

						' Commit is reached only after every model has been checked and written.
						tranasction.Commit()

					End Using
				End Using
			End Using
			End Using
		End Using

		Return returnContext

	End Function

	''' <summary>
	''' When RecordInSync is True the row is removed outright. Otherwise it is kept with
	''' RecordDeleted set to 1, which CentreLookupAsync filters out. A missing CentreID affects no
	''' rows and is not reported as an error.
	''' </summary>
	Public Async Function DeleteCentreToSyncAsync(RecordInSync As Boolean, CentreID As Guid) As Task(Of ServerReplyContext)

		Dim returnContext As New ServerReplyContext

		Dim tableName As String = "tblCentre"

		If UseMasterDatabase Then tableName &= "Master"

		Using DatabaseConnection = New DatabaseConnection

			Using tranasction As SqliteTransaction = DatabaseConnection.Connection.BeginTransaction(True)

				If RecordInSync Then

					Using deleteCommand = New SqliteCommand("Delete from " & tableName & " where [CentreID] = @CentreID", DatabaseConnection.Connection, tranasction)

						deleteCommand.CommandType = CommandType.Text

						Try
							' The ID is bound as the Guid's text form, the same form the upsert
							' stores.
							deleteCommand.Parameters.AddWithValue("@CentreID", CentreID.ToString())

							Await deleteCommand.ExecuteNonQueryAsync()

						Catch ex As Exception

							returnContext.Success = False
							returnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
							returnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCommand)

						End Try
					End Using

				Else

					' This is a soft delete: the row and its other columns stay, and only the flag
					' changes.
					Using updateCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [CentreID] = @CentreID", DatabaseConnection.Connection, tranasction)

						updateCommand.CommandType = CommandType.Text

						Try
							updateCommand.Parameters.AddWithValue("@CentreID", CentreID.ToString())

							Await updateCommand.ExecuteNonQueryAsync()

						Catch ex As Exception

							returnContext.Success = False
							returnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
							returnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCommand)

						End Try
					End Using
				End If

				tranasction.Commit()

			End Using

		End Using

		Return returnContext

	End Function

	''' <summary>
	''' Applies the single-ID delete rule to many IDs in one statement. The IDs are joined into a
	''' quoted list such as '&lt;guid1&gt;','&lt;guid2&gt;' and placed inside IN (...).
	''' </summary>
	Public Async Function DeleteCentreListToSyncAsync(RecordInSync As Boolean, syncCentreIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

		Dim returnContext As New ServerReplyContext

		Dim tableName As String = "tblCentre"

		If UseMasterDatabase Then tableName &= "Master"

		Dim syncCentreIDs As String = ""

		' A comma is added before every ID except the first. A Guid's text holds only hex digits
		' and hyphens, so quoting it is enough to inline it.
		For Each syncCentreIDGuid In syncCentreIDGuids
			If syncCentreIDs <> "" Then syncCentreIDs += ","
			syncCentreIDs += "'" & syncCentreIDGuid.ToString() & "'"
		Next

		Using DatabaseConnection = New DatabaseConnection

			Dim tranasction As SqliteTransaction = DatabaseConnection.Connection.BeginTransaction(True)

			If RecordInSync Then

				' Removes every listed row in one statement when they already match the server.
				Using deleteCommand = New SqliteCommand("Delete from " & tableName & " where [CentreID] In (" & syncCentreIDs & ")", DatabaseConnection.Connection, tranasction)

					Try
						deleteCommand.CommandType = CommandType.Text

						Await deleteCommand.ExecuteNonQueryAsync().ConfigureAwait(False)

					Catch ex As Exception

						returnContext.Success = False
						returnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
						returnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCommand)

					End Try
				End Using

			Else

				' Flags every listed row as deleted in one statement, keeping the rows in the
				' table.
				Using updateCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [CentreID] In (" & syncCentreIDs & ")", DatabaseConnection.Connection, tranasction)

					Try
						updateCommand.CommandType = CommandType.Text

						Await updateCommand.ExecuteNonQueryAsync().ConfigureAwait(False)

					Catch ex As Exception

						returnContext.Success = False
						returnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
						returnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCommand)

					End Try
				End Using
			End If

			tranasction.Commit()

		End Using

		Return returnContext

	End Function


#End Region

#Region "Lookups"

	''' <summary>
	''' Doubles each single quote so the value can sit inside a quoted SQL literal: it's becomes
	''' it''s. Nothing becomes an empty string.
	''' </summary>
	Private Shared Function EscapeSQLiteText(Value As String) As String
		Return If(Value, "").Replace("'", "''")
	End Function

	''' <summary>
	''' Runs LookupSQL with an optional Predicate, always adding the RecordDeleted = 0 filter and an
	''' order clause. The result is one LKCentreModel per row, built by ReadLookup. ModelList is set
	''' only when every row is read without an exception; otherwise Success is False and the command
	''' text is stored in the error.
	''' </summary>
	Public Async Function CentreLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))

		Dim returnContext As New ServerLKModelListReplyContext(Of LKCentreModel)
		Dim returnList As New List(Of LKCentreModel)

		Dim SQLCommand As String

		Dim tableName As String = "tblCentre"

		If UseMasterDatabase Then tableName &= "Master"

		SQLCommand = ""

		' GetLookupListSortOrder supplies the order clause; when it returns an empty string,
		' results are sorted by Area.
		Dim Order As String = GetLookupListSortOrder()

		If Order = "" Then Order = $"order by {tableName}.Area"

		SQLCommand = LookupSQL()

		' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
		' RecordDeleted filter.
		If Predicate = "" Then
			SQLCommand &= $" where {tableName}.RecordDeleted = 0 {Order}"
		Else
			SQLCommand &= $" where ({Predicate}) and {tableName}.RecordDeleted = 0 {Order}"
		End If

		Using DatabaseConnection = New DatabaseConnection()

			Using lookupCommand As New SqliteCommand(SQLCommand, DatabaseConnection.Connection)

				Try

					lookupCommand.CommandType = CommandType.Text

					Using sdr = Await lookupCommand.ExecuteReaderAsync()

						While sdr.Read()
							' Each row goes through ReadLookup, so a row with an unparsable
							' CentreID aborts the whole lookup through the catch below.
							returnList.Add(ReadLookup(sdr))
						End While

					End Using

					returnContext.ModelList = returnList

				Catch ex As Exception

					returnContext.Success = False
					returnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					returnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lookupCommand)

				End Try
			End Using

		End Using

		Return returnContext

	End Function

	''' <summary>
	''' Gives Model the first match, or Nothing when no row matches, which still counts as success.
	''' A failed list lookup passes its ErrorContext on through SetError.
	''' </summary>
	Public Async Function CentreLookupItemAsync(CentreID As Guid) As Task(Of ServerLKModelReplyContext(Of LKCentreModel))
		Dim returnContext As New ServerLKModelReplyContext(Of LKCentreModel)
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		' The interpolation fills in tableName first and turns {{0}} into {0}, which String.Format
		' then replaces. A centre ID therefore yields tblCentre.CentreID = '<guid text>', or
		' tblCentreMaster.CentreID = ... in master mode.
		Dim Predicate As String = String.Format($"{tableName}.CentreID = '{{0}}'", CentreID)
		Dim listReturnContext As ServerLKModelListReplyContext(Of LKCentreModel) = Await CentreLookupAsync(Predicate)

		If listReturnContext.Success Then
			' More than one match is not treated as an error; only the first row in sort order is
			' kept.
			returnContext.Model = listReturnContext.ModelList.FirstOrDefault()
		Else
			returnContext.SetError(listReturnContext.ErrorContext, "")
		End If

		Return returnContext
	End Function

	''' <summary>
	''' Same two-step formatting as above, filtering on the Area column with the Guid's text.
	''' </summary>
	Public Async Function CentreLookupByAreaAsync(Area As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		Dim Predicate As String = String.Format($"{tableName}.Area = '{{0}}'", Area)
		Return Await CentreLookupAsync(Predicate)
	End Function

	''' <summary>
	''' Returns a list rather than a single item, so callers see an empty list when the ID is
	''' absent.
	''' </summary>
	Public Async Function CentreLookupByCentreIDAsync(CentreID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		Dim Predicate As String = String.Format($"{tableName}.CentreID = '{{0}}'", CentreID)
		Return Await CentreLookupAsync(Predicate)
	End Function

	''' <summary>
	''' Filters on Manager using the Guid's text form in quotes.
	''' </summary>
	Public Async Function CentreLookupByManagerAsync(Manager As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		Dim Predicate As String = String.Format($"{tableName}.Manager = '{{0}}'", Manager)
		Return Await CentreLookupAsync(Predicate)
	End Function

	''' <summary>
	''' Prospectus is not in the lookup select list, but it can still be filtered on here.
	''' </summary>
	Public Async Function CentreLookupByProspectusAsync(Prospectus As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		Dim Predicate As String = String.Format($"{tableName}.Prospectus = '{{0}}'", Prospectus)
		Return Await CentreLookupAsync(Predicate)
	End Function

	''' <summary>
	''' The column names are unqualified and are resolved through the join in LookupSQL; ContactName
	''' is escaped, while ContactID is a Guid inserted as is.
	''' </summary>
	Public Async Function CentreLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		Dim Predicate As String = String.Format($"ContactName = '{{0}}' And ContactID = '{{1}}'", EscapeSQLiteText(ContactName), ContactID)
		Return Await CentreLookupAsync(Predicate)
	End Function

	Public Async Function CentreLookupByLastNameContactIDAsync(LastName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		' LastName is escaped with EscapeSQLiteText before being placed in quotes.
		Dim Predicate As String = String.Format($"LastName = '{{0}}' And ContactID = '{{1}}'", EscapeSQLiteText(LastName), ContactID)
		Return Await CentreLookupAsync(Predicate)
	End Function

	Public Async Function CentreLookupByPostCodeAsync(PostCode As String) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		' An exact, quoted match on the escaped postcode; the comparison is SQLite's default text
		' comparison.
		Dim Predicate As String = String.Format($"PostCode = '{{0}}'", EscapeSQLiteText(PostCode))
		Return Await CentreLookupAsync(Predicate)
	End Function

	Public Async Function CentreLookupByZendevioContactIDAsync(ZendevioContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		' The Guid is inlined directly, because its text needs no escaping.
		Dim Predicate As String = String.Format($"ZendevioContactID = '{{0}}'", ZendevioContactID)
		Return Await CentreLookupAsync(Predicate)
	End Function

	Public Async Function CentreLookupByTownAsync(Town As String) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		' Town is escaped so a quote inside the name does not end the SQL literal early.
		Dim Predicate As String = String.Format($"Town = '{{0}}'", EscapeSQLiteText(Town))
		Return Await CentreLookupAsync(Predicate)
	End Function

	Public Async Function CentreLookupByEmailAsync(Email As String) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		' Exact match on the escaped Email value.
		Dim Predicate As String = String.Format($"Email = '{{0}}'", EscapeSQLiteText(Email))
		Return Await CentreLookupAsync(Predicate)
	End Function

	Public Async Function CentreLookupByWorkEmailAsync(WorkEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
		Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
		' Exact match on the escaped WorkEmail value.
		Dim Predicate As String = String.Format($"WorkEmail = '{{0}}'", EscapeSQLiteText(WorkEmail))
		Return Await CentreLookupAsync(Predicate)
	End Function

    Public Async Function CentreLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))
        Dim tableName As String = If(UseMasterDatabase, "tblCentreMaster", "tblCentre")
        ' Individual is stored as 0 or 1, so it is compared as a number.
        Dim Predicate As String = String.Format($"Individual = {{0}} And ContactName = '{{1}}' And FirstName = '{{2}}' And LastName = '{{3}}' And Email = '{{4}}' And FinanceEmail = '{{5}}'", If(Individual, 1, 0), EscapeSQLiteText(ContactName), EscapeSQLiteText(FirstName), EscapeSQLiteText(LastName), EscapeSQLiteText(Email), EscapeSQLiteText(FinanceEmail))
        Return Await CentreLookupAsync(Predicate)
    End Function

#End Region

#Region "Data Object Call Backs"
	''' <summary>
	''' Without arguments, this requests the first 10000 rows with archived centres left out; Offset
	''' and Take page through larger sets.
	''' </summary>
	Public Async Function GetCentreModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of CentreModel))
		Dim APIPredicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelList", APIPredicate).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Uses GetModelAsync on the plain "Centre" endpoint, so the reply holds a single model rather
	''' than a list.
	''' </summary>
	Public Async Function GetCentreModelAsync(CentreID As Guid, CentreDependantsMask As Integer, IncludeContact As Boolean) As Task(Of ServerModelReplyContext(Of CentreModel))
		Dim APIPredicate As String = $"CentreID={CentreID}&CentreDependantsMask={CentreDependantsMask}&IncludeContact={IncludeContact}"
		Return Await Me.GetModelAsync(Of CentreModel)("Centre", APIPredicate).ConfigureAwait(False)
	End Function

    ''' <summary>
    ''' The Area Guid is sent in its default text form together with the dependants mask.
    ''' </summary>
    Public Async Function GetCentreModelListByAreaAsync(Area As Guid, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim APIPredicate As String = $"Area={Area}&CentreDependantsMask={CentreDependantsMask}"
        Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByArea", APIPredicate).ConfigureAwait(False)
    End Function

	''' <summary>
	''' Returns a list, even though at most one centre is expected per ID.
	''' </summary>
	Public Async Function GetCentreModelListByCentreIDAsync(CentreID As Guid, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim APIPredicate As String = $"CentreID={CentreID}&CentreDependantsMask={CentreDependantsMask}"
        Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByCentreID", APIPredicate).ConfigureAwait(False)
	End Function

    ''' <summary>
    ''' Same pattern as the Area call, keyed on Manager.
    ''' </summary>
    Public Async Function GetCentreModelListByManagerAsync(Manager As Guid, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim APIPredicate As String = $"Manager={Manager}&CentreDependantsMask={CentreDependantsMask}"
        Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByManager", APIPredicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same pattern, keyed on Prospectus.
    ''' </summary>
    Public Async Function GetCentreModelListByProspectusAsync(Prospectus As Guid, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim APIPredicate As String = $"Prospectus={Prospectus}&CentreDependantsMask={CentreDependantsMask}"
        Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByProspectus", APIPredicate).ConfigureAwait(False)
    End Function

	''' <summary>
	''' ContactName is escaped for the query string, with Nothing sent as an empty value; ContactID
	''' is sent as its Guid text.
	''' </summary>
	Public Async Function GetCentreModelListByContactNameContactIDAsync(ContactName As String, ContactID As Guid, CentreDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of CentreModel))
		Dim APIPredicate As String = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}&CentreDependantsMask={CentreDependantsMask}"
		Return Await Me.GetModelListAsync(Of CentreModel)("Centre/GetCentreModelListByContactNameContactID", APIPredicate).ConfigureAwait(False)
	End Function

#End Region

End Class
