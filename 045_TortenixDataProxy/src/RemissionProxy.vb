' Keeps a local SQLite table of remission records in step with a server, and reads lookup lists
' from that table. ValidateLocalTable runs before every local read or write. It builds or rebuilds
' tblRemission, or tblRemissionMaster when the master flag is set, whenever the version recorded
' in tblSyncTables is not 3. Server calls only build an endpoint name and query string and pass
' them to the generic GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers. Sync writes
' insert or update rows by key, deletes either remove rows or flag RecordDeleted, and lookups
' return only unflagged rows through ReadLookup.
Option Infer On

Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models

Imports Microsoft.Data.Sqlite

Imports Microsoft.VisualBasic
Public Class RemissionProxy
  Inherits TortenixBaseProxy
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Only stores the key in APIKey; the parameterless constructor leaves it unset.
  ''' </summary>
  Public Sub New(ByVal APIKey As String)
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Returns Success False with the error of the first failing step; otherwise ReplyObject is True
  ''' when the table was already valid and False when it was just created or rebuilt. A successful
  ''' check is cached by table name in ValidatedObjectList, so later calls for the same name skip
  ''' every database query.
  ''' </summary>
  Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim crc As New ServerObjectReplyContext(Of Boolean)
    crc.ReplyObject = True
    Dim localtablename = "tblRemission"
    If UseMasterDatabase Then
      localTableName &= "Master"
    End If

    If Not LocalDatabase.ValidatedObjectList.Contains(localtablename) Then
      Dim RequiredVersionNo = 3
      ' A result of -1 means tblSyncTables has no row for this table, which later decides between
      ' inserting and updating that row. For example, version 2 with an existing table leads to a
      ' drop, a create, an update of VersionNo to 3, and ReplyObject False.
      Dim LocalVersionNoResult = LocalDatabase.GetLocalObjectVersionNo(localtablename)
      If Not LocalVersionNoResult.Success Then
        crc = LocalVersionNoResult.asServerObjectReplyContext(False)
        Return crc
      End If
      Dim LocalTableResult = LocalDatabase.TableExists(localTableName)
      If Not LocalTableResult.Success Then
        ' The failed existence check is returned unchanged as the reply.
        Return LocalTableResult
      End If
      ' A rebuild is needed when the recorded version is not 3 or the table is missing, even if
      ' its version row says 3.
      If Not LocalVersionNoResult.ReplyObject = RequiredVersionNo OrElse Not LocalTableResult.ReplyObject Then
        'Drop any local object
        If LocalTableResult.ReplyObject Then
          ' Dropping discards every local row, so the data has to be synced again after a schema
          ' change.
          Dim DropTableReply = LocalDatabase.ExecuteLocalSQL("Drop table " & localTableName & "")
          If Not DropTableReply.Success Then
            crc.Success = False
            crc.ErrorContext = DropTableReply.ErrorContext
            Return crc
          End If
        End If

        Dim CreateSQL = New StringBuilder
        ' The key column holds the Guid as text, and RecordDeleted is the soft-delete flag that
        ' every lookup filters on.
        CreateSQL.AppendLine("CREATE TABLE " & localTableName & "(")
        CreateSQL.AppendLine("  [Remission] [text]  Not NULL Primary Key, ")
        CreateSQL.AppendLine("  [RemissionDsc] [nvarchar]  Not NULL, ")
        CreateSQL.AppendLine("  [RemissionType] [nvarchar]  Not NULL, ")
        CreateSQL.AppendLine("  [RemissionValue] [money]  Not NULL, ")
        CreateSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        CreateSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        CreateSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        CreateSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim CreateTableReply = LocalDatabase.ExecuteLocalSQL(CreateSQL.ToString)
        If Not CreateTableReply.Success Then
          crc.Success = False
          crc.ErrorContext = CreateTableReply.ErrorContext
          Return crc
        End If
        ' With no registration row one is inserted; otherwise the existing row is moved to version
        ' 3, so that the next check passes.
        If LocalVersionNoResult.ReplyObject = -1 Then

          CreateTableReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & localTableName & "',3)")
          If Not CreateTableReply.Success Then
            crc.Success = False
            crc.ErrorContext = CreateTableReply.ErrorContext
            Return crc
          End If
        Else
          CreateTableReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=3 where TableName = '" & localTableName & "'")
          If Not CreateTableReply.Success Then
            crc.Success = False
            crc.ErrorContext = CreateTableReply.ErrorContext
            Return crc
          End If

        End If
        ' False reports to callers such as GetRemissionToSyncAsync that the table has just been
        ' built empty.
        crc.ReplyObject = False

      End If

      ' This is reached only when every step succeeded, because each failure returns earlier, so a
      ' failed build is tried again on the next call.
      LocalDatabase.ValidatedObjectList.Add(localTableName & "")
    End If
    Return crc
  End Function

  ''' <summary>
  ''' Maps the current reader row to a lookup model and reads only these five columns, ignoring the
  ''' sync timestamps and RecordDeleted. Guid.Parse throws if the stored key text is not a Guid.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKRemissionModel
    Dim p As New LKRemissionModel
    p.Remission = Guid.Parse(sdr("Remission"))
    p.RemissionDsc = sdr("RemissionDsc")
    p.RemissionType = sdr("RemissionType")
    p.RemissionValue = sdr("RemissionValue")
    p.Archive = sdr("Archive")
    Return p
  End Function
