' Keeps vision workflow records in step between a local SQLite table and a remote service. The
' local methods check or rebuild the table, insert or update rows, delete or flag rows and read
' lookup lists, while the remote methods hand list, get, update and sync requests to helpers
' inherited from TortenixBaseProxy. Each local method builds its table name the same way, adding
' "Master" when UseMasterDatabase is set, so the constructor flags must be settled before any
' call, and ValidateLocalTable should run first because it is what creates a missing or outdated
' table. RecordInSync chooses between server-driven writes, which stamp LastSyncDateTime and clear
' ModifiedDateTime or delete outright, and local edits, which keep a modification time or only set
' RecordDeleted so lookups hide the row. Errors from the data commands are caught and returned
' through reply contexts with Success and ErrorContext.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports Microsoft.VisualBasic.CompilerServices
Imports System.IO.Compression
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Public Class VisionWorkflowProxy
	Inherits TortenixBaseProxy
	''' <summary>
	''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base
	''' constructor sets.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' With an API key, UseUnauthorisedAPIService defaults to True, whereas the overload below
	''' defaults it to False.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub
	'Local Database Interaction
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		' ReplyObject stays True only when the table already exists at schema version 1; it
		' becomes False once the table has been dropped and/or created here, so a caller can tell
		' the local table is freshly built.
		Dim sor As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim localTableName As String = "tblVisionWorkflow"
		If Me.UseMasterDatabase Then localTableName += "Master"
		Using dc As New DatabaseConnection
			Const cLocalSchemaVersion As Integer = 1
			' A failed version lookup ends the method at once with a False reply, before the table
			' is inspected or changed.
			Dim siRR = LocalDatabase.GetLocalObjectVersionNo(localTableName, dc.Connection)
			If siRR.Success = False Then
				sor = siRR.AsServerObjectReplyContext(False)
				Return sor
			End If
			Dim ceRR = LocalDatabase.TableExists(localTableName, dc.Connection)
			If ceRR.Success = False Then Return ceRR
			' Rebuilds whenever the version differs or the table is absent, e.g. stored version 0
			' with the table present drops it and then recreates it, while version 1 with no table
			' just creates it.
			If siRR.ReplyObject = cLocalSchemaVersion AndAlso ceRR.ReplyObject Then
				'Do nothing ok
			Else
				If ceRR.ReplyObject Then
					' Dropping first lets the create statements run against a name that no longer
					' exists.
					Dim edRR = LocalDatabase.ExecuteLocalSQL("Drop table " & localTableName & "", dc.Connection)
					If edRR.Success = False Then
						sor.Success = False : sor.ErrorContext = edRR.ErrorContext
						Return sor
					End If
				End If
				' The statements run in list order outside any transaction, and the first failure
				' returns at once, so statements already executed stay applied.
				Dim sl = VisionWorkflowModel.GetCreateSQLite(Me.UseMasterDatabase)
				For Each s In sl
					Dim createReply = LocalDatabase.ExecuteLocalSQL(s, dc.Connection)
					If createReply.Success = False Then
						sor.Success = False : sor.ErrorContext = createReply.ErrorContext
						Return sor
					End If
				Next
				sor.ReplyObject = False
			End If
		End Using
		Return sor
	End Function
	''' <summary>
	''' Shared so it can map any reader row; VisionWorkflow is stored as text and Guid.Parse throws
	''' on a value that is not a GUID string, and the other two columns are converted to the model's
	''' property types on assignment.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionWorkflowModel
		Dim o As New LKVisionWorkflowModel
		o.VisionWorkflow = Guid.Parse(sdr.Item("VisionWorkflow"))
		o.VisionWorkflowDsc = sdr.Item("VisionWorkflowDsc")
		o.Archive = sdr.Item("Archive")
		Return o
	End Function
	''' <summary>
	''' Returns only the unfiltered select; callers append their own where and order by clauses.
	''' </summary>
	Public Function LookupSQL() As String
		Dim localTableName As String = "tblVisionWorkflow"
		If Me.UseMasterDatabase Then localTableName += "Master"
		Return "Select * from " & localTableName & ""
	End Function

	''' <summary>
	''' Upserts every model inside one transaction: a keyed select decides between update and
	''' insert. Any failure returns before Commit, so the transaction is disposed uncommitted and
	''' Microsoft.Data.Sqlite rolls back the rows already written in this call.
	''' </summary>
	Public Async Function UpdateVisionWorkflowListToSyncAsync(RecordInSync As Boolean, VisionWorkflowModels As List(Of VisionWorkflowModel)) As Threading.Tasks.Task(Of ServerReplyContext)
		Dim rContext As New ServerReplyContext
		Dim localTableName As String = "tblVisionWorkflow"
		If Me.UseMasterDatabase Then localTableName += "Master"
		Using dc As New DatabaseConnection
			Using t = dc.Connection.BeginTransaction(True)
				'Get our population command
				Dim qrcc As New SqliteCommand("Select [VisionWorkflow] from " & localTableName & " where VisionWorkflow = @VisionWorkflow", dc.Connection, t)
				qrcc.CommandType = CommandType.Text
				'Get our update command
				Dim ucc As New SqliteCommand("Update " & localTableName & " Set [VisionWorkflow] = @VisionWorkflow,[VisionWorkflowDsc] = @VisionWorkflowDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionWorkflow]= @VisionWorkflow", dc.Connection, t)
				ucc.CommandType = CommandType.Text
				'Get our insert command
				Dim icc As New SqliteCommand("Insert into " & localTableName & "([VisionWorkflow],[VisionWorkflowDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionWorkflow,@VisionWorkflowDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dc.Connection, t)
				icc.CommandType = CommandType.Text
				Try
					For Each m In VisionWorkflowModels
						Dim recordExists As Boolean = False
						' The three commands are reused for every model, so the parameters from
						' the previous model are cleared before binding.
						qrcc.Parameters.Clear()
						qrcc.Parameters.AddWithValue("@VisionWorkflow", m.VisionWorkflow.ToString)
						Try
							Using sdr = Await qrcc.ExecuteReaderAsync
								Do While sdr.Read
									recordExists = True
								Loop
							End Using
						Catch ex As Exception
							rContext.Success = False : rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(qrcc)
							Return rContext
						End Try
						If recordExists Then
							ucc.Parameters.Clear()
							Try
								ucc.Parameters.AddWithValue("@VisionWorkflow", m.VisionWorkflow.ToString)
								ucc.Parameters.AddWithValue("@VisionWorkflowDsc", m.VisionWorkflowDsc)
								ucc.Parameters.AddWithValue("@Archive", m.Archive)
								' In sync, ModifiedDateTime is nulled and LastSyncDateTime set to
								' now; otherwise ModifiedDateTime is now and the model's own
								' LastSyncDateTime is kept. Both are written as local-time text in
								' the yyyy-MM-dd HH:mm:ss.fff pattern.
								If RecordInSync Then
									ucc.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									ucc.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									ucc.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									ucc.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
								End If
								Await ucc.ExecuteNonQueryAsync
							Catch ex As Exception
								rContext.Success = False : rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(ucc)
								Return rContext
							End Try
						Else
							icc.Parameters.Clear()
							Try
								icc.Parameters.AddWithValue("@VisionWorkflow", m.VisionWorkflow.ToString)
								icc.Parameters.AddWithValue("@VisionWorkflowDsc", m.VisionWorkflowDsc)
								icc.Parameters.AddWithValue("@Archive", m.Archive)
								If RecordInSync Then
									icc.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									icc.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									icc.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									icc.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
								End If
								Await icc.ExecuteNonQueryAsync
							Catch ex As Exception
								rContext.Success = False : rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(icc)
								Return rContext
							End Try
						End If
					Next
				Catch ex As Exception
					' Catches errors raised outside the per-command handlers, such as while
					' enumerating the list, and attaches the connection string instead of a
					' command dump.
					rContext.Success = False : rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					rContext.ErrorContext.AdditionalInformation = "Connection String : " & dc.Connection.ConnectionString
					Return rContext
				End Try
				' Reached only when every model succeeded; an empty list commits an empty
				' transaction and returns a successful reply.
				t.Commit()
			End Using
			Return rContext
		End Using
	End Function
	''' <summary>
	''' Server-confirmed deletes remove the row; local deletes only set RecordDeleted = 1, which
	''' keeps the row but hides it from VisionWorkflowLookupAsync.
	''' </summary>
	Public Async Function DeleteVisionWorkflowToSyncAsync(RecordInSync As Boolean, VisionWorkflow As Guid) As Task(Of ServerReplyContext)
		Dim rContext As New ServerReplyContext
		Dim localTableName As String = "tblVisionWorkflow"
		If Me.UseMasterDatabase Then localTableName += "Master"
		Using dc As New DatabaseConnection
			Using t = dc.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using dc1 As New SqliteCommand("Delete from " & localTableName & " where [VisionWorkflow] = @VisionWorkflow", dc.Connection, t)
						dc1.CommandType = CommandType.Text
						Try
							' A command error is recorded in rContext, and Commit below runs on
							' both paths.
							dc1.Parameters.AddWithValue("@VisionWorkflow", VisionWorkflow.ToString)
							Await dc1.ExecuteNonQueryAsync
						Catch ex As Exception
							rContext.Success = False : rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dc1)
						End Try
					End Using
				Else
					Using dc1 As New SqliteCommand("Update " & localTableName & " Set RecordDeleted = 1 where [VisionWorkflow] = @VisionWorkflow", dc.Connection, t)
						dc1.CommandType = CommandType.Text
						Try
							dc1.Parameters.AddWithValue("@VisionWorkflow", VisionWorkflow.ToString)
							Await dc1.ExecuteNonQueryAsync
						Catch ex As Exception
							rContext.Success = False : rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dc1)
						End Try
					End Using
				End If
				t.Commit()
			End Using
		End Using
		Return rContext
	End Function
	''' <summary>
	''' Deletes or flags many rows in one statement instead of one command per key.
	''' </summary>
	Public Async Function DeleteVisionWorkflowListToSyncAsync(RecordInSync As Boolean, syncVisionWorkflowGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim rContext As New ServerReplyContext
		Dim localTableName As String = "tblVisionWorkflow"
		If Me.UseMasterDatabase Then localTableName += "Master"
		Dim sGuids As String = ""
		' Builds a quoted, comma-separated IN list, e.g. two keys give 'key1','key2'; the values
		' are placed in the SQL text, not bound as parameters.
		For Each g In syncVisionWorkflowGuids
			If sGuids <> "" Then sGuids += ","
			sGuids += "'" & g.ToString & "'"
		Next
		Using dc As New DatabaseConnection
			Using t = dc.Connection.BeginTransaction(True)
				If RecordInSync Then
					Dim dc1 As New SqliteCommand("Delete from " & localTableName & " where [VisionWorkflow] In (" & sGuids & ")", dc.Connection, t)
					Try
						dc1.CommandType = CommandType.Text
						Await dc1.ExecuteNonQueryAsync
					Catch ex As Exception
						rContext.Success = False : rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dc1)
					End Try
				Else
					Dim dc1 As New SqliteCommand("Update " & localTableName & " Set RecordDeleted = 1 where [VisionWorkflow] In (" & sGuids & ")", dc.Connection, t)
					Try
						dc1.CommandType = CommandType.Text
						Await dc1.ExecuteNonQueryAsync
					Catch ex As Exception
						rContext.Success = False : rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dc1)
					End Try
				End If
				t.Commit()
			End Using
		End Using
		Return rContext
	End Function
	''' <summary>
	''' Predicate is raw SQL placed in brackets and ANDed with RecordDeleted = 0; for example,
	''' Predicate "X" on the non-master table gives Select * from tblVisionWorkflow where (X) and
	''' tblVisionWorkflow.RecordDeleted = 0 order by tblVisionWorkflow.VisionWorkflowDsc.
	''' </summary>
	Public Async Function VisionWorkflowLookupAsync(Optional Predicate As String = "") As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKVisionWorkflowModel))
		Dim sor As New ServerLKModelListReplyContext(Of LKVisionWorkflowModel)
		Dim modelList As New List(Of LKVisionWorkflowModel)
		Dim localTableName As String = "tblVisionWorkflow"
		If Me.UseMasterDatabase Then localTableName += "Master"
		Dim qText As String = ""
		' The base class may supply a sort order; an empty one falls back to the description
		' column.
		Dim orderBy As String = Me.GetLookupListSortOrder
		If orderBy = "" Then orderBy = "order by " & localTableName & ".VisionWorkflowDsc"
		qText = LookupSQL()
		If Predicate = "" Then
			qText += " where " & localTableName & ".RecordDeleted = 0 " & orderBy
		Else
			qText += " where (" & Predicate & ") and " & localTableName & ".RecordDeleted = 0 " & orderBy
		End If
		Using dc As New DatabaseConnection
			Using dcc As New SqliteCommand(qText, dc.Connection)
				Try
					dcc.CommandType = CommandType.Text
					Using dr As SqliteDataReader = Await dcc.ExecuteReaderAsync
						Do While dr.Read
							modelList.Add(ReadLookup(dr))
						Loop
					End Using
					' An empty result still succeeds with an empty ModelList.
					sor.ModelList = modelList
					Return sor
				Catch ex As Exception
					sor.Success = False : sor.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					sor.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dcc)
					Return sor
				End Try
			End Using
		End Using
	End Function
	''' <summary>
	''' Reuses the list lookup with a predicate on the table-qualified key, so soft-deleted rows are
	''' excluded here too.
	''' </summary>
	Public Async Function VisionWorkflowLookupItemAsync(VisionWorkflow As Guid) As Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKVisionWorkflowModel))
		Dim sor As New ServerLKModelReplyContext(Of LKVisionWorkflowModel)
		Dim localTableName As String = "tblVisionWorkflow"
		If Me.UseMasterDatabase Then localTableName = "tblVisionWorkflowMaster"
		Dim response = Await VisionWorkflowLookupAsync(String.Format(localTableName & ".VisionWorkflow = '{0}'", VisionWorkflow))
		If response.Success Then
			' FirstOrDefault yields Nothing when no row matches, so callers must check Model even
			' on success.
			sor.Model = response.ModelList.FirstOrDefault
		Else
			sor.SetError(response.ErrorContext)
		End If
		Return sor
	End Function

#Region " VisionWorkflow Calls "
	''' <summary>
	''' Get List from Server for  Model
	''' </summary>
	''' <param name="IncludeArchive"></param>
	''' <param name="Offset"></param>
	''' <param name="Take"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function GetVisionWorkflowModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionWorkflowModel))
		' With the defaults the query string is IncludeArchive=False&Offset=0&Take=10000.
		Dim pString = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetModelListAsync(Of VisionWorkflowModel)("VisionWorkflow/GetVisionWorkflowModelList", pString).ConfigureAwait(False)
	End Function
	''' <summary>
	''' Get Model from Server
	''' </summary>
	''' <param name="VisionWorkflow"></param>
	Public Async Function GetVisionWorkflowModelAsync(VisionWorkflow As Guid, VisionWorkflowDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of VisionWorkflowModel))
		' The dependants mask is passed through as a number; its bits are interpreted on the
		' server side.
		Dim pString = $"VisionWorkflow={VisionWorkflow}&VisionWorkflowDependantsMask={VisionWorkflowDependantsMask}"
		Return Await GetModelAsync(Of VisionWorkflowModel)("VisionWorkflow", pString).ConfigureAwait(False)
	End Function
	''' <summary>
	''' Update Model on Server
	''' </summary>
	''' <param name="VisionWorkflowModel"></param>
	Public Async Function UpdateVisionWorkflowModelAsync(VisionWorkflowModel As VisionWorkflowModel) As Threading.Tasks.Task(Of ServerReplyContext)
		Dim response = Await UpdateModelAsync(Of VisionWorkflowModel)("VisionWorkflow", VisionWorkflowModel).ConfigureAwait(False)
		' Change tracking is reset only on success, so after a failed call the model still reports
		' its pending changes.
		If response.Success Then VisionWorkflowModel.AcceptAllChanges()
		Return response
	End Function
	''' <summary>
	''' Update Model List on Server
	''' </summary>
	''' <param name="VisionWorkflowModels"></param>
	Public Async Function UpdateVisionWorkflowModelListAsync(VisionWorkflowModels As List(Of VisionWorkflowModel)) As Threading.Tasks.Task(Of ServerReplyContext)
		' An empty input returns a new reply without calling the server.
		If VisionWorkflowModels.Count > 0 Then
			' Only models that are added, modified or deleted are sent, and only those have their
			' changes accepted afterwards.
			Dim vl = VisionWorkflowModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim response = Await UpdateModelListAsync(Of VisionWorkflowModel)("VisionWorkflow", vl).ConfigureAwait(False)
			If response.Success Then
				For Each m In vl
					m.AcceptAllChanges()
				Next
			End If

			Return response
		Else
			Return New ServerReplyContext
		End If
	End Function
	''' <summary>
	''' Get List of Models from Server to Sync
	''' </summary>
	''' <param name="LastSyncDateTime"></param><param name="Offset"></param><param name="Take"></param>
	''' <param name="SyncSplitMode"></param>
	''' <returns></returns>
	Public Async Function GetVisionWorkflowToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionWorkflowModel))
		' Passes the sync window, paging, customer, owner and split mode to the shared base helper
		' under the VisionWorkflow route.
		Return Await GetToSyncAsync(Of VisionWorkflowModel)("VisionWorkflow", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function
	''' <summary>
	''' Update Model in Sync on Server
	''' </summary>
	''' <param name="VisionWorkflowModel"></param>
	Public Async Function UpdateVisionWorkflowToSyncAsync(RecordInSync As Boolean, VisionWorkflowModel As VisionWorkflowModel) As Threading.Tasks.Task(Of ServerReplyContext)
		' Wraps the single model in a list so it goes through the same transactional upsert as a
		' batch.
		Return Await UpdateVisionWorkflowListToSyncAsync(RecordInSync, New List(Of VisionWorkflowModel) From {VisionWorkflowModel})
	End Function
#End Region


End Class
