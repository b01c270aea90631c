' Keeps a local SQLite table of enum values per column in step with a remote service, and also
' wraps the remote calls for the same records. ValidateLocalTable is meant to run before the local
' reads and writes: it drops and recreates the table when the stored version is not 3 or the table
' is missing. The local write methods open one deferred transaction per call and use RecordInSync
' to choose how a change is stamped. With True, a row is marked as synced, or a delete removes it.
' With False, a row is marked as locally modified, or a delete sets RecordDeleted. The lookup
' methods share one query builder that hides rows with RecordDeleted set, and each local method
' appends "Master" to the table name when UseMasterDatabase is True.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Shared.DataProxy
Imports System.Data.Common

''' <summary>
''' Inherits its connection settings, API key and remote helpers (GetAsync, GetListAsync,
''' UpdateAsync, UpdateListAsync, GetToSyncAsync, GetLookupListSortOrder) from TortenixBaseProxy.
''' </summary>
Public Class TableColumnEnumValuesProxy
	Inherits TortenixBaseProxy
	''' <summary>
	''' Leaves every base setting at its default.
	''' </summary>
	Public Sub New()
		
	End Sub
	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so
	''' choosing between the two overloads changes that setting.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = false, Optional UseUnauthorisedAPIService As Boolean = True)
		MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		MyBase.UseMasterDatabase = UseMaster
		MyBase.APIKey = APIKey
	End Sub
	''' <summary>
	''' Sets no API key, so APIKey keeps whatever value the base class gives it.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		MyBase.UseMasterDatabase = UseMaster
	End Sub
	''' <summary>
	''' Checks that each local table is present and updated to version
	''' </summary>
	''' <returns></returns>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		' Starts as a successful True reply, and each failure path replaces it before returning.
		Dim _rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		' Schema version this code expects; changing it makes every existing local copy be dropped
		' and rebuilt on its next validation.
		Dim _currentVersionNo As Integer = 3
		Dim _table As String = "tblTableColumnEnumValues"
		If UseMasterDatabase = True Then
			_table = _table & "Master"
		End If
		Using _lcDB = New DatabaseConnection
			' Reads the version number recorded for this table name; if that read fails, the
			' method stops before touching the table.
			Dim _rcVersioning = LocalDatabase.GetLocalObjectVersionNo(_table, _lcDB.Connection)
			If _rcVersioning.Success = False Then
				_rc = _rcVersioning.AsServerObjectReplyContext(Of Boolean)(False)
				Return _rc
			End If
			Dim _rcTableExists = LocalDatabase.TableExists(_table, _lcDB.Connection)
			If _rcTableExists.Success = False Then
				' TableExists already returns a Boolean reply, so its failure can be passed
				' straight back.
				Return _rcTableExists
			End If
			' For example, stored version 2 with the table present leads to a drop and then a
			' create; stored version 3 with the table missing leads to a create only; stored
			' version 3 with the table present does nothing.
			If _rcVersioning.ReplyObject <> _currentVersionNo OrElse _rcTableExists.ReplyObject = False Then
				'drop and recreate table
				If _rcTableExists.ReplyObject = True Then
					' Dropping happens only when the table exists, so the drop statement never
					' runs against a missing table.
					Dim _rcDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & _table & "", _lcDB.Connection)
					If _rcDrop.Success = False Then
						_rc.Success = False
						_rc.ErrorContext = _rcDrop.ErrorContext
						Return _rc
					End If
				End If
				Dim _sqlList As List(Of String)
				' The model supplies the create statements for either the normal or the Master
				' table, and they run in list order.
				_sqlList = TableColumnEnumValuesModel.GetCreateSQLite(UseMasterDatabase)
				For Each _sql As String In _sqlList
					LocalDatabase.ExecuteLocalSQL(_sql, _lcDB.Connection)
				Next
			End If

		End Using
		Return _rc
	End Function
	''' <summary>
	''' Shared so that any reader over this table can use it; the ID columns hold GUID text, which
	''' is parsed back here, and the reader must expose all five named columns.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTableColumnEnumValuesModel
		Dim pLKTableColumnEnumValues As New LKTableColumnEnumValuesModel
		With pLKTableColumnEnumValues
			.TableColumnEnumID = System.Guid.Parse(sdr.Item("TableColumnEnumID"))
			.ColumnID = System.Guid.Parse(sdr.Item("ColumnID"))
			.EnumValue = sdr.Item("EnumValue")
			.EnumDescription = sdr.Item("EnumDescription")
			.Description = sdr.Item("Description")
		End With
		Return pLKTableColumnEnumValues
	End Function
	''' <summary>
	''' Returns only the bare select; TableColumnEnumValuesLookupAsync appends the where and order
	''' by clauses, so this string must end without any clause of its own.
	''' </summary>
	Public Function LookupSQL() As String
		Dim _table As String = "tblTableColumnEnumValues"
		If UseMasterDatabase = True Then
			_table = _table & "Master"
		End If
		Return "Select * from " & _table & ""
	End Function
	Public Async Function UpdateTableColumnEnumValuesToSyncAsync(RecordInSync As Boolean, ByVal TableColumnEnumValuesModel As TableColumnEnumValuesModel) As Task(Of ServerReplyContext)
		' Wraps the single model in a one-item list so that single and batch writes share one
		' transaction and one upsert path.
		Return Await UpdateTableColumnEnumValuesListToSyncAsync(RecordInSync, New List(Of TableColumnEnumValuesModel) From {TableColumnEnumValuesModel})
	End Function
	Public Async Function UpdateTableColumnEnumValuesListToSyncAsync(ByVal RecordInSync As Boolean, ByVal TableColumnEnumValuesModels As List(Of TableColumnEnumValuesModel)) As Task(Of ServerReplyContext)
		Dim _rc = New ServerReplyContext
		Dim _table As String = "tblTableColumnEnumValues"
		If UseMasterDatabase = True Then
			_table = _table & "Master"
		End If
		Using _lcDB = New DatabaseConnection
			' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so locks
			' are taken on first access rather than at begin.
			Using dbtrx = _lcDB.Connection.BeginTransaction(True)
				' The three commands are built once and reused for every model; each row is first
				' checked for existence to choose between update and insert.
				Dim _readTskCheckExists As SqliteCommand = New SqliteCommand("Select [TableColumnEnumID] from " & _table & " where TableColumnEnumID = @TableColumnEnumID", _lcDB.Connection, dbtrx)
				_readTskCheckExists.CommandType = CommandType.Text
				Dim _udtTsk As SqliteCommand = New SqliteCommand("Update " & _table & " Set [TableColumnEnumID] = @TableColumnEnumID,[ColumnID] = @ColumnID,[EnumValue] = @EnumValue,[EnumDescription] = @EnumDescription,[Description] = @Description,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TableColumnEnumID]= @TableColumnEnumID", _lcDB.Connection, dbtrx)
				_udtTsk.CommandType = CommandType.Text
				' New rows always start with RecordDeleted 0, while the update above leaves
				' RecordDeleted untouched, so a row that was soft-deleted stays deleted after an
				' update.
				Dim _instTsk As SqliteCommand = New SqliteCommand("Insert into " & _table & "([TableColumnEnumID],[ColumnID],[EnumValue],[EnumDescription],[Description],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TableColumnEnumID,@ColumnID,@EnumValue,@EnumDescription,@Description,@ModifiedDateTime,@LastSyncDateTime,0)", _lcDB.Connection, dbtrx)
				_instTsk.CommandType = CommandType.Text
				Try
					For Each TableColumnEnumValuesModel As TableColumnEnumValuesModel In TableColumnEnumValuesModels
						Dim _recExists As Boolean = False
						' Parameters are cleared on each pass because the command object is reused
						' across models.
						_readTskCheckExists.Parameters.Clear()
						_readTskCheckExists.Parameters.AddWithValue("@TableColumnEnumID", TableColumnEnumValuesModel.TableColumnEnumID.ToString)
						Try
							' Any returned row means the ID is already stored; the loop only sets
							' the flag and ignores the values.
							Using sdr As SqliteDataReader = Await _readTskCheckExists.ExecuteReaderAsync()
								While sdr.Read
									_recExists = True
								End While
							End Using
						Catch ex As Exception
							_rc.Success = False
							_rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							_rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_readTskCheckExists)
							' Returning here leaves the transaction uncommitted, so disposing it
							' rolls back every row written earlier in this call. The Finally block
							' still disposes the commands.
							Return _rc
						End Try
						If _recExists = True Then
							'update
							_udtTsk.Parameters.Clear()
							Try
								_udtTsk.Parameters.AddWithValue("@TableColumnEnumID", TableColumnEnumValuesModel.TableColumnEnumID.ToString)
								_udtTsk.Parameters.AddWithValue("@ColumnID", TableColumnEnumValuesModel.ColumnID.ToString)
								_udtTsk.Parameters.AddWithValue("@EnumValue", TableColumnEnumValuesModel.EnumValue)
								_udtTsk.Parameters.AddWithValue("@EnumDescription", TableColumnEnumValuesModel.EnumDescription)
								_udtTsk.Parameters.AddWithValue("@Description", TableColumnEnumValuesModel.Description)
								' A synced record gets a null ModifiedDateTime and a
								' LastSyncDateTime of now, stored as local time text with
								' millisecond precision.
								If RecordInSync = True Then
									_udtTsk.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									_udtTsk.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								Else
									' A local edit gets ModifiedDateTime set to now and keeps the
									' model's own LastSyncDateTime, in the same text format.
									_udtTsk.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
									_udtTsk.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TableColumnEnumValuesModel.LastSyncDateTime))
								End If

								Await _udtTsk.ExecuteNonQueryAsync()
							Catch ex As Exception
								_rc.Success = False
								_rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								_rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_udtTsk)
								Return _rc
							End Try
						Else
							'insert
							Try
								' The insert branch applies the same timestamp rule as the update
								' branch, so both paths store identical column values for a given
								' RecordInSync.
								_instTsk.Parameters.Clear()
								_instTsk.Parameters.AddWithValue("@TableColumnEnumID", TableColumnEnumValuesModel.TableColumnEnumID.ToString)
								_instTsk.Parameters.AddWithValue("@ColumnID", TableColumnEnumValuesModel.ColumnID.ToString)
								_instTsk.Parameters.AddWithValue("@EnumValue", TableColumnEnumValuesModel.EnumValue)
								_instTsk.Parameters.AddWithValue("@EnumDescription", TableColumnEnumValuesModel.EnumDescription)
								_instTsk.Parameters.AddWithValue("@Description", TableColumnEnumValuesModel.Description)
								If RecordInSync = True Then
									_instTsk.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									_instTsk.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								Else
									_instTsk.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
									_instTsk.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TableColumnEnumValuesModel.LastSyncDateTime))
								End If

								Await _instTsk.ExecuteNonQueryAsync()
							Catch ex As Exception
								_rc.Success = False
								_rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								_rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_instTsk)
								Return _rc
							End Try
						End If
					Next
				Catch ex As Exception
					' This outer handler catches failures outside the per-command handlers and
					' reports the connection string in place of the command text.
					_rc.Success = False
					_rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					_rc.ErrorContext.AdditionalInformation = "Connection String : " & _lcDB.Connection.ConnectionString
					Return _rc
				Finally
					' Runs whether the loop finished or returned early, so the reused commands are
					' always disposed.
					_readTskCheckExists.Dispose()
					_udtTsk.Dispose()
					_instTsk.Dispose()
				End Try
				' Reached only when every model was written without an early return.
				dbtrx.Commit()
			End Using
		End Using
		Return _rc
	End Function
	''' <summary>
	''' True removes the row outright; False sets RecordDeleted to 1, which hides the row from the
	''' lookups while keeping it stored locally.
	''' </summary>
	Public Async Function DeleteTableColumnEnumValuesToSyncAsync(ByVal RecordInSync As Boolean, TableColumnEnumID As System.Guid) As Task(Of ServerReplyContext)
		Dim _rc As New ServerReplyContext
		Dim _table As String = "tblTableColumnEnumValues"
		If UseMasterDatabase = True Then
			_table = _table & "Master"
		End If
		Using _lcDB = New DatabaseConnection
			Using dbtrx = _lcDB.Connection.BeginTransaction(True)
				If RecordInSync = True Then
					Using _readTsk As New SqliteCommand("Delete from " & _table & " where [TableColumnEnumID] = @TableColumnEnumID", _lcDB.Connection, dbtrx)
						_readTsk.CommandType = CommandType.Text
						Try
							_readTsk.Parameters.AddWithValue("@TableColumnEnumID", TableColumnEnumID.ToString)
							Await _readTsk.ExecuteNonQueryAsync()
						Catch ex As Exception
							_rc.Success = False
							_rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							_rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_readTsk)
						End Try
					End Using
				Else
					' The soft delete changes only RecordDeleted and leaves both timestamps as
					' they were.
					Using _updTsk As New SqliteCommand("Update " & _table & " Set RecordDeleted = 1 where [TableColumnEnumID] = @TableColumnEnumID", _lcDB.Connection, dbtrx)
						_updTsk.CommandType = CommandType.Text
						Try
							_updTsk.Parameters.AddWithValue("@TableColumnEnumID", TableColumnEnumID.ToString)
							Await _updTsk.ExecuteNonQueryAsync()
						Catch ex As Exception
							_rc.Success = False
							_rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							_rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_updTsk)
						End Try
					End Using
				End If
				dbtrx.Commit()
			End Using
		End Using
		Return _rc
	End Function
	''' <summary>
	''' Local SQL Delete : deletes from table if param true, otherwise update record deleted true to preserve record when delete subsequently uploaded 
	''' </summary>
	''' <param name="RecordInSync"></param>
	''' <param name="syncTableColumnEnumIDGuids"></param>
	Public Async Function DeleteTableColumnEnumValuesListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTableColumnEnumIDGuids As List(Of System.Guid)) As Task(Of ServerReplyContext)
		Dim _rc As New ServerReplyContext
		Dim _table As String = "tblTableColumnEnumValues"
		If UseMasterDatabase = True Then
			_table = _table & "Master"
		End If

		' Builds a quoted, comma-separated ID list for an IN clause; for example, two GUIDs a and
		' b give 'a','b'.
		Dim _idList As String = ""
		For Each syncTableColumnEnumIDGuid As Guid In syncTableColumnEnumIDGuids
			' A comma is added only before the second and later items, so the list has no leading
			' or trailing comma.
			If _idList <> "" Then _idList = _idList & ","
			_idList = _idList & "'" & syncTableColumnEnumIDGuid.ToString & "'"
		Next
		Using _lcDB = New DatabaseConnection
			Using dbtrx = _lcDB.Connection.BeginTransaction(True)
				If RecordInSync = True Then
					' When the GUID list is empty the clause becomes IN (), which SQLite accepts
					' and treats as matching no rows.
					Using _readTsk As New SqliteCommand("Delete from " & _table & " where [TableColumnEnumID] In (" & _idList & ")", _lcDB.Connection, dbtrx)
						_readTsk.CommandType = CommandType.Text
						Try
							Await _readTsk.ExecuteNonQueryAsync()
						Catch ex As Exception
							_rc.Success = False
							_rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							_rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_readTsk)
						End Try
					End Using
				Else
					' Same rule as the single delete: True removes the listed rows, and False sets
					' RecordDeleted to 1 on them.
					Using _updTsk As New SqliteCommand("Update " & _table & " Set RecordDeleted = 1 where [TableColumnEnumID] In (" & _idList & ")", _lcDB.Connection, dbtrx)
						_updTsk.CommandType = CommandType.Text
						Try
							Await _updTsk.ExecuteNonQueryAsync()
						Catch ex As Exception
							_rc.Success = False
							_rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							_rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_updTsk)
						End Try
					End Using
				End If
				dbtrx.Commit()
			End Using
		End Using
		Return _rc
	End Function

	''' <summary>
	''' Lookup sql handles predicate and applies order by clause ,so child override will specify just SQL to load lists and items.
	''' </summary>
	''' <param name="Predicate">
	''' </param>
	Public Async Function TableColumnEnumValuesLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTableColumnEnumValuesModel))
		Dim _rc As New ServerLKModelListReplyContext(Of LKTableColumnEnumValuesModel)
		Dim _table As String = "tblTableColumnEnumValues"
		If UseMasterDatabase = True Then
			_table = _table & "Master"
		End If
		Dim _source As String = ""
		' The base sort order is appended as-is, so when set it must carry its own "order by"
		' keyword; when empty, rows are ordered by ColumnID.
		Dim _orderBy As String = GetLookupListSortOrder()
		If _orderBy = "" Then
			_orderBy = "order by " & _table & ".ColumnID"
		End If
		_source = LookupSQL()
		' With predicate x the final SQL is "Select * from tblTableColumnEnumValues where (x) and
		' tblTableColumnEnumValues.RecordDeleted = 0 order by tblTableColumnEnumValues.ColumnID".
		' The brackets stop an OR inside x from bypassing the RecordDeleted filter.
		If Predicate = "" Then
			_source = _source & " where " & _table & ".RecordDeleted = 0 " & _orderBy
		Else
			_source = _source & " where (" & Predicate & ") and " & _table & ".RecordDeleted = 0 " & _orderBy
		End If

		Using _lcDB = New DatabaseConnection
			' Read-only, so no transaction is opened.
			Using tsk As New SqliteCommand(_source, _lcDB.Connection)
				Try
					tsk.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await tsk.ExecuteReaderAsync
						Dim LookupList As New List(Of LKTableColumnEnumValuesModel)
						While sdr.Read
							LookupList.Add(ReadLookup(sdr))
						End While
						' The list is assigned only after every row is read; on an exception the
						' reply's ModelList is never set by this method.
						_rc.ModelList = LookupList
					End Using
				Catch ex As Exception
					_rc.Success = False
					_rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					_rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tsk)
				End Try
			End Using
		End Using
		Return _rc
	End Function
	Public Async Function TableColumnEnumValuesLookupItemAsync(TableColumnEnumID As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKTableColumnEnumValuesModel))
		Dim _rc As New ServerLKModelReplyContext(Of LKTableColumnEnumValuesModel)
		Dim _table As String = If(UseMasterDatabase, "tblTableColumnEnumValuesMaster", "tblTableColumnEnumValues")
		' The GUID is formatted the same way as the IDs stored by the write methods, so the text
		' comparison matches.
		Dim _rcTask = Await TableColumnEnumValuesLookupAsync(String.Format(_table & ".TableColumnEnumID = '{0}'", TableColumnEnumID))
		If _rcTask.Success = True Then
			' Returns Nothing when no row matches or when the only match has RecordDeleted set.
			_rc.Model = _rcTask.ModelList.FirstOrDefault
		Else
			' Passes the lookup's error context on, so a failed read is not mistaken for an empty
			' result.
			_rc.SetError(_rcTask.ErrorContext, "")
		End If
		Return _rc
	End Function
	''' <summary>
	''' This returns what should be a Single look up item. it also serves a convenience function until concrete implementations can ve easily made.
	''' </summary>
	''' <param name="ColumnID"></param>
	Public Async Function TableColumnEnumValuesLookupByColumnIDAsync(ColumnID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKTableColumnEnumValuesModel))
		Dim _table As String = If(UseMasterDatabase, "tblTableColumnEnumValuesMaster", "tblTableColumnEnumValues")
		' Returns every value stored for the column, in the lookup's sort order; it does not limit
		' the result to one item.
		Return Await TableColumnEnumValuesLookupAsync(String.Format("{0}.ColumnID = '{1}'", _table, ColumnID))
	End Function
	Public Async Function GetTableColumnEnumValuesListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of TableColumnEnumValuesModel))
		Dim _rc As ServerModelListReplyContext(Of TableColumnEnumValuesModel)
		' The Boolean appears in the query string as True or False, and Offset and Take page the
		' remote list.
		Dim _params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		' ConfigureAwait(False) lets the rest of the method run without returning to the caller's
		' context.
		_rc = Await GetListAsync(Of TableColumnEnumValuesModel)("TableColumnEnumValues/GetTableColumnEnumValuesList", _params).ConfigureAwait(false)
		Return _rc
	End Function
	Public Async Function GetTableColumnEnumValuesAsync(TableColumnEnumID As System.Guid) As Task(Of ServerModelReplyContext(Of TableColumnEnumValuesModel))
		Dim _rc As ServerModelReplyContext(Of TableColumnEnumValuesModel)
		Dim _params As String = String.Format("TableColumnEnumID={0}", TableColumnEnumID)
		_rc = Await GetAsync(Of TableColumnEnumValuesModel)("TableColumnEnumValues", _params).ConfigureAwait(false)
		Return _rc
	End Function
	Public Async Function GetTableColumnEnumValuesByColumnIDAsync(ColumnID As System.Guid) As Task(Of ServerModelListReplyContext(Of TableColumnEnumValuesModel))
		Dim _rc As ServerModelListReplyContext(Of TableColumnEnumValuesModel)
		Dim _params As String = String.Format("ColumnID={0}", ColumnID)
		_rc = Await GetListAsync(Of TableColumnEnumValuesModel)("TableColumnEnumValues/GetTableColumnEnumValuesByColumnID", _params).ConfigureAwait(false)
		Return _rc
	End Function
	Public Async Function UpdateTableColumnEnumValuesAsync(ByVal TableColumnEnumValuesModel As TableColumnEnumValuesModel) As Task(Of ServerReplyContext)
		' Changes are accepted only after a successful call, so a failed update leaves the model
		' still marked as changed and able to be sent again.
		Dim _rc = Await UpdateAsync(Of TableColumnEnumValuesModel)("TableColumnEnumValues", TableColumnEnumValuesModel).ConfigureAwait(false)
		If _rc.Success = True Then
			TableColumnEnumValuesModel.AcceptAllChanges()
		End If
		Return _rc
	End Function
	Public Async Function UpdateTableColumnEnumValuesListAsync(ByVal TableColumnEnumValuesModels As List(Of TableColumnEnumValuesModel)) As Task(Of ServerReplyContext)
		If TableColumnEnumValuesModels.Count > 0 Then
			' Only added, modified or deleted models are sent, and only those are marked accepted
			' afterwards.
			Dim _modList As List(Of TableColumnEnumValuesModel) = TableColumnEnumValuesModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim _rc As ServerReplyContext = Await UpdateListAsync(Of TableColumnEnumValuesModel)("TableColumnEnumValues", _modList).ConfigureAwait(false)
			If _rc.Success = True Then
				For Each _Model As TableColumnEnumValuesModel In _modList
					_Model.AcceptAllChanges()
				Next
			End If
			Return _rc
		Else
			' An empty input list returns a default reply without making a remote call.
			Return New ServerReplyContext
		End If
	End Function

	Public Async Function GetTableColumnEnumValuesToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As System.Guid, Owner As System.Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TableColumnEnumValuesModel))
		Dim _rc As ServerLKModelListReplyContext(Of TableColumnEnumValuesModel)
		' Passes the sync window (last sync time, paging, customer, owner, split mode) straight to
		' the base helper for the TableColumnEnumValues endpoint.
		_rc = Await GetToSyncAsync(Of TableColumnEnumValuesModel)("TableColumnEnumValues", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
		Return _rc
	End Function
End Class