''' <summary>
''' Returns the select with no filter; callers append their own where clause and sort order.
''' </summary>
Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String

    Dim SQLStr As String = "tblRemission"
    If UseMasterDatabase Then
      SQLStr &= "Master"
    End If
    Return "Select * from " & SQLStr & ""
  End Function
  Public Async Function GetRemissionListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RemissionModel))
    Dim fn As String = "Remission/GetRemissionListAsync"
    ' For example, True, 0 and 50 give "IncludeArchive=True&Offset=0&Take=50".
    Dim parms As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of RemissionModel)(fn, parms, UseMaster).ConfigureAwait(False)
  End Function
  Public Async Function GetRemissionAsync(ByVal Remission As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of RemissionModel))
    Dim fn As String = "Remission"
    Dim parms As String = $"Remission={Remission}"
    Return Await GetAsync(Of RemissionModel)(fn, parms, UseMaster).ConfigureAwait(False)
  End Function
  ''' <summary>
  ''' Changes on the model are accepted only after a successful server update, so after a failure
  ''' the model still holds its pending edits.
  ''' </summary>
  Public Async Function UpdateRemissionAsync(ByVal RemissionModel As RemissionModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim crc As ServerReplyContext = Await UpdateAsync("Remission", RemissionModel, UseMaster).ConfigureAwait(False)
    If crc.Success Then
      RemissionModel.AcceptAllChanges()
    End If
    Return crc
  End Function

  ''' <summary>
  ''' The validation flag is passed on to GetToSyncAsync, so a freshly rebuilt table is reported as
  ''' False. A validation failure is copied into an empty list reply instead of being thrown.
  ''' </summary>
  Public Async Function GetRemissionToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncRemissionModel))
    Dim sr = ValidateLocalTable(UseMasterDatabase)
    If sr.Success Then
      Return Await GetToSyncAsync(Of syncRemissionModel)("Remission", sr.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim r As New ServerLKModelListReplyContext(Of syncRemissionModel)
      r.SetError(sr.ErrorContext, "")
      Return r
    End If
  End Function

  Public Async Function UpdateRemissionToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncRemissionModel As syncRemissionModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list so both paths share the same upsert logic.
    Return Await UpdateRemissionListToSyncAsync(RecordInSync, New List(Of syncRemissionModel) From {syncRemissionModel}, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Upserts each model into the local table. The three commands are built once and reused, with
  ''' their parameters cleared before each record. Records written before a failure stay written,
  ''' because nothing here rolls them back.
  ''' </summary>
  Public Async Function UpdateRemissionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncRemissionModels As List(Of syncRemissionModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim crc As New ServerReplyContext
    Dim r = ValidateLocalTable(UseMasterDatabase)
    If Not r.Success Then
      Return r.ToServerReplyContext
    End If

    Dim bfound As Boolean


    Dim TableName As String = "tblRemission"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    ' This probe only checks whether the key already exists; any returned row sets bfound.
    Dim lcmd As New SqliteCommand("Select [Remission] from " & TableName & " where Remission = @Remission", LocalDatabase.LocalDatabaseConnection)
    lcmd.CommandType = CommandType.Text
    ' The update leaves RecordDeleted untouched, so a row already flagged as deleted stays hidden
    ' from lookups after it is updated. New rows are inserted with RecordDeleted 0.
    Dim lucmd As New SqliteCommand("Update " & TableName & " Set [Remission] = @Remission,[RemissionDsc] = @RemissionDsc,[RemissionType] = @RemissionType,[RemissionValue] = @RemissionValue,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Remission]= @Remission", LocalDatabase.LocalDatabaseConnection)
    lucmd.CommandType = CommandType.Text
    Dim linscmd As New SqliteCommand("Insert into " & TableName & "([Remission],[RemissionDsc],[RemissionType],[RemissionValue],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Remission,@RemissionDsc,@RemissionType,@RemissionValue,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    linscmd.CommandType = CommandType.Text
    crc = New ServerReplyContext
    Try
      For Each Remission In syncRemissionModels
        bfound = False
        ' For a new database the probe is skipped and every record goes straight to insert.
        If LocalDatabase.IsNewDatabase Then
          bfound = False
        Else
          lcmd.Parameters.Clear()
          lcmd.Parameters.AddWithValue("@Remission", Remission.Remission.ToString)
          ' A failed probe returns at once, with the probe's command text attached to the error.
          Try
            Using sdr = Await lcmd.ExecuteReaderAsync()
              While sdr.Read
                bfound = True
              End While
            End Using
          Catch ex As Exception
            crc.Success = False
            crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
            crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmd)
            Return crc
          End Try
        End If
        If bfound Then
          lucmd.Parameters.Clear()
          Try
            lucmd.Parameters.AddWithValue("@Remission", Remission.Remission.ToString)
            lucmd.Parameters.AddWithValue("@RemissionDsc", Remission.RemissionDsc)
            lucmd.Parameters.AddWithValue("@RemissionType", Remission.RemissionType)
            lucmd.Parameters.AddWithValue("@RemissionValue", Remission.RemissionValue)
            lucmd.Parameters.AddWithValue("@Archive", Remission.Archive)
            ' An in-sync write clears ModifiedDateTime and stamps LastSyncDateTime with the
            ' current time. Otherwise the row is marked as modified now and keeps the model's own
            ' LastSyncDateTime. Both are stored as minute-precision text in yyyy-MM-dd HH:mm form.
            If RecordInSync Then
              lucmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              lucmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              lucmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              lucmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Remission.LastSyncDateTime))
            End If
            Await lucmd.ExecuteNonQueryAsync()
          Catch ex As Exception
            crc.Success = False
            crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
            crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lucmd)
            Return crc
          End Try
        Else
          'insert
          linscmd.Parameters.Clear()
          Try
            linscmd.Parameters.AddWithValue("@Remission", Remission.Remission.ToString)
            linscmd.Parameters.AddWithValue("@RemissionDsc", Remission.RemissionDsc)
            linscmd.Parameters.AddWithValue("@RemissionType", Remission.RemissionType)
            linscmd.Parameters.AddWithValue("@RemissionValue", Remission.RemissionValue)
            linscmd.Parameters.AddWithValue("@Archive", Remission.Archive)
            If RecordInSync Then
              linscmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              linscmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              linscmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              linscmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Remission.LastSyncDateTime))
            End If
            ' The insert uses the same timestamp rule as the update branch, so both paths leave
            ' rows in the same state.
            Await linscmd.ExecuteNonQueryAsync()
          Catch ex As Exception
            crc.Success = False
            crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
            crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(linscmd)
            ' Unlike the probe and update errors, an insert error only leaves the loop; the error
            ' reply is then returned after the Finally block runs.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Any error not caught by the per-command handlers is reported with the connection string
      ' instead of the command text.
      crc.Success = False
      crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
      crc.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
    Finally
      ' Runs on every exit, including the early returns inside the loop, so the prepared commands
      ' are always disposed.
      lcmd.Dispose()
      lucmd.Dispose()
      linscmd.Dispose()
    End Try
    Return crc
  End Function
  ''' <summary>
  ''' When RecordInSync is True the row is removed outright. Otherwise it is only flagged with
  ''' RecordDeleted = 1, which hides it from lookups while keeping it in the table. Errors are
  ''' returned in the reply rather than thrown.
  ''' </summary>
  Public Async Function DeleteRemissionToSyncAsync(ByVal RecordInSync As Boolean, ByVal Remission As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim sr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not sr.Success Then
      Return sr.ToServerReplyContext
    End If
    Dim TableName As String = "tblRemission"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Dim crc = New ServerReplyContext
    If RecordInSync Then
      Using cmd As New SqliteCommand("Delete from " & TableName & " where [Remission] = @Remission", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          cmd.Parameters.AddWithValue("@Remission", Remission.ToString)
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          crc.Success = False
          crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Remission] = @Remission", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          cmd.Parameters.AddWithValue("@Remission", Remission.ToString)
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          crc.Success = False
          crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End If
    Return crc
  End Function

  Public Async Function DeleteRemissionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncRemissionGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim sr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not sr.Success Then
      Return sr.ToServerReplyContext
    End If
    Dim TableName As String = "tblRemission"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Dim QueryList As String = ""
    ' Builds a comma-separated list of quoted Guid strings for the IN clause; for example, two ids
    ' give "'id1','id2'". An empty list leaves the parentheses empty.
    For Each Remission In syncRemissionGuids
      If QueryList <> "" Then
        QueryList &= ","
      End If
      QueryList &= "'" & Remission.ToString & "'"
    Next
    Dim crc = New ServerReplyContext
    ' The delete-or-flag choice matches the single-record method but runs as one statement over
    ' every listed key.
    If RecordInSync Then
      Using cmd As New SqliteCommand("Delete from " & TableName & " where [Remission] In (" & QueryList & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          crc.Success = False
          crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Remission] In (" & QueryList & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          crc.Success = False
          crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End If
    Return crc

  End Function

  ''' <summary>
  ''' Lists all rows not flagged as deleted, sorted by the configured lookup order or by
  ''' RemissionDsc when none is set. A non-empty Predicate is placed verbatim in parentheses and
  ''' ANDed with the RecordDeleted filter, so it must be SQL text that uses this table's column
  ''' names.
  ''' </summary>
  Public Async Function RemissionLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKRemissionModel))
    Dim crc = New ServerLKModelListReplyContext(Of LKRemissionModel)
    Dim ValidationReply = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblRemission"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    If ValidationReply.Success Then

      Dim SQLCmd As String = ""
      ' An empty sort order from GetLookupListSortOrder falls back to sorting by description.
      Dim OrderBy As String = GetLookupListSortOrder()
      If OrderBy = "" Then
        OrderBy = "order by " & TableName & ".RemissionDsc"
      End If
      SQLCmd = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SQLCmd &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
      Else
        SQLCmd &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
      End If
      Using sqcmd As New SqliteCommand(SQLCmd, LocalDatabase.LocalDatabaseConnection)
        Try
          sqcmd.CommandType = CommandType.Text
          Dim sdr As SqliteDataReader = Await sqcmd.ExecuteReaderAsync()
          Using sdr

            While sdr.Read
              crc.ModelList.Add(ReadLookup(sdr))
            End While

          End Using
          ' Returning inside the Using blocks still disposes both the reader and the command.
          Return crc

        Catch ex As Exception
          crc.Success = False
          crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqcmd)
        End Try
      End Using
    Else
      ' A validation failure produces an empty list that carries the validation error.
      crc.Success = False
      crc.ErrorContext = ValidationReply.ErrorContext
    End If

    Return crc
  End Function

  ''' <summary>
  ''' Fetches one row that is not flagged as deleted, by key. If several rows match, the last one
  ''' read wins. If none match, Model is never assigned and the reply comes back without an error
  ''' set.
  ''' </summary>
  Public Async Function RemissionLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKRemissionModel))
    Dim ValidationResult = ValidateLocalTable(UseMasterDatabase)
    If Not ValidationResult.Success Then
      Return New ServerLKModelReplyContext(Of LKRemissionModel) With {.Success = False, .ErrorContext = ValidationResult.ErrorContext}
    End If
    Dim TableName As String = "tblRemission"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Dim crc As New ServerLKModelReplyContext(Of LKRemissionModel)
    ' The Guid is written into the SQL text in its standard string form, the same form used when
    ' the key is stored.
    Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Remission = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using sdr = Await cmd.ExecuteReaderAsync()
          While sdr.Read
            crc.Model = ReadLookup(sdr)
          End While
        End Using
        Return crc
      Catch ex As Exception
        crc.Success = False
        crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
        crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using
    Return crc

  End Function

End Class
