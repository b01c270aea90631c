' Keeps a local SQLite table of report techniques and forwards list, fetch, update and sync
' requests for the same records to a remote service through base-class helpers. Each local method
' builds its table name the same way: tblReportTechnique, with "Master" appended when
' UseMasterDatabase is set, so the flag chosen at construction decides which table every later
' call touches. ValidateLocalTable creates or rebuilds that table, and the other local methods
' read and write it. The sync writers share one connection and transaction per call, and the
' lookups append a predicate and sort order to LookupSQL and map each row with ReadLookup.
Option Strict On
Option Explicit On
Option Infer On
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ReportTechniqueProxy
	Inherits TortenixBaseProxy 
#Region "ValidateLocalTable"
    ''' <summary>
    ''' Sets none of the flags or the key, so they keep whatever values the base class gives them.
    ''' </summary>
    Public Sub New()

    End Sub

	''' <summary>
	''' Unlike the other overload, this one defaults UseUnauthorisedAPIService to True and stores
	''' the API key.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' No API key is stored here, and the unauthorised service defaults to False.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' The reply is True when the table already exists at version 1. It is False when the table was
	''' just created or rebuilt, since the new table holds no rows yet. On a failed step it carries
	''' the error with Success set to False.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim rpl As ServerObjectReplyContext(Of Integer)
		Dim rpl1 As ServerObjectReplyContext(Of Boolean)
		Dim TableName As String = "tblReportTechnique"
		Dim TableVersionNo As Integer = 1
		If Me.UseMasterDatabase Then
			TableName = TableName & "Master"
		End If

		Using conn As New DatabaseConnection
			' The version is read before the existence check, and a failed read is converted into
			' a Boolean reply holding False.
			rpl = LocalDatabase.GetLocalObjectVersionNo(TableName, conn.Connection)
			If Not rpl.Success Then
				rc = rpl.AsServerObjectReplyContext(False)
				Return rc
			End If

			rpl1 = LocalDatabase.TableExists(TableName, conn.Connection)
			If Not rpl1.Success Then
				' Already the Boolean reply type, so it is returned unchanged with its error.
				Return rpl1
			End If

			' Example: the table exists but reports version 0, so it is dropped and recreated. If
			' the table is missing, it is created even when the version read matches 1.
			If Not rpl.ReplyObject = TableVersionNo OrElse Not rpl1.ReplyObject Then 'Table doesn't exist or versionNo requires upgrade.
				'Drop existing table and recreate
				If rpl1.ReplyObject Then
					'Drop the table
					Dim replx As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", conn.Connection)
					' A failed drop returns before any create statement runs, leaving the old
					' table in place.
					If Not replx.Success Then
						rc.Success = False
						rc.ErrorContext = replx.ErrorContext
						Return rc
					End If
				End If

				'Create Table
				For Each CommandString As String In ReportTechniqueModel.GetCreateSQLite(Me.UseMasterDatabase)
					' The model may supply several statements. They run in order, and the first
					' failure returns its error and skips the rest.
					Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(CommandString, conn.Connection)
					If Not createReply.Success Then
						rc.Success = False
						rc.ErrorContext = createReply.ErrorContext
						Return rc
					End If
				Next
				rc.ReplyObject = False 'No availability to retrieve entire table.
			End If
		End Using

		Return rc

	End Function

#End Region

