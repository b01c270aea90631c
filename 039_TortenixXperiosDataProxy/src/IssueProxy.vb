' Reads and writes issue records in two places: a remote service, reached through the inherited
' GetModelListAsync, GetModelAsync, GetObjectAsync, UpdateModelAsync, UpdateModelListAsync and
' GetToSyncAsync helpers with hand-built query strings, and a local SQLite store. The
' UseMasterDatabase flag is set by the constructors and picks the local table: tblIssue, or
' tblIssueMaster when set. ValidateLocalTable rebuilds that table when its stored version or
' existence is off. The sync methods insert, update or delete rows inside a transaction. The
' lookup methods build a joined SELECT from LookupSQL, let TransformLookupSQL rename the tables
' for the master case, append a predicate, a RecordDeleted = 0 filter and an ORDER BY, and turn
' each row into a model through ReadLookup.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Reflection

Public Class IssueProxy
	Inherits TortenixBaseProxy
	''' <summary>
	''' Leaves UseUnauthorisedAPIService, UseMasterDatabase and APIKey at whatever the base class
	''' sets.
	''' </summary>
	Public Sub New()
	End Sub
	''' <summary>
	''' In this overload UseUnauthorisedAPIService defaults to True. The Boolean-only overload below
	''' defaults it to False.
	''' </summary>
	Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
	Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub
	''' <summary>
	''' Returns ReplyObject True when the local table already exists at TableVersion, False when it
	''' had to be dropped and recreated, and Success False when any step fails.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {
			.ReplyObject = True
		}
		Dim TableName = "tblIssue"
		If Me.UseMasterDatabase Then
			TableName &= "Master"
		End If

		Using DBCMain As New DatabaseConnection
			' The schema version this code expects. A stored version that differs forces a
			' rebuild. For example, a stored 0 with the table present leads to a drop, the create
			' statements, and a ReplyObject of False.
			Dim TableVersion = 1

			' Get the version in  
			Dim LocalVersionReply = LocalDatabase.GetLocalObjectVersionNo(TableName, DBCMain.Connection)
			If Not LocalVersionReply.Success Then
				' Carries the failure over into a Boolean reply whose ReplyObject is False.
				Return LocalVersionReply.AsServerObjectReplyContext(False)
			End If

			Dim TableExistsReply = LocalDatabase.TableExists(TableName, DBCMain.Connection)
			If Not TableExistsReply.Success Then
				Return TableExistsReply
			End If

			' A rebuild runs when the version differs or the table is missing. Both replies are
			' checked for success before this point, so their ReplyObject values are meaningful
			' here.
			If LocalVersionReply.ReplyObject <> TableVersion OrElse TableExistsReply.ReplyObject = False Then
				Dim DropReply As ServerReplyContext

				' The table is dropped only when it exists, so a first-time create never runs DROP
				' against a table that is not there.
				If TableExistsReply.ReplyObject = True Then
					DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DBCMain.Connection)
					If Not DropReply.Success Then
						ReplyContext.Success = False
						ReplyContext.ErrorContext = DropReply.ErrorContext
						Return ReplyContext
					End If
				End If

				' For now, we just drop the table and recreate the table
				Dim CreateSQL = IssueModel.GetCreateSQLite(Me.UseMasterDatabase)
				' The statements run in order and the loop stops at the first one that fails,
				' returning that statement's error.
				For Each SQL In CreateSQL
					Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, DBCMain.Connection)
					If Not CreateReply.Success Then
						ReplyContext.Success = False
						ReplyContext.ErrorContext = CreateReply.ErrorContext
						Return ReplyContext
					End If
				Next
				' False tells the caller that the table was created just now and holds no rows.
				ReplyContext.ReplyObject = False
			End If
		End Using

		Return ReplyContext
	End Function
	''' <summary>
	''' Maps one row of the LookupSQL result, by column name, into an LKIssueModel. GUIDs are stored
	''' as text, so they go through Guid.Parse. Columns that may be NULL are read through
	''' ReadSQLiteNullable with the target type name.
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKIssueModel
		Dim LK As New LKIssueModel
		LK.IssueID = Guid.Parse(sdr("IssueID"))
		LK.IssueSummary = sdr("IssueSummary")
		LK.IssueNo = sdr("IssueNo")
		LK.CustomerID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("CustomerID"), "Guid")
		LK.IssueDateTime = sdr("IssueDateTime")
		LK.LastUpdateDateTime = sdr("LastUpdateDateTime")
		LK.IssueStatus = sdr("IssueStatus")
		' IssueSeverity and IssueArea are parsed directly because LookupSQL inner-joins on them. A
		' row only comes back when they match, so they hold values.
		LK.IssueSeverity = Guid.Parse(sdr("IssueSeverity"))
		LK.IssueClassification = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("IssueClassification"), "Guid")
		LK.IssueTeam = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("IssueTeam"), "Guid")
		LK.RaisedByZendevioID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("RaisedByZendevioID"), "Guid")
		LK.RaisedByName = sdr("RaisedByName")
		LK.RaisedByEmail = sdr("RaisedByEmail")
		LK.IssueArea = Guid.Parse(sdr("IssueArea"))
		LK.ResolvedDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ResolvedDate"), "DateTime")
		LK.AllocatedToContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AllocatedToContactID"), "Guid")
		LK.Rating = sdr("Rating")
		LK.Archive = sdr("Archive")
		' The severity and area descriptions come from inner joins and are read directly. The
		' classification, team, customer and allocated-to texts below come from left joins and can
		' be NULL, so they use the nullable reader.
		LK.IssueSeverityDsc = sdr("IssueSeverityDsc")
		LK.IssueSeverityImportance = sdr("IssueSeverityImportance")
		LK.IssueAreaDsc = sdr("IssueAreaDsc")
		LK.IssueClassificationDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("IssueClassificationDsc"), "String")
		LK.IssueTeamDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("IssueTeamDsc"), "String")
		LK.CustomerName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("CustomerName"), "String")
		' In SQLite, concatenating with NULL gives NULL. When no contact matches
		' AllocatedToContactID, this column is therefore NULL rather than a lone space.
		LK.AllocatedToName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("AllocatedToName"), "String")
		Return LK
	End Function
	''' <summary>
	''' Builds the SELECT without WHERE or ORDER BY, because IssueLookupAsync appends them. The
	''' bracketed [tblIssue] token is what TransformLookupSQL swaps for the master table.
	''' </summary>
	Public Function LookupSQL() As String
		' The inner joins leave out any issue whose severity or area has no matching row. The left
		' joins keep issues whose classification, team, customer or allocated contact is missing.
		Dim SQL = $"Select	[tblIssue].IssueID,
			[tblIssue].IssueSummary,
			[tblIssue].IssueNo,
			[tblIssue].CustomerID,
			[tblIssue].IssueDateTime,
			[tblIssue].LastUpdateDateTime,
			[tblIssue].IssueStatus,
			[tblIssue].IssueSeverity,
			[tblIssue].IssueClassification,
			[tblIssue].IssueTeam,
			[tblIssue].RaisedByZendevioID,
			[tblIssue].RaisedByName,
			[tblIssue].RaisedByEmail,
			[tblIssue].IssueArea,
			[tblIssue].ResolvedDate,
			[tblIssue].AllocatedToContactID,
			[tblIssue].Rating,
			[tblIssue].Archive,
			S.IssueSeverityDsc,
			S.IssueSeverityImportance,
			A.IssueAreaDsc,
			C.IssueClassificationDsc,
			T.IssueTeamDsc,
			CC.ContactName as CustomerName,
			CA.FirstName || ' ' || CA.LastName as AllocatedToName
			from [tblIssue]
			inner join tblIssueSeverity S on S.IssueSeverity=[tblIssue].IssueSeverity
			inner join tblIssueArea A on A.IssueArea=[tblIssue].IssueArea
			left join tblIssueClassification C on C.IssueClassification=[tblIssue].IssueClassification
			left join tblIssueTeam T on T.IssueTeam=[tblIssue].IssueTeam
			left join tblContact CC on CC.ContactID=[tblIssue].CustomerID
			left join tblContact CA on CA.ContactID=[tblIssue].AllocatedToContactID
		"
		Return Me.TransformLookupSQL(SQL, Me.UseMasterDatabase)
	End Function
	Protected Overrides Function IsSharedTable() As Boolean
		Return True
	End Function
	''' <summary>
	''' Renames tables only when UseMasterDatabase is set. Otherwise the SQL comes back unchanged.
	''' </summary>
	Protected Overloads Overrides Function TransformLookupSQL(ByVal SQL As String, ByVal UseMasterDatabase As Boolean) As String
		If UseMasterDatabase Then
			' The join targets are matched together with their alias, as in "tblIssueArea A", so
			' "on" clauses that mention [tblIssue] are handled only by the first Replace. For
			' example, "inner join tblIssueArea A on A.IssueArea=[tblIssue].IssueArea" becomes
			' "inner join tblIssueAreaMaster A on A.IssueArea=tblIssueMaster.IssueArea". The
			' tblContact joins are not renamed.
			Return SQL.Replace("[tblIssue]", "tblIssueMaster").Replace("tblIssueSeverity S", "tblIssueSeverityMaster S").Replace("tblIssueArea A", "tblIssueAreaMaster A").Replace("tblIssueClassification C", "tblIssueClassificationMaster C").Replace("tblIssueTeam T", "tblIssueTeamMaster T")
		Else
			Return SQL
		End If
	End Function

	Public Async Function SelectSummaryByZendevioIDAsync(ByVal ContactID As Guid, ByVal RaisedByZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of Issue_SelectSummaryByZendevioIDModel))
		' Guids interpolate in their hyphenated hex form. That form has no characters that need
		' URL escaping, so it goes into the query string as is.
		Dim GetParameters = $"ContactID={ContactID}&RaisedByZendevioID={RaisedByZendevioID}"
		' ConfigureAwait(False) lets the continuation run without returning to the caller's
		' synchronisation context.
		Return Await GetModelListAsync(Of Issue_SelectSummaryByZendevioIDModel)("Issue/SelectSummaryByZendevioID", GetParameters).ConfigureAwait(False)
	End Function

	Public Async Function GetIssueModelListByIssueSeverityAsync(ByVal IssueSeverity As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
		Dim GetParameters = $"IssueSeverity={IssueSeverity}"
		Return Await GetModelListAsync(Of IssueModel)("Issue/GetIssueModelListByIssueSeverity", GetParameters).ConfigureAwait(False)
	End Function

	Public Async Function GetIssueModelListByIssueTeamAsync(ByVal IssueTeam As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
		Dim GetParameters = $"IssueTeam={IssueTeam}"
		Return Await GetModelListAsync(Of IssueModel)("Issue/GetIssueModelListByIssueTeam", GetParameters).ConfigureAwait(False)
	End Function

	''' <summary>
	''' When RaisedByZendevioID is Nothing, it interpolates as an empty string, giving
	''' "RaisedByZendevioID=".
	''' </summary>
	Public Async Function GetIssueModelListByRaisedByZendevioIDAsync(ByVal RaisedByZendevioID As Guid?) As Task(Of ServerModelListReplyContext(Of IssueModel))
		Dim GetParameters = $"RaisedByZendevioID={RaisedByZendevioID}"
		Return Await GetModelListAsync(Of IssueModel)("Issue/GetIssueModelListByRaisedByZendevioID", GetParameters).ConfigureAwait(False)
	End Function

	Public Async Function GetIssueModelListByIssueStatusAsync(ByVal IssueStatus As String) As Task(Of ServerModelListReplyContext(Of IssueModel))
		' Nothing becomes an empty value. Text is URL-escaped so that characters such as & or =
		' cannot split the query string.
		Dim GetParameters = $"IssueStatus={Uri.EscapeDataString(If(IssueStatus, ""))}"
		Return Await GetModelListAsync(Of IssueModel)("Issue/GetIssueModelListByIssueStatus", GetParameters).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Sends one model to the "Issue" endpoint. Only on success does it call AcceptAllChanges, so
	''' the model's change tracking is kept after a failed call.
	''' </summary>
	Public Async Function UpdateIssueModelAsync(ByVal IssueModel As IssueModel) As Task(Of ServerReplyContext)
		Dim ReplyContext As ServerReplyContext
		ReplyContext = Await UpdateModelAsync(Of IssueModel)("Issue", IssueModel).ConfigureAwait(False)

		If ReplyContext.Success Then
			CType(IssueModel, IssueModel).AcceptAllChanges()
		End If
		Return ReplyContext
	End Function

	Public Async Function UpdateIssueModelListAsync(ByVal IssueModels As List(Of IssueModel)) As Task(Of ServerReplyContext)
		If IssueModels.Count > 0 Then
			' Only models that are added, modified or deleted are sent. If none of them qualify,
			' an empty list is still passed to UpdateModelListAsync.
			Dim IssueModelsToSend = (From m As IssueModel In IssueModels Where m.IsAddedOrModified Or m.IsDeleted()).ToList
			Dim ReplyContext As ServerReplyContext
			ReplyContext = Await UpdateModelListAsync(Of IssueModel)("Issue", IssueModelsToSend).ConfigureAwait(False)
			If ReplyContext.Success Then
				' Changes are accepted only on the models that were sent, and only after the
				' service reports success.
				For Each m In IssueModelsToSend
					m.AcceptAllChanges()
				Next
			End If
			Return ReplyContext
		End If
		' An empty input makes no service call and returns a fresh reply.
		Return New ServerReplyContext()
	End Function

	''' <summary>
	''' Passes the paging arguments (Offset, Take) and the sync filters straight through to the
	''' inherited GetToSyncAsync for the "Issue" resource.
	''' </summary>
	Public Async Function GetIssueToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of IssueModel))
		Return Await GetToSyncAsync(Of IssueModel)("Issue", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	Public Async Function UpdateIssueToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueModel As IssueModel) As Task(Of ServerReplyContext)
		' Wraps the single model in a one-item list so that both entry points share the same
		' upsert logic.
		Return Await UpdateIssueListToSyncAsync(RecordInSync, New List(Of IssueModel) From {IssueModel})
	End Function

	''' <summary>
	''' Upserts each model into the local table inside one transaction. A SELECT by IssueID decides
	''' between UPDATE and INSERT. Any failure returns before Commit, and disposing the uncommitted
	''' transaction rolls back all earlier rows.
	''' </summary>
	Public Async Function UpdateIssueListToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueModels As List(Of IssueModel)) As Task(Of ServerReplyContext)
		Dim ReplyContext As New ServerReplyContext
		Dim TableName = "tblIssue"
		If Me.UseMasterDatabase Then
			TableName &= "Master"
		End If

		Using DBCMain As New DatabaseConnection
			' True asks Microsoft.Data.Sqlite for a deferred transaction, so locks are taken on
			' first access rather than at BEGIN.
			Using DBTran = DBCMain.Connection.BeginTransaction(True)
				' Create the select statement
				Using SelCmd As New SqliteCommand("Select [IssueID] from " & TableName & " where IssueID = @IssueID", DBCMain.Connection, DBTran)
					SelCmd.CommandType = CommandType.Text

					' UpdCmd and InsCmd are created once and reused for every model. They are not
					' in Using blocks, so the Finally below disposes them.
					Dim UpdCmd As New SqliteCommand("Update " & TableName & " Set [IssueID] = @IssueID,[IssueSummary] = @IssueSummary,[IssueNo] = @IssueNo,[CustomerID] = @CustomerID,[RaisedByZendevioID] = @RaisedByZendevioID,[RaisedByName] = @RaisedByName,[RaisedByEmail] = @RaisedByEmail,[IssueDateTime] = @IssueDateTime,[LastUpdateDateTime] = @LastUpdateDateTime,[IssueStatus] = @IssueStatus,[IssueSeverity] = @IssueSeverity,[IssueClassification] = @IssueClassification,[IssueTeam] = @IssueTeam,[IssueArea] = @IssueArea,[ResolvedDate] = @ResolvedDate,[AllocatedToContactID] = @AllocatedToContactID,[Rating] = @Rating,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueID]= @IssueID", DBCMain.Connection, DBTran)
					UpdCmd.CommandType = CommandType.Text

					' New rows are inserted with RecordDeleted 0. The UPDATE statement does not
					' set RecordDeleted, so an existing row keeps its current value.
					Dim InsCmd As New SqliteCommand("Insert into " & TableName & "([IssueID],[IssueSummary],[IssueNo],[CustomerID],[RaisedByZendevioID],[RaisedByName],[RaisedByEmail],[IssueDateTime],[LastUpdateDateTime],[IssueStatus],[IssueSeverity],[IssueClassification],[IssueTeam],[IssueArea],[ResolvedDate],[AllocatedToContactID],[Rating],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueID,@IssueSummary,@IssueNo,@CustomerID,@RaisedByZendevioID,@RaisedByName,@RaisedByEmail,@IssueDateTime,@LastUpdateDateTime,@IssueStatus,@IssueSeverity,@IssueClassification,@IssueTeam,@IssueArea,@ResolvedDate,@AllocatedToContactID,@Rating,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DBCMain.Connection, DBTran)
					InsCmd.CommandType = CommandType.Text

					Try
						For Each m In IssueModels
							Dim RecordFound = False
							' The parameters are cleared on each pass because the same command
							' object serves every model.
							SelCmd.Parameters.Clear()
							SelCmd.Parameters.AddWithValue("@IssueID", m.IssueID.ToString())

							Try
								' The reader is used only to learn whether any row exists for this
								' IssueID.
								Using sdr = Await SelCmd.ExecuteReaderAsync
									Do While sdr.Read()
										RecordFound = True
									Loop
								End Using
							Catch ex As Exception
								ReplyContext.Success = False
								' The failing command is documented into AdditionalInformation so
								' the reply shows the SQL and its parameters.
								ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
								ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelCmd)
								Return ReplyContext
							End Try

							' Update the record if present.
							If RecordFound Then
								UpdCmd.Parameters.Clear()
								UpdCmd.Parameters.AddWithValue("@IssueID", m.IssueID.ToString())
								UpdCmd.Parameters.AddWithValue("@IssueSummary", m.IssueSummary)
								UpdCmd.Parameters.AddWithValue("@IssueNo", m.IssueNo)
								UpdCmd.Parameters.AddWithValue("@CustomerID", CoreFunctions.SetSQLiteNullable(m.CustomerID, "Guid"))
								UpdCmd.Parameters.AddWithValue("@RaisedByZendevioID", CoreFunctions.SetSQLiteNullable(m.RaisedByZendevioID, "Guid"))
								UpdCmd.Parameters.AddWithValue("@RaisedByName", m.RaisedByName)
								UpdCmd.Parameters.AddWithValue("@RaisedByEmail", m.RaisedByEmail)
								' Event times are converted to local time and written as sortable
								' text with millisecond precision, the same format used for
								' Date.Now below.
								UpdCmd.Parameters.AddWithValue("@IssueDateTime", $"{m.IssueDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
								UpdCmd.Parameters.AddWithValue("@LastUpdateDateTime", $"{m.LastUpdateDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
								UpdCmd.Parameters.AddWithValue("@IssueStatus", m.IssueStatus)
								UpdCmd.Parameters.AddWithValue("@IssueSeverity", m.IssueSeverity.ToString())
								UpdCmd.Parameters.AddWithValue("@IssueClassification", CoreFunctions.SetSQLiteNullable(m.IssueClassification, "Guid"))
								UpdCmd.Parameters.AddWithValue("@IssueTeam", CoreFunctions.SetSQLiteNullable(m.IssueTeam, "Guid"))
								UpdCmd.Parameters.AddWithValue("@IssueArea", m.IssueArea.ToString())
								UpdCmd.Parameters.AddWithValue("@ResolvedDate", CoreFunctions.SetSQLiteNullable(m.ResolvedDate, "DateTime"))
								UpdCmd.Parameters.AddWithValue("@AllocatedToContactID", CoreFunctions.SetSQLiteNullable(m.AllocatedToContactID, "Guid"))
								UpdCmd.Parameters.AddWithValue("@Rating", m.Rating)
								UpdCmd.Parameters.AddWithValue("@Archive", m.Archive)
								' When RecordInSync is True, ModifiedDateTime is cleared and
								' LastSyncDateTime is set to now, marking the row as matching the
								' server. When it is False, ModifiedDateTime is set to now and the
								' model's own LastSyncDateTime is kept, marking the row as changed
								' locally.
								If RecordInSync Then
									UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
									UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Try
									Await UpdCmd.ExecuteNonQueryAsync
								Catch ex As Exception
									ReplyContext.Success = False
									ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
									ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdCmd)
									Return ReplyContext
								End Try
							Else

								' The record is not present, so let's insert it.
								InsCmd.Parameters.Clear()
								' Takes the same values as the update branch, so an inserted row
								' and an updated row end up with identical column contents.
								InsCmd.Parameters.AddWithValue("@IssueID", m.IssueID.ToString())
								InsCmd.Parameters.AddWithValue("@IssueSummary", m.IssueSummary)
								InsCmd.Parameters.AddWithValue("@IssueNo", m.IssueNo)
								InsCmd.Parameters.AddWithValue("@CustomerID", CoreFunctions.SetSQLiteNullable(m.CustomerID, "Guid"))
								InsCmd.Parameters.AddWithValue("@RaisedByZendevioID", CoreFunctions.SetSQLiteNullable(m.RaisedByZendevioID, "Guid"))
								InsCmd.Parameters.AddWithValue("@RaisedByName", m.RaisedByName)
								InsCmd.Parameters.AddWithValue("@RaisedByEmail", m.RaisedByEmail)
								InsCmd.Parameters.AddWithValue("@IssueDateTime", $"{m.IssueDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
								InsCmd.Parameters.AddWithValue("@LastUpdateDateTime", $"{m.LastUpdateDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
								InsCmd.Parameters.AddWithValue("@IssueStatus", m.IssueStatus)
								InsCmd.Parameters.AddWithValue("@IssueSeverity", m.IssueSeverity.ToString())
								InsCmd.Parameters.AddWithValue("@IssueClassification", CoreFunctions.SetSQLiteNullable(m.IssueClassification, "Guid"))
								InsCmd.Parameters.AddWithValue("@IssueTeam", CoreFunctions.SetSQLiteNullable(m.IssueTeam, "Guid"))
								InsCmd.Parameters.AddWithValue("@IssueArea", m.IssueArea.ToString())
								InsCmd.Parameters.AddWithValue("@ResolvedDate", CoreFunctions.SetSQLiteNullable(m.ResolvedDate, "DateTime"))
								InsCmd.Parameters.AddWithValue("@AllocatedToContactID", CoreFunctions.SetSQLiteNullable(m.AllocatedToContactID, "Guid"))
								InsCmd.Parameters.AddWithValue("@Rating", m.Rating)
								InsCmd.Parameters.AddWithValue("@Archive", m.Archive)
								If RecordInSync Then
									InsCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									InsCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									InsCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
									InsCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Try
									Await InsCmd.ExecuteNonQueryAsync
								Catch ex As Exception
									ReplyContext.Success = False
									ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
									ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsCmd)
									Return ReplyContext
								End Try
							End If
						Next
					Catch ex As Exception
						ReplyContext.Success = False
						ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
						ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & DBCMain.Connection.ConnectionString
						Return ReplyContext
					Finally
						UpdCmd.Dispose()
						InsCmd.Dispose()
					End Try


					' Reached only when every model was written, so the batch is committed as a
					' whole.
					DBTran.Commit()
				End Using

			End Using
		End Using
		Return ReplyContext

	End Function

	''' <summary>
	''' When RecordInSync is True the row is physically deleted. Otherwise it is only flagged with
	''' RecordDeleted = 1, which hides it from IssueLookupAsync while keeping it in the table.
	''' </summary>
	Public Async Function DeleteIssueToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueID As Guid) As Task(Of ServerReplyContext)
		Dim ReplyContext As New ServerReplyContext
		Dim TableName = "tblIssue"
		If Me.UseMasterDatabase Then
			TableName &= "Master"
		End If

		Using DBCMain As New DatabaseConnection
			Using DBTran = DBCMain.Connection.BeginTransaction(True)
				Dim DelCmd As SqliteCommand
				If RecordInSync Then
					DelCmd = New SqliteCommand("Delete from " & TableName & " where [IssueID] = @IssueID", DBCMain.Connection, DBTran)
				Else
					DelCmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueID] = @IssueID", DBCMain.Connection, DBTran)
				End If
				Using DelCmd
					DelCmd.CommandType = CommandType.Text
					Try
						DelCmd.Parameters.AddWithValue("@IssueID", IssueID.ToString())
						Await DelCmd.ExecuteNonQueryAsync
					Catch ex As Exception
						ReplyContext.Success = False
						ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
						ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DelCmd)
					End Try
				End Using


				' Commit follows the Using in both outcomes. A failed command is reported only
				' through ReplyContext.
				DBTran.Commit()
			End Using

		End Using
		Return ReplyContext

	End Function

	Public Async Function DeleteIssueListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		' Create the in clause
		Dim ReplyContext As New ServerReplyContext
		Dim TableName = "tblIssue"
		If Me.UseMasterDatabase Then
			TableName &= "Master"
		End If

		' Builds a comma-separated list of quoted GUID texts, for example "'g1','g2'" for two IDs,
		' to match the text-stored IssueID column.
		Dim InClause = ""
		For Each g In syncIssueIDGuids
			If InClause <> "" Then
				InClause &= ","
			End If
			InClause &= "'" & g.ToString() & "'"
		Next

		Using DBCMain As New DatabaseConnection
			Using DBTran = DBCMain.Connection.BeginTransaction(True)
				Dim DelCmd As SqliteCommand
				' The RecordInSync choice works as in DeleteIssueToSyncAsync: a hard delete when
				' True, the RecordDeleted flag when False, applied to every listed ID in one
				' statement.
				If RecordInSync Then
					DelCmd = New SqliteCommand("Delete from " & TableName & " where [IssueID] In (" & InClause & ")", DBCMain.Connection, DBTran)
				Else
					DelCmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueID] In (" & InClause & ")", DBCMain.Connection, DBTran)
				End If


				Using DelCmd
					DelCmd.CommandType = CommandType.Text
					Try
						Await DelCmd.ExecuteNonQueryAsync
					Catch ex As Exception
						ReplyContext.Success = False
						ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
						ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DelCmd)
					End Try
				End Using


				DBTran.Commit()
			End Using

		End Using
		Return ReplyContext

	End Function
	''' <summary>
	''' Runs LookupSQL against the local store. It appends the caller's predicate, the RecordDeleted
	''' = 0 filter and an ordering taken from GetLookupListSortOrder, with ordering by IssueSummary
	''' when that is empty.
	''' </summary>
	Public Async Function IssueLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))
		Dim ReplyContext As New ServerLKModelListReplyContext(Of LKIssueModel)
		Dim ReplyList As New List(Of LKIssueModel)
		Dim TableName As String = "tblIssue"
		If Me.UseMasterDatabase Then
			TableName &= "Master"
		End If
		Dim SQL As String = ""
		Dim OrderByClause As String = Me.GetLookupListSortOrder
		If OrderByClause = "" Then OrderByClause = "order by " & TableName & ".IssueSummary"

		SQL = Me.LookupSQL()
		If Predicate = "" Then
			' The unbracketed table name matches the FROM table after TransformLookupSQL, whether
			' that is tblIssue or tblIssueMaster.
			SQL &= " where " & TableName & ".RecordDeleted = 0 " & OrderByClause
		Else
			' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
			' deleted-row filter. For example, "A or B" becomes "where (A or B) and
			' tblIssue.RecordDeleted = 0".
			SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderByClause
		End If

		Using conn As New DatabaseConnection
			Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQL, conn.Connection)
				Try
					cmd.CommandType = System.Data.CommandType.Text

					Using sdr = Await cmd.ExecuteReaderAsync
						Do While sdr.Read()
							ReplyList.Add(ReadLookup(sdr))
						Loop
					End Using
					' On success the full list is returned, which may be empty when no rows match.
					ReplyContext.ModelList = ReplyList
					Return ReplyContext
				Catch ex As Exception
					ReplyContext.Success = False
					ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
					ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					Return ReplyContext
				End Try
			End Using
		End Using
	End Function
	''' <summary>
	''' Reuses IssueLookupAsync with an IssueID predicate. Model is Nothing when the ID is absent or
	''' the row is flagged as deleted.
	''' </summary>
	Public Async Function IssueLookupItemAsync(ByVal IssueID As Guid) As Task(Of ServerLKModelReplyContext(Of LKIssueModel))
		Dim ReplyContext As New ServerLKModelReplyContext(Of LKIssueModel)
		Dim TableName As String
		TableName = If(Me.UseMasterDatabase, "tblIssueMaster", "tblIssue")
		Dim LookupList = Await IssueLookupAsync($"{TableName}.IssueID = '{IssueID}'")
		If LookupList.Success Then
			ReplyContext.Model = LookupList.ModelList.FirstOrDefault
		Else
			' Copies the lookup's error into this single-item reply.
			ReplyContext.SetError(LookupList.ErrorContext, "")
		End If
		Return ReplyContext
	End Function

	Public Async Function IssueLookupByAllocatedToContactIDAsync(ByVal AllocatedToContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))
		Dim TableName = If(UseMasterDatabase, "tblIssueMaster", "tblIssue")
		' The Guid is single-quoted so that it compares as text with the stored value, as the
		' IssueID lookup does.
		Return Await IssueLookupAsync($"{TableName}.AllocatedToContactID = '{AllocatedToContactID}'")
	End Function
	Public Async Function IssueLookupByCustomerIDAsync(ByVal CustomerID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))
		Dim TableName = If(UseMasterDatabase, "tblIssueMaster", "tblIssue")
		Return Await IssueLookupAsync($"{TableName}.CustomerID = '{CustomerID}'")
	End Function
	Public Async Function IssueLookupByIssueAreaAsync(ByVal IssueArea As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))
		Dim TableName = If(UseMasterDatabase, "tblIssueMaster", "tblIssue")
		Return Await IssueLookupAsync($"{TableName}.IssueArea = '{IssueArea}'")
	End Function
	Public Async Function IssueLookupByIssueClassificationAsync(ByVal IssueClassification As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))
		Dim TableName = If(UseMasterDatabase, "tblIssueMaster", "tblIssue")
		Return Await IssueLookupAsync($"{TableName}.IssueClassification = '{IssueClassification}'")
	End Function
	Public Async Function IssueLookupByIssueSeverityAsync(ByVal IssueSeverity As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))
		Dim TableName = If(UseMasterDatabase, "tblIssueMaster", "tblIssue")
		Return Await IssueLookupAsync($"{TableName}.IssueSeverity = '{IssueSeverity}'")
	End Function
	Public Async Function IssueLookupByIssueTeamAsync(ByVal IssueTeam As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))
		Dim TableName = If(UseMasterDatabase, "tblIssueMaster", "tblIssue")
		Return Await IssueLookupAsync($"{TableName}.IssueTeam = '{IssueTeam}'")
	End Function
	Public Async Function IssueLookupByRaisedByZendevioIDAsync(ByVal RaisedByZendevioID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))
		Dim TableName = If(UseMasterDatabase, "tblIssueMaster", "tblIssue")
		Return Await IssueLookupAsync(TableName & $".RaisedByZendevioID = '{RaisedByZendevioID}'")
	End Function

	Public Async Function IssueLookupByIssueStatusAsync(ByVal IssueStatus As String) As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))
		Dim TableName = If(UseMasterDatabase, "tblIssueMaster", "tblIssue")
		' Nothing becomes an empty string, and single quotes are doubled so the text stays a
		' literal. For example, won't becomes 'won''t'.
		Return Await IssueLookupAsync(TableName & $".IssueStatus = '{If(IssueStatus, "").Replace("'", "''")}'")
	End Function


	''' <summary>
	''' Asks the service for a single Integer through GetObjectAsync, with ZendevioID as the only
	''' parameter.
	''' </summary>
	Public Async Function SelectOpenWithCustomerCountAsync(ByVal ZendevioID As Guid) As Task(Of Core.ServerObjectReplyContext(Of Integer))
		Dim GetParameters = $"&ZendevioID={ZendevioID}"
		Return Await GetObjectAsync(Of Integer)("Issue/SelectOpenWithCustomerCount", GetParameters).ConfigureAwait(False)
	End Function


	Public Async Function GetIssueModelListAsync(ByVal Optional IncludeArchive As Boolean = False, ByVal Optional Offset As Integer = 0, ByVal Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of IssueModel))
		' Booleans interpolate as True or False. With the defaults this yields
		' "IncludeArchive=False&Offset=0&Take=10000".
		Dim GetParameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"


		Return Await GetModelListAsync(Of IssueModel)("Issue/GetIssueModelList", GetParameters).ConfigureAwait(False)
	End Function


	Public Async Function GetIssueModelAsync(ByVal IssueID As Guid) As Task(Of ServerModelReplyContext(Of IssueModel))
		Dim GetParameters = $"IssueID={IssueID}"
		' Fetches one model from the plain "Issue" resource by IssueID, rather than from a named
		' sub-route as the list methods do.
		Return Await GetModelAsync(Of IssueModel)("Issue", GetParameters).ConfigureAwait(False)
	End Function


	Public Async Function GetIssueModelListByAllocatedToContactIDAsync(ByVal AllocatedToContactID As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
		Dim GetParameters = $"AllocatedToContactID={AllocatedToContactID}"
		Return Await GetModelListAsync(Of IssueModel)("Issue/GetIssueModelListByAllocatedToContactID", GetParameters).ConfigureAwait(False)
	End Function

	Public Async Function GetIssueModelListByCustomerIDAsync(ByVal CustomerID As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
		Dim GetParameters = $"CustomerID={CustomerID}"
		Return Await GetModelListAsync(Of IssueModel)("Issue/GetIssueModelListByCustomerID", GetParameters).ConfigureAwait(False)
	End Function

	Public Async Function GetIssueModelListByIssueAreaAsync(ByVal IssueArea As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
		Dim GetParameters = $"IssueArea={IssueArea}"
		Return Await GetModelListAsync(Of IssueModel)("Issue/GetIssueModelListByIssueArea", GetParameters).ConfigureAwait(False)
	End Function

	Public Async Function GetIssueModelListByIssueClassificationAsync(ByVal IssueClassification As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
		Dim GetParameters = $"IssueClassification={IssueClassification}"
		Return Await GetModelListAsync(Of IssueModel)("Issue/GetIssueModelListByIssueClassification", GetParameters).ConfigureAwait(False)
	End Function

End Class
