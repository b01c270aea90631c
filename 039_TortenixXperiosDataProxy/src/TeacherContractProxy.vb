' Gives callers one access point for teacher contract records held in two places: remote reads,
' updates and sync pages go through the inherited helpers under the "TeacherContract" route, while
' the sync, delete and lookup methods read and write a local SQLite table through
' DatabaseConnection. The UseMasterDatabase flag, set by the constructors, chooses between
' tblTeacherContract and tblTeacherContractMaster in each method that names the local table.
' ValidateLocalTable creates or rebuilds that table when it is missing or at another version. Each
' local write opens its own transaction. Failures are reported back through the reply's Success
' and ErrorContext.
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class TeacherContractProxy
	Inherits TortenixBaseProxy
  ''' <summary>
  ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base class
  ''' gives them.
  ''' </summary>
  Sub new()
  End Sub

  ''' <summary>
  ''' Defaults to the unauthorised API service and the non-master table; the Boolean-only overload
  ''' below defaults UseUnauthorisedAPIService the other way, to False.
  ''' </summary>
  Sub New(APIKey as String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
    me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Leaves APIKey untouched, so remote calls use whatever key the base class already holds.
	''' </summary>
	Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

  ''' <summary>
  ''' Returns ReplyObject True only when the table already exists at version CurrentVersion; after a
  ''' drop and recreate it returns False, so a caller can tell the table was just rebuilt.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim TableName As String = "tblTeacherContract"
    If UseMasterDatabase Then TableName &= "Master"
    Using connection As New DatabaseConnection
      ' Changing this number makes every client drop and rebuild its table on the next validation,
      ' losing the local rows.
      Dim CurrentVersion As Integer = 1
      Dim VersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, connection.Connection)
      If Not VersionReply.Success Then
        Reply = VersionReply.AsServerObjectReplyContext(Of Boolean)(False)
        Return Reply
      End If
      Dim ExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, connection.Connection)
      If Not ExistsReply.Success Then
        Return ExistsReply
      End If
      ' Rebuild when the stored version differs, e.g. a stored 0 against CurrentVersion 1, or when
      ' the table is missing even though the version matches.
      If VersionReply.ReplyObject <> CurrentVersion OrElse Not ExistsReply.ReplyObject Then
        ' Only an existing table is dropped, because DROP TABLE on a missing table fails in SQLite
        ' and would abort the rebuild.
        If ExistsReply.ReplyObject Then
          Dim DropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, connection.Connection)
          If Not DropReply.Success Then
            Reply.Success = False
            Reply.ErrorContext = DropReply.ErrorContext
            Return Reply
          End If
        End If
        ' Statements run in list order, and the first one that fails returns at once with its own
        ' error context.
        Dim CreateSQL As List(Of String) = TeacherContractModel.GetCreateSQLite(UseMasterDatabase)
        For Each s As String In CreateSQL
          Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, connection.Connection)
          If Not CreateReply.Success Then
            Reply.Success = False
            Reply.ErrorContext = CreateReply.ErrorContext
            Return Reply
          End If
        Next
        Reply.ReplyObject = False
      End If
    End Using
    Return Reply
  End Function

  ''' <summary>
  ''' Expects the column names produced by LookupSQL. Guid columns are stored as text and parsed, so
  ''' a NULL or malformed value throws, and ContractBasis must fit in a Byte (0 to 255).
  ''' TeacherContractLookupAsync turns such exceptions into a failed reply.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeacherContractModel
    Return new LKTeacherContractModel With {
      .TeacherContract = Guid.Parse(CStr(sdr("TeacherContract"))),
      .TeacherContractDsc = CStr(sdr("TeacherContractDsc")),
      .TeacherID = Guid.Parse(CStr(sdr("TeacherID"))),
      .PrimaryContract = CBool(sdr("PrimaryContract")),
      .TeachingContract = Guid.Parse(CStr(sdr("TeachingContract"))),
      .ContractBasis = CByte(sdr("ContractBasis")),
      .Archive = CBool(sdr("Archive"))
    }
  End Function

  ''' <summary>
  ''' Joins each teacher contract to its teaching contract to pick up the description and contract
  ''' basis, so contracts with no matching teaching contract are left out. The text has no where or
  ''' order clause; TeacherContractLookupAsync appends both.
  ''' </summary>
  Public Function LookupSQL() As String
		return TransformLookupSQL ("select TeacherContract,
			tblTeachingContract.TeacherContractDsc,
			tblTeacherContract.TeacherID,
			tblTeacherContract.PrimaryContract,
			tblTeacherContract.TeachingContract,
			tblTeachingContract.ContractBasis,
			tblTeacherContract.Archive
			from tblTeacherContract
			inner join tblTeachingContract on tblTeachingContract.TeachingContract=tblTeacherContract.TeachingContract
		", UseMasterDatabase)
  End Function

	Public Async Function CheckTeacherNeedsToSignContractAsync(TeacherID as Guid) as Task(of ServerModelListReplyContext(Of TeacherContract_CheckTeacherNeedsToSignContractModel))
    ' The Guid is written in its default hyphenated form, with no braces.
    Dim QueryString As String = $"TeacherID={TeacherID}"
		Return Await GetModelListAsync(Of TeacherContract_CheckTeacherNeedsToSignContractModel)("TeacherContract/CheckTeacherNeedsToSignContract", QueryString).ConfigureAwait(False)
	End Function

	Public Async Function UpdateTeacherContractModelListAsync(TeacherContractModels as List(Of TeacherContractModel)) as Task(of ServerReplyContext)
		' An empty list returns a new reply without any remote call.
		If TeacherContractModels.Count > 0 Then
			' Only added, modified or deleted models are sent; if none qualify, an empty list is
			' still posted.
			Dim ModifiedModels As List(Of TeacherContractModel) = TeacherContractModels.Where(function(m) m.IsAddedOrModified() or m.IsDeleted()).ToList()
			Dim Reply As ServerReplyContext = Await UpdateModelListAsync("TeacherContract", ModifiedModels).ConfigureAwait(False)
			' Change tracking is reset only after the server accepts the batch, so on failure
			' every model keeps its pending state.
			If Reply.Success Then
				For Each m As TeacherContractModel in ModifiedModels
					m.AcceptAllChanges()
				Next
			End If
			Return Reply
		Else
			Return New ServerReplyContext
		End If
	End Function

	''' <summary>
	''' Paging comes from Offset and Take; the other arguments pass unchanged to GetToSyncAsync
	''' under the TeacherContract route.
	''' </summary>
	Public Async Function GetTeacherContractToSyncAsync(LastSyncDateTime as DateTime, Offset as int32, Take as int32, CustomerID as Guid, Owner as Guid, SyncSplitMode as DataEnums.SyncSplitModeEnum) as Task(of ServerLKModelListReplyContext(Of TeacherContractModel))
		Return Await GetToSyncAsync(Of TeacherContractModel)("TeacherContract", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	Public Async Function UpdateTeacherContractToSyncAsync(RecordInSync as Boolean, TeacherContractModel as TeacherContractModel) as Task(of ServerReplyContext)
		' Wraps the single model in a list so single and batch writes share one upsert path and
		' transaction.
		return Await UpdateTeacherContractListToSyncAsync(RecordInSync, New List(Of TeacherContractModel) from {TeacherContractModel})
	End Function

	''' <summary>
	''' Upserts each model into the local table inside one transaction, with a select by
	''' TeacherContract deciding between update and insert. With RecordInSync the row is stamped as
	''' synced: ModifiedDateTime NULL and LastSyncDateTime now. Otherwise it is stamped as locally
	''' changed: ModifiedDateTime now, keeping the model's own LastSyncDateTime. An empty list
	''' commits nothing and returns success.
	''' </summary>
	Public Async Function UpdateTeacherContractListToSyncAsync(RecordInSync as Boolean, TeacherContractModels as List(of TeacherContractModel)) as Task(of ServerReplyContext)
		Dim Reply As New ServerReplyContext
		Dim TableName As String = "tblTeacherContract"
		If UseMasterDatabase Then TableName &= "Master"
		Using connection As New DatabaseConnection
			Using transaction = connection.Connection.BeginTransaction(true)
        ' The three commands are built once and reused for every model, which is why each
        ' iteration clears their parameters first.
        Using CheckCommand As New SqliteCommand($"Select [TeacherContract] from {TableName} where TeacherContract = @TeacherContract", Connection.Connection, transaction)
          CheckCommand.CommandType = CommandType.Text
          ' The update leaves RecordDeleted as it is, so a soft-deleted row stays flagged; only a
          ' fresh insert sets it to 0.
          Using UpdateCommand As New SqliteCommand($"Update {TableName} Set [TeacherContract] = @TeacherContract,[TeacherID] = @TeacherID,[TeachingContract] = @TeachingContract,[PrimaryContract] = @PrimaryContract,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherContract]= @TeacherContract", Connection.Connection, Transaction)
            UpdateCommand.CommandType = CommandType.Text
            Using InsertCommand as New SqliteCommand($"Insert into {TableName}([TeacherContract],[TeacherID],[TeachingContract],[PrimaryContract],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherContract,@TeacherID,@TeachingContract,@PrimaryContract,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Connection.Connection, Transaction)
              InsertCommand.CommandType = CommandType.Text
              Try
                For Each m In TeacherContractModels
                  ' If the list holds the same TeacherContract twice, the second pass finds the
                  ' row inserted by the first, since both run in this transaction, and updates it.
                  Dim ModelExists as Boolean = False
                  CheckCommand.Parameters.Clear()
                  CheckCommand.Parameters.AddWithValue("@TeacherContract", m.TeacherContract.ToString)

                  Try
                    Using sdr as SqliteDataReader = Await CheckCommand.ExecuteReaderAsync()
                      ' Any returned row marks the model as existing; the loop only drains the
                      ' reader.
                      While sdr.Read()
                        ModelExists = True
                      End While  
                    End Using
                  Catch ex as Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand (CheckCommand)
                    Return Reply
                  End Try

                  If ModelExists Then
                    UpdateCommand.Parameters.Clear()
                    Try
                      UpdateCommand.Parameters.AddWithValue("@TeacherContract", m.TeacherContract.ToString)
                      UpdateCommand.Parameters.AddWithValue("@TeacherID", m.TeacherID.ToString)
                      UpdateCommand.Parameters.AddWithValue("@TeachingContract", m.TeachingContract.ToString)
                      UpdateCommand.Parameters.AddWithValue("@PrimaryContract", m.PrimaryContract)
                      UpdateCommand.Parameters.AddWithValue("@Archive", m.Archive)
                      ' Times are the local clock written as text in yyyy-MM-dd HH:mm:ss.fff form,
                      ' which keeps millisecond precision and sorts correctly as a string.
                      If RecordInSync then
                        UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                      else
                        UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                        UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                      End If
                      Await UpdateCommand.ExecuteNonQueryAsync()
                    Catch ex as Exception
                      Reply.Success = False
                      Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                      Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand (UpdateCommand)
                      Return Reply
                    End Try
								  Else
                    Try
                      InsertCommand.Parameters.Clear()
                      InsertCommand.Parameters.AddWithValue("@TeacherContract", m.TeacherContract.ToString)
                      InsertCommand.Parameters.AddWithValue("@TeacherID", m.TeacherID.ToString)
                      InsertCommand.Parameters.AddWithValue("@TeachingContract", m.TeachingContract.ToString)
                      InsertCommand.Parameters.AddWithValue("@PrimaryContract", m.PrimaryContract)
                      InsertCommand.Parameters.AddWithValue("@Archive", m.Archive)
                      If RecordInSync then
                        InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                      else
                        InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                        InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                      End If
                      Await InsertCommand.ExecuteNonQueryAsync()
                    Catch ex as Exception
                      Reply.Success = False
                      Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                      Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand (InsertCommand)
                      ' Returning before the commit rolls back the rows written earlier in this batch.
                      Return Reply
                    End Try
								  End If
                Next
            Catch ex as Exception
              ' Catches failures outside the per-command handlers; here the reply records the
              ' connection string rather than a command description.
              Reply.Success = False
              Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
	            Reply.ErrorContext.AdditionalInformation = $"Connection String : {Connection.Connection.ConnectionString}"
              Return Reply
            End Try
            ' Reached only after every model was written, so the whole batch becomes visible at
            ' once.
            transaction.Commit()
          End Using
        End Using
      End Using
    End Using
		End Using
		Return Reply
	End Function

	''' <summary>
	''' With RecordInSync the row is removed outright; otherwise it is only flagged RecordDeleted =
	''' 1, which TeacherContractLookupAsync filters out. A key with no row affects nothing and still
	''' returns success.
	''' </summary>
	Public Async Function DeleteTeacherContractToSyncAsync(RecordInSync as Boolean, TeacherContract as Guid) as Task(of ServerReplyContext)
		Dim Reply As New ServerReplyContext
		Dim TableName As String = "tblTeacherContract"
		If UseMasterDatabase Then TableName &= "Master"
		Using connection As New DatabaseConnection
			Using transaction = connection.Connection.BeginTransaction(true)
				If RecordInSync Then
					Using Delete As New SqliteCommand($"Delete from {TableName} where [TeacherContract] = @TeacherContract", Connection.Connection, Transaction)
						With Delete
							.CommandType = CommandType.Text
							Try
					.Parameters.AddWithValue("@TeacherContract", TeacherContract.ToString)
					Await .ExecuteNonQueryAsync()
							Catch ex as Exception
								Reply.Success = False
								Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand (Delete)
							End Try
						End With
					End Using
				Else
					Using Update As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [TeacherContract] = @TeacherContract", Connection.Connection, Transaction)
          With Update
              .CommandType = CommandType.Text
              Try
                .Parameters.AddWithValue("@TeacherContract", TeacherContract.ToString)
                Await .ExecuteNonQueryAsync()
              Catch ex as Exception
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand (Update)
              End Try
          End With
				  End Using
				End If
				' The commit runs after either branch, and a caught exception is reported only
				' through Reply.
				transaction.Commit()
			End Using
		End Using
		Return Reply
	End Function


	''' <summary>
	''' Applies the same remove-or-flag choice as the single-key version, but to every listed key in
	''' one statement. Each Guid is quoted and the values are comma-joined, so two Guids give
	''' '&lt;first&gt;','&lt;second&gt;' inside In (...).
	''' </summary>
	Public Async Function DeleteTeacherContractListToSyncAsync(RecordInSync as Boolean, syncTeacherContractGuids as List(of Guid)) as Task(of ServerReplyContext)
		Dim Reply As New ServerReplyContext
		Dim TableName As String = "tblTeacherContract"
		If UseMasterDatabase Then TableName &= "Master"
		Dim SyncString As String = ""
		For Each g As Guid in syncTeacherContractGuids
			' The comma goes before every value but the first, so no trailing separator appears.
			If SyncString <> "" Then SyncString &= ","
			SyncString &= "'" + g.ToString + "'"
		Next
		Using connection As New DatabaseConnection
			Using transaction = connection.Connection.BeginTransaction(true)
				If RecordInSync Then
					Using Delete As New SqliteCommand($"Delete from {TableName} where [TeacherContract] In ({SyncString})", Connection.Connection, Transaction)
           With Delete
							.CommandType = CommandType.Text
							Try
								Await .ExecuteNonQueryAsync()
							Catch ex as Exception
								Reply.Success = False
								Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand (Delete)
							End Try
						End With
					End Using
				Else
					Using Update As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [TeacherContract] In ({SyncString})", Connection.Connection, Transaction)
          With Update
              .CommandType = CommandType.Text
              Try
                Await .ExecuteNonQueryAsync()
              Catch ex as Exception
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand (Update)
              End Try
          End With
				  End Using
				End If
				transaction.Commit()
			End Using
		End Using
		Return Reply
	End Function

	''' <summary>
	''' Predicate is raw SQL placed in the where clause. It is wrapped in parentheses so an OR
	''' inside it cannot escape the RecordDeleted filter; e.g. "a = 1 or b = 2" becomes where (a = 1
	''' or b = 2) and tblTeacherContract.RecordDeleted = 0.
	''' </summary>
	Public Async Function TeacherContractLookupAsync(Optional Predicate as String  = "") as Task(of ServerLKModelListReplyContext(of LKTeacherContractModel))
		Dim Reply As New ServerLKModelListReplyContext(Of LKTeacherContractModel)
		Dim Models As New list(of LKTeacherContractModel)
		Dim TableName As String = "tblTeacherContract"
		If UseMasterDatabase Then TableName &= "Master"
		Dim SQL As String = ""

    ' A sort order from the base class wins; when it is empty, rows are ordered by TeacherID.
    Dim SortOrder As String = GetLookupListSortOrder
    If SortOrder = "" Then
      SortOrder = $"order by {TableName}.TeacherID"
    End If

    SQL = LookupSQL
    If Predicate = "" Then
      SQL &= $" where {TableName}.RecordDeleted = 0 {SortOrder}"
    Else
      SQL &= $" where ({Predicate}) and {TableName}.RecordDeleted = 0 {SortOrder}"
    End If

		Using connection As New DatabaseConnection
			Using cmd As New SqliteCommand(SQL, Connection.Connection)
        Try
          cmd.CommandType = CommandType.Text
          Using sdr as SqliteDataReader = Await cmd.ExecuteReaderAsync()
            While sdr.Read()
              Models.Add(ReadLookup(sdr))
            End While
          End Using
          ' On success the list may be empty but is never Nothing.
          Reply.ModelList = Models
          Return Reply
        Catch ex as Exception
          ' The reply carries a description of the failing command, which helps trace a bad
          ' predicate or a parse error from ReadLookup.
          Reply.Success = False
          Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand (cmd)
          return Reply
        End Try
			End Using
		End Using
	End Function

	''' <summary>
	''' Reuses the list lookup with a key predicate. Model is Nothing when no live row matches,
	''' including when the row is soft-deleted, and on failure the list's error is copied across.
	''' </summary>
	Public Async Function TeacherContractLookupItemAsync(TeacherContract As Guid) As Task (Of ServerLKModelReplyContext (Of LKTeacherContractModel))
		Dim Reply As New ServerLKModelReplyContext(Of LKTeacherContractModel)
		Dim TableName As String = If (UseMasterDatabase, "tblTeacherContractMaster", "tblTeacherContract")
		Dim ListReply As ServerLKModelListReplyContext (Of LKTeacherContractModel) = Await TeacherContractLookupAsync (String.Format (TableName & ".TeacherContract = '{0}'", TeacherContract))
		If ListReply.Success Then
			Reply.Model = ListReply.ModelList.FirstOrDefault()
		Else
			Reply.SetError(ListReply.ErrorContext, "")
		End If
		return Reply
	End Function
	
	''' <summary>
	''' Returns every live contract for the teacher in the lookup's sort order, or an empty list if
	''' there are none.
	''' </summary>
	Public Async Function TeacherContractLookupByTeacherIDAsync(TeacherID As Guid) As Task (Of ServerLKModelListReplyContext (Of LKTeacherContractModel))
		Dim TableName As String = If (UseMasterDatabase, "tblTeacherContractMaster", "tblTeacherContract")
		Return Await TeacherContractLookupAsync (String.Format ("{0}.TeacherID = '{1}'", TableName, TeacherID))
	End Function
	Public Async Function SelectTeacherContractsByTeacherAsync(TeacherID as Guid, AcademicYear as Guid) as Task(of ServerModelListReplyContext(Of TeacherContract_SelectTeacherContractsByTeacherModel))
        ' Both Guids go into the query string in their default hyphenated form, joined by &.
        Dim QueryString As String = $"TeacherID={TeacherID}&AcademicYear={AcademicYear}"
		Return Await GetModelListAsync(Of TeacherContract_SelectTeacherContractsByTeacherModel)("TeacherContract/SelectTeacherContractsByTeacher", QueryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Same as the teacher lookup, but keyed on the teaching contract, so several teachers' rows
	''' can come back.
	''' </summary>
	Public Async Function TeacherContractLookupByTeachingContractAsync(TeachingContract As Guid) As Task (Of ServerLKModelListReplyContext (Of LKTeacherContractModel))
		Dim TableName As String = If (UseMasterDatabase, "tblTeacherContractMaster", "tblTeacherContract")
    Return Await TeacherContractLookupAsync (String.Format ("{0}.TeachingContract = '{1}'", TableName, TeachingContract))
	End Function
	Public Async Function GetTeacherContractModelListAsync(Optional IncludeArchive As Boolean =  false, Optional Offset as int32 = 0, Optional Take as Int32 = 10000) as Task(of ServerModelListReplyContext(Of TeacherContractModel))
        ' Booleans interpolate as True or False, so the default request is
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetModelListAsync(Of TeacherContractModel)("TeacherContract/GetTeacherContractModelList", QueryString).ConfigureAwait(False)
	End Function

	Public Async Function GetTeacherContractModelAsync(TeacherContract as Guid, TeacherContractDependantsMask as Int32) as Task(of ServerModelReplyContext(Of TeacherContractModel))
        ' The dependants mask is sent through unchanged as a decimal integer beside the record
        ' key.
        Dim QueryString As String = $"TeacherContract={TeacherContract}&TeacherContractDependantsMask={TeacherContractDependantsMask}"
		Return Await GetModelAsync(Of TeacherContractModel)("TeacherContract", QueryString).ConfigureAwait(False)
	End Function

	Public Async Function GetTeacherContractModelListByTeacherIDAsync(TeacherID as Guid, TeacherContractDependantsMask as Int32) as Task(of ServerModelListReplyContext(Of TeacherContractModel))
        ' Carries the teacher key with the same dependants mask as the single-record fetch.
        Dim QueryString As String = $"TeacherID={TeacherID}&TeacherContractDependantsMask={TeacherContractDependantsMask}"
		Return Await GetModelListAsync(Of TeacherContractModel)("TeacherContract/GetTeacherContractModelListByTeacherID", QueryString).ConfigureAwait(False)
	End Function

	Public Async Function GetTeacherContractModelListByTeachingContractAsync(TeachingContract as Guid, TeacherContractDependantsMask as Int32) as Task(of ServerModelListReplyContext(Of TeacherContractModel))
        ' Carries the teaching contract key with the same dependants mask as the single-record
        ' fetch.
        Dim QueryString As String = $"TeachingContract={TeachingContract}&TeacherContractDependantsMask={TeacherContractDependantsMask}"
		Return Await GetModelListAsync(Of TeacherContractModel)("TeacherContract/GetTeacherContractModelListByTeachingContract", QueryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' AcceptAllChanges runs only on success, so a failed save leaves the model's change state as
	''' it was.
	''' </summary>
	Public Async Function UpdateTeacherContractModelAsync(TeacherContractModel as TeacherContractModel) as Task(of ServerReplyContext)
		Dim Reply As ServerReplyContext = Await UpdateModelAsync("TeacherContract", TeacherContractModel).ConfigureAwait(False)
		If Reply.Success Then
			TeacherContractModel.AcceptAllChanges()
		End If
		Return Reply
	End Function
 End Class