#Region "ReportTechniqueLookup"
	''' <summary>
	''' 	Reads a lookup object for the ReportTechnique table from the data reader.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportTechniqueModel
		' Columns are looked up by name, so the reader must carry all five columns that LookupSQL
		' selects. The two GUID columns must hold text that Guid.Parse accepts, or it throws.
		Dim rvObj = New LKReportTechniqueModel With {
			.ReportTechnique = Guid.Parse(CStr(sdr("ReportTechnique"))),
			.TechniqueDsc = CStr(sdr("TechniqueDsc")),
			.ReportTechniqueCategory = Guid.Parse(CStr(sdr("ReportTechniqueCategory"))),
			.Archive = CBool(sdr("Archive")),
			.CategoryDsc = CStr(sdr("CategoryDsc"))
		}
		Return rvObj
	End Function

	''' <summary>
	'''  this returns the table for lookups for dropdowns or column header etc.
	''' </summary>
	Public Function LookupSQL() As String
		' The inner join drops any technique whose category row is absent. The text ends without
		' WHERE or ORDER BY because ReportTechniqueLookupAsync appends both.
		Dim sql = "Select tblReportTechnique.ReportTechnique,
					tblReportTechnique.TechniqueDsc,
					tblReportTechnique.ReportTechniqueCategory,
					tblReportTechnique.Archive,
					tblReportTechniqueCategory.CategoryDsc
					from tblReportTechnique
					inner join tblReportTechniqueCategory on tblReportTechniqueCategory.ReportTechniqueCategory=tblReportTechnique.ReportTechniqueCategory
		"
		Return TransformLookupSQL(sql, UseMasterDatabase)
	End Function

#End Region

#Region "ReportTechnique Update and Insert Sql Methods"

	''' <summary>
	'''  this is used to update the record and set the in sync field for the record
	''' </summary>
	Public Async Function UpdateReportTechniqueToSyncAsync(RecordInSync As Boolean, ReportTechniqueModel As ReportTechniqueModel) As Task(Of ServerReplyContext)
		' Wrapping the single model in a one-item list lets it share the batch method's
		' transaction and insert-or-update logic.
		Return Await UpdateReportTechniqueListToSyncAsync(RecordInSync, New List(Of ReportTechniqueModel) From {ReportTechniqueModel})
	End Function

	''' <summary>
	'''  this is used to update the record and set the in sync field for the collection of records to update.
	''' </summary>
	Public Async Function UpdateReportTechniqueListToSyncAsync(RecordInSync As Boolean, ReportTechniqueModels As List(Of ReportTechniqueModel)) As Task(Of ServerReplyContext)
		Dim rc As New ServerReplyContext
		Dim cmdSelect As SqliteCommand
		Dim cmdUpdate As SqliteCommand
		Dim cmdInsert As SqliteCommand
		Dim recExists As Boolean
		Dim TableName = "tblReportTechnique"
		If Me.UseMasterDatabase Then
			TableName = TableName & "Master"
		End If

		Using conn As New DatabaseConnection
			' One transaction spans every model in the list, so either all rows are written at the
			' commit or none are.
			Using trn = conn.Connection.BeginTransaction(True)
				' The three commands are built once and reused for every model; only their
				' parameters change per iteration.
				cmdSelect = New SqliteCommand($"Select [ReportTechnique] from {TableName} where ReportTechnique = @ReportTechnique", conn.Connection, trn) With {
					.CommandType = CommandType.Text
				}
				' The key column is set to its own value, so the statement changes only the other
				' columns of the matched row.
				cmdUpdate = New SqliteCommand($"Update {TableName} Set [ReportTechnique] = @ReportTechnique,[TechniqueDsc] = @TechniqueDsc,[ReportTechniqueCategory] = @ReportTechniqueCategory,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportTechnique]= @ReportTechnique", conn.Connection, trn) With {
					.CommandType = CommandType.Text
				}
				' New rows always start with RecordDeleted 0, so the lookups, which filter on it,
				' show them.
				cmdInsert = New SqliteCommand($"Insert into {TableName}([ReportTechnique],[TechniqueDsc],[ReportTechniqueCategory],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportTechnique,@TechniqueDsc,@ReportTechniqueCategory,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, trn) With {
					.CommandType = CommandType.Text
				}
				Try
					For Each model In ReportTechniqueModels
						' Reset for every model; otherwise a match from the previous model would
						' send this one down the update path.
						recExists = False
						' Cleared because the command is reused, and adding the same parameter
						' name again would leave duplicates.
						cmdSelect.Parameters.Clear()
						cmdSelect.Parameters.AddWithValue("@ReportTechnique", model.ReportTechnique.ToString)
						Try
							Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
								' Any returned row marks the key as present; the row's contents
								' are not read.
								While sdr.Read
									recExists = True
								End While
							End Using
						Catch ex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
							Return rc
						End Try

						If recExists Then
							'must be an update.
							cmdUpdate.Parameters.Clear()
							Try
								cmdUpdate.Parameters.AddWithValue("@ReportTechnique", model.ReportTechnique.ToString)
								cmdUpdate.Parameters.AddWithValue("@TechniqueDsc", model.TechniqueDsc)
								cmdUpdate.Parameters.AddWithValue("@ReportTechniqueCategory", model.ReportTechniqueCategory.ToString)
								cmdUpdate.Parameters.AddWithValue("@Archive", model.Archive)
								' In sync: ModifiedDateTime is null and LastSyncDateTime is now,
								' marking the row as matching the server. Otherwise
								' ModifiedDateTime is now, flagging a local change, and the
								' model's own LastSyncDateTime is kept. Both are written as text
								' with millisecond precision.
								If RecordInSync Then
									cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
									cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Await cmdUpdate.ExecuteNonQueryAsync
							Catch ex As Exception
								rc.Success = False
								rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
								Return rc
							End Try
						Else
							'insert
							Try
								cmdInsert.Parameters.Clear()
								cmdInsert.Parameters.AddWithValue("@ReportTechnique", model.ReportTechnique.ToString)
								cmdInsert.Parameters.AddWithValue("@TechniqueDsc", model.TechniqueDsc)
								cmdInsert.Parameters.AddWithValue("@ReportTechniqueCategory", model.ReportTechniqueCategory.ToString)
								cmdInsert.Parameters.AddWithValue("@Archive", model.Archive)
								' Same in-sync versus local-change timestamp rule as the update
								' branch above.
								If RecordInSync Then
									cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
									cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")

								End If
								Await cmdInsert.ExecuteNonQueryAsync
							Catch ex As Exception
								rc.Success = False
								rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
								' Returning before the Commit rolls back the rows written before
								' this one.
								Return rc
							End Try

						End If
					Next
				Catch ex As Exception
					' Catches failures outside the per-command handlers and records the connection
					' string instead of a command description.
					rc.Success = False
					rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					rc.ErrorContext.AdditionalInformation = $"Connection String : {conn.Connection.ConnectionString}"
					Return rc
				End Try
				' Reached only when every model was written. An empty list commits an empty
				' transaction and returns the reply untouched.
				trn.Commit()
			End Using
		End Using

		Return rc

	End Function

#End Region

#Region "ReportTechniqueDeleteToSync"

	''' <summary>
	'''  this is to delete a record and set the in sync flag on the record.
	''' </summary>
	Public Async Function DeleteReportTechniqueToSyncAsync(RecordInSync As Boolean, ReportTechnique As Guid) As Task(Of ServerReplyContext)
		' When in sync, the row is removed outright. Otherwise it is kept with RecordDeleted = 1,
		' which hides it from the lookups, so the deletion can still be sent to the server. A key
		' with no row affects nothing and raises no error.
		Dim rc As New ServerReplyContext

		Dim TableName = "tblReportTechnique"
		If Me.UseMasterDatabase Then
			TableName = TableName & "Master"
		End If

		Using conn As New DatabaseConnection
			Using Trn = conn.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using cmdDelete As New SqliteCommand("Delete from " & TableName & " where [ReportTechnique] = @ReportTechnique", conn.Connection, Trn) With {
					.CommandType = CommandType.Text
				}
						Try
							cmdDelete.Parameters.AddWithValue("@ReportTechnique", ReportTechnique.ToString)
							Await cmdDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
						End Try
					End Using
				Else
					'Delete not an option So update and Set RecordDeleted = 1)
					Using cmdUpdateRecordDeleted As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportTechnique] = @ReportTechnique", conn.Connection, Trn) With {
					.CommandType = CommandType.Text
				}
						Try
							cmdUpdateRecordDeleted.Parameters.AddWithValue("@ReportTechnique", ReportTechnique.ToString)
							Await cmdUpdateRecordDeleted.ExecuteNonQueryAsync
						Catch ex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdateRecordDeleted)
						End Try
					End Using
				End If
				' The commit runs after either branch, including after a caught error; a failure
				' is reported only through rc.
				Trn.Commit()
			End Using
		End Using

		Return rc

	End Function

	''' <summary>
	'''  this is to delete a record or set the delete flag on the record from a list of records.
	''' </summary>
	Public Async Function DeleteReportTechniqueListToSyncAsync(RecordInSync As Boolean, syncReportTechniqueGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		' Same delete-or-flag choice as the single-key method, applied to every key in the list
		' with one statement.
		Dim rc As New ServerReplyContext

		Dim TableName = "tblReportTechnique"
		If Me.UseMasterDatabase Then
			TableName = TableName & "Master"
		End If

		' Each GUID is quoted and joined with commas. For keys g1 and g2 this yields 'g1','g2',
		' which is placed inside the IN clause of whichever statement runs.
		Dim sReportTechniqueList = ""
		For Each syncID As Guid In syncReportTechniqueGuids
			If sReportTechniqueList <> "" Then sReportTechniqueList &= ","
			sReportTechniqueList &= $"'{syncID.ToString}'"
		Next

		Using conn As New DatabaseConnection
			Using Trn = conn.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using cmdDelete As New SqliteCommand($"Delete from {TableName} where [ReportTechnique] In ({sReportTechniqueList})", conn.Connection, Trn) With {
					.CommandType = CommandType.Text
				}

						Try
							Await cmdDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
						End Try
					End Using
				Else

					Using cmdDeleteRecordDeleted As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [ReportTechnique] In ({sReportTechniqueList})", conn.Connection, Trn) With {
					.CommandType = CommandType.Text
				}
						Try
							Await cmdDeleteRecordDeleted.ExecuteNonQueryAsync
						Catch ex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteRecordDeleted)
						End Try
					End Using
				End If
				' As in the single-key method, the commit follows either branch whether or not the
				' command failed.
				Trn.Commit()
			End Using
		End Using

		Return rc

	End Function
#End Region

#Region "ReportTechniqueLookupAsync"
	''' <summary>
	''' 	Returns a list of lookup objects for the ReportTechnique.
	''' </summary>
	Public Async Function ReportTechniqueLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportTechniqueModel))
		' Rows flagged RecordDeleted are always excluded, whatever predicate the caller passes.
		Dim rc = New ServerLKModelListReplyContext(Of LKReportTechniqueModel)
		Dim MyList = New List(Of LKReportTechniqueModel)
		Dim sdr As SqliteDataReader
		Dim TableName = "tblReportTechnique"
		If Me.UseMasterDatabase Then
			TableName = TableName & "Master"
		End If

		Dim sql = ""
		' A sort order from the base class wins, and an empty one falls back to sorting by
		' TechniqueDsc.
		Dim orderBy = GetLookupListSortOrder()
		If orderBy = "" Then
			orderBy = "order by " & TableName & ".TechniqueDsc"
		End If
		sql = LookupSQL()
		' The caller's predicate is wrapped in parentheses, so a predicate "a OR b" becomes "where
		' (a OR b) and …RecordDeleted = 0" and cannot bypass the deleted filter.
		If Predicate = "" Then
			sql = $"{sql} where {TableName}.RecordDeleted = 0 {orderBy}"
		Else
			sql = $"{sql} where ({Predicate}) and {TableName}.RecordDeleted = 0 {orderBy}"
		End If

		Using conn As New DatabaseConnection
			Using cmd As New SqliteCommand(sql, conn.Connection)
				Try
					cmd.CommandType = CommandType.Text
					' The reader is disposed by the Using block before the list is attached to the
					' reply.
					sdr = Await cmd.ExecuteReaderAsync
					Using sdr
						While sdr.Read
							MyList.Add(ReportTechniqueProxy.ReadLookup(sdr))
						End While
					End Using
					rc.ModelList = MyList
					Return rc
				Catch ex As Exception
					rc.Success = False
					rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					Return rc
				End Try
			End Using
		End Using
	End Function

	''' <summary>
	''' 	Returns a single lookup object for the ReportTechnique.
	''' </summary>
	Public Async Function ReportTechniqueLookupItemAsync(ReportTechnique As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportTechniqueModel))
		' String.Format writes the GUID in its default hyphenated form, the same form the sync
		' writers store with ToString. The text comparison therefore matches rows those writers
		' inserted.
		Dim rc = New ServerLKModelReplyContext(Of LKReportTechniqueModel)
		Dim TableName = If(Me.UseMasterDatabase, "tblReportTechniqueMaster", "tblReportTechnique")
		Dim rpl = Await ReportTechniqueLookupAsync(String.Format(TableName & ".ReportTechnique = '{0}'", ReportTechnique))
		If rpl.Success Then
			' Model is Nothing when no undeleted row has this key; the reply still counts as a
			' success.
			rc.Model = rpl.ModelList.FirstOrDefault()
		Else
			rc.SetError(rpl.ErrorContext, "")
		End If

		Return rc
	End Function

	''' <summary>
	''' 	Returns a list of lookup objects for the ReportTechnique.
	''' </summary>
	Public Async Function ReportTechniqueLookupByReportTechniqueCategoryAsync(ReportTechniqueCategory As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportTechniqueModel))
		Dim rc As ServerLKModelListReplyContext(Of LKReportTechniqueModel)
		Dim TableName = If(Me.UseMasterDatabase, "tblReportTechniqueMaster", "tblReportTechnique")
		' Matches by category GUID text in the same way as the single-item lookup, so the same
		' default GUID format applies.
		rc = Await ReportTechniqueLookupAsync(String.Format("{0}.ReportTechniqueCategory = '{1}'", TableName, ReportTechniqueCategory))
		Return rc
	End Function


