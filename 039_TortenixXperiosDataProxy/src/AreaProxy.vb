' Keeps a local SQLite table of area records in step with a remote service, and passes model reads
' and saves on to that service. ValidateLocalTable must run before the local read and write
' methods, because it creates the table or rebuilds it when the stored version is stale. The sync
' methods insert, update, hard-delete or soft-delete rows inside a transaction, and the lookup
' methods read the rows that are not deleted into LKAreaModel objects. The UseMasterDatabase flag
' is shared state: each local method reads it to pick "tblArea" or "tblAreaMaster", so set it
' before any call. The remote methods hand off to base-class helpers with the route "Area".
Imports System.Collections.Generic
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models

	
''' <summary>
''' The base class provides UseMasterDatabase, UseUnauthorisedAPIService, APIKey,
''' GetLookupListSortOrder and the generic remote helpers that the methods here call.
''' </summary>
Public Class AreaProxy
	Inherits TortenixBaseProxy
		
	''' <summary>
	''' Every flag keeps its base-class default.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub
		
	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here, but to False in the constructor that takes
	''' only UseMaster.
	''' </summary>
	Public Sub New(APIKey As String, Optional ByVal UseMaster As Boolean = False,  Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
		
	''' <summary>
	''' No API key is set here, so this overload leaves APIKey at its base value.
	''' </summary>
	Public Sub New(UseMaster As Boolean,  Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub
	
	''' <summary>
	''' Returns ReplyObject True when the table exists at the current version and nothing changed.
	''' It returns False after a drop and recreate, or when the version lookup fails.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim vReply As New ServerObjectReplyContext(Of Boolean)
		vReply.ReplyObject = True
		' The version the local table must have. If the stored number differs, for example 0
		' against 1, the table is dropped and recreated, which loses its rows.
		Dim vCurrentVersion = 1
		Dim vTableName = "tblArea"
			
		If UseMasterDatabase Then
			vTableName = vTableName & "Master"
		End If
		Using vConnection As New DatabaseConnection()
			Dim vVersionNo = LocalDatabase.GetLocalObjectVersionNo(vTableName, vConnection.Connection)
			If vVersionNo.Success = False Then
				' The version check fails before the table check runs, and that failure becomes a
				' Boolean reply whose ReplyObject is False.
				vReply = vVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
				Return vReply
			End If
			Dim vTableExists = LocalDatabase.TableExists(vTableName, vConnection.Connection)
			If vTableExists.Success = False Then
				Return vTableExists
			End If
			
			' A rebuild happens when either the version differs or the table is missing. A missing
			' table at version 1 is only created, because the drop step needs the table to exist.
			If vVersionNo.ReplyObject <> vCurrentVersion OrElse vTableExists.ReplyObject = False Then
				'Drop Table if it exists
				If vTableExists.ReplyObject Then
					' The drop runs first so that the create statements run where no table of that
					' name exists.
					Dim vDropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & vTableName & "", vConnection.Connection)
					If vDropReply.Success = False Then
						vReply.Success = False
						vReply.ErrorContext = vDropReply.ErrorContext
						Return vReply
					End If

				End If
				'Create latest Table Version 
				Dim vCreateSQL = AreaModel.GetCreateSQLite(UseMasterDatabase)
				' The statements run in order, outside any transaction. The first one that fails
				' stops the loop, and the statements before it stay applied.
				For Each nSQL In vCreateSQL
					Dim vCreateReply = LocalDatabase.ExecuteLocalSQL(nSQL, vConnection.Connection)
					If vCreateReply.Success = False Then
						vReply.Success = False
						vReply.ErrorContext = vCreateReply.ErrorContext
						Return vReply
					End If
				Next

				' Tells the caller the table was just created and is therefore empty.
				vReply.ReplyObject = False
			End If
		End Using
		Return vReply
	End Function

	''' <summary>
	''' Expects the columns Area (GUID text), AreaDsc and Archive. Guid.Parse throws on text that is
	''' not a GUID, and the CStr and CBool conversions throw on a DBNull value.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAreaModel
		Dim vModel As New LKAreaModel
		vModel.Area = Guid.Parse(CStr(sdr("Area")))
		vModel.AreaDsc = CStr(sdr("AreaDsc"))
		vModel.Archive = CBool(sdr("Archive"))
		Return vModel
	End Function
		
	''' <summary>
	''' Returns a SELECT with no WHERE clause. AreaLookupAsync adds the deleted-row filter and the
	''' sort order.
	''' </summary>
	Public Function LookupSQL() As String
			
		Dim vTableName = "tblArea"
		If UseMasterDatabase Then
			vTableName = vTableName & "Master"
		End If

		Return "Select * from " & vTableName & ""
			
	End Function

	''' <summary>
	''' Upserts each model in one transaction. The three commands are built once and reused, with
	''' their parameters cleared on each pass. Any failure returns before Commit, so disposing the
	''' transaction rolls back every row written in this call.
	''' </summary>
	Public Async Function UpdateAreaListToSyncAsync(RecordInSync As Boolean, AreaModels As List(Of AreaModel)) As Task(Of ServerReplyContext)
		Dim vReply = New ServerReplyContext
		Dim vCommand As SqliteCommand
		Dim vInsertCommand As SqliteCommand
		Dim vUpdateCommand As SqliteCommand
		Dim vRIS As Boolean
		Dim vTableName = "tblArea"
		If Me.UseMasterDatabase Then
			vTableName = vTableName & "Master"
		End If
		Using vConnection As New DatabaseConnection
			Using vTrans = vConnection.Connection.BeginTransaction(True)
				' Used only to test whether the row exists, by matching the GUID text that the
				' insert stores.
				vCommand = New SqliteCommand("Select [Area] from " & vTableName & " where Area = @Area", vConnection.Connection, vTrans)
				vCommand.CommandType = CommandType.Text
				vUpdateCommand = New SqliteCommand("Update " & vTableName & " Set [Area] = @Area,[AreaDsc] = @AreaDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Area]= @Area", vConnection.Connection, vTrans)
				vUpdateCommand.CommandType = CommandType.Text
				' Inserts set RecordDeleted to 0. The update statement leaves RecordDeleted alone,
				' so updating a soft-deleted row does not restore it.
				vInsertCommand = New SqliteCommand("Insert into " & vTableName & "([Area],[AreaDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Area,@AreaDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", vConnection.Connection, vTrans)
				vInsertCommand.CommandType = CommandType.Text
				Try
					For Each nModel In AreaModels
						'Verify Master Record
						vRIS = False
						vCommand.Parameters.Clear()
						vCommand.Parameters.AddWithValue("@Area", nModel.Area.ToString)
						Try
							Using vDR = Await vCommand.ExecuteReaderAsync
								While vDR.Read()
									vRIS = True
								End While
							End Using
						Catch ex As Exception
							vReply.Success = False
							vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
							vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand)
							Return vReply
						End Try
						If vRIS Then
							'update to something 
							vUpdateCommand.Parameters.Clear()
							Try
								vUpdateCommand.Parameters.AddWithValue("@Area", nModel.Area.ToString)
								vUpdateCommand.Parameters.AddWithValue("@AreaDsc", nModel.AreaDsc)
								vUpdateCommand.Parameters.AddWithValue("@Archive", nModel.Archive)
								' When RecordInSync is True, ModifiedDateTime is set to null and
								' LastSyncDateTime to the local time now, which marks the row as
								' matching the server. Otherwise ModifiedDateTime is stamped now
								' and the model's own LastSyncDateTime is kept, which marks the
								' row as changed locally.
								If RecordInSync Then
									vUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
									vUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Now()))
								Else
									vUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Now()))
									vUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", nModel.LastSyncDateTime))
								End If
								Await vUpdateCommand.ExecuteNonQueryAsync
							Catch ex As Exception
								vReply.Success = False
								vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
								vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vUpdateCommand)
								Return vReply
							End Try
						Else
							'insert 
							Try
								vInsertCommand.Parameters.Clear()
								vInsertCommand.Parameters.AddWithValue("@Area", nModel.Area.ToString)
								vInsertCommand.Parameters.AddWithValue("@AreaDsc", nModel.AreaDsc)
								vInsertCommand.Parameters.AddWithValue("@Archive", nModel.Archive)
								' Same timestamp rule as the update branch, so a new row and an
								' existing row get the same sync state.
								If RecordInSync Then
									vInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
									vInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Now()))
								Else
									vInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Now()))
									vInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", nModel.LastSyncDateTime))
								End If
								Await vInsertCommand.ExecuteNonQueryAsync
							Catch ex As Exception
								vReply.Success = False
								vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
								vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vInsertCommand)
								Return vReply
							End Try
						End If
					Next

				Catch ex As Exception
					' Catches errors raised outside the per-command handlers. It records the
					' connection string, because here there is no single command to document.
					vReply.Success = False
					vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
					vReply.ErrorContext.AdditionalInformation = "Connection String : " & vConnection.Connection.ConnectionString
					Return vReply
				End Try
				' Reached only when every model was written.
				vTrans.Commit()
			End Using
		End Using
		Return vReply
	End Function
	
	''' <summary>
	''' When RecordInSync is True, the row is removed. Otherwise RecordDeleted is set to 1, which
	''' hides the row from the lookups but keeps it so the deletion can be synced later.
	''' </summary>
	Public Async Function DeleteAreaToSyncAsync(RecordInSync As Boolean, Area As Guid) As Task(Of ServerReplyContext)
		Dim vReply = New ServerReplyContext
		Dim vTableName = "tblArea"
		If Me.UseMasterDatabase Then
			vTableName = vTableName & "Master"
		End If
		Using vConnection As New DatabaseConnection
			Using vTrans = vConnection.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using vCommand As New SqliteCommand("Delete from " & vTableName & " where [Area] = @Area", vConnection.Connection, vTrans)
						vCommand.CommandType = CommandType.Text
						Try
							vCommand.Parameters.AddWithValue("@Area", Area.ToString)
							Await vCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							vReply.Success = False
							vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
							vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand)
						End Try
					End Using
				Else
					Using vCommand As New SqliteCommand("Update " & vTableName & " Set RecordDeleted = 1 where [Area] = @Area", vConnection.Connection, vTrans)
						vCommand.CommandType = CommandType.Text
						Try
							vCommand.Parameters.AddWithValue("@Area", Area.ToString)
							Await vCommand.ExecuteNonQueryAsync
						Catch ex As Exception
							vReply.Success = False
							vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
							vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand)
						End Try
					End Using
				End If
				
				vTrans.Commit()
			End Using
		End Using
		Return vReply
	End Function

	Public Async Function DeleteAreaListToSyncAsync(RecordInSync As Boolean, syncAreaGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim vReply = New ServerReplyContext
		Dim vCommand As SqliteCommand
		Dim vTableName = "tblArea"
		If Me.UseMasterDatabase Then
			vTableName = vTableName & "Master"
		End If
		Dim vIDString = ""
		' Builds a quoted, comma-separated list for the IN clause. For example, two GUIDs give
		' 'g1','g2'. The values are GUID strings, so they contain no quote characters.
		For Each GuidItem As Guid In syncAreaGuids
			If vIDString <> "" Then vIDString &= ","
			vIDString &= "'" & GuidItem.ToString & "'"
		Next
		Using vConnection As New DatabaseConnection
			Using vTrans = vConnection.Connection.BeginTransaction(True)
				' Same choice as DeleteAreaToSyncAsync: a hard delete when in sync, a soft delete
				' otherwise. Here it is applied to the whole list in one statement.
				If RecordInSync Then
					vCommand = New SqliteCommand("Delete from " & vTableName & " where [Area] In (" & vIDString & ")", vConnection.Connection, vTrans)
				Else
					vCommand = New SqliteCommand("Update " & vTableName & " Set RecordDeleted = 1 where [Area] In (" & vIDString & ")", vConnection.Connection, vTrans)
				End If
				Try
					vCommand.CommandType = CommandType.Text
					Await vCommand.ExecuteNonQueryAsync
				Catch ex As Exception
					vReply.Success = False
					vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
					vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand)
				End Try
				
				vTrans.Commit()
			End Using
		End Using
		Return vReply
	End Function

	''' <summary>
	''' The predicate text is placed straight into the SQL. With no predicate and the master flag
	''' off, the query is "Select * from tblArea where tblArea.RecordDeleted = 0 order by
	''' tblArea.AreaDsc".
	''' </summary>
	Public Async Function AreaLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAreaModel))

		Dim vReply As New ServerLKModelListReplyContext(Of LKAreaModel)
		Dim vList As New List(Of LKAreaModel)
		Dim vTableName = "tblArea"
		If UseMasterDatabase Then
			vTableName = vTableName & "Master"
		End If

		Dim vSQL As String = ""
		Dim vSortOrder = Me.GetLookupListSortOrder
		' A sort order from the base class replaces the default ordering by description.
		If vSortOrder = "" Then
			vSortOrder = "order by " & vTableName & ".AreaDsc"
		End If
		vSQL = LookupSQL()
		If Predicate = "" Then
			vSQL &= " where " & vTableName & ".RecordDeleted = 0 " & vSortOrder
		Else
			' The parentheses keep an OR inside the predicate from getting past the RecordDeleted
			' filter.
			vSQL &= " where (" & Predicate & ") and " & vTableName & ".RecordDeleted = 0 " & vSortOrder
		End If

		Using vConnection As New DatabaseConnection
			Using vSQLCommand As New SqliteCommand(vSQL, vConnection.Connection)
				Try
					vSQLCommand.CommandType = CommandType.Text
					Using vDR As SqliteDataReader = Await vSQLCommand.ExecuteReaderAsync
						Do While vDR.Read()
							vList.Add(AreaProxy.ReadLookup(vDR))
						Loop
					End Using
					' ModelList is set only after every row has been read. A read error leaves it
					' unset and marks the reply as failed.
					vReply.ModelList = vList
				Catch ex As Exception
					vReply.Success = False
					vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
					vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vSQLCommand)
				End Try
			End Using
		End Using
		Return vReply
	End Function

	''' <summary>
	''' Builds a predicate such as "tblArea.Area = '&lt;guid&gt;'". The default GUID text format
	''' matches the text that the sync methods store. Model is Nothing when the row is missing or
	''' soft-deleted.
	''' </summary>
	Public Async Function AreaLookupItemAsync(Area As Guid) As Task(Of ServerLKModelReplyContext(Of LKAreaModel))
		Dim vReply = New ServerLKModelReplyContext(Of LKAreaModel)
		Dim vTableName = "tblArea"
		If UseMasterDatabase Then
			vTableName = vTableName & "Master"
		End If
		Dim vResult = Await Me.AreaLookupAsync(String.Format(vTableName & ".Area = '{0}'", Area))
		If vResult.Success Then
			vReply.Model = vResult.ModelList.FirstOrDefault
		Else
			vReply.SetError(vResult.ErrorContext, "")
		End If
		Return vReply
	End Function 
	Public Async Function GetAreaModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AreaModel))
		' With the default arguments, this produces "IncludeArchive=False&Offset=0&Take=10000".
		Dim vParameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await Me.GetModelListAsync(Of AreaModel)("Area/GetAreaModelList", vParameters).ConfigureAwait(False)
	End Function

	Public Async Function GetAreaModelAsync(Area As Guid) As Task(Of ServerModelReplyContext(Of AreaModel))
		Dim vParameters = $"Area={Area}"
		Return Await Me.GetModelAsync(Of AreaModel)("Area", vParameters).ConfigureAwait(False)
	End Function

	Public Async Function UpdateAreaModelAsync(AreaModel As AreaModel) As Task(Of ServerReplyContext)

		' Changes are accepted only on success, so a failed save leaves the model's change state
		' in place for a retry.
		Dim vReply = Await Me.UpdateModelAsync(Of AreaModel)("Area", AreaModel).ConfigureAwait(False)
		If vReply.Success Then
			AreaModel.AcceptAllChanges()
		End If
		Return vReply
	End Function

	Public Async Function UpdateAreaModelListAsync(AreaModels As List(Of AreaModel)) As Task(Of ServerReplyContext)

		If AreaModels.Count > 0 Then
			'Retrieve all of the modified and deleted items to update / otherwise they are unchanged. 
			Dim vSaveList = (From m In AreaModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim vReply = Await Me.UpdateModelListAsync(Of AreaModel)("Area", vSaveList).ConfigureAwait(False)
			If vReply.Success Then
				' Only the models that were sent have their changes accepted.
				For Each vModel In vSaveList
					vModel.AcceptAllChanges()
				Next
			End If
			Return vReply
		Else
			Return New ServerReplyContext
		End If
	End Function

	Public Async Function GetAreaToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As System.Guid, Owner As System.Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AreaModel))
		' Paging, owner and split mode are passed to the base helper unchanged.
		Return Await Me.GetToSyncAsync(Of AreaModel)("Area", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	Public Async Function UpdateAreaToSyncAsync(RecordInSync As Boolean, AreaModel As AreaModel) As Task(Of ServerReplyContext)
		' Wrapping the single model in a one-item list lets it share the upsert, timestamp and
		' rollback behaviour of the list method.
		Return Await Me.UpdateAreaListToSyncAsync(RecordInSync, New List(Of AreaModel) From {AreaModel})
	End Function
End Class
