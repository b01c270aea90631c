' Keeps a local SQLite copy of bursary lookup records in step with a remote service, and reads
' lookup lists from that copy. Server calls for lists, single records, updates and records-to-sync
' go through inherited helpers with an endpoint name and a query string. The local methods work on
' tblBursary, or on tblBursaryMaster when the master flag is set, and each one first calls
' ValidateLocalTable. That call creates or rebuilds the table when its recorded version is not 1,
' and caches the table name so later calls skip the check. Sync writes insert or update rows and
' stamp them as in step or as locally modified. Deletes either remove rows or flag RecordDeleted,
' and lookups hide flagged rows.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class BursaryProxy
  Inherits TortenixBaseProxy

  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' Stores the key on the instance after the base constructor has run.
  ''' </summary>
  Public Sub New(APIKey As String)
    MyBase.New
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' ReplyObject is True when the table was already valid or was already checked earlier, and False
  ''' when this call had to create or rebuild it. GetBursaryToSyncAsync passes that flag on to
  ''' GetToSyncAsync. A failure reply carries the error context of whichever step failed.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim Reply = New ServerObjectReplyContext(Of Boolean)
    Reply.ReplyObject = True
    Dim ObjName As String = "tblBursary"
    If UseMasterDatabase Then
      ObjName &= "Master"
    End If
    ' The name is added to ValidatedObjectList only on paths that reach the end of this block,
    ' because every failure returns first. So the version lookup and the DDL run once per table
    ' name, and a failed validation is tried again on the next call.
    If Not LocalDatabase.ValidatedObjectList.Contains(ObjName) Then
      ' Schema version this code expects. Raising it makes every existing local table drop and
      ' rebuild on its next validation, so change it together with the CREATE TABLE below.
      Dim ObjVersionNo = 1
      Dim TableVersionNoRC = LocalDatabase.GetLocalObjectVersionNo(ObjName)
      If Not TableVersionNoRC.Success Then
        Reply = TableVersionNoRC.asServerObjectReplyContext(False)
        Return Reply
      End If

      Dim TableExists = LocalDatabase.TableExists(ObjName)
      If Not TableExists.Success Then
        ' The existence reply is returned as it is, so the caller sees its error context.
        Return TableExists
      End If

      ' Example: a stored version of 0 with the table present drops the table, recreates it and
      ' updates tblSyncTables to 1. A version of -1 with no table just creates the table and
      ' inserts the tblSyncTables row.
      If TableVersionNoRC.ReplyObject <> ObjVersionNo OrElse Not TableExists.ReplyObject Then
        If TableExists.ReplyObject Then
          ' Dropping discards every local row. The False reply tells callers that the table now
          ' starts empty.
          Dim DropTableRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjName & "")
          If Not DropTableRC.Success Then
            Reply.Success = False
            Reply.ErrorContext = DropTableRC.ErrorContext
            Return Reply
          End If
        End If

        Dim sb As New Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & ObjName & "(")
        ' The key is kept as GUID text. Writes store Guid.ToString output, and ReadLookup parses
        ' it back with Guid.Parse.
        sb.AppendLine("  [Bursary] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [BursaryDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim CreateTableRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If Not CreateTableRC.Success Then
          Reply.Success = False
          Reply.ErrorContext = CreateTableRC.ErrorContext
          Return Reply
        End If

        ' A version of -1 is handled as "no tblSyncTables row yet", so one is inserted; any other
        ' value updates the existing row to version 1.
        If TableVersionNoRC.ReplyObject = -1 Then
          CreateTableRC = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ObjName & "',1)")
          If Not CreateTableRC.Success Then
            Reply.Success = False
            Reply.ErrorContext = CreateTableRC.ErrorContext
            Return Reply
          End If
        Else
          CreateTableRC = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & ObjName & "'")
          If Not CreateTableRC.Success Then
            Reply.Success = False
            Reply.ErrorContext = CreateTableRC.ErrorContext
            Return Reply
          End If
        End If

        Reply.ReplyObject = False
      End If

      LocalDatabase.ValidatedObjectList.Add("" & ObjName & "")
    End If

    Return Reply
  End Function

  ''' <summary>
  ''' The reader must already be positioned on a row. Only three columns are read. Guid.Parse throws
  ''' when the stored key is not GUID text, and the callers' Try blocks report that.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKBursaryModel
    Dim newLKBursaryModel As New LKBursaryModel
    newLKBursaryModel.Bursary = Guid.Parse(CType(sdr("Bursary"), String))
    newLKBursaryModel.BursaryDsc = CType(sdr("BursaryDsc"), String)
    newLKBursaryModel.Archive = CType(sdr("Archive"), Boolean)
    Return newLKBursaryModel
  End Function


  ''' <summary>
  ''' Returns an unfiltered select of every column, and callers append their own where and order
  ''' clauses.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim ObjName As String = "tblBursary"
    If UseMasterDatabase Then
      ObjName &= "Master"
    End If
    Return "Select * from " & ObjName & ""
  End Function

  ''' <summary>
  ''' Example: IncludeArchive True, Offset 0, Take 50 gives
  ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50".
  ''' </summary>
  Public Async Function GetBursaryListAsync(IncludeArchive As Boolean,
                                            Offset As Integer,
                                            Take As Integer,
                                            Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BursaryModel))
    Dim requestParams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of BursaryModel)("Bursary/GetBursaryListAsync", requestParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' The GUID goes into the query in its default hyphenated text form.
  ''' </summary>
  Public Async Function GetBursaryAsync(Bursary As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of BursaryModel))
    Dim requestParams As String = $"Bursary={Bursary}"
    Return Await GetAsync(Of BursaryModel)("Bursary", requestParams, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function UpdateBursaryAsync(BursaryModel As BursaryModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    ' AcceptAllChanges is called only after the server reports success.
    Dim Cmd = Await UpdateAsync("Bursary", BursaryModel, UseMaster).ConfigureAwait(False)
    If Cmd.Success Then
      BursaryModel.AcceptAllChanges()
    End If
    Return Cmd
  End Function

  Public Async Function GetBursaryToSyncAsync(LastSyncDateTime As Date,
                                              Offset As Integer,
                                              Take As Integer,
                                              Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncBursaryModel))

    ' Validation must run first so the table exists; its True/False flag tells GetToSyncAsync
    ' whether the local table was just created.
    Dim rv_tlObjectExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If rv_tlObjectExists.Success Then
      Return Await GetToSyncAsync(Of syncBursaryModel)("Bursary",
                                                       rv_tlObjectExists.ReplyObject,
                                                       LastSyncDateTime,
                                                       Offset,
                                                       Take,
                                                       UseMasterDatabase).ConfigureAwait(False)
    Else
      ' On validation failure an empty list reply is returned, carrying the validation error.
      Dim ReplyContext = New ServerLKModelListReplyContext(Of syncBursaryModel)
      ReplyContext.SetError(rv_tlObjectExists.ErrorContext)
      Return ReplyContext
    End If

  End Function

  ''' <summary>
  ''' Wraps the single model in a list so single and batch writes share one code path.
  ''' </summary>
  Public Async Function UpdateBursaryToSyncAsync(RecordInSync As Boolean, syncBursaryModel As syncBursaryModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim syncBursaryModels As New List(Of syncBursaryModel)()
    syncBursaryModels.Add(syncBursaryModel)
    Return Await UpdateBursaryListToSyncAsync(RecordInSync, syncBursaryModels, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' For each model the code checks whether the key exists, then runs an UPDATE or an INSERT. The
  ''' three commands are built once, their parameters are cleared and refilled for each item, and
  ''' the Finally block disposes all of them. Items are written one by one without a transaction, so
  ''' items written before a failure stay in the table.
  ''' </summary>
  Public Async Function UpdateBursaryListToSyncAsync(RecordInSync As Boolean, syncBursaryModels As List(Of syncBursaryModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim rv_tlObjectExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not rv_tlObjectExists.Success Then
      Return rv_tlObjectExists.ToServerReplyContext
    End If

    Dim ObjName As String = "tblBursary"
    If UseMasterDatabase Then
      ObjName &= "Master"
    End If

    Dim UpdateSyncSQL As New SqliteCommand("Select [Bursary] from " & ObjName & " where Bursary = @Bursary", LocalDatabase.LocalDatabaseConnection)
    UpdateSyncSQL.CommandType = CommandType.Text

    Dim insertSyncSQL As New SqliteCommand("Update " & ObjName & " Set [Bursary] = @Bursary,[BursaryDsc] = @BursaryDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Bursary]= @Bursary", LocalDatabase.LocalDatabaseConnection)
    insertSyncSQL.CommandType = CommandType.Text

    ' RecordDeleted is set to the literal 0, so newly inserted rows are visible to the lookup
    ' methods.
    Dim InsertSQL As New SqliteCommand("Insert into " & ObjName & "([Bursary],[BursaryDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Bursary,@BursaryDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    InsertSQL.CommandType = CommandType.Text

    Dim ReplyContext = New ServerReplyContext
    Try

      For Each syncBursaryModel In syncBursaryModels

        Dim RecordExists As Boolean = False

        ' On a new database the existence check is skipped and every model goes to INSERT. A key
        ' repeated within the list then meets the primary key constraint on its second insert.
        If LocalDatabase.IsNewDatabase Then
          RecordExists = False
        Else
          UpdateSyncSQL.Parameters.Clear()

          UpdateSyncSQL.Parameters.AddWithValue("@Bursary", syncBursaryModel.Bursary.ToString)

          Try
            ' Any returned row sets the flag, and the primary key allows at most one.
            Using Reader As SqliteDataReader = Await UpdateSyncSQL.ExecuteReaderAsync
              While Reader.Read
                RecordExists = True
              End While
            End Using
          Catch ex As Exception
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSyncSQL)
            Return ReplyContext
          End Try
        End If

        If RecordExists Then

          insertSyncSQL.Parameters.Clear()
          Try
            insertSyncSQL.Parameters.AddWithValue("@Bursary", syncBursaryModel.Bursary.ToString)
            insertSyncSQL.Parameters.AddWithValue("@BursaryDsc", syncBursaryModel.BursaryDsc)
            insertSyncSQL.Parameters.AddWithValue("@Archive", syncBursaryModel.Archive)
            ' In step means ModifiedDateTime is null and LastSyncDateTime is now. Otherwise
            ' ModifiedDateTime is now, marking a local change, and the model's own
            ' LastSyncDateTime is kept.
            If RecordInSync Then
              insertSyncSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              ' Times are stored as local-time text at minute precision; for example, 14:05:59 is
              ' stored with the time "14:05".
              insertSyncSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              insertSyncSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              insertSyncSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncBursaryModel.LastSyncDateTime))
            End If
            ' A failed update returns at once, with the command text documented in
            ' AdditionalInformation.
            Await insertSyncSQL.ExecuteNonQueryAsync()
          Catch ex As Exception
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertSyncSQL)
            Return ReplyContext
          End Try
        Else

          Try
            InsertSQL.Parameters.Clear()
            InsertSQL.Parameters.AddWithValue("@Bursary", syncBursaryModel.Bursary.ToString)
            InsertSQL.Parameters.AddWithValue("@BursaryDsc", syncBursaryModel.BursaryDsc)
            InsertSQL.Parameters.AddWithValue("@Archive", syncBursaryModel.Archive)
            If RecordInSync Then
              InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncBursaryModel.LastSyncDateTime))
            End If
            Await InsertSQL.ExecuteNonQueryAsync()
          Catch ex As Exception
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQL)
            ' An insert failure leaves the loop instead of returning, but the result is the same:
            ' the Finally block disposes the commands, and the reply returned at the end carries
            ' the error.
            Exit For
          End Try
        End If
      Next

    Catch ex As Exception
      ' Catches errors raised outside the per-item handlers and records the connection string for
      ' diagnosis.
      ReplyContext.Success = False
      ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
      ReplyContext.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
    Finally
      UpdateSyncSQL.Dispose()
      insertSyncSQL.Dispose()
      InsertSQL.Dispose()
    End Try

    Return ReplyContext

  End Function

  ''' <summary>
  ''' When RecordInSync is True the row is deleted outright. Otherwise it is kept with RecordDeleted
  ''' set to 1, which hides it from lookups. A key with no row affects nothing and still returns the
  ''' default reply.
  ''' </summary>
  Public Async Function DeleteBursaryToSyncAsync(RecordInSync As Boolean, Bursary As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim rv_tlObjectExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not rv_tlObjectExists.Success Then
      Return rv_tlObjectExists.ToServerReplyContext
    End If

    Dim ObjName As String = "tblBursary"
    If UseMasterDatabase Then
      ObjName &= "Master"
    End If

    Dim ReplyContext As New ServerReplyContext

    If RecordInSync Then

      Using DeleteSyncSQL As New SqliteCommand("Delete from " & ObjName & " where [Bursary] = @Bursary", LocalDatabase.LocalDatabaseConnection)
        DeleteSyncSQL.CommandType = CommandType.Text
        Try
          DeleteSyncSQL.Parameters.AddWithValue("@Bursary", Bursary.ToString)
          Await DeleteSyncSQL.ExecuteNonQueryAsync()

        Catch ex As Exception
          ReplyContext.Success = False
          ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSyncSQL)
        End Try
      End Using

    Else
      Using UpdateSyncSQL As New SqliteCommand("Update " & ObjName & " Set RecordDeleted = 1 where [Bursary] = @Bursary", LocalDatabase.LocalDatabaseConnection)
        UpdateSyncSQL.CommandType = CommandType.Text
        Try
          UpdateSyncSQL.Parameters.AddWithValue("@Bursary", Bursary.ToString)
          Await UpdateSyncSQL.ExecuteNonQueryAsync()

        Catch ex As Exception
          ReplyContext.Success = False
          ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSyncSQL)
        End Try
      End Using
    End If

    Return ReplyContext

  End Function

  Public Async Function DeleteBursaryListToSyncAsync(RecordInSync As Boolean, syncBursaryGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim rv_tlObjectExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not rv_tlObjectExists.Success Then
      Return rv_tlObjectExists.ToServerReplyContext
    End If

    Dim ObjName As String = "tblBursary"
    If UseMasterDatabase Then
      ObjName &= "Master"
    End If

    ' Builds a quoted, comma-separated list from the GUIDs; for example, two GUIDs give 'g1','g2'.
    ' An empty list leaves the IN clause as "In ()".
    Dim SyncGuids As String = ""
    For Each syncBursaryGuid In syncBursaryGuids
      If SyncGuids <> "" Then SyncGuids &= ","
      SyncGuids &= "'" & syncBursaryGuid.ToString & "'"
    Next

    Dim ReplyContext As New ServerReplyContext

    ' Same hard-delete versus soft-delete choice as DeleteBursaryToSyncAsync, applied to the whole
    ' list in one statement.
    If RecordInSync Then
      Using DeleteSyncSQL As New SqliteCommand("Delete from " & ObjName & " where [Bursary] In (" & SyncGuids & ")", LocalDatabase.LocalDatabaseConnection)
        DeleteSyncSQL.CommandType = CommandType.Text
        Try
          Await DeleteSyncSQL.ExecuteNonQueryAsync()

        Catch ex As Exception
          ReplyContext.Success = False
          ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSyncSQL)
        End Try
      End Using
    Else
      Using UpdateSyncSQL As New SqliteCommand("Update " & ObjName & " Set RecordDeleted = 1 where [Bursary] In (" & SyncGuids & ")", LocalDatabase.LocalDatabaseConnection)
        UpdateSyncSQL.CommandType = CommandType.Text
        Try
          Await UpdateSyncSQL.ExecuteNonQueryAsync()

        Catch ex As Exception
          ReplyContext.Success = False
          ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSyncSQL)
        End Try
      End Using
    End If

    Return ReplyContext

  End Function

  ''' <summary>
  ''' The Predicate is a raw SQL fragment that is wrapped in parentheses and ANDed with the
  ''' deleted-row filter. Example: "Archive = 0" gives "Select * from tblBursary where (Archive = 0)
  ''' and tblBursary.RecordDeleted = 0 order by tblBursary.BursaryDsc" when no custom sort order is
  ''' set.
  ''' </summary>
  Public Async Function BursaryLookupAsync(Optional Predicate As String = "",
                                         Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKBursaryModel))

    Dim ReplyContext As New ServerLKModelListReplyContext(Of LKBursaryModel)
    Dim rv_tlObjectExists = ValidateLocalTable(UseMasterDatabase)
    Dim ObjName As String = "tblBursary"
    If UseMasterDatabase Then
      ObjName &= "Master"
    End If

    If rv_tlObjectExists.Success Then

      Dim whereCriteria As String = ""
      ' A sort clause from GetLookupListSortOrder overrides the default, which orders by
      ' description.
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = "order by " & ObjName & ".BursaryDsc"
      End If

      whereCriteria = LookupSQL(UseMasterDatabase)

      If Predicate = "" Then
        whereCriteria &= " where " & ObjName & ".RecordDeleted = 0 " & SortOrder
      Else
        whereCriteria &= " where (" & Predicate & ") and " & ObjName & ".RecordDeleted = 0 " & SortOrder
      End If

      Using SelectCommand As New SqliteCommand(whereCriteria, LocalDatabase.LocalDatabaseConnection)
        Try
          SelectCommand.CommandType = CommandType.Text
          Using Reader As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync()
            While Reader.Read()
              ReplyContext.ModelList.Add(ReadLookup(Reader))
            End While
          End Using

          ' Returning inside the Using blocks still disposes the reader and the command.
          Return ReplyContext

        Catch ex As Exception
          ReplyContext.Success = False
          ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
          Return ReplyContext
        End Try

      End Using

    Else
      ' Validation failure: the reply's model list is left as created, and only the error is set.
      ReplyContext.Success = False
      ReplyContext.ErrorContext = rv_tlObjectExists.ErrorContext
      Return ReplyContext
    End If


  End Function

  ''' <summary>
  ''' When no row matches, or the row is flagged deleted, Model is never assigned and no error is
  ''' recorded, so callers must check Model itself.
  ''' </summary>
  Public Async Function BursaryLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKBursaryModel))

    Dim rv_tlObjectExists = ValidateLocalTable(UseMasterDatabase)
    If Not rv_tlObjectExists.Success Then
      Return New ServerLKModelReplyContext(Of LKBursaryModel) With {.Success = False, .ErrorContext = rv_tlObjectExists.ErrorContext}
    End If

    Dim ObjName As String = "tblBursary"
    If UseMasterDatabase Then
      ObjName &= "Master"
    End If

    Dim ReplyContext As New ServerLKModelReplyContext(Of LKBursaryModel)

    ' The ID is spliced into the SQL as text; it matches stored keys because both sides use the
    ' default Guid.ToString form. The loop keeps the last row read, and the primary key allows at
    ' most one.
    Using SelectCommand As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Bursary = '{0}' and " & ObjName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
      Try
        SelectCommand.CommandType = CommandType.Text
        Using Reader As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync()
          While Reader.Read()
            ReplyContext.Model = ReadLookup(Reader)
          End While
        End Using

      Catch ex As Exception
        ReplyContext.Success = False
        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
      End Try
    End Using

    Return ReplyContext

  End Function

End Class
