' Keeps a local SQLite table of job roles in step with the server and relays job role list, get
' and update calls to the base proxy's remote helpers. Each method that touches the local table
' first calls ValidateLocalTable, which rebuilds the table when its recorded version in
' tblSyncTables is not 2 or the table is missing. It then adds the name to
' LocalDatabase.ValidatedObjectList, so later calls skip the check. The UseMasterDatabase flag
' switches every statement between tblJobRole and tblJobRoleMaster. Sync writes mark rows as in
' sync or locally modified, deletes either remove rows or set RecordDeleted, and lookups hide rows
' with RecordDeleted set.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Reflection

Public Class JobRoleProxy
  Inherits TortenixBaseProxy

  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Same as the parameterless constructor, but also stores the key in the inherited APIKey member.
  ''' </summary>
  Public Sub New(ByVal APIKey As String)
    MyBase.New()
    Me.APIKey = APIKey
  End Sub


  ''' <summary>
  ''' Returns ReplyObject True when the table already matched the expected version and False when it
  ''' was just created, with Success False and the failing step's ErrorContext if any step failed.
  ''' GetJobRoleToSyncAsync passes this flag on to GetToSyncAsync.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    ValidateLocalTable = New ServerObjectReplyContext(Of Boolean)
    ValidateLocalTable.ReplyObject = True
    Dim TableName As String = "tblJobRole"
    If UseMasterDatabase Then TableName &= "Master"

    ' Only successful runs reach the Add at the end, so a failed validation is retried on the next
    ' call.
    If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
      Const ExpectedVersionNo As Integer = 2

      ' A reply of -1 is handled below by inserting a new tblSyncTables row rather than updating
      ' one.
      Dim VersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName)
      If Not VersionNo.Success Then
        Return VersionNo.asServerObjectReplyContext(False)
      End If

      Dim TableExists = LocalDatabase.TableExists(TableName)
      ' Returned as is, so a failed existence check ends validation with that reply's error.
      If Not TableExists.Success Then Return TableExists
      ' Example: version 1 with the table present drops it, recreates it and updates the row to 2.
      ' Version 2 with the table absent creates it and updates the row. Version 2 with the table
      ' present skips this block.
      If VersionNo.ReplyObject <> ExpectedVersionNo OrElse Not TableExists.ReplyObject Then 'Invalid
        If TableExists.ReplyObject Then
          ' Dropping discards every locally held row, including unsynced changes. It must run
          ' before CREATE TABLE, which would otherwise fail on an existing table.
          Dim DropResult = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
          If Not DropResult.Success Then
            ValidateLocalTable.Success = False
            ValidateLocalTable.ErrorContext = DropResult.ErrorContext
            Return ValidateLocalTable
          End If
        End If
        Dim sql As New Text.StringBuilder
        sql.AppendLine("CREATE TABLE " & TableName & "(")
        ' The key is stored as the Guid's text form. Writes bind JobRole.ToString, and ReadLookup
        ' parses it back with Guid.Parse.
        sql.AppendLine("  [JobRole] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [JobRoleDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Archive] [bit]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim CreateResult = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not CreateResult.Success Then
          ValidateLocalTable.Success = False
          ValidateLocalTable.ErrorContext = CreateResult.ErrorContext
          Return ValidateLocalTable
        End If
        ' Keeps exactly one version row per table name: insert when none was found, otherwise
        ' update the existing one.
        If VersionNo.ReplyObject = -1 Then
          CreateResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & ExpectedVersionNo & ")")
          If Not CreateResult.Success Then
            ValidateLocalTable.Success = False
            ValidateLocalTable.ErrorContext = CreateResult.ErrorContext
            Return ValidateLocalTable
          End If
        Else
          CreateResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & ExpectedVersionNo & " where TableName = '" & TableName & "'")
          If Not CreateResult.Success Then
            ValidateLocalTable.Success = False
            ValidateLocalTable.ErrorContext = CreateResult.ErrorContext
            Return ValidateLocalTable
          End If
        End If
        ' Tells callers the table is new and empty, even though Success stays True.
        ValidateLocalTable.ReplyObject = False
      End If
      ' Reached only when every step above succeeded, since each failure returns first.
      LocalDatabase.ValidatedObjectList.Add(TableName & "")
    End If
  End Function

  ''' <summary>
  ''' Maps the three lookup columns of the current reader row. A non-Guid JobRole text makes
  ''' Guid.Parse throw, which the lookup methods turn into a failed reply in their Catch blocks.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKJobRoleModel
    Dim RowData As New LKJobRoleModel
    With RowData
      .JobRole = Guid.Parse(sdr("JobRole"))
      .JobRoleDsc = sdr("JobRoleDsc")
      .Archive = sdr("Archive")
    End With
    Return RowData
  End Function
  ''' <summary>
  ''' Returns an unfiltered select; JobRoleLookupAsync and JobRoleLookupItemAsync append their own
  ''' where clauses to it.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim TableName As String = "tblJobRole"
    If UseMasterDatabase Then TableName &= "Master"
    Return "Select * from " & TableName & ""
  End Function


  Public Async Function GetJobRoleListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of JobRoleModel))
    ' Example: IncludeArchive True, Offset 0, Take 50 gives
    ' "IncludeArchive=True&Offset=0&Take=50".
    Dim commandText As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Return Await GetListAsync(Of JobRoleModel)("JobRole/GetJobRoleListAsync", commandText, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetJobRoleAsync(ByVal JobRole As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of JobRoleModel))
    Dim commandText As String = String.Format("JobRole={0}", JobRole)
    ' Fetches one job role through GetAsync, with the Guid's default text form as the JobRole
    ' value.
    Return Await GetAsync(Of JobRoleModel)("JobRole", commandText, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function UpdateJobRoleAsync(ByVal JobRoleModel As JobRoleModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim Result = Await UpdateAsync(Of JobRoleModel)("JobRole", JobRoleModel, UseMaster).ConfigureAwait(False)
    ' Changes are accepted only after a successful update, so a failed call leaves the model's
    ' pending changes in place for a retry.
    If Result.Success Then JobRoleModel.AcceptAllChanges()
    Return Result
  End Function

  Public Async Function GetJobRoleToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncJobRoleModel))
    ' The local table is validated before any sync data is requested, and its fresh-or-existing
    ' flag is passed on.
    Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
    If ValidateResult.Success Then
      Return Await GetToSyncAsync(Of syncJobRoleModel)("JobRole", ValidateResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim Result As New ServerLKModelListReplyContext(Of syncJobRoleModel)
      ' Copies the validation error into the list reply type this method returns.
      Result.SetError(ValidateResult.ErrorContext, "")
      Return Result
    End If
  End Function

  Public Async Function UpdateJobRoleToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncJobRoleModel As syncJobRoleModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list so both entry points share the same upsert logic.
    Return Await UpdateJobRoleListToSyncAsync(RecordInSync, New List(Of syncJobRoleModel) From {syncJobRoleModel}, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Upserts each model into the local table, checking for the key and then updating or inserting.
  ''' The three commands are built once and reused, with their parameters cleared before each row.
  ''' Processing stops at the first failing row, and rows written before it stay written because no
  ''' transaction is used.
  ''' </summary>
  Public Async Function UpdateJobRoleListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncJobRoleModels As List(Of syncJobRoleModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateResult.Success Then
      Return ValidateResult.ToServerReplyContext
    End If

    Dim TableName As String = "tblJobRole"
    If UseMasterDatabase Then TableName &= "Master"

    Dim CheckRecord = New SqliteCommand("Select [JobRole] from " & TableName & " where JobRole = @JobRole",
                                           LocalDatabase.LocalDatabaseConnection)
    CheckRecord.CommandType = System.Data.CommandType.Text

    Dim UpdateRecord = New SqliteCommand("Update " & TableName & " Set " &
                         "[JobRole] = @JobRole," &
                         "[JobRoleDsc] = @JobRoleDsc," &
                         "[Archive] = @Archive," &
                         "[ModifiedDateTime] = @ModifiedDateTime, " &
                         "[LastSyncDateTime] = @LastSyncDateTime " &
                         "Where  [JobRole]= @JobRole",
                         LocalDatabase.LocalDatabaseConnection)
    UpdateRecord.CommandType = System.Data.CommandType.Text

    Dim InsertRecord = New SqliteCommand("Insert into " & TableName & "(" &
           "[JobRole]," &
           "[JobRoleDsc]," &
           "[Archive]," &
           "[ModifiedDateTime]," &
           "[LastSyncDateTime]," &
           "[RecordDeleted])" &
           " values (" &
           "@JobRole," &
           "@JobRoleDsc," &
           "@Archive," &
           "@ModifiedDateTime," &
           "@LastSyncDateTime," &
           "0)", LocalDatabase.LocalDatabaseConnection)
    InsertRecord.CommandType = System.Data.CommandType.Text

    Dim Result As New ServerReplyContext
    Try

      For Each syncJobRoleModel In syncJobRoleModels
        Dim RecordExists As Boolean = False
        ' On a new database every model is inserted without a lookup, so a duplicate key in the
        ' list would fail on its second insert.
        If LocalDatabase.IsNewDatabase Then
          RecordExists = False
        Else
          CheckRecord.Parameters.Clear()
          CheckRecord.Parameters.AddWithValue("@JobRole", syncJobRoleModel.JobRole.ToString)
          Try
            ' Any returned row marks the key as present.
            Using sdr As SqliteDataReader = Await CheckRecord.ExecuteReaderAsync
              Do While sdr.Read
                RecordExists = True
              Loop
            End Using
          Catch ex As Exception
            Result.Success = False
            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckRecord)
            Return Result
          End Try
        End If

        ' The update leaves RecordDeleted unchanged, so a row already flagged as deleted stays
        ' hidden from lookups.
        If RecordExists Then
          UpdateRecord.Parameters.Clear()

          Try
            UpdateRecord.Parameters.AddWithValue("@JobRole", syncJobRoleModel.JobRole.ToString)
            UpdateRecord.Parameters.AddWithValue("@JobRoleDsc", syncJobRoleModel.JobRoleDsc)

            UpdateRecord.Parameters.AddWithValue("@Archive", syncJobRoleModel.Archive)
            ' In-sync rows get a null ModifiedDateTime and the current time as LastSyncDateTime.
            ' Otherwise the row is stamped as modified now and keeps the model's LastSyncDateTime.
            ' Times are written as yyyy-MM-dd HH:mm, dropping seconds.
            If RecordInSync Then
              UpdateRecord.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              UpdateRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              UpdateRecord.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              UpdateRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncJobRoleModel.LastSyncDateTime))
            End If
            Await UpdateRecord.ExecuteNonQueryAsync
          Catch ex As Exception
            Result.Success = False
            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateRecord)
            ' Returning here still runs the Finally block, so the three commands are disposed.
            Return Result
          End Try
        Else
          ' New rows always start with RecordDeleted 0, written as a literal in the insert text.
          Try
            InsertRecord.Parameters.Clear()
            InsertRecord.Parameters.AddWithValue("@JobRole", syncJobRoleModel.JobRole.ToString)
            InsertRecord.Parameters.AddWithValue("@JobRoleDsc", syncJobRoleModel.JobRoleDsc)

            InsertRecord.Parameters.AddWithValue("@Archive", syncJobRoleModel.Archive)
            ' Same timestamp rule as the update branch, so a row gets identical stamps whether it
            ' was inserted or updated.
            If RecordInSync Then
              InsertRecord.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              InsertRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              InsertRecord.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              InsertRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncJobRoleModel.LastSyncDateTime))
            End If
            Await InsertRecord.ExecuteNonQueryAsync
          Catch ex As Exception
            Result.Success = False
            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertRecord)
            ' Unlike the check and update failures, this leaves the loop and returns through the
            ' final Return, with the same effect of stopping at this row.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Catches failures outside the per-command Try blocks and records the connection string for
      ' diagnosis.
      Result.Success = False
      Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
      Result.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      ' Runs on every path, including the early Returns inside the loop.
      CheckRecord.Dispose()
      UpdateRecord.Dispose()
      InsertRecord.Dispose()
    End Try
    Return Result
  End Function

  ''' <summary>
  ''' With RecordInSync True the row is physically removed. Otherwise RecordDeleted is set to 1 so
  ''' the deletion can still be synced later. An unknown Guid matches no row and still returns the
  ''' default reply.
  ''' </summary>
  Public Async Function DeleteJobRoleToSyncAsync(ByVal RecordInSync As Boolean, ByVal JobRole As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateResult.Success Then Return ValidateResult.ToServerReplyContext
    Dim TableName As String = "tblJobRole"
    If UseMasterDatabase Then TableName &= "Master"

    Dim Result As New ServerReplyContext
    If RecordInSync Then
      Using DeleteRecord = New SqliteCommand("Delete from " & TableName & " where [JobRole] = @JobRole",
          LocalDatabase.LocalDatabaseConnection)
        DeleteRecord.CommandType = System.Data.CommandType.Text
        Try
          DeleteRecord.Parameters.AddWithValue("@JobRole", JobRole.ToString)
          Await DeleteRecord.ExecuteNonQueryAsync
        Catch ex As Exception
          Result.Success = False
          Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteRecord)
        End Try
      End Using
    Else
      Using UpdateRecord = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 " &
         "where [JobRole] = @JobRole",
          LocalDatabase.LocalDatabaseConnection)
        UpdateRecord.CommandType = System.Data.CommandType.Text
        Try
          UpdateRecord.Parameters.AddWithValue("@JobRole", JobRole.ToString)
          Await UpdateRecord.ExecuteNonQueryAsync
        Catch ex As Exception
          Result.Success = False
          Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateRecord)
        End Try
      End Using
    End If
    Return Result
  End Function

  ''' <summary>
  ''' Same delete-or-flag rule as DeleteJobRoleToSyncAsync, applied to all given Guids in one
  ''' statement.
  ''' </summary>
  Public Async Function DeleteJobRoleListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncJobRoleGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateResult.Success Then Return ValidateResult.ToServerReplyContext
    Dim TableName As String = "tblJobRole"
    If UseMasterDatabase Then TableName &= "Master"

    ' Builds the IN list from quoted Guid strings. Example: two Guids a and b give 'a','b'.
    Dim WhereClause As String = ""
    For Each RecordGuid In syncJobRoleGuids
      If WhereClause <> "" Then WhereClause &= ","
      WhereClause &= "'" & RecordGuid.ToString & "'"
    Next

    Dim Result As New ServerReplyContext
    ' The Guid list is embedded directly in the statement text, so these commands add no
    ' parameters.
    If RecordInSync Then
      Using DeleteRecord = New SqliteCommand("Delete from " & TableName & " where [JobRole] In (" & WhereClause & ")",
          LocalDatabase.LocalDatabaseConnection)
        DeleteRecord.CommandType = System.Data.CommandType.Text
        Try
          Await DeleteRecord.ExecuteNonQueryAsync
        Catch ex As Exception
          Result.Success = False
          Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteRecord)
        End Try
      End Using
    Else
      Using UpdateRecord = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 " &
         "where [JobRole] In (" & WhereClause & ")",
          LocalDatabase.LocalDatabaseConnection)
        UpdateRecord.CommandType = System.Data.CommandType.Text
        Try
          Await UpdateRecord.ExecuteNonQueryAsync
        Catch ex As Exception
          Result.Success = False
          Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateRecord)
        End Try
      End Using
    End If
    Return Result
  End Function

