' Keeps report comments in a local SQLite table and reaches a remote service for the same records.
' The local methods write to tblReportComment, or to tblReportCommentMaster when UseMasterDatabase
' is set. ValidateLocalTable should run before the other local calls, because it creates the
' table, or drops and rebuilds it, when the table is missing or its stored version is not 1. The
' sync writes and deletes each run in one transaction per call. The lookups join comments to
' categories and leave out rows flagged RecordDeleted. The remote methods pass an endpoint name
' and URL parameters to inherited helpers and return their reply contexts.
Imports System.Data
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http

Public Class ReportCommentProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever defaults they
	''' already hold.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so the
	''' two constructors behave differently when it is omitted.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets no APIKey, so only the database choice and the service flag are configured.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' ReplyObject True means the table already existed at the expected version and was left alone.
	''' False means it was created or rebuilt. Success False carries the first error met.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim OkContext As New ServerObjectReplyContext(Of Boolean) With {
		 .ReplyObject = True
		}
		Dim TableName As String = "tblReportComment"
		If Me.UseMasterDatabase Then TableName = TableName & "Master"
		Using DB As New DatabaseConnection
			' A stored version other than this value forces the table to be dropped and recreated
			' from ReportCommentModel.GetCreateSQLite.
			Dim CurrentVersion As Integer = 1
			Dim VersionResult = LocalDatabase.GetLocalObjectVersionNo(TableName, DB.Connection)
			If VersionResult.Success = False Then
				OkContext = VersionResult.AsServerObjectReplyContext(Of Boolean)(False)
				Return OkContext
			End If
			Dim TableExists = LocalDatabase.TableExists(TableName, DB.Connection)
			If TableExists.Success = False Then
				' The failed TableExists reply is already a ServerObjectReplyContext(Of Boolean),
				' so it is returned as is, with its error.
				Return TableExists
			End If
			' Examples: version 1 with an existing table skips this block and returns True.
			' Version 0 with an existing table drops it, recreates it and returns False. A missing
			' table is created without a drop.
			If VersionResult.ReplyObject <> CurrentVersion OrElse TableExists.ReplyObject = False Then
				If TableExists.ReplyObject Then
					' Dropping discards every local row, including records not yet sent to the
					' server.
					Dim DropSQLResult = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DB.Connection)
					If DropSQLResult.Success = False Then
						OkContext.Success = False
						OkContext.ErrorContext = DropSQLResult.ErrorContext
						Return OkContext
					End If
				End If


				' The statements run in order outside any transaction, so those before a failing
				' one stay applied and the first error is returned.
				Dim CreateStatements = ReportCommentModel.GetCreateSQLite(Me.UseMasterDatabase)
				For Each SQL As String In CreateStatements
					Dim CreateSQLResult = LocalDatabase.ExecuteLocalSQL(SQL, DB.Connection)
					If CreateSQLResult.Success = False Then
						OkContext.Success = False
						OkContext.ErrorContext = CreateSQLResult.ErrorContext
						Return OkContext
					End If
				Next
				OkContext.ReplyObject = False
			End If
		End Using
		Return OkContext
	End Function

	''' <summary>
	''' The column names must match the select list in LookupSQL. A DBNull in any column, or stored
	''' text that is not a GUID, throws here; ReportCommentLookupAsync catches that.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportCommentModel
		Return New LKReportCommentModel With {.ReportComment = Guid.Parse(sdr("ReportComment")),
.ReportCommentCategory = Guid.Parse(sdr("ReportCommentCategory")),
.CommentText = CType(sdr("CommentText"), String),
.Position = CType(sdr("Position"), Integer),
.Archive = CType(sdr("Archive"), Boolean),
.CategoryDsc = CType(sdr("CategoryDsc"), String)}
	End Function

	''' <summary>
	''' Returns only the select and join, with no where or order by clause, because
	''' ReportCommentLookupAsync appends both. TransformLookupSQL receives the master flag along
	''' with the text.
	''' </summary>
	Public Function LookupSQL() As String
		Dim LookupSelect As String = "Select tblReportComment.ReportComment,
			tblReportComment.ReportCommentCategory,
			tblReportComment.CommentText,
			tblReportComment.Position,
			tblReportComment.Archive,
			tblReportCommentCategory.CategoryDsc
			from tblReportComment
			inner join tblReportCommentCategory on tblReportCommentCategory.ReportCommentCategory=tblReportComment.ReportCommentCategory
		"
		Return TransformLookupSQL(LookupSelect, Me.UseMasterDatabase)
	End Function

	''' <summary>
	''' Wraps the single model in a list so it takes the same upsert path and transaction as a
	''' batch.
	''' </summary>
	Public Async Function UpdateReportCommentToSyncAsync(RecordInSync As Boolean, ReportCommentModel As ReportCommentModel) As Task(Of ServerReplyContext)
		Return Await Me.UpdateReportCommentListToSyncAsync(RecordInSync, New List(Of ReportCommentModel) From {ReportCommentModel})
	End Function

	''' <summary>
	''' For each model, checks by key whether a row exists, then updates it or inserts it. With
	''' RecordInSync True, ModifiedDateTime is nulled and LastSyncDateTime is set to now. With
	''' False, ModifiedDateTime is set to now and the model's own LastSyncDateTime is kept. Inserts
	''' always set RecordDeleted to 0; updates leave that column alone.
	''' </summary>
	Public Async Function UpdateReportCommentListToSyncAsync(RecordInSync As Boolean, ReportCommentModels As List(Of ReportCommentModel)) As Task(Of ServerReplyContext)

		Dim Reply = New ServerReplyContext
		Dim TableName = "tblReportComment"
		If Me.UseMasterDatabase Then TableName = TableName & "Master"
		Using DB As New DatabaseConnection
			' Any exception returns before Commit, so the transaction is disposed uncommitted and
			' earlier rows from the same batch are not kept.
			Using Trans = DB.Connection.BeginTransaction(True)
				' The three commands are built once and reused for each model; clearing the
				' parameters on each pass stops values carrying over from the previous model.
				Dim Cmd As New SqliteCommand("Select [ReportComment] from " & TableName & " where ReportComment = @ReportComment", DB.Connection, Trans) With {.CommandType = CommandType.Text}
				Dim UpdCmd As New SqliteCommand("Update " & TableName & " Set [ReportComment] = @ReportComment,[CommentText] = @CommentText,[ReportCommentCategory] = @ReportCommentCategory,[Archive] = @Archive,[Position] = @Position,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportComment]= @ReportComment", DB.Connection, Trans) With {.CommandType = CommandType.Text}
				Dim InsCmd As New SqliteCommand("Insert into " & TableName & "([ReportComment],[CommentText],[ReportCommentCategory],[Archive],[Position],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportComment,@CommentText,@ReportCommentCategory,@Archive,@Position,@ModifiedDateTime,@LastSyncDateTime,0)", DB.Connection, Trans) With {.CommandType = CommandType.Text}
				Try
					For Each m In ReportCommentModels
						Dim Exists = False
						Cmd.Parameters.Clear()
						Cmd.Parameters.AddWithValue("@ReportComment", m.ReportComment.ToString)
						' Any returned row sets Exists; an empty result sends the model to the
						' insert branch.
						Using sdr = Await Cmd.ExecuteReaderAsync
							While sdr.Read
								Exists = True
							End While

						End Using
						If Exists Then
							UpdCmd.Parameters.Clear()
							UpdCmd.Parameters.AddWithValue("@ReportComment", m.ReportComment.ToString)
							UpdCmd.Parameters.AddWithValue("@CommentText", m.CommentText)
							UpdCmd.Parameters.AddWithValue("@ReportCommentCategory", m.ReportCommentCategory.ToString)
							UpdCmd.Parameters.AddWithValue("@Archive", m.Archive)
							UpdCmd.Parameters.AddWithValue("@Position", m.Position)

							If RecordInSync = True Then
								UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								' Timestamps are stored as text in local time on a 24-hour clock
								' to the millisecond, for example 14:05:09.123 after the date
								' part.
								UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
							Else
								UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
							End If
							Await UpdCmd.ExecuteNonQueryAsync

						Else
							InsCmd.Parameters.Clear()
							InsCmd.Parameters.AddWithValue("@ReportComment", m.ReportComment.ToString)
							InsCmd.Parameters.AddWithValue("@CommentText", m.CommentText)
							InsCmd.Parameters.AddWithValue("@ReportCommentCategory", m.ReportCommentCategory.ToString)
							InsCmd.Parameters.AddWithValue("@Archive", m.Archive)
							InsCmd.Parameters.AddWithValue("@Position", m.Position)

							If RecordInSync = True Then
								InsCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								InsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
							Else
								InsCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								InsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
							End If
							Await InsCmd.ExecuteNonQueryAsync
						End If

					Next
				Catch ex As Exception
					Reply.Success = False
					Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					' Adds the connection string to the error, so it shows which database file was
					' open when the failure happened.
					Reply.ErrorContext.AdditionalInformation = "Connection String : " & DB.Connection.ConnectionString
					Return Reply
				End Try
				Trans.Commit()
			End Using
		End Using
		Return Reply
	End Function


	''' <summary>
	''' RecordInSync True removes the row. False only sets RecordDeleted to 1, which hides the row
	''' from the lookups below. Errors are recorded in Reply rather than thrown, and Commit still
	''' runs afterward.
	''' </summary>
	Public Async Function DeleteReportCommentToSyncAsync(RecordInSync As Boolean, ReportComment As Guid) As Task(Of ServerReplyContext)
		Dim Reply = New ServerReplyContext
		Dim TableName = "tblReportComment"
		If Me.UseMasterDatabase Then TableName = TableName & "Master"
		Using DB As New DatabaseConnection

			Using Trans = DB.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using DelCmd As New SqliteCommand("Delete from " & TableName & " where [ReportComment] = @ReportComment", DB.Connection, Trans)
						DelCmd.CommandType = CommandType.Text
						Try
							DelCmd.Parameters.AddWithValue("@ReportComment", ReportComment.ToString)
							Await DelCmd.ExecuteNonQueryAsync
						Catch ex As Exception
							Reply.Success = False
							Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DelCmd)
						End Try

					End Using
				Else
					Using DelCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportComment] = @ReportComment", DB.Connection, Trans)
						DelCmd.CommandType = CommandType.Text
						Try
							DelCmd.Parameters.AddWithValue("@ReportComment", ReportComment.ToString)
							Await DelCmd.ExecuteNonQueryAsync
						Catch ex As Exception
							Reply.Success = False
							Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DelCmd)
						End Try

					End Using
				End If
				Trans.Commit()
			End Using
		End Using
		Return Reply
	End Function

	''' <summary>
	''' Builds a literal IN list rather than parameters. Two GUIDs give 'g1','g2', and an empty list
	''' gives IN (), which matches no row. As with the single delete, an error goes into Reply and
	''' Commit still runs.
	''' </summary>
	Public Async Function DeleteReportCommentListToSyncAsync(RecordInSync As Boolean, syncReportCommentGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim Reply = New ServerReplyContext
		Dim TableName = "tblReportComment"
		If Me.UseMasterDatabase Then TableName = TableName & "Master"
		Dim Inlist As String = ""
		For Each sg In syncReportCommentGuids
			If Not (Inlist = "") Then Inlist &= ","
			' Guid.ToString gives the same hyphenated form the insert and update parameters store,
			' so these literals match the stored keys.
			Inlist &= "'" & sg.ToString & "'"
		Next
		Using DB As New DatabaseConnection
			Using Trans = DB.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using DelCmd As New SqliteCommand("Delete from " & TableName & " where [ReportComment] In (" & Inlist & ")", DB.Connection, Trans)
						DelCmd.CommandType = CommandType.Text
						Try
							Await DelCmd.ExecuteNonQueryAsync
						Catch ex As Exception
							Reply.Success = False
							Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DelCmd)
						End Try

					End Using
				Else
					Using DelCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportComment] In (" & Inlist & ")", DB.Connection, Trans)
						DelCmd.CommandType = CommandType.Text
						Try
							Await DelCmd.ExecuteNonQueryAsync
						Catch ex As Exception
							Reply.Success = False
							Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DelCmd)
						End Try

					End Using
				End If
				Trans.Commit()
			End Using
		End Using
		Return Reply
	End Function

	''' <summary>
	''' Predicate is raw SQL combined with the deleted-row filter. It must name columns by table, as
	''' the two callers below do. On failure ModelList is left unset and the error carries the
	''' command text.
	''' </summary>
	Public Async Function ReportCommentLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportCommentModel))
		Dim LKModelReply As New ServerLKModelListReplyContext(Of LKReportCommentModel)
		Dim lkl = New List(Of LKReportCommentModel)
		Dim TableName = "tblReportComment"
		If Me.UseMasterDatabase Then TableName = TableName & "Master"
		Dim SQL As String = ""
		Dim SortOrder = GetLookupListSortOrder()
		' An empty sort setting in master mode, for example, gives "order by
		' tblReportCommentMaster.CommentText".
		If SortOrder = "" Then SortOrder = "order by " & TableName & ".CommentText"
		SQL = LookupSQL()
		If Predicate = "" Then
			SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
		Else
			' A predicate "A or B" becomes " where (A or B) and tblReportComment.RecordDeleted = 0
			' order by …". The parentheses stop the or from bypassing the deleted filter.
			SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
		End If
		Using DB As New DatabaseConnection
			Using Cmd As New SqliteCommand(SQL, DB.Connection)
				Try
					Cmd.CommandType = CommandType.Text
					Using sdr = Await Cmd.ExecuteReaderAsync
						While sdr.Read
							lkl.Add(ReadLookup(sdr))
						End While
					End Using
					LKModelReply.ModelList = lkl
				Catch ex As Exception
					LKModelReply.Success = False
					LKModelReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					LKModelReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Cmd)
				End Try
			End Using
		End Using
		Return LKModelReply
	End Function

	Public Async Function ReportCommentLookupItemAsync(ReportComment As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportCommentModel))
		Dim ModelReply As New ServerLKModelReplyContext(Of LKReportCommentModel)
		' The table prefix must match the name used by the lookup's where clause, so it follows
		' the master flag the same way.
		Dim TableName As String = If(Me.UseMasterDatabase, "tblReportCommentMaster", "tblReportComment")
		Dim ListReply = Await Me.ReportCommentLookupAsync(String.Format(TableName & ".ReportComment = '{0}'", ReportComment))
		If ListReply.Success Then
			' When no row matches, including a soft-deleted one, Model is Nothing while Success
			' keeps its default.
			ModelReply.Model = ListReply.ModelList.FirstOrDefault()
		Else
			ModelReply.SetError(ListReply.ErrorContext, "")
		End If

		Return ModelReply
	End Function

	Public Async Function ReportCommentLookupByReportCommentCategoryAsync(ReportCommentCategory As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportCommentModel))
		Dim TableName As String = If(Me.UseMasterDatabase, "tblReportCommentMaster", "tblReportComment")
		' Filters on category only, so archived comments are returned too, ordered as the lookup
		' orders them.
		Return Await Me.ReportCommentLookupAsync(String.Format("{0}.ReportCommentCategory = '{1}'", TableName, ReportCommentCategory))
	End Function

	''' <summary>
	''' Paging is done by the remote service. The defaults ask for up to 10000 records starting at
	''' the first.
	''' </summary>
	Public Async Function GetReportCommentModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportCommentModel))
		' The Boolean is interpolated as its text form, True or False.
		Dim urlparams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await Me.GetModelListAsync(Of ReportCommentModel)("ReportComment/GetReportCommentModelList", urlparams).ConfigureAwait(False)
	End Function

	Public Async Function GetReportCommentModelAsync(ReportComment As Guid) As Task(Of ServerModelReplyContext(Of ReportCommentModel))
		Dim urlparams As String = $"ReportComment={ReportComment}"
		Return Await Me.GetModelAsync(Of ReportCommentModel)("ReportComment", urlparams).ConfigureAwait(False)
	End Function

	Public Async Function GetReportCommentModelListByReportCommentCategoryAsync(ReportCommentCategory As Guid) As Task(Of ServerModelListReplyContext(Of ReportCommentModel))
		Dim urlparams As String = $"ReportCommentCategory={ReportCommentCategory}"
		Return Await Me.GetModelListAsync(Of ReportCommentModel)("ReportComment/GetReportCommentModelListByReportCommentCategory", urlparams).ConfigureAwait(False)
	End Function

	Public Async Function UpdateReportCommentModelAsync(ReportCommentModel As ReportCommentModel) As Task(Of ServerReplyContext)
		Dim Reply = Await Me.UpdateModelAsync(Of ReportCommentModel)("ReportComment", ReportCommentModel).ConfigureAwait(False)
		' Change flags are cleared only after a successful save, so a failed save leaves the model
		' still marked as changed.
		If Reply.Success Then ReportCommentModel.AcceptAllChanges()
		Return Reply
	End Function

	Public Async Function UpdateReportCommentModelListAsync(ReportCommentModels As List(Of ReportCommentModel)) As Task(Of ServerReplyContext)
		If ReportCommentModels.Count > 0 Then
			' Sends only added, modified or deleted models. If none qualify, the remote call still
			' runs with an empty list. An empty input skips the call and returns a default reply.
			Dim ModelList = (From m In ReportCommentModels Where m.IsAddedOrModified() = True Or m.IsDeleted() = True).ToList
			Dim Reply = Await Me.UpdateModelListAsync(Of ReportCommentModel)("ReportComment", ModelList).ConfigureAwait(False)
			If Reply.Success Then
				For Each m In ModelList
					m.AcceptAllChanges()
				Next
			End If
			Return Reply
		Else
			Return New ServerReplyContext
		End If
	End Function

	Public Async Function GetReportCommentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportCommentModel))
		' Passes all sync filters straight to the inherited GetToSyncAsync under the
		' "ReportComment" entity name.
		Return Await GetToSyncAsync(Of ReportCommentModel)("ReportComment", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

End Class
