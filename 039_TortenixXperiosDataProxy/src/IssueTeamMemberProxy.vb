' Keeps issue team member rows in a local SQLite table and reaches the same records through a
' remote API. Every local method picks tblIssueTeamMember, or tblIssueTeamMemberMaster when
' UseMasterDatabase is set, so one proxy instance always works against one table.
' ValidateLocalTable builds or rebuilds that table, and the local write, delete and lookup methods
' run their SQL against it. Sync writes stamp ModifiedDateTime and LastSyncDateTime to record
' whether a row matches the server, and lookups join contacts and hide soft-deleted rows. The
' remote methods pass a controller route and a query string to base-class helpers.
Imports System.Data
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy.ProxyHelper
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ModelHelper
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class IssueTeamMemberProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Leaves the API key, database choice and service choice at whatever the base class sets.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload,
	''' so the overload a caller picks changes which API service is used when the argument is
	''' omitted.
	''' </summary>
	Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' No API key is set, so any remote call relies on whatever key the base class already holds.
	''' </summary>
	Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' Success with ReplyObject True means the table existed at the expected version and was left
	''' alone. False means it was just created, empty. For example, a stored version of 0 with the
	''' table present leads to a drop and re-create, then False.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim rv = New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}
		Dim TableName = "tblIssueTeamMember"
		If (UseMasterDatabase = True) Then
			TableName = TableName + "Master"
		End If
		Using con = New DatabaseConnection
			' Raising this number makes every local copy drop and rebuild the table on its next
			' check, which discards all local rows.
			Dim ExpectedVersion = 1
			Dim rcVersion = LocalDatabase.GetLocalObjectVersionNo(TableName,con.Connection)
			If Not (rcVersion.Success) Then
				rv = rcVersion.AsServerObjectReplyContext(Of Boolean)(False)
				Return rv
			End If
			Dim rcExists = LocalDatabase.TableExists(TableName,con.Connection)
			If Not (rcExists.Success) Then
				rv = rcExists
				Return rv
			End If
			' A rebuild is triggered by a version mismatch, by a missing table, or by both.
			If rcVersion.ReplyObject <> ExpectedVersion OrElse Not rcExists.ReplyObject Then
				' The drop runs only when the table exists, because dropping a table that is not
				' there would fail and stop the rebuild.
				If rcExists.ReplyObject Then
					Dim rsDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "",con.Connection )
					If Not rsDrop.Success Then
						rv.Success = False
						rv.ErrorContext = rsDrop.ErrorContext
						Return rv
					End If
				End If
                ' GetCreateSQLite can return several statements. They run in order on the same
                ' connection, and the first failure returns at once with that error.
                Dim sqlStatements = IssueTeamMemberModel.GetCreateSQLite(UseMasterDatabase)
				For Each sql As String In sqlStatements
					Dim rsCreate = LocalDatabase.ExecuteLocalSQL(sql, con.Connection)
					If Not rsCreate.Success Then
						rv.Success = False
						rv.ErrorContext = rsCreate.ErrorContext
						Return rv
					End If
				Next
				' False tells the caller that the table is new and empty, so a full load may be
				' needed.
				rv.ReplyObject = False
			End If
		End Using
		Return rv
	End Function

	''' <summary>
	''' Maps the current row of a LookupSQL query, so the column names here must match that select
	''' list. The three key columns are stored as text and parsed with Guid.Parse, which throws on a
	''' malformed value.
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKIssueTeamMemberModel
		Dim Model = New LKIssueTeamMemberModel() With {
			.IssueTeamMember = Guid.Parse(sdr("IssueTeamMember")) ,
			.IssueTeam = Guid.Parse(sdr("IssueTeam")) ,
			.UserID = Guid.Parse(sdr("UserID")) ,
			.FirstName = sdr("FirstName") ,
			.LastName = sdr("LastName") 
		}
		Return Model
	End Function

	''' <summary>
	''' The inner join on ContactID=UserID leaves out members whose user has no row in tblContact.
	''' The query has no where or order clause, because the lookup methods append their own; the
	''' unsuffixed table name is handed to TransformLookupSQL together with UseMasterDatabase.
	''' </summary>
	Public Function LookupSQL() As String
        Dim sql = "select IssueTeamMember,
			IssueTeam,
			UserID,
			FirstName,
			LastName
			from tblIssueTeamMember
			inner join tblContact on ContactID=UserID
		"

		Return TransformLookupSQL(sql, UseMasterDatabase)
	End Function

	''' <summary>
	''' Wraps the single model in a one-item list, so single and batch saves share one code path and
	''' one transaction.
	''' </summary>
	Public Async Function UpdateIssueTeamMemberToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueTeamMemberModel As IssueTeamMemberModel) As Task(Of ServerReplyContext)
		Return Await UpdateIssueTeamMemberListToSyncAsync(RecordInSync, New List(Of IssueTeamMemberModel) From {IssueTeamMemberModel})
	End Function

	''' <summary>
	''' Inserts or updates each model by key. RecordInSync True marks a row as matching the server:
	''' ModifiedDateTime becomes null and LastSyncDateTime becomes now. False marks a pending local
	''' edit: ModifiedDateTime becomes now and the model's own LastSyncDateTime is kept. An empty
	''' list runs no statements and commits an empty transaction.
	''' </summary>
	Public Async Function UpdateIssueTeamMemberListToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueTeamMemberModels As List(Of IssueTeamMemberModel)) As Task(Of ServerReplyContext)
		Dim sqlInsertCount As SqliteCommand
		Dim sqlUpdate As SqliteCommand
		Dim sqlInsert As SqliteCommand
		Dim rv = New ServerReplyContext

		Dim TableName = "tblIssueTeamMember"
		If (UseMasterDatabase = True) Then
			TableName = TableName + "Master"
		End If
		Using cn As New DatabaseConnection
			' One transaction covers the whole list. A failed existence check, update or insert
			' returns before Commit, and disposing the transaction then discards the whole batch.
			Using cmd = cn.Connection.BeginTransaction(True)

				'Count SQL Command
				sqlInsertCount = New SqliteCommand("Select [IssueTeamMember] from " + TableName + " where IssueTeamMember = @IssueTeamMember", cn.Connection, cmd)
				' The three commands are built once and reused for every model, so their
				' parameters are cleared on each pass before values are added.
				sqlInsertCount.CommandType = CommandType.Text

				'Update SQL Command
				sqlUpdate = New SqliteCommand("Update " + TableName + " Set [IssueTeamMember] = @IssueTeamMember,[IssueTeam] = @IssueTeam,[UserID] = @UserID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueTeamMember]= @IssueTeamMember", cn.Connection, cmd)
				' The update leaves RecordDeleted unchanged, so a soft-deleted row stays hidden
				' from lookups even after it is saved again.
				sqlUpdate.CommandType = CommandType.Text

				'Insert SQL Command
				sqlInsert = New SqliteCommand("Insert into " + TableName + "([IssueTeamMember],[IssueTeam],[UserID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueTeamMember,@IssueTeam,@UserID,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, cmd)
				' New rows always start with RecordDeleted 0, which is the value the lookup filter
				' requires.
				sqlInsert.CommandType = CommandType.Text

				Try
					For Each model In IssueTeamMemberModels
						' A row counts as present when the key select returns at least one row;
						' what it returns is not read.
						Dim recordExists = False
						sqlInsertCount.Parameters.Clear()
						sqlInsertCount.Parameters.AddWithValue("@IssueTeamMember", model.IssueTeamMember.ToString)
						Try
							Using reader = Await sqlInsertCount.ExecuteReaderAsync()
								While reader.Read()
									recordExists = True
								End While
							End Using
						Catch ex As Exception
							rv.Success = False
							rv.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rv.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlInsertCount)
							Return rv
						End Try

						If recordExists Then
							sqlUpdate.Parameters.Clear()
							Try
								sqlUpdate.Parameters.AddWithValue("@IssueTeamMember", model.IssueTeamMember.ToString)
								sqlUpdate.Parameters.AddWithValue("@IssueTeam", model.IssueTeam.ToString)
								sqlUpdate.Parameters.AddWithValue("@UserID", model.UserID.ToString)
								If (RecordInSync = True) Then
									sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									' Times use local Now formatted as text, so two o'clock plus 5
									' minutes and 9.123 seconds in the afternoon is stored as
									' 14:05:09.123 after the date part.
									sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Now:yyyy-MM-dd HH:mm:ss.fff}")
									' Keeping the model's LastSyncDateTime preserves the last
									' server sync point, while ModifiedDateTime flags the row as
									' changed since then.
									sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If

								Await sqlUpdate.ExecuteNonQueryAsync()
							Catch ex As Exception
								rv.Success = False
								rv.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								rv.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlUpdate)
								Return rv
							End Try
						Else
							Try
								sqlInsert.Parameters.Clear()
								sqlInsert.Parameters.AddWithValue("@IssueTeamMember", model.IssueTeamMember.ToString)
								sqlInsert.Parameters.AddWithValue("@IssueTeam", model.IssueTeam.ToString)
								sqlInsert.Parameters.AddWithValue("@UserID", model.UserID.ToString)
								If (RecordInSync = True) Then
									sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Now:yyyy-MM-dd HH:mm:ss.fff}")
									sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If

								Await sqlInsert.ExecuteNonQueryAsync()
							Catch ex As Exception
								rv.Success = False
								rv.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								rv.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlInsert)
								Return rv
							End Try
						End If
					Next


				Catch ex As Exception
					' This outer handler catches failures outside the per-statement handlers. It
					' records the connection string rather than a command, and it returns before
					' Commit.
					rv.Success = False
					rv.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					rv.ErrorContext.AdditionalInformation = "Connection String : " & cn.Connection.ConnectionString
					Return rv
				End Try
				' Reached only after every model was checked and written without error.
				cmd.Commit()
			End Using
		End Using
		Return rv
	End Function

	''' <summary>
	''' RecordInSync True removes the row outright. False sets RecordDeleted to 1, which keeps the
	''' row but hides it from every lookup, because they all filter on RecordDeleted = 0.
	''' </summary>
	Public Async Function DeleteIssueTeamMemberToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueTeamMember As System.Guid) As Task(Of ServerReplyContext)
		Dim rv = New ServerReplyContext
		Dim TableName = "tblIssueTeamMember"
		If (UseMasterDatabase = True) Then
			TableName = TableName + "Master"
		End If
		Using cn As New DatabaseConnection
			Using cmd = cn.Connection.BeginTransaction(True)
				If (RecordInSync = True) Then
					Using sql = New SqliteCommand("Delete from " & TableName & " where [IssueTeamMember] = @IssueTeamMember", cn.Connection, cmd)
						sql.CommandType = CommandType.Text
						Try
							sql.Parameters.AddWithValue("@IssueTeamMember", IssueTeamMember.ToString)
							Await sql.ExecuteNonQueryAsync()
						Catch ex As Exception
							rv.Success = False
							rv.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rv.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sql)
						End Try
					End Using
				Else
					Using sql = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueTeamMember] = @IssueTeamMember", cn.Connection, cmd)
						sql.CommandType = CommandType.Text
						Try
							sql.Parameters.AddWithValue("@IssueTeamMember", IssueTeamMember.ToString)
							Await sql.ExecuteNonQueryAsync()
						Catch ex As Exception
							rv.Success = False
							rv.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rv.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sql)
						End Try
					End Using
				End If
				cmd.Commit()
			End Using
		End Using
		Return rv
	End Function

	''' <summary>
	''' Deletes or soft-deletes every listed key with one statement inside a single transaction,
	''' using an In list built from the Guids.
	''' </summary>
	Public Async Function DeleteIssueTeamMemberListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueTeamMemberGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim rv = New ServerReplyContext
		Dim TableName = "tblIssueTeamMember"
		If (UseMasterDatabase = True) Then
			TableName = TableName + "Master"
		End If
		Dim GuidList = ""
		' Builds a quoted, comma-separated list; for two keys a and b the text becomes 'a','b',
		' which goes inside In (...).
		For Each Guid In syncIssueTeamMemberGuids
			If GuidList <> "" Then GuidList += ","
			GuidList += "'" + Guid.ToString + "'"
		Next
		Using cn As New DatabaseConnection
			Using cmd = cn.Connection.BeginTransaction(True)
				If (RecordInSync = True) Then
					Using sql = New SqliteCommand("Delete from " & TableName & " where [IssueTeamMember] In (" & GuidList & ")", cn.Connection, cmd)
						sql.CommandType = CommandType.Text
						Try
							Await sql.ExecuteNonQueryAsync()
						Catch ex As Exception
							rv.Success = False
							rv.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rv.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sql)
						End Try
					End Using
				Else
					Using sql = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueTeamMember] In (" & GuidList & ")", cn.Connection, cmd)
						sql.CommandType = CommandType.Text
						Try
							Await sql.ExecuteNonQueryAsync()
						Catch ex As Exception
							rv.Success = False
							rv.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rv.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sql)
						End Try
					End Using
				End If
				cmd.Commit()
			End Using
		End Using
		Return rv
	End Function

	''' <summary>
	''' Predicate is pasted into the SQL as raw text inside parentheses and combined with AND
	''' RecordDeleted = 0. For example, a predicate of X = 1 produces where (X = 1) and
	''' tblIssueTeamMember.RecordDeleted = 0 followed by the sort clause. Table-qualified column
	''' names in predicates avoid ambiguity with the joined contact table.
	''' </summary>
	Public Async Function IssueTeamMemberLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKIssueTeamMemberModel))
		Dim rv = New ServerLKModelListReplyContext(Of LKIssueTeamMemberModel)
		Dim lst = New List(Of LKIssueTeamMemberModel)
		Dim TableName = "tblIssueTeamMember"
		If (UseMasterDatabase = True) Then
			TableName = TableName + "Master"
		End If

		Dim sql = ""
		' A sort order from GetLookupListSortOrder takes precedence; when it is empty, rows are
		' sorted by team.
		Dim lookupOrder = GetLookupListSortOrder()
		If lookupOrder = "" Then
			lookupOrder = "order by " & TableName & ".IssueTeam"
		End If
		sql = LookupSQL()
		If Predicate = "" Then
			sql += " where " & TableName & ".RecordDeleted = 0 " & lookupOrder
		Else
			sql += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & lookupOrder
		End If
		Using con = New DatabaseConnection()
			Using Command = New SqliteCommand(sql, con.Connection)
				Try
					Command.CommandType = CommandType.Text
					Using reader = Await Command.ExecuteReaderAsync()
						While reader.Read()
							lst.Add(ReadLookup(reader))
						End While
					End Using
					' ModelList is assigned only after every row has been read, so an error
					' partway through leaves this method's list unassigned.
					rv.ModelList = lst
				Catch ex As Exception
					rv.Success = False
					rv.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					rv.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
				End Try
			End Using
		End Using

		Return rv
	End Function

	''' <summary>
	''' Model is Nothing when no row matches, which includes a row that is soft-deleted or whose
	''' user has no contact.
	''' </summary>
	Public Async Function IssueTeamMemberLookupItemAsync(ByVal IssueTeamMember As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKIssueTeamMemberModel))
		Dim rv = New ServerLKModelReplyContext(Of LKIssueTeamMemberModel)
		Dim TableName = If(UseMasterDatabase, "tblIssueTeamMemberMaster", "tblIssueTeamMember")
		' String.Format renders the Guid in the same hyphenated form that ToString uses when rows
		' are written, so the text comparison matches stored keys.
		Dim rcList = Await IssueTeamMemberLookupAsync(String.Format(TableName & ".IssueTeamMember = '{0}'", IssueTeamMember))
		If rcList.Success Then
			rv.Model = rcList.ModelList.FirstOrDefault
		Else
			rv.SetError(rcList.ErrorContext, "")
		End If
		Return rv
	End Function

	Public Async Function IssueTeamMemberLookupByIssueTeamAsync(ByVal IssueTeam As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueTeamMemberModel))
		Dim rv As ServerLKModelListReplyContext(Of LKIssueTeamMemberModel)
		Dim TableName = If(UseMasterDatabase, "tblIssueTeamMemberMaster", "tblIssueTeamMember")
		' Returns every member of the team that passes the lookup's join and deleted-row filter,
		' in lookup sort order.
		rv = Await IssueTeamMemberLookupAsync(String.Format("{0}.IssueTeam = '{1}'", TableName, IssueTeam))
		Return rv
	End Function

	Public Async Function IssueTeamMemberLookupByUserIDAsync(ByVal UserID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueTeamMemberModel))
		Dim rv As ServerLKModelListReplyContext(Of LKIssueTeamMemberModel)
		Dim TableName = If(UseMasterDatabase, "tblIssueTeamMemberMaster", "tblIssueTeamMember")
		' Same filtering as the team lookup, keyed on the user instead.
		rv = Await IssueTeamMemberLookupAsync(String.Format("{0}.UserID = '{1}'", TableName, UserID))
		Return rv
	End Function

	Public Async Function GetIssueTeamMemberModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))
		Dim rv As ServerModelListReplyContext(Of IssueTeamMemberModel)
		' Booleans render as True or False, so the default call sends
		' IncludeArchive=False&Offset=0&Take=10000.
		Dim queryString = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		' ConfigureAwait(False) lets the rest of the method run off the caller's synchronization
		' context.
		rv = Await GetModelListAsync(Of IssueTeamMemberModel)("IssueTeamMember/GetIssueTeamMemberModelList", queryString).ConfigureAwait(False)
		Return rv
	End Function

	Public Async Function GetIssueTeamMemberModelAsync(ByVal IssueTeamMember As System.Guid) As Task(Of ServerModelReplyContext(Of IssueTeamMemberModel))
		Dim rv As ServerModelReplyContext(Of IssueTeamMemberModel)
		Dim queryString = $"IssueTeamMember={IssueTeamMember}"
		' The single-model fetch uses the bare controller route, while the list fetches name a
		' specific action.
		rv = Await GetModelAsync(Of IssueTeamMemberModel)("IssueTeamMember", queryString).ConfigureAwait(False)
		Return rv
	End Function

	Public Async Function GetIssueTeamMemberModelListByIssueTeamAsync(ByVal IssueTeam As System.Guid) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))
		Dim rv As ServerModelListReplyContext(Of IssueTeamMemberModel)
		Dim queryString = $"IssueTeam={IssueTeam}"
		rv = Await GetModelListAsync(Of IssueTeamMemberModel)("IssueTeamMember/GetIssueTeamMemberModelListByIssueTeam", queryString).ConfigureAwait(False)
		Return rv
	End Function

	Public Async Function GetIssueTeamMemberModelListByUserIDAsync(ByVal UserID As System.Guid) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))
		Dim rv As ServerModelListReplyContext(Of IssueTeamMemberModel)
		Dim queryString = $"UserID={UserID}"
		rv = Await GetModelListAsync(Of IssueTeamMemberModel)("IssueTeamMember/GetIssueTeamMemberModelListByUserID", queryString).ConfigureAwait(False)
		Return rv
	End Function

	''' <summary>
	''' AcceptAllChanges runs only after the server reports success, so a failed save keeps the
	''' model's change tracking for a retry.
	''' </summary>
	Public Async Function UpdateIssueTeamMemberModelAsync(ByVal IssueTeamMemberModel As IssueTeamMemberModel) As Task(Of ServerReplyContext)
		Dim rv As ServerReplyContext
		rv = Await UpdateModelAsync(Of IssueTeamMemberModel)("IssueTeamMember", IssueTeamMemberModel).ConfigureAwait(False)
		If rv.Success Then
			IssueTeamMemberModel.AcceptAllChanges()
		End If
		Return rv
	End Function

	Public Async Function UpdateIssueTeamMemberModelListAsync(ByVal IssueTeamMemberModels As List(Of IssueTeamMemberModel)) As Task(Of ServerReplyContext)
		Dim rv As ServerReplyContext
		' An empty input list skips the server call and returns a fresh ServerReplyContext.
		If (IssueTeamMemberModels.Count > 0) Then
			' Only added, modified or deleted models are sent and then accepted. For example, five
			' models with two modified send two, and the other three are untouched. If none
			' changed, an empty list is still sent.
			Dim lst = IssueTeamMemberModels.Where(Function(m) (m.IsAddedOrModified Or m.IsDeleted)).ToList
			rv = Await UpdateModelListAsync(Of IssueTeamMemberModel)("IssueTeamMember", lst).ConfigureAwait(False)
			If rv.Success Then
				For Each m In lst
					m.AcceptAllChanges()
				Next
			End If
		Else
			rv = New ServerReplyContext
		End If
		Return rv
	End Function

	''' <summary>
	''' Passes the sync start time, the paging window, the customer and owner, and the split mode to
	''' the base sync fetch under the IssueTeamMember route.
	''' </summary>
	Public Async Function GetIssueTeamMemberToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of IssueTeamMemberModel))
		Return Await GetToSyncAsync(Of IssueTeamMemberModel)("IssueTeamMember", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

End Class
