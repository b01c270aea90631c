' Maps department records between the remote Department service and a local SQLite table used for
' offline work. Remote reads and updates go through the generic helpers GetListAsync, GetAsync,
' UpdateAsync and GetToSyncAsync with the "Department" endpoint. Local work targets tblDepartment,
' or tblDepartmentMaster when the master flag is set. Every sync and lookup method first calls
' ValidateLocalTable, which creates or rebuilds that table. All local commands share
' LocalDatabase.LocalDatabaseConnection, and validated table names are cached in
' LocalDatabase.ValidatedObjectList.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
Imports Newtonsoft.Json
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
''' <summary>
''' Proxy for department data. The instance methods rely on the inherited remote helpers and on the
''' shared LocalDatabase object for local storage.
''' </summary>
Public Class DepartmentProxy
  Inherits TortenixBaseProxy
  Public Sub New()
    ' Leaves all setup to the base class, so APIKey keeps whatever value the base class gives it.
    MyBase.New()
  End Sub
  Public Sub New(ByVal APIKey As String)
    ' VB calls the parameterless base constructor implicitly before this line, so this key
    ' overrides any value the base class set.
    Me.APIKey = APIKey
  End Sub
  ''' <summary>
  ''' Makes sure the local table exists at the current schema version. ReplyObject is True when the
  ''' table was already valid and False when it was just created or rebuilt. For example, if
  ''' tblSyncTables holds version 0 for this table and NewDatabaseVersionNo is 1, the table is
  ''' dropped, recreated and its row updated to 1, and the method returns False.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim R As New ServerObjectReplyContext(Of Boolean)
    R.ReplyObject = True
    Dim TableName As String = "tblDepartment"
    If UseMasterDatabase Then
      ' Master and non-master tables are checked and cached under separate names, so each one is
      ' validated on its own.
      TableName = TableName & "Master"
    End If
    ' A name is added to ValidatedObjectList only after a full success. Early returns on failure
    ' leave it out, so the next call retries the whole check.
    If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
      ' Raising this number makes every existing local table of this kind be dropped and recreated
      ' on its next validation. All locally held rows are lost when that happens.
      Dim NewDatabaseVersionNo As Int32 = 1
      Dim VersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
      If Not VersionNo.Success Then
        ' Carries the version lookup's error into a Boolean reply and stops before the table is
        ' touched.
        Return VersionNo.AsServerObjectReplyContext(Of Boolean)(False)
      End If
      Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
      If Not TableExists.Success Then Return TableExists
      ' Rebuilds when the stored version differs or the table is missing. If the version matches
      ' but the table is gone, the table is created and its existing tblSyncTables row is updated
      ' rather than inserted.
      If VersionNo.ReplyObject <> NewDatabaseVersionNo OrElse Not TableExists.ReplyObject Then
        ' The DROP runs only when the table exists, so a fresh database never issues a DROP
        ' against a missing table.
        If TableExists.ReplyObject Then
          ' Drop the existing table.
          Dim SQLReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
          If Not SQLReply.Success Then
            R.Success = False
            R.ErrorContext = SQLReply.ErrorContext
            Return R
          End If
        End If
        ' Create a new table.
        Dim TableSQL As New System.Text.StringBuilder()
        ' Department holds a GUID as text and is the primary key, which allows one row per
        ' department. RecordDeleted is the soft-delete flag, and ModifiedDateTime NULL marks a row
        ' as in sync.
        TableSQL.AppendLine("CREATE TABLE " & TableName & "(")
        TableSQL.AppendLine("  [Department] [text]  Not NULL Primary Key, ")
        TableSQL.AppendLine("  [DepartmentDsc] [nvarchar]  Not NULL, ")
        TableSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        TableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        TableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        TableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(TableSQL.ToString)
        If Not CreateReply.Success Then
          R.Success = False
          R.ErrorContext = CreateReply.ErrorContext
          Return R
        End If
        ' Make sure the the sync table is updated.
        If VersionNo.ReplyObject = -1 Then
          CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & NewDatabaseVersionNo & ")")
          If Not CreateReply.Success Then
            R.Success = False
            R.ErrorContext = CreateReply.ErrorContext
            Return R
          End If
        Else
          CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & NewDatabaseVersionNo & " where TableName = '" & TableName & "'")
          If Not CreateReply.Success Then
            R.Success = False
            R.ErrorContext = CreateReply.ErrorContext
            Return R
          End If
        End If
        ' Tells callers the table is new and empty. GetDepartmentToSyncAsync passes this flag on
        ' to GetToSyncAsync.
        R.ReplyObject = False
      End If
      ' Reached after a successful rebuild and also when no rebuild was needed. Either way, later
      ' calls in this session skip all checks for this name.
      LocalDatabase.ValidatedObjectList.Add("" & TableName & "")
    End If
    Return R
  End Function
  ''' <summary>
  ''' Builds a lookup model from the current reader row and reads only Department, DepartmentDsc and
  ''' Archive. Guid.Parse throws if the stored text is not a valid GUID; both lookup callers catch
  ''' that and return it as an error reply.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDepartmentModel
    Dim Model As New LKDepartmentModel With {
      .Department = Guid.Parse(sdr.Item("Department")),
      .DepartmentDsc = sdr.Item("DepartmentDsc"),
      .Archive = sdr.Item("Archive")
    }
    Return Model
  End Function
  ''' <summary>
  ''' Returns the bare SELECT with no WHERE clause. Callers append their own filter and ordering, so
  ''' the text must stay free of a WHERE.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim TableName As String = "tblDepartment"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    Return "Select * from " & TableName & ""
  End Function
  Public Async Function GetDepartmentListAsync(IncludeArchive As Boolean, Offset As Int32, Take As Int32,
                                            Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DepartmentModel))
    ' Booleans interpolate as "True" or "False". For example, IncludeArchive True, Offset 20 and
    ' Take 10 produce "IncludeArchive=True&Offset=20&Take=10".
    Dim ParamString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of DepartmentModel)("Department/GetDepartmentListAsync", ParamString, UseMaster).ConfigureAwait(False)
  End Function
  Public Async Function GetDepartmentAsync(Department As Guid,
    Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DepartmentModel))
    ' The GUID is written in its default hyphenated form.
    Dim ParamString As String = $"Department={Department}"
    Return Await GetAsync(Of DepartmentModel)("Department", ParamString, UseMaster).ConfigureAwait(False)
  End Function
  Public Async Function UpdateDepartmentAsync(DepartmentModel As DepartmentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim Rtn as ServerReplyContext = Await UpdateAsync(Of DepartmentModel)("Department", DepartmentModel, usemaster).ConfigureAwait(False)
    ' Changes on the model are accepted only after a successful server update, so a failed call
    ' leaves the pending edits in place for a retry.
    if rtn.success then DepartmentModel.AcceptAllChanges
    Return Rtn
  End Function
  '
  ' Synchronisation
  '
  ' Providing offline capability is critical for this system. In order to provide this offline capabilitiy,
  ' a local database is used. This datbase can be synchronised between the client device and the server 
  ' when a connection is available.
  '
  ' It is important to understand that the sync functionality is "optimistic" in its approach to resolving
  ' differences or conflicts between records on the server and records on the client.  It "optimistically"
  ' assumes that the intent fo the user in both locations is to add data, add new records plus update existing
  ' records. It assumes any attempt to delete data is unintended. Hence it will not delete any date, rather 
  ' data marked deleted on the other site will be resurrected the next time the data is synchronised.
  ' 
  Public Async Function GetDepartmentToSyncAsync(LastSyncDateTime As DateTime, Offset As Int32, Take As Int32,
                                                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDepartmentModel))
    ' Make sure the appropriate version of the LocalDatabase is available. Call the database setup/update
    ' method from the proxy for the table. You can call this everytime, so long as the checking of the
    ' version of the table will not take too long.
    Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    ' Validate.ReplyObject is False when the local table has just been created, and that flag goes
    ' to GetToSyncAsync alongside the paging values.
    If Validate.Success Then
      Return Await GetToSyncAsync(Of syncDepartmentModel)("Department", Validate.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim R2 As New ServerLKModelListReplyContext(Of syncDepartmentModel)
      ' The validation error is copied into the list reply with an empty extra message.
      R2.SetError(Validate.ErrorContext, "")
      Return R2
    End If
  End Function
  Public Async Function UpdateDepartmentToSyncAsync(RecordInSync As Boolean,
                                                  syncDepartmentModel As syncDepartmentModel, Optional UseMasterDatabase As Boolean = False
                                            ) As Task(Of ServerReplyContext)

    ' Wraps the single model in a one-item list so both paths share the same insert-or-update
    ' logic.
    Return Await UpdateDepartmentListToSyncAsync(Recordinsync, New List(Of syncDepartmentModel) From {syncDepartmentModel}, UseMasterDatabase)
  End Function
  Public Async Function UpdateDepartmentListToSyncAsync(RecordInSync As Boolean,
                                                   syncDepartmentModels As List(Of syncDepartmentModel), Optional UseMasterDatabase As Boolean = False
                                            ) As Task(Of ServerReplyContext)

    ' Reply is returned unchanged when every model is written. Each failure branch sets Success
    ' False and fills ErrorContext.
    Dim Reply As New ServerReplyContext
    ' Make sure the appropriate version of the LocalDatabase is available. Call the database setup/update
    ' method from the proxy for the table. You can call this everytime, so long as the checking of the
    ' version of the table will not take too long.
    Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not Validate.Success Then Return Validate.ToServerReplyContext
    ' Setup the read, insert and update commands
    Dim TableName As String = "tblDepartment"
    If UseMasterDatabase Then TableName &= "Master"
    ' The three commands are built once and reused for every model. Their parameters are cleared
    ' before each use so values from the previous model never carry over.
    Dim ReadCommand As New SqliteCommand($"Select [Department] from {TableName} where Department = @Department",
                                            LocalDatabase.LocalDatabaseConnection)
    ReadCommand.CommandType = CommandType.Text
    Dim UpdateCommand As New SqliteCommand($"Update {TableName} Set [Department] = @Department,[DepartmentDsc] = @DepartmentDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Department]= @Department",
                                            LocalDatabase.LocalDatabaseConnection)
    UpdateCommand.CommandType = CommandType.Text
    ' New rows always start with RecordDeleted 0, so they appear in lookups.
    Dim InsertCommand As New SqliteCommand($"Insert into {TableName}([Department],[DepartmentDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Department,@DepartmentDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)",
                                             LocalDatabase.LocalDatabaseConnection)
    InsertCommand.CommandType = CommandType.Text
    Dim CommandError As Exception
    Try
      For Each syncDepartmentModel As syncDepartmentModel In syncDepartmentModels
        Dim RecordExists As Boolean = False
        ' On a database flagged as new, the existence check is skipped and every model goes to the
        ' insert branch.
        If Not LocalDatabase.IsNewDatabase Then
          ' Check to see if the record exists
          ReadCommand.Parameters.Clear()
          ReadCommand.Parameters.AddWithValue("@Department", syncDepartmentModel.Department.ToString)
          Dim dr As SqliteDataReader
          Try
            ' Any returned row sets RecordExists. Because Department is the primary key, at most
            ' one row can match.
            dr = Await ReadCommand.ExecuteReaderAsync
            Using dr
              While dr.Read
                ' If we get data, it exists.
                RecordExists = True
              End While
            End Using
          Catch ex As Exception
            CommandError = ex
            Reply.Success = False
            Reply.ErrorContext = ProxyHelper.GetErrorContext(CommandError, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ReadCommand)
            ' Ends the whole batch. Models written earlier in the loop stay written because no
            ' transaction wraps the loop.
            Return Reply
          End Try
        End If
        If RecordExists Then
          ' Update the record
          UpdateCommand.Parameters.Clear()
          Try
            UpdateCommand.Parameters.AddWithValue("@Department", syncDepartmentModel.Department.ToString)
            UpdateCommand.Parameters.AddWithValue("@DepartmentDsc", syncDepartmentModel.DepartmentDsc)
            UpdateCommand.Parameters.AddWithValue("@Archive", syncDepartmentModel.Archive)
            ' When RecordInSync is True, the row is marked in sync: ModifiedDateTime is NULL and
            ' LastSyncDateTime is now. Otherwise the row is stamped as locally modified now and
            ' keeps the model's LastSyncDateTime. Both times use local time at minute precision in
            ' yyyy-MM-dd HH:mm form.
            If RecordInSync Then
              UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDepartmentModel.LastSyncDateTime))
            End If
            ' The WHERE uses the same @Department value that the SET clause assigns, so the key
            ' itself never changes.
            Await UpdateCommand.ExecuteNonQueryAsync
          Catch ex As Exception
            CommandError = ex
            Reply.Success = False
            Reply.ErrorContext = ProxyHelper.GetErrorContext(CommandError, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
            Return Reply
          End Try
        Else
          ' Insert the record
          Try
            InsertCommand.Parameters.Clear()
            InsertCommand.Parameters.AddWithValue("@Department", syncDepartmentModel.Department.ToString)
            InsertCommand.Parameters.AddWithValue("@DepartmentDsc", syncDepartmentModel.DepartmentDsc)
            InsertCommand.Parameters.AddWithValue("@Archive", syncDepartmentModel.Archive)
            ' Applies the same in-sync versus locally-modified stamping as the update branch.
            If RecordInSync Then
              InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDepartmentModel.LastSyncDateTime))
            End If
            Await InsertCommand.ExecuteNonQueryAsync
          Catch ex As Exception
            CommandError = ex
            Reply.Success = False
            Reply.ErrorContext = ProxyHelper.GetErrorContext(CommandError, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
            ' A failed insert stops processing the remaining models. The reply already holds the
            ' error and is returned after the Finally block disposes the commands.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Catches failures outside the per-command handlers and records the connection string
      ' instead of a command dump.
      CommandError = ex
      Reply.Success = False
      Reply.ErrorContext = ProxyHelper.GetErrorContext(CommandError, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      Reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      ' Runs on every path, including the early returns inside the loop, so all three commands are
      ' always disposed.
      ReadCommand.Dispose()
      UpdateCommand.Dispose()
      InsertCommand.Dispose()
    End Try
    ' All done.
    Return Reply

  End Function
  ''' <summary>
  ''' When RecordInSync is True, the row is removed outright. Otherwise RecordDeleted is set to 1,
  ''' which keeps the row for syncing but hides it from both lookup methods. An ID with no row
  ''' affects nothing and still returns the default reply.
  ''' </summary>
  Public Async Function DeleteDepartmentToSyncAsync(RecordInSync As Boolean,
                                                  Department As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    ' Make sure the appropriate version of the LocalDatabase is available. Call the database setup/update
    ' method from the proxy for the table. You can call this everytime, so long as the checking of the
    ' version of the table will not take too long.
    Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not Validate.Success Then Return Validate.ToServerReplyContext
    Dim TableName As String = "tblDepartment"
    If UseMasterDatabase Then TableName &= "Master"
    Dim Rtn As New ServerReplyContext
    ' Hard delete path.
    If RecordinSync Then
      Dim DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [Department] = @Department",
           LocalDatabase.LocalDatabaseConnection)
      Using DeleteCommand
        DeleteCommand.CommandType = CommandType.Text

        Dim CommandError As Exception
        Try
          DeleteCommand.Parameters.AddWithValue("@Department", Department.ToString)
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          CommandError = ex
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(CommandError, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    Else
      ' Setup the update command
      Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Department] = @Department",
           LocalDatabase.LocalDatabaseConnection)
      Using UpdateCommand
        UpdateCommand.CommandType = CommandType.Text

        Dim CommandError As Exception
        Try
          UpdateCommand.Parameters.AddWithValue("@Department", Department.ToString)
          Await UpdateCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          CommandError = ex
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(CommandError, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
        End Try
      End Using
    End If
    Return Rtn
  End Function
  Public Async Function DeleteDepartmentListToSyncAsync(RecordInSync As Boolean,
                                                   syncDepartmentGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False
                                            ) As Task(Of ServerReplyContext)

    ' Make sure the appropriate version of the LocalDatabase is available. Call the database setup/update
    ' method from the proxy for the table. You can call this everytime, so long as the checking of the
    ' version of the table will not take too long.
    Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not Validate.Success Then Return Validate.ToServerReplyContext
    ' Setup the delete command
    Dim TableName As String = "tblDepartment"
    If UseMasterDatabase Then TableName &= "Master"
    ' Builds a quoted, comma-separated list for the IN clause. For two GUIDs the result is
    ' 'guid1','guid2'.
    Dim GuidList As String = ""
    For Each SyncDepartmentGuid As Guid In syncDepartmentGuids
      If GuidList <> "" Then GuidList &= ","
      GuidList &= "'" & SyncDepartmentGuid.ToString & "'"
    Next
    Dim Rtn As New ServerReplyContext
    ' Applies the same hard-delete versus soft-delete choice as DeleteDepartmentToSyncAsync, as a
    ' single statement for the whole list.
    If RecordinSync Then
      Dim DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [Department] In (" & GuidList & ")",
           LocalDatabase.LocalDatabaseConnection)
      Using deletecommand
        DeleteCommand.CommandType = CommandType.Text
        Dim CommandError As Exception
        Try
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          CommandError = ex
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(CommandError, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    Else
      ' Setup the update command
      Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Department] In (" & GuidList & ")",
           LocalDatabase.LocalDatabaseConnection)
      Using UpdateCommand
        UpdateCommand.CommandType = CommandType.Text
        Dim CommandError As Exception
        Try
          Await UpdateCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          CommandError = ex
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(CommandError, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
        End Try
      End Using
    End If
    Return Rtn
  End Function
  '
  ' Lookup
  '
  Public Async Function DepartmentLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDepartmentModel))
    '
    ' Local Table check and sync is taken care of in the local GetLookupAsync
    '
    Dim Reply As New ServerLKModelListReplyContext(Of LKDepartmentModel)
    ' Returns every department row not soft-deleted, optionally narrowed by a caller-supplied SQL
    ' predicate and ordered by the configured sort order. Validation runs first so the table
    ' exists before it is queried.
    Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblDepartment"
    If UseMasterDatabase Then TableName &= "Master"
    If Validate.Success Then
      Dim SQL As String = ""
      Dim SortOrder As String = GetLookupListSortOrder()
      ' With no configured sort order, rows are ordered by description. The unfiltered query is
      ' then "Select * from tblDepartment where tblDepartment.RecordDeleted = 0 order by
      ' tblDepartment.DepartmentDsc".
      If SortOrder = "" Then SortOrder = "order by " & TableName & ".DepartmentDsc"
      SQL = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
      Else
        ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
        ' RecordDeleted filter.
        SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
      End If
      Dim sdrc As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
      Using sdrc
        Try
          sdrc.CommandType = CommandType.Text
          Dim SDR As SqliteDataReader = Await sdrc.ExecuteReaderAsync
          Using SDR
            While sdr.Read
              ' Each row goes through ReadLookup. A parse failure jumps to the Catch, which
              ' discards the partial list and returns an error reply instead.
              Reply.ModelList.Add(ReadLookup(SDR))
            End While
          End Using
          Return Reply
        Catch exSQLite As Exception
          Reply.Success = False
          Reply.ErrorContext = ProxyHelper.GetErrorContext(exSQLite, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrc)
          Return Reply
        End Try
      End Using
    Else
      Reply.Success = False
      ' Passes the validation error back without running any query.
      Reply.ErrorContext = Validate.ErrorContext
      Return Reply
    End If
  End Function

  Public Async Function DepartmentLookupItemAsync(ID As Guid,
    Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDepartmentModel))

    ' Fetches one department by ID from the local table and skips soft-deleted rows.
    Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not Validate.Success Then Return New ServerLKModelReplyContext(Of LKDepartmentModel) With {.Success = False, .ErrorContext = Validate.ErrorContext}

    Dim TableName As String = "tblDepartment"
    If UseMasterDatabase Then TableName &= "Master"
    Dim reply As New ServerLKModelReplyContext(Of LKDepartmentModel)

    ' Uses the unqualified Department column together with the table-qualified RecordDeleted
    ' filter, built on top of LookupSQL.
    Dim sdrc As New SqliteCommand($"{LookupSQL(usemasterdatabase)} where Department = '{ID.ToString}' and {TableName}.RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
    Using sdrc
      Dim sdr As sqlitedatareader
      Try
        sdrc.CommandType = CommandType.Text
        SDR = Await sdrc.ExecuteReaderAsync
        Using sdr
          ' At most one row can match the primary key. When no row matches, Model is never
          ' assigned and the reply still comes back without an error.
          While sdr.Read
            Reply.Model = readlookup(sdr)
          End While
        End Using
        return reply
      Catch exSQLite As Exception
        Reply.Success = false
        ' Any query or parse failure is returned as an error reply that includes a dump of the
        ' command.
        Reply.ErrorContext = ProxyHelper.GetErrorContext(ExSQLite, system.Reflection.MethodBase.GetCurrentMethod.ToString)
        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sdrc)
        return reply
      End Try
    End Using

  End Function
  End Class