#End Region

#Region "ReportTechniqueApi"
	''' <summary>
	''' Booleans interpolate as True or False, so the defaults send
	''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
	''' </summary>
	Public Async Function GetReportTechniqueModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportTechniqueModel))
		Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetModelListAsync(Of ReportTechniqueModel)("ReportTechnique/GetReportTechniqueModelList", Predicate).ConfigureAwait(False)
	End Function


	Public Async Function GetReportTechniqueModelAsync(ReportTechnique As Guid, ReportTechniqueDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ReportTechniqueModel))
		' The dependants mask is passed through as an integer for the service to interpret.
		Dim Predicate As String = $"ReportTechnique={ReportTechnique}&ReportTechniqueDependantsMask={ReportTechniqueDependantsMask}"
		Return Await GetModelAsync(Of ReportTechniqueModel)("ReportTechnique", Predicate).ConfigureAwait(False)
	End Function

	Public Async Function GetReportTechniqueModelListByReportTechniqueCategoryAsync(ReportTechniqueCategory As Guid, ReportTechniqueDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ReportTechniqueModel))
		Dim Predicate As String = $"ReportTechniqueCategory={ReportTechniqueCategory}&ReportTechniqueDependantsMask={ReportTechniqueDependantsMask}"
		Return Await GetModelListAsync(Of ReportTechniqueModel)("ReportTechnique/GetReportTechniqueModelListByReportTechniqueCategory", Predicate).ConfigureAwait(False)
	End Function


	''' <summary>
	''' Updates the records for the model list. 
	''' </summary>
	Public Async Function UpdateReportTechniqueModelAsync(ReportTechniqueModel As ReportTechniqueModel) As Task(Of ServerReplyContext)
		' Changes are accepted only after the service reports success, so a failed update leaves
		' the model's pending state intact.
		Dim rc As ServerReplyContext = Await UpdateModelAsync(Of ReportTechniqueModel)("ReportTechnique", ReportTechniqueModel).ConfigureAwait(False)
		If rc.Success Then
			ReportTechniqueModel.AcceptAllChanges()
		End If
		Return rc
	End Function


	Public Async Function UpdateReportTechniqueModelListAsync(ReportTechniqueModels As List(Of ReportTechniqueModel)) As Task(Of ServerReplyContext)
		If ReportTechniqueModels.Count > 0 Then
			' Only added, modified or deleted models are sent. A non-empty input in which every
			' model is unchanged still calls the service, with an empty list.
			Dim rl = ReportTechniqueModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted()).ToList()
			Dim rc As ServerReplyContext = Await UpdateModelListAsync(Of ReportTechniqueModel)("ReportTechnique", rl).ConfigureAwait(False)
			If rc.Success Then
				For Each m In rl
					m.AcceptAllChanges()
				Next
			End If
			Return rc
		Else
			' An empty input returns a fresh reply without calling the service.
			Return New ServerReplyContext
		End If
	End Function


#End Region

#Region "ReportTechniqueSyncApi"

	Public Async Function GetReportTechniqueToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportTechniqueModel))

		' Passes the entity name and every paging and ownership argument straight to the base
		' helper, which builds the request.
		Return Await GetToSyncAsync(Of ReportTechniqueModel)("ReportTechnique", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

#End Region

End Class
