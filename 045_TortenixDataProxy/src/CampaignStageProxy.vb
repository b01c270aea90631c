' Keeps a local SQLite table of campaign stage records in step with a remote service and also
' passes campaign stage reads and updates through to that service. Remote methods turn their
' arguments into query-string parameters and hand them to inherited base-proxy helpers. Every
' local method first calls ValidateLocalTable, which builds or rebuilds the table when its
' recorded schema version is not 3 and then caches the table name for the session. Sync writes
' insert or update rows and stamp modification and sync times. Deletes either remove rows or flag
' them, and lookups skip flagged rows and map each row through ReadLookup. The UseMaster flags
' switch every local statement to the table name with the "Master" suffix.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class CampaignStageProxy
  Inherits TortenixBaseProxy


  Sub New()
    MyBase.New()
  End Sub

  Sub New(ByVal APIKey As String)
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Makes sure the local table exists at schema version 3. ReplyObject stays True when nothing had
  ''' to be built, including when the table was already validated this session. It becomes False
  ''' after the table is created or rebuilt, so callers know it is empty. Any failed step returns
  ''' Success False with that step's error context.
  ''' </summary>
  Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim oReply As New ServerObjectReplyContext(Of Boolean)
    oReply.ReplyObject = True
    Dim sTableName As String = "tblCampaignStage"
    If UseMasterDatabase = True Then sTableName += "Master"
    ' ValidatedObjectList works as a session cache: once the table name is added below, later
    ' calls return True at once without touching the database.
    If LocalDatabase.ValidatedObjectList.Contains(sTableName) = False Then
      ' This is the schema version the CREATE statement below builds. The same number 3 is written
      ' literally into tblSyncTables further down, so a column change must raise all three
      ' together.
      Dim LocalVersionNumber As Integer = 3
      ' A recorded version of -1 is treated below as having no row in tblSyncTables, which selects
      ' an insert instead of an update.
      Dim sReply = LocalDatabase.GetLocalObjectVersionNo(sTableName)
      If sReply.Success = False Then
        oReply = sReply.asServerObjectReplyContext(False)
        Return oReply
      End If
      Dim bReply = LocalDatabase.TableExists(sTableName)
      If bReply.Success = False Then Return bReply

      ' The table is rebuilt when either the recorded version differs or the table is missing. For
      ' example, recorded version 2 with the table present gives drop, create, index, then an
      ' update of the version row to 3. Version -1 with no table gives create, index, then an
      ' insert of a new version row.
      If sReply.ReplyObject <> LocalVersionNumber OrElse bReply.ReplyObject = False Then
        If bReply.ReplyObject = True Then
          ' Dropping the table discards every local row, including ones flagged as locally
          ' modified, so a version change costs all unsynced local data.
          Dim reply = LocalDatabase.ExecuteLocalSQL("Drop table " & sTableName & "")
          If reply.Success = False Then
            oReply.Success = False
            oReply.ErrorContext = reply.ErrorContext
            Return oReply
          End If
        End If
        ' Both key columns hold GUIDs as text; the sync writes store Guid.ToString and ReadLookup
        ' parses them back. RecordDeleted is the soft-delete flag that every lookup filters on.
        ' ModifiedDateTime is set only by local, out-of-sync writes.
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & sTableName & "(")
        sb.AppendLine("  [CampaignStage] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [CampaignStageDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Campaign] [text]  Not NULL, ")
        sb.AppendLine("  [CampaignStageDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim res = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If res.Success = False Then
          oReply.Success = False
          oReply.ErrorContext = res.ErrorContext
          Return oReply
        End If
        sb = New System.Text.StringBuilder
        ' This index on Campaign serves the Campaign filter used by
        ' CampaignStageLookupByCampaignAsync.
        sb.AppendLine("CREATE INDEX " & sTableName & "_Campaign On " & sTableName & " (Campaign)")
        res = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If res.Success = False Then
          oReply.Success = False
          oReply.ErrorContext = res.ErrorContext
          Return oReply
        End If
        If sReply.ReplyObject = -1 Then
          res = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & sTableName & "',3)")
          If res.Success = False Then
            oReply.Success = False
            oReply.ErrorContext = res.ErrorContext
            Return oReply
          End If
        Else
          res = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=3 where TableName = '" & sTableName & "'")
          If res.Success = False Then
            oReply.Success = False
            oReply.ErrorContext = res.ErrorContext
            Return oReply
          End If
        End If
        ' False tells callers that the table was just created and holds no rows.
        oReply.ReplyObject = False
      End If
      ' The name is cached after an up-to-date check as well as after a rebuild, so each table is
      ' checked at most once per session unless a step fails.
      LocalDatabase.ValidatedObjectList.Add(sTableName & "")
    End If
    Return oReply
  End Function

  ''' <summary>
  ''' Maps the reader's current row to a lookup model using only five of the table's columns. The
  ''' reader must come from a query that returns them, as LookupSQL's Select * does. Guid.Parse
  ''' throws on text that is not a GUID, and the callers' catch blocks turn that into a failed
  ''' reply.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKCampaignStageModel
    Dim oRow As New LKCampaignStageModel
    oRow.CampaignStage = Guid.Parse(sdr("CampaignStage"))
    oRow.CampaignStageDsc = (sdr("CampaignStageDsc"))
    oRow.Campaign = Guid.Parse(sdr("Campaign"))
    ' The stored value is the "yyyy-MM-dd HH:mm" text written by the sync methods, and it is
    ' assigned without an explicit conversion, so it relies on Visual Basic's implicit conversion
    ' to the model's property type.
    oRow.CampaignStageDate = (sdr("CampaignStageDate"))
    oRow.Archive = (sdr("Archive"))
    Return oRow
  End Function

  ''' <summary>
  ''' Returns the statement with no clauses, because every caller appends its own where and order by
  ''' text after it.
  ''' </summary>
  Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
    Dim sTableName As String = "tblCampaignStage"
    If UseMasterDatabase = True Then sTableName += "Master"
    Return "Select * from " & sTableName & ""
  End Function

  ''' <summary>
  ''' Fetches one page from the remote service. The Boolean is formatted as True or False, so
  ''' IncludeArchive=True, Offset=0 and Take=50 become
  ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50".
  ''' </summary>
  Public Async Function GetCampaignStageListAsync(ByVal IncludeArchive As Boolean,
                                            ByVal Offset As Integer,
                                            ByVal Take As Integer,
                                            Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CampaignStageModel))
    Dim parameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Return Await GetListAsync(Of CampaignStageModel)("CampaignStage/GetCampaignStageListAsync", parameters, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Uses the plain "CampaignStage" route with the key as its only parameter, unlike the list
  ''' calls, which name an action in the route.
  ''' </summary>
  Public Async Function GetCampaignStageAsync(ByVal CampaignStage As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of CampaignStageModel))
    Dim parameters = String.Format("CampaignStage={0}", CampaignStage)
    Return Await GetAsync(Of CampaignStageModel)("CampaignStage", parameters, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Lists the stages of one campaign from the remote service. The local equivalent is
  ''' CampaignStageLookupByCampaignAsync.
  ''' </summary>
  Public Async Function GetCampaignStageByCampaignAsync(ByVal Campaign As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CampaignStageModel))
    Dim parameters = String.Format("Campaign={0}", Campaign)
    Return Await GetListAsync(Of CampaignStageModel)("CampaignStage/GetCampaignStageByCampaignAsync", parameters, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Changes are accepted only when the save succeeds, so a failed save keeps the model's tracked
  ''' changes for a retry.
  ''' </summary>
  Public Async Function UpdateCampaignStageAsync(ByVal CampaignStageModel As CampaignStageModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim reply = Await UpdateAsync("CampaignStage", CampaignStageModel, UseMaster).ConfigureAwait(False)
    If reply.Success Then
      CampaignStageModel.AcceptAllChanges()
    End If
    Return reply
  End Function

  ''' <summary>
  ''' Sends only models that are added, modified or deleted. For example, five models with two
  ''' modified and one deleted send a list of three. If none have changed, an empty list is still
  ''' sent. An empty input list skips the service call entirely.
  ''' </summary>
  Public Async Function UpdateCampaignStageListAsync(ByVal CampaignStageModels As List(Of CampaignStageModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    If CampaignStageModels.Count > 0 Then
      Dim olist = (From m In CampaignStageModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
      Dim reply = Await UpdateListAsync(Of CampaignStageModel)("CampaignStage", olist, UseMaster).ConfigureAwait(False)
      If reply.Success Then
        For Each m In olist
          ' Only the models that were sent have their changes accepted; unchanged ones were left
          ' out of olist.
          Call m.AcceptAllChanges()
        Next
      End If
      Return reply
    Else
      Return New ServerReplyContext()
    End If

  End Function

  ''' <summary>
  ''' Validates the local table first and passes its ReplyObject, which is False when the table was
  ''' just built, on to the inherited GetToSyncAsync. A validation failure is wrapped into the sync
  ''' reply type.
  ''' </summary>
  Public Async Function GetCampaignStageToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncCampaignStageModel))
    Dim validateReply = Me.ValidateLocalTable(UseMasterDatabase)
    If validateReply.Success Then
      Return Await GetToSyncAsync(Of syncCampaignStageModel)("CampaignStage", validateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim oReply As New ServerLKModelListReplyContext(Of syncCampaignStageModel)
      oReply.SetError(validateReply.ErrorContext, "")
      Return oReply
    End If
  End Function

  ''' <summary>
  ''' Wraps the single model in a list so that it follows exactly the same insert-or-update path as
  ''' a batch.
  ''' </summary>
  Public Async Function UpdateCampaignStageToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCampaignStageModel As syncCampaignStageModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim syncCampaignStageModels As New List(Of syncCampaignStageModel)
    syncCampaignStageModels.Add(syncCampaignStageModel)
    Return Await UpdateCampaignStageListToSyncAsync(RecordInSync, syncCampaignStageModels, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Inserts or updates each model in the local table by key. When RecordInSync is True the row
  ''' came from the server: ModifiedDateTime is cleared and LastSyncDateTime is set to now. When it
  ''' is False the write is local: ModifiedDateTime is set to now and the model's own
  ''' LastSyncDateTime is kept. Inserts set RecordDeleted to 0, while updates leave it unchanged.
  ''' </summary>
  Public Async Function UpdateCampaignStageListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCampaignStageModels As List(Of syncCampaignStageModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    If syncCampaignStageModels.Count > 0 Then
      Dim validateReply = Me.ValidateLocalTable(UseMasterDatabase)
      If validateReply.Success = False Then Return validateReply.ToServerReplyContext

      Dim sTableName As String = "tblCampaignStage"
      If UseMasterDatabase = True Then sTableName += "Master"
      Dim reply As New ServerReplyContext

      ' The three commands are built once and reused for every model, with their parameters
      ' cleared each time. They are disposed in the Finally block on every exit path.
      Dim ExistsCommand As New SqliteCommand("Select [CampaignStage] from " & sTableName & " where CampaignStage = @CampaignStage", LocalDatabase.LocalDatabaseConnection)
      ExistsCommand.CommandType = CommandType.Text
      Dim UpdateCommand As New SqliteCommand("Update " & sTableName & " Set [CampaignStage] = @CampaignStage,[CampaignStageDsc] = @CampaignStageDsc,[Campaign] = @Campaign,[CampaignStageDate] = @CampaignStageDate,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CampaignStage]= @CampaignStage", LocalDatabase.LocalDatabaseConnection)
      UpdateCommand.CommandType = CommandType.Text
      Dim InsertCommand As New SqliteCommand("Insert into " & sTableName & "([CampaignStage],[CampaignStageDsc],[Campaign],[CampaignStageDate],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CampaignStage,@CampaignStageDsc,@Campaign,@CampaignStageDate,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
      InsertCommand.CommandType = CommandType.Text

      reply = New ServerReplyContext

      Try
        For Each m In syncCampaignStageModels
          Dim bRecordExists As Boolean = False
          ' For a database flagged as new, the existence query is skipped and every model is
          ' inserted.
          If LocalDatabase.IsNewDatabase = True Then
            bRecordExists = False
          Else
            ExistsCommand.Parameters.Clear()
            ExistsCommand.Parameters.AddWithValue("@CampaignStage", m.CampaignStage.ToString)
            Try
              ' The record counts as existing if the query returns at least one row.
              Using sdr = Await ExistsCommand.ExecuteReaderAsync
                While sdr.Read
                  bRecordExists = True
                End While
              End Using
            Catch ex As Exception
              reply.Success = False
              reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ExistsCommand)
              ' A failed existence check or update returns at once; the Finally block still
              ' disposes the commands. No transaction wraps the loop, so rows written for earlier
              ' models remain.
              Return reply
            End Try
          End If

          If bRecordExists = True Then
            UpdateCommand.Parameters.Clear()
            UpdateCommand.Parameters.AddWithValue("@CampaignStage", m.CampaignStage.ToString)
            UpdateCommand.Parameters.AddWithValue("@CampaignStageDsc", m.CampaignStageDsc)
            UpdateCommand.Parameters.AddWithValue("@Campaign", m.Campaign.ToString)
            ' Dates are stored as text to the minute. For example, 14:05:59 is stored as 14:05
            ' after the yyyy-MM-dd date part, so the seconds are dropped.
            UpdateCommand.Parameters.AddWithValue("@CampaignStageDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.CampaignStageDate))
            UpdateCommand.Parameters.AddWithValue("@Archive", m.Archive)
            If RecordInSync = True Then
              UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              ' DateTime.Now is local machine time, not UTC.
              UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
            End If
            Try
              Await UpdateCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              reply.Success = False
              reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
              Return reply
            End Try
          Else
            InsertCommand.Parameters.Clear()
            InsertCommand.Parameters.AddWithValue("@CampaignStage", m.CampaignStage.ToString)
            InsertCommand.Parameters.AddWithValue("@CampaignStageDsc", m.CampaignStageDsc)
            InsertCommand.Parameters.AddWithValue("@Campaign", m.Campaign.ToString)
            InsertCommand.Parameters.AddWithValue("@CampaignStageDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.CampaignStageDate))
            InsertCommand.Parameters.AddWithValue("@Archive", m.Archive)
            If RecordInSync = True Then
              InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
            End If
            Try
              Await InsertCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              reply.Success = False
              reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
              ' A failed insert leaves the loop instead of returning, so control reaches the
              ' Finally block and the final Return with the error already recorded.
              Exit For
            End Try
          End If
        Next
      Catch ex As Exception
        reply.Success = False
        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
      Finally
        ExistsCommand.Dispose()
        UpdateCommand.Dispose()
        InsertCommand.Dispose()
      End Try

      Return reply
    Else
      Return New ServerReplyContext()
    End If
  End Function

  ''' <summary>
  ''' When RecordInSync is True the row is physically deleted. Otherwise RecordDeleted is set to 1,
  ''' so the row stays in the table but every lookup method skips it. Matching no row is not treated
  ''' as an error.
  ''' </summary>
  Public Async Function DeleteCampaignStageToSyncAsync(ByVal RecordInSync As Boolean, ByVal CampaignStage As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim validateReply = Me.ValidateLocalTable(UseMasterDatabase)
    If validateReply.Success = False Then Return validateReply.ToServerReplyContext
    Dim sTableName As String = "tblCampaignStage"
    If UseMasterDatabase = True Then sTableName += "Master"
    Dim reply As New ServerReplyContext
    If RecordInSync = True Then
      Dim cmd As New SqliteCommand("Delete from " & sTableName & " where [CampaignStage] = @CampaignStage", LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@CampaignStage", CampaignStage.ToString)
        Await cmd.ExecuteNonQueryAsync()
      Catch ex As Exception
        reply.Success = False
        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      Finally
        cmd.Dispose()
      End Try
    Else
      Dim cmd As New SqliteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [CampaignStage] = @CampaignStage", LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@CampaignStage", CampaignStage.ToString)
        Await cmd.ExecuteNonQueryAsync()
      Catch ex As Exception
        reply.Success = False
        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      Finally
        cmd.Dispose()
      End Try

    End If
    Return reply
  End Function

  ''' <summary>
  ''' Does the same hard or soft delete as the single-key method, but for many keys in one statement
  ''' built with an IN list.
  ''' </summary>
  Public Async Function DeleteCampaignStageListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCampaignStageGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim validateReply = Me.ValidateLocalTable(UseMasterDatabase)
    If validateReply.Success = False Then Return validateReply.ToServerReplyContext
    Dim sTableName As String = "tblCampaignStage"
    If UseMasterDatabase = True Then sTableName += "Master"
    Dim Guids As String = ""
    ' The keys are joined into a quoted, comma-separated list, so two keys become 'a','b' written
    ' in Guid.ToString format. That is the same text form the sync writes store, so the comparison
    ' matches.
    For Each OneGuid In syncCampaignStageGuids
      If Guids <> "" Then Guids += ","
      Guids += "'" & OneGuid.ToString & "'"
    Next
    Dim reply As New ServerReplyContext
    If RecordInSync = True Then
      Dim cmd As New SqliteCommand("Delete from " & sTableName & " where [CampaignStage] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Await cmd.ExecuteNonQueryAsync()
      Catch ex As Exception
        reply.Success = False
        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      Finally
        cmd.Dispose()
      End Try
    Else
      Dim cmd As New SqliteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [CampaignStage] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Await cmd.ExecuteNonQueryAsync()
      Catch ex As Exception
        reply.Success = False
        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      Finally
        cmd.Dispose()
      End Try

    End If
    Return reply
  End Function

  ''' <summary>
  ''' Predicate is raw SQL placed in parentheses and combined with AND RecordDeleted = 0. For
  ''' example, "Archive = 0" gives "Select * from tblCampaignStage where (Archive = 0) and
  ''' tblCampaignStage.RecordDeleted = 0 order by tblCampaignStage.CampaignStageDsc".
  ''' </summary>
  Public Async Function CampaignStageLookupAsync(Optional ByVal Predicate As String = "",
                                     Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKCampaignStageModel))
    Dim oReply As New ServerLKModelListReplyContext(Of LKCampaignStageModel)
    Dim validateReply = Me.ValidateLocalTable(UseMasterDatabase)
    ' The table name qualifies the RecordDeleted and default order columns, so it must match the
    ' table that LookupSQL selects from.
    Dim sTableName As String = "tblCampaignStage"
    If UseMasterDatabase = True Then sTableName += "Master"
    If validateReply.Success = True Then
      Dim sSQL As String = ""
      ' A non-empty value from GetLookupListSortOrder is appended as given, so it must carry its
      ' own "order by" keyword.
      Dim sOrderBy = GetLookupListSortOrder()
      If sOrderBy = "" Then sOrderBy = "order by " & sTableName & ".CampaignStageDsc"
      sSQL = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        sSQL &= " where " & sTableName & ".RecordDeleted = 0 " & sOrderBy
      Else
        sSQL &= " where (" & Predicate & ") and " & sTableName & ".RecordDeleted = 0 " & sOrderBy
      End If
      Dim cmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
      Using cmd

        Try
          cmd.CommandType = CommandType.Text
          Using sdr = Await cmd.ExecuteReaderAsync
            While sdr.Read
              oReply.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
        Catch ex As Exception
          oReply.Success = False
          oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      oReply.Success = False
      oReply.ErrorContext = validateReply.ErrorContext
    End If
    Return oReply
  End Function

  ''' <summary>
  ''' Reads the row with the given key unless it is soft-deleted. If several rows came back, the
  ''' last one read would win. If no row matches, Model is not assigned and the reply keeps its
  ''' default.
  ''' </summary>
  Public Async Function CampaignStageLookupItemAsync(ByVal ID As Guid,
                                     Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKCampaignStageModel))

    Dim validateReply = Me.ValidateLocalTable(UseMasterDatabase)
    If validateReply.Success = False Then Return New ServerLKModelReplyContext(Of LKCampaignStageModel) With {.Success = False, .ErrorContext = validateReply.ErrorContext}
    Dim sTableName As String = "tblCampaignStage"
    If UseMasterDatabase = True Then sTableName += "Master"

    Dim oReply As New ServerLKModelReplyContext(Of LKCampaignStageModel)
    ' The key is placed into the SQL text as a quoted string through String.Format, not as a
    ' command parameter.
    Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where CampaignStage = '{0}' and " & sTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
    Using cmd
      Try
        cmd.CommandType = CommandType.Text
        Using sdr = Await cmd.ExecuteReaderAsync
          While sdr.Read
            oReply.Model = ReadLookup(sdr)
          End While
        End Using
      Catch ex As Exception
        oReply.Success = False
        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using
    Return oReply
  End Function

  ''' <summary>
  ''' Returns the campaign's stages that are not soft-deleted. The default order is by description,
  ''' left unqualified here, unlike the general lookup. The result type is
  ''' ServerModelListReplyContext rather than the LK list reply that CampaignStageLookupAsync
  ''' returns.
  ''' </summary>
  Public Async Function CampaignStageLookupByCampaignAsync(ByVal Campaign As Guid,
                                      Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCampaignStageModel))
    Dim oReply As New ServerModelListReplyContext(Of LKCampaignStageModel)
    Dim validateReply = Me.ValidateLocalTable(UseMasterDatabase)
    If validateReply.Success = False Then
      oReply.Success = False
      oReply.ErrorContext = validateReply.ErrorContext
      Return oReply
    End If
    Dim sTableName As String = "tblCampaignStage"
    If UseMasterDatabase = True Then sTableName += "Master"

    Dim sSQL As String = ""
    Dim sOrderBy = GetLookupListSortOrder()
    If sOrderBy = "" Then sOrderBy = "order by CampaignStageDsc"
    sSQL = LookupSQL(UseMasterDatabase)
    sSQL &= " where Campaign = '{0}' and " & sTableName & ".RecordDeleted=0 " & sOrderBy
    ' String.Format fills the {0} placeholder added above with the campaign Guid in its default
    ' text form, which matches how the sync writes store the Campaign column.
    Dim cmd As New SqliteCommand(String.Format(sSQL, Campaign), LocalDatabase.LocalDatabaseConnection)
    Using cmd
      Try
        cmd.CommandType = CommandType.Text
        Using sdr = Await cmd.ExecuteReaderAsync
          While sdr.Read
            oReply.ModelList.Add(ReadLookup(sdr))
          End While
        End Using
      Catch ex As Exception
        oReply.Success = False
        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using
    Return oReply
  End Function


End Class