#Region " Lookup "

  ''' <summary>
  ''' Predicate is raw SQL inserted in parentheses before the RecordDeleted filter. The sort order
  ''' comes from GetLookupListSortOrder, or defaults to JobRoleDsc when that returns an empty
  ''' string. Example: Predicate "Archive = 0" on the local table gives "Select * from tblJobRole
  ''' where (Archive = 0) and tblJobRole.RecordDeleted = 0 order by tblJobRole.JobRoleDsc".
  ''' </summary>
  Public Async Function JobRoleLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKJobRoleModel))
    Dim Result As New ServerLKModelListReplyContext(Of LKJobRoleModel)

    Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblJobRole"
    If UseMasterDatabase Then TableName &= "Master"
    If ValidateResult.Success Then
      Dim sql As String = ""
      Dim sqlSortOrder = GetLookupListSortOrder()
      If sqlSortOrder = "" Then sqlSortOrder = "order by " & TableName & ".JobRoleDsc"
      sql = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        sql &= " where " & TableName & ".RecordDeleted = 0 " & sqlSortOrder
      Else
        sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sqlSortOrder
      End If
      Using cmd = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
        Try
          cmd.CommandType = System.Data.CommandType.Text

          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
            Do While sdr.Read
              Result.ModelList.Add(ReadLookup(sdr))
            Loop
          End Using
          ' The successful path returns from inside the Using, so the code after the If runs only
          ' when validation failed.
          Return Result

        Catch ex As Exception
          Result.Success = False
          Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
          Return Result
        End Try
      End Using
    End If

    ' Reached only when ValidateLocalTable failed, and reports its error.
    Result.Success = False
    Result.ErrorContext = ValidateResult.ErrorContext
    Return Result
  End Function

  ''' <summary>
  ''' Reads one non-deleted job role by key. If no row matches, Model keeps its initial value.
  ''' Because the loop assigns each row read, the last matching row would win.
  ''' </summary>
  Public Async Function JobRoleLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKJobRoleModel))

    Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateResult.Success Then Return New ServerLKModelReplyContext(Of LKJobRoleModel) With {.Success = False, .ErrorContext = ValidateResult.ErrorContext}
    Dim TableName As String = "tblJobRole"
    If UseMasterDatabase Then TableName &= "Master"
    Dim Reply As New ServerLKModelReplyContext(Of LKJobRoleModel)

    ' The Guid is formatted into the statement as a quoted literal, matching the text form stored
    ' in the JobRole column.
    Using cmd = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where JobRole = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString),
                                LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = System.Data.CommandType.Text
        Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          Do While sdr.Read
            Reply.Model = ReadLookup(sdr)
          Loop
        End Using
        Return Reply
      Catch ex As Exception
        ' A read or parse failure returns the reply with the command text documented for
        ' diagnosis.
        Reply.Success = False
        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return Reply
      End Try
    End Using

  End Function

#End Region

End Class
