' Keeps a local SQLite copy of interest-source records in step with a remote service and serves
' lookups from that copy. Remote list, get and update calls go through the inherited GetListAsync,
' GetAsync, UpdateAsync and GetToSyncAsync helpers. Every local operation first calls
' ValidateLocalTable, which creates or rebuilds the table when its registered version is not 1.
' Sync writes then upsert or delete rows, and lookups read only rows whose RecordDeleted flag is
' 0. Each method takes a flag that switches every statement to a separate table whose name ends in
' "Master".
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class InterestSourceProxy
	Inherits TortenixBaseProxy

	Public Sub New()
	End Sub
	''' <summary>
	''' Stores the key on the inherited APIKey property; the parameterless constructor leaves it
	''' unset.
	''' </summary>
	Public Sub New(ByVal APIKey As String)
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Returns ReplyObject True when the table was already valid, and False when it was just
	''' created or rebuilt. After a rebuild, GetInterestSourceToSyncAsync passes that False on to
	''' GetToSyncAsync.
	''' </summary>
	Public Shadows Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As Xperios.Core.ServerObjectReplyContext(Of Boolean)
		Dim ReturnValue As New Xperios.Core.ServerObjectReplyContext(Of Boolean) With {
			  .ReplyObject = True
		  }
		Dim objectName As String = "tblInterestSource"
		If UseMasterDatabase Then objectName &= "Master"
		' A name that has already passed this check is skipped on later calls. The plain and
		' Master tables are tracked separately because their names differ.
		If LocalDatabase.ValidatedObjectList.Contains(objectName) = False Then
			Dim requiredVersion As Integer = 1
			' A value of -1 is treated further down as having no row in tblSyncTables yet.
			Dim currentVersion = LocalDatabase.GetLocalObjectVersionNo(objectName)
			If currentVersion.Success = False Then
				Return currentVersion.asServerObjectReplyContext(Of Boolean)(False)
			End If
			Dim objectExists As Xperios.Core.ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(objectName)
			If objectExists.Success = False Then Return objectExists
			' The table is rebuilt when the registered version differs from 1 or when the table is
			' missing. For example, version 1 with no table is recreated, and version 0 with an
			' existing table is dropped and recreated.
			If currentVersion.ReplyObject <> requiredVersion OrElse objectExists.ReplyObject = False Then
				Dim sbSQL As Text.StringBuilder
				If objectExists.ReplyObject Then
					' Dropping discards all local rows, so after a rebuild the local copy is empty
					' until the next sync.
					Dim DropResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & objectName)
					If DropResult.Success = False Then
						ReturnValue.Success = False
						ReturnValue.ErrorContext = DropResult.ErrorContext
						Return ReturnValue
					End If
				End If
				sbSQL = New Text.StringBuilder
				' InterestSource is stored as text holding a Guid string. ReadLookup parses it
				' back, and every write binds the Guid with ToString.
				sbSQL.AppendLine("CREATE TABLE " & objectName & "(")
				sbSQL.AppendLine("  [InterestSource] [text]  Not NULL Primary Key, ")
				sbSQL.AppendLine("  [InterestSourceDsc] [nvarchar]  Not NULL, ")
				sbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
				sbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				sbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				sbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
				Dim CreateResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
				If CreateResult.Success = False Then
					ReturnValue.Success = False
					ReturnValue.ErrorContext = CreateResult.ErrorContext
					Return ReturnValue
				End If
				' Registers version 1 for a table seen for the first time; otherwise the existing
				' registration row is updated.
				If currentVersion.ReplyObject = -1 Then
					CreateResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & objectName & "',1)")
					If CreateResult.Success = False Then
						ReturnValue.Success = False
						ReturnValue.ErrorContext = CreateResult.ErrorContext
						Return ReturnValue
					End If
				Else
					CreateResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & objectName & "'")
					If CreateResult.Success = False Then
						ReturnValue.Success = False
						ReturnValue.ErrorContext = CreateResult.ErrorContext
						Return ReturnValue
					End If
				End If
				' Marks the result as "just rebuilt"; Success stays at its default.
				ReturnValue.ReplyObject = False
			End If
			' Reached only after the table is confirmed or rebuilt without error. Any failure
			' above returns early, so the name is not cached and the check runs again next time.
			LocalDatabase.ValidatedObjectList.Add(objectName)
		End If
		Return ReturnValue
	End Function

	''' <summary>
	''' Maps the current reader row to a lookup model. Guid.Parse throws if the stored key is not a
	''' valid Guid string, and the description and Archive values are converted late-bound from the
	''' column objects.
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKInterestSourceModel
		Dim newModel As New LKInterestSourceModel With {
			.InterestSource = Guid.Parse(CStr(sdr("InterestSource"))),
			.InterestSourceDsc = sdr("InterestSourceDsc"),
			.Archive = sdr("Archive")
		}
		Return newModel
	End Function

	''' <summary>
	''' Returns an unfiltered select. The lookup methods append their own where clause and sort
	''' order to it.
	''' </summary>
	Public Shadows Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
		Dim objectName As String = "tblInterestSource"
		If UseMasterDatabase Then objectName += "Master"
		Return "Select * from " & objectName
	End Function

	Public Async Function GetInterestSourceListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of InterestSourceModel))
		' Boolean and integer values are formatted into a query string; for example False, 0 and
		' 50 give "IncludeArchive=False&Offset=0&Take=50".
		Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await GetListAsync(Of InterestSourceModel)("InterestSource/GetInterestSourceListAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function GetInterestSourceAsync(ByVal InterestSource As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of InterestSourceModel))
		Dim Parameters As String = String.Format("InterestSource={0}", InterestSource)
		Return Await GetAsync(Of InterestSourceModel)("InterestSource", Parameters, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function UpdateInterestSourceAsync(ByVal InterestSourceModel As InterestSourceModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		Dim CommandContext As ServerReplyContext = Await UpdateAsync(Of InterestSourceModel)("InterestSource", InterestSourceModel, UseMaster).ConfigureAwait(False)
		' Change tracking is cleared only when the server accepts the update, so a failed update
		' leaves the model's pending changes in place.
		If CommandContext.Success Then InterestSourceModel.AcceptAllChanges()
		Return CommandContext
	End Function
	Public Async Function GetInterestSourceToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncInterestSourceModel))
		' The table must be valid before syncing. Its ReplyObject (False after a rebuild) is
		' forwarded to GetToSyncAsync together with the paging values.
		Dim ValidateObjectContext = ValidateLocalTable(UseMasterDatabase)
		If ValidateObjectContext.Success Then
			Return Await GetToSyncAsync(Of syncInterestSourceModel)("InterestSource", ValidateObjectContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
		Else
			Dim returnValue As New ServerLKModelListReplyContext(Of syncInterestSourceModel)
			returnValue.SetError(ValidateObjectContext.ErrorContext)
			Return returnValue
		End If
	End Function
	Public Async Function UpdateInterestSourceToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncInterestSourceModel As syncInterestSourceModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		' Wraps the single model in a one-item list so both entry points share the same upsert
		' path.
		Return Await UpdateInterestSourceListToSyncAsync(RecordInSync, New List(Of syncInterestSourceModel) From {syncInterestSourceModel}, UseMasterDatabase)
	End Function
	''' <summary>
	''' Upserts each model into the local table in list order. A select by key decides between the
	''' update command and the insert command. The three commands are built once and their
	''' parameters are cleared and re-added for each model. The first failing row returns an error
	''' at once, and rows handled before it are not undone here.
	''' </summary>
	Public Async Function UpdateInterestSourceListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncInterestSourceModels As List(Of syncInterestSourceModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim ReturnValue As New ServerReplyContext
		Dim validateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If validateContext.Success = False Then Return validateContext.ToServerReplyContext
		Dim ObjectName As String = "tblInterestSource"
		If UseMasterDatabase Then ObjectName += "Master"
		Using SelectCommand As New SqliteCommand("Select [InterestSource] from " & ObjectName & " where InterestSource = @InterestSource", LocalDatabase.LocalDatabaseConnection)
			SelectCommand.CommandType = CommandType.Text
			Using UpdateCommand As New SqliteCommand("Update " & ObjectName & " Set [InterestSource] = @InterestSource,[InterestSourceDsc] = @InterestSourceDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [InterestSource]= @InterestSource", LocalDatabase.LocalDatabaseConnection)
				UpdateCommand.CommandType = CommandType.Text
				Using InsertCommand As New SqliteCommand("Insert into " & ObjectName & "([InterestSource],[InterestSourceDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@InterestSource,@InterestSourceDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
					InsertCommand.CommandType = CommandType.Text
					Try
						For Each currentModel As syncInterestSourceModel In syncInterestSourceModels
							Dim recordExists As Boolean = False
							Try
								' A database flagged as new is assumed to hold no rows, so the
								' existence select is skipped and every model is inserted.
								If LocalDatabase.IsNewDatabase Then
									recordExists = False
								Else
									SelectCommand.Parameters.Clear()
									SelectCommand.Parameters.AddWithValue("@InterestSource", currentModel.InterestSource.ToString)
									Using sdr As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync().ConfigureAwait(False)
										' Any returned row means the key exists. The primary key
										' on InterestSource allows at most one match.
										While sdr.Read
											recordExists = True
										End While
									End Using
								End If
							Catch ex As Exception
								ReturnValue.Success = False
								ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
								Return ReturnValue
							End Try
							If recordExists Then
								UpdateCommand.Parameters.Clear()
								Try
									UpdateCommand.Parameters.AddWithValue("@InterestSource", currentModel.InterestSource.ToString)
									UpdateCommand.Parameters.AddWithValue("@InterestSourceDsc", currentModel.InterestSourceDsc)
									UpdateCommand.Parameters.AddWithValue("@Archive", currentModel.Archive)
									' RecordInSync True records the row as matching the server:
									' ModifiedDateTime is cleared and LastSyncDateTime is set to
									' now. Otherwise the row is flagged as locally modified now,
									' and the model's own last-sync time is kept.
									If RecordInSync Then
										UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
										' Times are stored as minute-precision text, so 14:05:59
										' is written as "yyyy-MM-dd 14:05" and seconds are lost.
										UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
									Else
										UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
										UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", currentModel.LastSyncDateTime))
									End If
									' The update statement sets RecordDeleted nowhere, so a row
									' previously marked deleted stays marked.
									Await UpdateCommand.ExecuteNonQueryAsync().ConfigureAwait(False)
								Catch ex As Exception
									ReturnValue.Success = False
									ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
									ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
									Return ReturnValue
								End Try
							Else
								InsertCommand.Parameters.Clear()
								Try
									InsertCommand.Parameters.AddWithValue("@InterestSource", currentModel.InterestSource.ToString)
									InsertCommand.Parameters.AddWithValue("@InterestSourceDsc", currentModel.InterestSourceDsc)
									InsertCommand.Parameters.AddWithValue("@Archive", currentModel.Archive)
									If RecordInSync Then
										' Same timestamp rule as the update branch; a new row
										' always starts with RecordDeleted 0 from the insert
										' statement.
										InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
										InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
									Else
										InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
										InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", currentModel.LastSyncDateTime))
									End If
									Await InsertCommand.ExecuteNonQueryAsync().ConfigureAwait(False)
								Catch ex As Exception
									ReturnValue.Success = False
									ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
									ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
									Return ReturnValue
								End Try
							End If
						Next
					Catch ex As Exception
						' Catches anything thrown outside the per-row handlers and attaches the
						' connection string instead of the command text.
						ReturnValue.Success = False
						ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						ReturnValue.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
					End Try
				End Using
			End Using
		End Using
		Return ReturnValue
	End Function
	''' <summary>
	''' When RecordInSync is True the row is removed physically. Otherwise RecordDeleted is set to
	''' 1, which hides the row from both lookup methods because they filter on RecordDeleted = 0. A
	''' key with no matching row changes nothing and still reports success.
	''' </summary>
	Public Async Function DeleteInterestSourceToSyncAsync(ByVal RecordInSync As Boolean, ByVal InterestSource As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim ReturnValue As New ServerReplyContext
		Dim validateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If validateContext.Success = False Then Return validateContext.ToServerReplyContext
		Dim ObjectName As String = "tblInterestSource"
		If UseMasterDatabase Then ObjectName += "Master"
		If RecordInSync Then
			Using DeleteCommand As New SqliteCommand("Delete from " & ObjectName & " where [InterestSource] = @InterestSource", LocalDatabase.LocalDatabaseConnection)
				DeleteCommand.CommandType = CommandType.Text
				Try
					DeleteCommand.Parameters.AddWithValue("@InterestSource", InterestSource.ToString)
					' Errors are recorded in the result rather than thrown, and the method carries
					' on to return it.
					Await DeleteCommand.ExecuteNonQueryAsync()
				Catch ex As Exception
					ReturnValue.Success = False
					ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
				End Try
			End Using
		Else
			Using UpdateCommand As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [InterestSource] = @InterestSource", LocalDatabase.LocalDatabaseConnection)
				UpdateCommand.CommandType = CommandType.Text
				Try
					UpdateCommand.Parameters.AddWithValue("@InterestSource", InterestSource.ToString)
					Await UpdateCommand.ExecuteNonQueryAsync()
				Catch ex As Exception
					ReturnValue.Success = False
					ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
				End Try
			End Using
		End If
		Return ReturnValue
	End Function
	''' <summary>
	''' Same delete-or-mark rule as DeleteInterestSourceToSyncAsync, applied to many keys in one
	''' statement.
	''' </summary>
	Public Async Function DeleteInterestSourceListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncInterestSourceGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim ReturnValue As New ServerReplyContext
		Dim validateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If validateContext.Success = False Then Return validateContext.ToServerReplyContext
		Dim ObjectName As String = "tblInterestSource"
		If UseMasterDatabase Then ObjectName += "Master"
		Dim DeleteIDs As String = ""
		' Builds a quoted, comma-separated list for the IN clause; two Guids g1 and g2 give
		' "'g1','g2'".
		For Each currentID As Guid In syncInterestSourceGuids
			If DeleteIDs <> "" Then DeleteIDs += ","
			DeleteIDs += "'" & currentID.ToString & "'"
		Next
		' All listed keys are handled by a single statement, so they succeed or fail together as
		' one command.
		If RecordInSync Then
			Using DeleteCommand As New SqliteCommand("Delete from " & ObjectName & " where [InterestSource] In (" & DeleteIDs & ")", LocalDatabase.LocalDatabaseConnection)
				Try
					DeleteCommand.CommandType = CommandType.Text
					Await DeleteCommand.ExecuteNonQueryAsync().ConfigureAwait(False)
				Catch ex As Exception
					ReturnValue.Success = False
					ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
				End Try
			End Using
		Else
			Using UpdateCommand As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [InterestSource] In (" & DeleteIDs & ")", LocalDatabase.LocalDatabaseConnection)
				Try
					UpdateCommand.CommandType = CommandType.Text
					Await UpdateCommand.ExecuteNonQueryAsync().ConfigureAwait(False)
				Catch ex As Exception
					ReturnValue.Success = False
					ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
				End Try
			End Using
		End If
		Return ReturnValue
	End Function
	''' <summary>
	''' Reads non-deleted rows as lookup models, optionally filtered by a caller-supplied SQL
	''' fragment. The fragment is inserted into the where clause as written.
	''' </summary>
	Public Async Function InterestSourceLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKInterestSourceModel))
		Dim returnValue As New ServerLKModelListReplyContext(Of LKInterestSourceModel)
		Dim validateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim ObjectName As String = "tblInterestSource"
		If UseMasterDatabase Then ObjectName += "Master"
		If validateContext.Success Then
			Dim sSQL As String = ""
			' A sort clause from the base class takes precedence; when it is empty, results are
			' ordered by description.
			Dim sortSQL As String = GetLookupListSortOrder()
			If sortSQL = "" Then sortSQL = "order by " & ObjectName & ".InterestSourceDsc"
			sSQL = LookupSQL(UseMasterDatabase)
			If Predicate = "" Then
				sSQL &= " where " & ObjectName & ".RecordDeleted = 0 " & sortSQL
			Else
				' The predicate is parenthesised so an OR inside it cannot bypass the deleted-row
				' filter; for example "A or B" becomes "(A or B) and ... RecordDeleted = 0".
				sSQL &= " where (" & Predicate & ") and " & ObjectName & ".RecordDeleted = 0 " & sortSQL
			End If
			Using sqlcmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
				Try
					sqlcmd.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync()
						While sdr.Read
							' Each row is converted by ReadLookup, so one unparseable key fails
							' the whole call through the catch below.
							returnValue.ModelList.Add(ReadLookup(sdr))
						End While
					End Using
					Return returnValue
				Catch ex As Exception
					returnValue.Success = False
					returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
					Return returnValue
				End Try
			End Using
		Else
			' A validation failure returns an empty list carrying the validation error.
			returnValue.Success = False
			returnValue.ErrorContext = validateContext.ErrorContext
			Return returnValue
		End If
	End Function
	''' <summary>
	''' Fetches one non-deleted row by key. The Guid is formatted into the SQL as a quoted string
	''' that matches how keys are stored.
	''' </summary>
	Public Async Function InterestSourceLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKInterestSourceModel))
		Dim validateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim ObjectName As String = "tblInterestSource"
		If UseMasterDatabase Then ObjectName += "Master"
		If validateContext.Success Then
			Dim returnValue As New ServerLKModelReplyContext(Of LKInterestSourceModel)
			Using sqlcmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where InterestSource = '{0}' and " & ObjectName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
				Try
					sqlcmd.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync()
						' If several rows came back the last one would win. The key is the primary
						' key, so there is at most one, and when none matches Model is left at
						' whatever the reply context initialises it to.
						While sdr.Read
							returnValue.Model = ReadLookup(sdr)
						End While
					End Using
					Return returnValue
				Catch ex As Exception
					returnValue.Success = False
					returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
					Return returnValue
				End Try
			End Using
		Else
			' The validation error is copied into a fresh reply marked as failed.
			Return New ServerLKModelReplyContext(Of LKInterestSourceModel) With {.Success = False, .ErrorContext = validateContext.ErrorContext}
		End If
	End Function
End Class
