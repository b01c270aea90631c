' Keeps a local SQLite copy of register key rows, and passes register key reads and updates to the
' base proxy's remote calls. ValidateLocalTable must run before any local query. It creates or
' rebuilds tblRegisterKey (or tblRegisterKeyMaster when the master flag is set) to schema version
' 2 and records that version in tblSyncTables. The sync, delete and lookup methods each call it
' first. The sync methods write rows into that table marked either as synced or as locally
' modified, and delete rows either physically or by setting RecordDeleted; the lookup methods read
' rows back through LookupSQL and ReadLookup, skipping flagged rows.
Imports System.Data
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Reflection

Public Class RegisterKeyProxy
  Inherits TortenixBaseProxy

  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(APIKey As String)
    MyBase.New()
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Returns Success plus a ReplyObject that is True when the table was already valid and False
  ''' when this call dropped and/or created it. After the first successful check the table name is
  ''' cached in ValidatedObjectList, so later calls skip all SQL and report True.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim rc = New ServerObjectReplyContext(Of Boolean)
    rc.ReplyObject = True
    Dim LocalTableName As String = "tblRegisterKey"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If

    If Not LocalDatabase.ValidatedObjectList.Contains(LocalTableName) Then
      ' Schema version for the create script below; raising it makes every local copy with a lower
      ' stored version be dropped and rebuilt, losing its rows.
      Dim VersionNo As Integer = 2

      Dim LocalVersionResult = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
      If Not LocalVersionResult.Success Then
        rc = LocalVersionResult.asServerObjectReplyContext(False)
        Return rc
      End If
      Dim TableResults = LocalDatabase.TableExists(LocalTableName)
      If Not TableResults.Success Then
        Return TableResults
      End If
      ' Rebuild when the stored version differs or the table is missing. Example: stored version 1
      ' and the table exists, so it is dropped, recreated, tblSyncTables is updated to 2 and
      ' ReplyObject becomes False. With stored version 2 and the table present, nothing runs and
      ' ReplyObject stays True.
      If LocalVersionResult.ReplyObject <> VersionNo OrElse Not TableResults.ReplyObject Then
        If TableResults.ReplyObject Then
          ' The drop runs only when the table exists, so a first-time create does not fail on a
          ' missing table.
          Dim DropResults = LocalDatabase.ExecuteLocalSQL($"Drop table {LocalTableName}")
          If Not DropResults.Success Then
            rc.Success = DropResults.Success
            rc.ErrorContext = DropResults.ErrorContext
            Return rc
          End If
        End If
        'Build the script for create table
        Dim sql As New Text.StringBuilder
        ' Column names must match those read by ReadLookup and written by the sync insert and
        ' update. RecordDeleted is NOT NULL with no default, so every insert has to supply it.
        sql.AppendLine($"CREATE TABLE {LocalTableName}(")
        sql.AppendLine("  [RegisterKey] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [RegisterKeyDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [RegisterKeyChar] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Present] [bit]  Not NULL, ")
        sql.AppendLine("  [Chargeable] [bit]  Not NULL, ")
        sql.AppendLine("  [Colour] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Archive] [bit]  Not NULL, ")
        sql.AppendLine("  [ColourHex] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim CreateResults = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not CreateResults.Success Then
          rc.Success = CreateResults.Success
          rc.ErrorContext = CreateResults.ErrorContext
          Return rc
        End If
        ' A stored version of -1 is treated as meaning no tblSyncTables row exists for this table,
        ' so one is inserted; any other value means a row exists and only its VersionNo is
        ' updated.
        If LocalVersionResult.ReplyObject = -1 Then
          CreateResults = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{LocalTableName}',{VersionNo})")
          If Not CreateResults.Success Then
            rc.Success = CreateResults.Success
            rc.ErrorContext = CreateResults.ErrorContext
            Return rc
          End If
        Else
          CreateResults = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={VersionNo} where TableName = '{LocalTableName}'")
          If Not CreateResults.Success Then
            rc.Success = CreateResults.Success
            rc.ErrorContext = CreateResults.ErrorContext
            Return rc
          End If
        End If
        ' Tells callers such as GetRegisterKeyToSyncAsync that the local table has just been
        ' created and holds no rows.
        rc.ReplyObject = False
      End If
      ' The name is added only after a full pass; an early Return on any failure leaves it out, so
      ' the next call retries the whole check.
      LocalDatabase.ValidatedObjectList.Add(LocalTableName)
    End If
    Return rc
  End Function
  ''' <summary>
  ''' Maps the current reader row to the lookup model by column name. RegisterKey is stored as text
  ''' and parsed back into a Guid, so a row whose key is not a valid Guid string throws here; the
  ''' other fields rely on implicit conversion from the reader's values.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKRegisterKeyModel
    Dim rtn As New LKRegisterKeyModel With
    {
      .RegisterKey = Guid.Parse(sdr("RegisterKey")),
      .RegisterKeyDsc = sdr("RegisterKeyDsc"),
      .RegisterKeyChar = sdr("RegisterKeyChar"),
      .Present = sdr("Present"),
      .Chargeable = sdr("Chargeable"),
      .Colour = sdr("Colour"),
      .Archive = sdr("Archive"),
      .ColourHex = sdr("ColourHex")
    }

    Return rtn
  End Function
  ''' <summary>
  ''' Select * keeps the column set in step with the create script; callers append their own where
  ''' and order by clauses.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim LocalTableName As String = "tblRegisterKey"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If
    Return $"Select * from {LocalTableName}"
  End Function
  ''' <summary>
  ''' Builds a query-string parameter list, e.g. IncludeArchive=True&amp;Offset=0&amp;Take=50, and
  ''' leaves the call itself to the base GetListAsync.
  ''' </summary>
  Public Async Function GetRegisterKeyListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RegisterKeyModel))
    Dim ParamList As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of RegisterKeyModel)("RegisterKey/GetRegisterKeyListAsync", ParamList, UseMaster).ConfigureAwait(False)
  End Function
  Public Async Function GetRegisterKeyAsync(RegisterKey As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of RegisterKeyModel))
    Dim ParamList As String = $"RegisterKey={RegisterKey}"
    Return Await GetAsync(Of RegisterKeyModel)("RegisterKey", ParamList, UseMaster).ConfigureAwait(False)
  End Function
  ''' <summary>
  ''' AcceptAllChanges runs only after a successful update, so a failed update leaves the model's
  ''' pending changes in place.
  ''' </summary>
  Public Async Function UpdateRegisterKeyAsync(RegisterKeyModel As RegisterKeyModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim rc = Await UpdateAsync("RegisterKey", RegisterKeyModel, UseMaster).ConfigureAwait(False)
    If rc.Success Then
      RegisterKeyModel.AcceptAllChanges
    End If
    Return rc
  End Function
#Region "   Table 2 Sync  "
  ''' <summary>
  ''' The table check runs first, and its ReplyObject (False when the table was just created) is
  ''' passed to GetToSyncAsync along with the timestamp and paging values.
  ''' </summary>
  Public Async Function GetRegisterKeyToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) _
                        As Task(Of ServerLKModelListReplyContext(Of syncRegisterKeyModel))
    Dim vcr = ValidateLocalTable(UseMasterDatabase)
    If Not vcr.Success Then
      Dim rtn = New ServerLKModelListReplyContext(Of syncRegisterKeyModel)()
      rtn.SetError(vcr.ErrorContext, "")
      Return rtn
    End If
    Return Await GetToSyncAsync(Of syncRegisterKeyModel)("RegisterKey", vcr.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
  End Function
  Public Async Function UpdateRegisterKeyToSyncAsync(RecordInSync As Boolean, syncRegisterKeyModel As syncRegisterKeyModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list so single and batch writes share one code path.
    Return Await UpdateRegisterKeyListToSyncAsync(RecordInSync, New List(Of syncRegisterKeyModel) From {syncRegisterKeyModel}, UseMasterDatabase)
  End Function
  ''' <summary>
  ''' Upserts each model into the local table in list order. On the first failure it stops and
  ''' returns the error, so earlier rows stay written and later rows are not touched.
  ''' </summary>
  Public Async Function UpdateRegisterKeyListToSyncAsync(RecordInSync As Boolean, syncRegisterKeyModels As List(Of syncRegisterKeyModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim vcr = ValidateLocalTable(UseMasterDatabase)
    If Not vcr.Success Then
      Return vcr.ToServerReplyContext()
    End If

    Dim LocalTableName As String = "tblRegisterKey"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If

    ' The three commands are built once and reused for every row, with parameters cleared and
    ' re-added per row. All three are disposed in the Finally block whatever the outcome.
    Dim KeyCheckCmd As New SqliteCommand($"Select [RegisterKey] from {LocalTableName} where RegisterKey = @RegisterKey", LocalDatabase.LocalDatabaseConnection)
    KeyCheckCmd.CommandType = CommandType.Text

    Dim UpdateCmd As New SqliteCommand($"Update {LocalTableName} " &
                            "Set [RegisterKey] = @RegisterKey" &
                            ",[RegisterKeyDsc] = @RegisterKeyDsc" &
                            ",[RegisterKeyChar] = @RegisterKeyChar" &
                            ",[Present] = @Present" &
                            ",[Chargeable] = @Chargeable" &
                            ",[Colour] = @Colour" &
                            ",[Archive] = @Archive" &
                            ",[ColourHex] = @ColourHex" &
                            ",[ModifiedDateTime] = @ModifiedDateTime" &
                            ", [LastSyncDateTime] = @LastSyncDateTime Where  [RegisterKey]= @RegisterKey", LocalDatabase.LocalDatabaseConnection)
    UpdateCmd.CommandType = CommandType.Text

    Dim InsertCmd As New SqliteCommand($"Insert into {LocalTableName}(" &
                              "[RegisterKey]" &
                              ",[RegisterKeyDsc]" &
                              ",[RegisterKeyChar]" &
                              ",[Present]" &
                              ",[Chargeable]" &
                              ",[Colour]" &
                              ",[Archive]" &
                              ",[ColourHex]" &
                              ",[ModifiedDateTime]" &
                              ",[LastSyncDateTime]" &
                              ",[RecordDeleted])" &
                              " values (" &
                              "@RegisterKey" &
                              ",@RegisterKeyDsc" &
                              ",@RegisterKeyChar" &
                              ",@Present" &
                              ",@Chargeable" &
                              ",@Colour" &
                              ",@Archive" &
                              ",@ColourHex" &
                              ",@ModifiedDateTime" &
                              ",@LastSyncDateTime" &
                              ",0)", LocalDatabase.LocalDatabaseConnection)
    InsertCmd.CommandType = CommandType.Text

    Dim rc As New ServerReplyContext
    Try
      For Each sk In syncRegisterKeyModels
        Dim DoesRecordExist As Boolean = False
        ' On a new database the existence query is skipped and every row goes to the insert path.
        If LocalDatabase.IsNewDatabase Then
          DoesRecordExist = False
        Else
          KeyCheckCmd.Parameters.Clear()
          KeyCheckCmd.Parameters.AddWithValue("@RegisterKey", sk.RegisterKey.ToString)

          Dim sdr As SqliteDataReader
          Try
            sdr = Await KeyCheckCmd.ExecuteReaderAsync()
          Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(KeyCheckCmd)
            Return rc
          End Try

          ' Any returned row sets DoesRecordExist; RegisterKey is the primary key, so at most one
          ' row can match.
          Using sdr
            Do While sdr.Read()
              DoesRecordExist = True
            Loop
          End Using
        End If

        If DoesRecordExist Then
          UpdateCmd.Parameters.Clear()
          UpdateCmd.Parameters.AddWithValue("@RegisterKey", sk.RegisterKey.ToString)
          UpdateCmd.Parameters.AddWithValue("@RegisterKeyDsc", sk.RegisterKeyDsc)
          UpdateCmd.Parameters.AddWithValue("@RegisterKeyChar", sk.RegisterKeyChar)
          UpdateCmd.Parameters.AddWithValue("@Present", sk.Present)
          UpdateCmd.Parameters.AddWithValue("@Chargeable", sk.Chargeable)
          UpdateCmd.Parameters.AddWithValue("@Colour", sk.Colour)
          UpdateCmd.Parameters.AddWithValue("@Archive", sk.Archive)
          UpdateCmd.Parameters.AddWithValue("@ColourHex", sk.ColourHex)
          ' When RecordInSync is True, the row is stamped as synced now with ModifiedDateTime
          ' cleared. Otherwise ModifiedDateTime is set to now and the model's own LastSyncDateTime
          ' is kept. Both are written as text to the minute, so seconds are dropped.
          If RecordInSync Then
            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
          Else
            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{sk.LastSyncDateTime:yyyy-MM-dd HH:mm}")
          End If
          Try
            Await UpdateCmd.ExecuteNonQueryAsync()
          Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
            Return rc
          End Try
        Else
          ' Uses the same parameter set as the update. RecordDeleted is set to 0 in the SQL
          ' itself, so a newly inserted row is visible to both lookup methods.
          InsertCmd.Parameters.Clear()
          InsertCmd.Parameters.AddWithValue("@RegisterKey", sk.RegisterKey.ToString)
          InsertCmd.Parameters.AddWithValue("@RegisterKeyDsc", sk.RegisterKeyDsc)
          InsertCmd.Parameters.AddWithValue("@RegisterKeyChar", sk.RegisterKeyChar)
          InsertCmd.Parameters.AddWithValue("@Present", sk.Present)
          InsertCmd.Parameters.AddWithValue("@Chargeable", sk.Chargeable)
          InsertCmd.Parameters.AddWithValue("@Colour", sk.Colour)
          InsertCmd.Parameters.AddWithValue("@Archive", sk.Archive)
          InsertCmd.Parameters.AddWithValue("@ColourHex", sk.ColourHex)
          If RecordInSync Then
            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
          Else
            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{sk.LastSyncDateTime:yyyy-MM-dd HH:mm}")
          End If
          Try
            Await InsertCmd.ExecuteNonQueryAsync()
          Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
            ' Exit For leaves the loop with rc already holding the error; it is returned after the
            ' Finally block disposes the commands.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Catches failures outside the per-command handlers. Here the connection string is recorded
      ' rather than a single command dump.
      rc.Success = False
      rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
      rc.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
    Finally
      KeyCheckCmd.Dispose()
      UpdateCmd.Dispose()
      InsertCmd.Dispose()
    End Try
    Return rc
  End Function
  ''' <summary>
  ''' Removes one row when RecordInSync is True; otherwise it only sets RecordDeleted = 1, so the
  ''' row stays in the table but both lookups exclude it. A key with no matching row changes
  ''' nothing, and the affected row count is not checked.
  ''' </summary>
  Public Async Function DeleteRegisterKeyToSyncAsync(RecordInSync As Boolean, RegisterKey As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim vcr = ValidateLocalTable(UseMasterDatabase)
    If Not vcr.Success Then
      Return vcr.ToServerReplyContext()
    End If

    Dim LocalTableName As String = "tblRegisterKey"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If

    Dim rc As New ServerReplyContext

    If RecordInSync Then
      Dim command As New SqliteCommand($"Delete from {LocalTableName} where [RegisterKey] = @RegisterKey", LocalDatabase.LocalDatabaseConnection)
      Using command
        command.CommandType = CommandType.Text
        Try
          command.Parameters.AddWithValue("@RegisterKey", RegisterKey.ToString)
          Await command.ExecuteNonQueryAsync()
        Catch ex As Exception
          rc.Success = False
          rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
          rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
        End Try
      End Using
    Else
      Dim command As New SqliteCommand($"Update {LocalTableName} Set RecordDeleted = 1 where [RegisterKey] = @RegisterKey", LocalDatabase.LocalDatabaseConnection)
      Using command
        command.CommandType = CommandType.Text
        Try
          command.Parameters.AddWithValue("@RegisterKey", RegisterKey.ToString)
          Await command.ExecuteNonQueryAsync()
        Catch ex As Exception
          rc.Success = False
          rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
          rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
        End Try
      End Using
    End If
    Return rc
  End Function
  Public Async Function DeleteRegisterKeyListToSyncAsync(RecordInSync As Boolean, syncRegisterKeyGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim vcr = ValidateLocalTable(UseMasterDatabase)
    If Not vcr.Success Then
      Return vcr.ToServerReplyContext()
    End If

    Dim LocalTableName As String = "tblRegisterKey"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If

    ' Builds a quoted, comma-separated list for the In clause; two keys give '<key1>','<key2>',
    ' using the Guid's text form. With an empty list, KeyList stays empty.
    Dim KeyList As String = ""
    For Each sk In syncRegisterKeyGuids
      If KeyList <> "" Then
        KeyList &= ","
      End If
      KeyList &= $"'{sk.ToString}'"
    Next

    Dim rc As New ServerReplyContext

    ' Uses the same two modes as DeleteRegisterKeyToSyncAsync, applied to every listed key in one
    ' statement.
    If RecordInSync Then
      Dim command As New SqliteCommand($"Delete from {LocalTableName} where [RegisterKey] In ({KeyList})", LocalDatabase.LocalDatabaseConnection)
      Using command
        command.CommandType = CommandType.Text
        Try
          Await command.ExecuteNonQueryAsync()
        Catch ex As Exception
          rc.Success = False
          rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
          rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
        End Try
      End Using
    Else
      Dim command As New SqliteCommand($"Update {LocalTableName} Set RecordDeleted = 1 where [RegisterKey] In ({KeyList})", LocalDatabase.LocalDatabaseConnection)
      Using command
        command.CommandType = CommandType.Text
        Try
          Await command.ExecuteNonQueryAsync()
        Catch ex As Exception
          rc.Success = False
          rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
          rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
        End Try
      End Using
    End If
    Return rc
  End Function
#End Region
  ''' <summary>
  ''' Returns non-deleted rows, optionally filtered by Predicate. Predicate is SQL text placed as-is
  ''' into the where clause, and it may qualify columns with the table name.
  ''' </summary>
  Public Async Function RegisterKeyLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKRegisterKeyModel))
    Dim rc As New ServerLKModelListReplyContext(Of LKRegisterKeyModel)

    Dim vcr = ValidateLocalTable(UseMasterDatabase)
    Dim LocalTableName As String = "tblRegisterKey"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If

    If vcr.Success Then
      Dim SQLPredicate As String = ""
      Dim SortOrder As String = ""
      ' A non-empty sort order from GetLookupListSortOrder replaces the default, which sorts by
      ' description.
      SortOrder = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = $"order by {LocalTableName}.RegisterKeyDsc"  'Default is by Name!
      End If
      SQLPredicate = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SQLPredicate &= $" where {LocalTableName}.RecordDeleted = 0 {SortOrder}"
      Else
        ' The predicate is wrapped in parentheses so an Or inside it cannot bypass the
        ' RecordDeleted filter. For example, "Present = 1 or Chargeable = 1" becomes where
        ' (Present = 1 or Chargeable = 1) and tblRegisterKey.RecordDeleted = 0 order by
        ' tblRegisterKey.RegisterKeyDsc.
        SQLPredicate &= $" where ({Predicate}) and {LocalTableName}.RecordDeleted = 0 {SortOrder}"
      End If

      Dim cmd As New SqliteCommand(SQLPredicate, LocalDatabase.LocalDatabaseConnection)
      Using cmd
        Try
          cmd.CommandType = CommandType.Text
          Dim sdr = Await cmd.ExecuteReaderAsync()
          Using sdr
            Do While sdr.Read
              rc.ModelList.Add(ReadLookup(sdr))
            Loop
          End Using
          Return rc
        Catch ex As Exception
          rc.Success = False
          rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
          rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
          Return rc
        End Try
      End Using
    Else
      ' A failed table check returns its error without running the query.
      rc.Success = False
      rc.ErrorContext = vcr.ErrorContext
      Return rc
    End If
  End Function
  ''' <summary>
  ''' Fetches one non-deleted row by key. If no row matches, or the row is soft-deleted, Model is
  ''' never assigned and the reply is returned without an error.
  ''' </summary>
  Public Async Function RegisterKeyLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKRegisterKeyModel))
    Dim vcr = ValidateLocalTable(UseMasterDatabase)
    If Not vcr.Success Then
      Dim rc As New ServerLKModelReplyContext(Of LKRegisterKeyModel)
      rc.Success = False
      rc.ErrorContext = vcr.ErrorContext
      Return rc
    End If

    Dim LocalTableName As String = "tblRegisterKey"
    If UseMasterDatabase Then
      LocalTableName &= "Master"
    End If

    Dim rtn As New ServerLKModelReplyContext(Of LKRegisterKeyModel)
    ' String.Format places the Guid text into the {0} placeholder, while the table name is
    ' concatenated outside the format string.
    Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where RegisterKey = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
    Using cmd
      Try
        cmd.CommandType = CommandType.Text
        Dim sdr = Await cmd.ExecuteReaderAsync()
        Using sdr
          Do While sdr.Read
            rtn.Model = ReadLookup(sdr)
          Loop
        End Using
        Return rtn
      Catch ex As Exception
        rtn.Success = False
        rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return rtn
      End Try
    End Using
  End Function
End Class
