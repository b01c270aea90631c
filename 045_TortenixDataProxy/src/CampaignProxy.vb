' Keeps a local SQLite copy of campaign records and exposes remote campaign calls through the
' inherited proxy helpers. ValidateLocalTable creates or rebuilds the local table on demand, and
' every local sync and lookup method calls it before touching the table. The sync methods insert,
' update, hard-delete or flag rows as deleted; the lookup methods read only rows whose
' RecordDeleted is 0. Each method works on either the normal table or the one with the "Master"
' suffix, chosen by the same boolean flag. Failures are reported through the returned reply
' context with Success set to False rather than thrown.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Public Class CampaignProxy
  Inherits TortenixBaseProxy

#Region "Initailizer"
  Public Sub New()
  End Sub
  ''' <summary>
  ''' Stores the key in the APIKey member inherited from the base proxy.
  ''' </summary>
  Public Sub New(ByVal APIKey As String)
    Me.APIKey = APIKey
  End Sub
#End Region


#Region "Validate Local Table"

  ''' <summary>
  ''' The reply is True when the table was already present at the expected version, and False when
  ''' it was created or rebuilt during this call. A failure in any step returns Success = False with
  ''' the underlying error context.
  ''' </summary>
  Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As Xperios.Core.ServerObjectReplyContext(Of Boolean)

    Dim scrc As New Xperios.Core.ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

    Dim LocalTableName As String = "tblCampaign"
    If UseMasterDatabase = True Then
      LocalTableName += "Master"
    End If

    ' ValidatedObjectList skips every check after the first successful validation of a table name,
    ' so later calls return True at once.
    If Not LocalDatabase.ValidatedObjectList.Contains(LocalTableName) Then

      ' Expected schema version recorded in tblSyncTables; the CREATE TABLE below and the literal
      ' 2 in the insert and update statements must change together with it.
      Dim iVersionNo As Integer = 2

      Dim vnc As Xperios.Core.ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
      If vnc.Success = False Then
        scrc = vnc.asServerObjectReplyContext(Of Boolean)(False)
        Return scrc
      End If

      Dim tec As Xperios.Core.ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName)
      If tec.Success = False Then
        Return tec
      End If

      ' Rebuilds when the stored version differs or the table is missing. For example, a stored
      ' version of 1 with an existing table drops it and recreates it, discarding its rows.
      If vnc.ReplyObject <> iVersionNo OrElse tec.ReplyObject = False Then

        If tec.ReplyObject = True Then
          Dim src As Xperios.Core.ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
          If src.Success = False Then
            scrc.Success = False
            scrc.ErrorContext = src.ErrorContext
            Return scrc
          End If
        End If

        ' recreate the table
        Dim oSB As New Text.StringBuilder
        oSB.AppendLine("CREATE TABLE " & LocalTableName & "(")
        oSB.AppendLine("  [Campaign] [text]  Not NULL Primary Key, ")
        oSB.AppendLine("  [CampaignDsc] [nvarchar]  Not NULL, ")
        oSB.AppendLine("  [Archive] [bit]  Not NULL, ")
        oSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        oSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        oSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim src3 As Xperios.Core.ServerReplyContext = LocalDatabase.ExecuteLocalSQL(oSB.ToString)
        If src3.Success = False Then
          scrc.Success = False
          scrc.ErrorContext = src3.ErrorContext
          Return scrc
        End If

        ' A stored version of -1 is handled as having no tblSyncTables row yet, so one is
        ' inserted; any other value updates the existing row.
        If vnc.ReplyObject = -1 Then
          src3 = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "',2)")
          If src3.Success = False Then
            scrc.Success = False
            scrc.ErrorContext = src3.ErrorContext
            Return scrc
          End If
        Else
          src3 = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & LocalTableName & "'")
          If src3.Success = False Then
            scrc.Success = False
            scrc.ErrorContext = src3.ErrorContext
            Return scrc
          End If
        End If

        ' Tells callers that the table is freshly created.
        scrc.ReplyObject = False
      End If

      LocalDatabase.ValidatedObjectList.Add(LocalTableName)

    End If

    Return scrc

  End Function

#End Region

#Region "read lookups"

  ''' <summary>
  ''' Campaign is stored as text, so it is parsed back into a Guid; Guid.Parse throws on text that
  ''' is not a valid Guid. Only the three lookup columns are read.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As Models.LKCampaignModel
    Dim oCampaign As New Models.LKCampaignModel
    oCampaign.Campaign = Guid.Parse(sdr("Campaign"))
    oCampaign.CampaignDsc = sdr("CampaignDsc")
    oCampaign.Archive = sdr("Archive")
    Return oCampaign
  End Function

  ''' <summary>
  ''' Returns an unfiltered select; callers append their own where and order clauses.
  ''' </summary>
  Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
    Dim LocalTableName As String = "tblCampaign"
    If UseMasterDatabase = True Then
      LocalTableName += "Master"
    End If
    Return "Select * from " & LocalTableName & ""
  End Function

#End Region

#Region "Retrieval"

  ''' <summary>
  ''' Paging values go into the query string, for example
  ''' IncludeArchive=True&amp;Offset=0&amp;Take=50.
  ''' </summary>
  Public Async Function GetCampaignListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.CampaignModel))
    Dim ParameterString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of Models.CampaignModel)("Campaign/GetCampaignListAsync", ParameterString, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetCampaignAsync(ByVal Campaign As Guid, ByVal CampaignDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelReplyContext(Of Models.CampaignModel))
    Dim ParameterString As String = $"Campaign={Campaign}&CampaignDependantsMask={CampaignDependantsMask}"
    Return Await GetAsync(Of Models.CampaignModel)("Campaign", ParameterString, UseMaster).ConfigureAwait(False)
  End Function

#End Region

#Region "Updates"

  ''' <summary>
  ''' AcceptAllChanges runs only after a successful update, so after a failed call the model keeps
  ''' its pending changes and can be sent again.
  ''' </summary>
  Public Async Function UpdateCampaignAsync(ByVal CampaignModel As Tortenix.Models.CampaignModel, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
    Dim Result = Await UpdateAsync("Campaign", CampaignModel, UseMaster).ConfigureAwait(False)
    If Result.Success Then CampaignModel.AcceptAllChanges()
    Return Result
  End Function

#End Region

#Region "Synchronization"

#Region "Synchronization Type function (methods common with the backend database) "

  ''' <summary>
  ''' The validation reply, True when the table already existed at the current version, is passed on
  ''' to GetToSyncAsync. A validation failure is converted into an empty list reply carrying the
  ''' error.
  ''' </summary>
  Public Async Function GetCampaignToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelListReplyContext(Of Models.syncCampaignModel))
    Dim oValidateLocalTableResult As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If oValidateLocalTableResult.Success Then
      Return Await GetToSyncAsync(Of Models.syncCampaignModel)("Campaign", oValidateLocalTableResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim oResult As New Models.ServerLKModelListReplyContext(Of Models.syncCampaignModel)
      oResult.SetError(oValidateLocalTableResult.ErrorContext, "")
      Return oResult
    End If
  End Function

  ''' <summary>
  ''' Wraps the single model in a one-item list so both entry points share the same upsert logic.
  ''' </summary>
  Public Async Function UpdateCampaignToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCampaignModel As syncCampaignModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
    Return Await UpdateCampaignListToSyncAsync(RecordInSync, New List(Of syncCampaignModel) From {syncCampaignModel}, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Upserts each model into the local table. When RecordInSync is True, ModifiedDateTime is
  ''' cleared and LastSyncDateTime is set to now. Otherwise ModifiedDateTime is set to now and the
  ''' model's own LastSyncDateTime is kept. Times are stored as "yyyy-MM-dd HH:mm" strings, so
  ''' seconds are dropped.
  ''' </summary>
  Public Async Function UpdateCampaignListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCampaignModels As List(Of syncCampaignModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

    Dim oValidateLocalTableResult As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If oValidateLocalTableResult.Success = False Then
      Return oValidateLocalTableResult.ToServerReplyContext
    End If

    Dim LocalTableName As String = "tblCampaign"
    If UseMasterDatabase = True Then
      LocalTableName += "Master"
    End If

    ' Three commands are built once and reused for every model; parameters are cleared before each
    ' use and all three are disposed in the Finally block.
    Dim seSQL As New SqliteCommand("Select [Campaign] from " & LocalTableName & " where Campaign = @Campaign", LocalDatabase.LocalDatabaseConnection)
    seSQL.CommandType = CommandType.Text
    Dim uSQL As New SqliteCommand("Update " & LocalTableName & " Set [Campaign] = @Campaign,[CampaignDsc] = @CampaignDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Campaign]= @Campaign", LocalDatabase.LocalDatabaseConnection)
    uSQL.CommandType = CommandType.Text
    Dim iSQL As New SqliteCommand("Insert into " & LocalTableName & "([Campaign],[CampaignDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Campaign,@CampaignDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    iSQL.CommandType = CommandType.Text


    Dim scrc As New Xperios.Core.ServerReplyContext


    Try
      For Each syncCampaignModel As Models.syncCampaignModel In syncCampaignModels

        Dim RecordExists As Boolean = False

        ' On a new database the existence check is skipped and every model goes down the insert
        ' path.
        If LocalDatabase.IsNewDatabase = False Then
          seSQL.Parameters.Clear()
          seSQL.Parameters.AddWithValue("@Campaign", syncCampaignModel.Campaign.ToString())
          Try
            Using oSDR As SqliteDataReader = Await seSQL.ExecuteReaderAsync()
              ' Any returned row marks the record as existing; Campaign is the primary key, so at
              ' most one row matches.
              While oSDR.Read
                RecordExists = True
              End While
            End Using
          Catch ex As Exception
            scrc.Success = False
            scrc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            scrc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(seSQL)
            ' A failed select or update returns at once with the command text attached. The
            ' Finally block still disposes the commands.
            Return scrc
          End Try
        Else
          RecordExists = False
        End If

        If RecordExists Then
          uSQL.Parameters.Clear()
          Try
            ' The Guid is bound as its string form, matching the text form read back by
            ' ReadLookup.
            uSQL.Parameters.AddWithValue("@Campaign", syncCampaignModel.Campaign.ToString())
            uSQL.Parameters.AddWithValue("@CampaignDsc", syncCampaignModel.CampaignDsc)
            uSQL.Parameters.AddWithValue("@Archive", syncCampaignModel.Archive)
            If RecordInSync = True Then
              uSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              uSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              uSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              uSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncCampaignModel.LastSyncDateTime))
            End If
            Await uSQL.ExecuteNonQueryAsync()
          Catch ex As Exception
            scrc.Success = False
            scrc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            scrc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(uSQL)
            Return scrc
          End Try
        Else
          Try
            iSQL.Parameters.Clear()
            iSQL.Parameters.AddWithValue("@Campaign", syncCampaignModel.Campaign.ToString())
            iSQL.Parameters.AddWithValue("@CampaignDsc", syncCampaignModel.CampaignDsc)
            iSQL.Parameters.AddWithValue("@Archive", syncCampaignModel.Archive)
            If RecordInSync = True Then
              iSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              iSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              iSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              iSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncCampaignModel.LastSyncDateTime))
            End If
            Await iSQL.ExecuteNonQueryAsync()
          Catch ex As Exception
            scrc.Success = False
            scrc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            scrc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(iSQL)
            ' A failed insert leaves the loop instead of returning, so the failure reply is
            ' returned after disposal. Models processed before it stay written.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Errors outside the per-command handlers report the connection string instead of the
      ' command text.
      scrc.Success = False
      scrc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      scrc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      seSQL.Dispose()
      uSQL.Dispose()
      iSQL.Dispose()
    End Try
    Return scrc
  End Function

  ''' <summary>
  ''' RecordInSync = True removes the row outright. Otherwise RecordDeleted is set to 1, which hides
  ''' the row from the lookup methods while keeping it in the table.
  ''' </summary>
  Public Async Function DeleteCampaignToSyncAsync(ByVal RecordInSync As Boolean, ByVal Campaign As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

    Dim oValidateLocalTableResult As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If oValidateLocalTableResult.Success = False Then
      Return oValidateLocalTableResult.ToServerReplyContext
    End If

    Dim LocalTableName As String = "tblCampaign"
    If UseMasterDatabase = True Then
      LocalTableName += "Master"
    End If

    Dim scrc As New Xperios.Core.ServerReplyContext

    If RecordInSync = True Then

      Using dSQL As New SqliteCommand("Delete from " & LocalTableName & " where [Campaign] = @Campaign", LocalDatabase.LocalDatabaseConnection)
        dSQL.CommandType = CommandType.Text

        Try
          dSQL.Parameters.AddWithValue("@Campaign", Campaign.ToString())
          Await dSQL.ExecuteNonQueryAsync()
        Catch ex As Exception
          scrc.Success = False
          scrc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ' The error is recorded but not returned early; execution falls through to the final
          ' Return with Success already False.
          scrc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dSQL)
        End Try
      End Using

    Else

      Using dSQL As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [Campaign] = @Campaign", LocalDatabase.LocalDatabaseConnection)
        dSQL.CommandType = CommandType.Text

        Try
          dSQL.Parameters.AddWithValue("@Campaign", Campaign.ToString())
          Await dSQL.ExecuteNonQueryAsync()
        Catch ex As Exception
          scrc.Success = False
          scrc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          scrc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dSQL)
        End Try
      End Using

    End If

    Return scrc

  End Function

  ''' <summary>
  ''' Same hard-or-soft delete rule as the single version, applied to all given Guids in one
  ''' statement.
  ''' </summary>
  Public Async Function DeleteCampaignListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCampaignGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

    Dim oValidateLocalTableResult As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If oValidateLocalTableResult.Success = False Then
      Return oValidateLocalTableResult.ToServerReplyContext
    End If

    Dim LocalTableName As String = "tblCampaign"
    If UseMasterDatabase = True Then
      LocalTableName += "Master"
    End If

    ' Builds a quoted, comma-separated list, for example two Guids give 'a','b' inside the IN
    ' clause.
    Dim SyncCampaigns As String = ""
    For Each syncCampaign As Guid In syncCampaignGuids
      If SyncCampaigns <> "" Then
        SyncCampaigns += ","
      End If
      SyncCampaigns += "'" & syncCampaign.ToString & "'"
    Next

    Dim scrc As New Xperios.Core.ServerReplyContext

    If RecordInSync = True Then

      Using dSQL As New SqliteCommand("Delete from " & LocalTableName & " where [Campaign] In (" & SyncCampaigns & ")", LocalDatabase.LocalDatabaseConnection)
        dSQL.CommandType = CommandType.Text

        Try
          Await dSQL.ExecuteNonQueryAsync()
        Catch ex As Exception
          scrc.Success = False
          scrc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          scrc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dSQL)
        End Try
      End Using

    Else

      Using dSQL As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [Campaign] In (" & SyncCampaigns & ")", LocalDatabase.LocalDatabaseConnection)
        dSQL.CommandType = CommandType.Text

        Try
          Await dSQL.ExecuteNonQueryAsync()
        Catch ex As Exception
          scrc.Success = False
          scrc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          scrc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dSQL)
        End Try
      End Using

    End If

    Return scrc

  End Function

#End Region

#End Region

#Region "Select Lookups"
  ''' <summary>
  ''' Predicate, when given, is inserted verbatim in parentheses and combined with the RecordDeleted
  ''' = 0 filter.
  ''' </summary>
  Public Async Function CampaignLookupAsync(Optional Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelListReplyContext(Of Models.LKCampaignModel))

    Dim oCampaigns As New Models.ServerLKModelListReplyContext(Of Models.LKCampaignModel)

    ' Validation runs before the table name is built, but its result is checked only below.
    Dim vt As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim LocalTableName As String = "tblCampaign"
    If UseMasterDatabase = True Then
      LocalTableName += "Master"
    End If

    If vt.Success = True Then
      Dim SQL As String = ""
      ' An empty sort order from GetLookupListSortOrder falls back to ordering by CampaignDsc.
      Dim LookupOrder As String = GetLookupListSortOrder()
      If LookupOrder = "" Then
        LookupOrder = "order by " & LocalTableName & ".CampaignDsc"
      End If
      SQL = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SQL &= " where " & LocalTableName & ".RecordDeleted = 0 " & LookupOrder
      Else
        SQL &= " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & LookupOrder
      End If
      Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
        Try
          cmd.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
            Do While sdr.Read()
              ' Each row becomes a lookup model through ReadLookup; a row whose Campaign text does
              ' not parse stops the read and is reported through the catch below.
              oCampaigns.ModelList.Add(ReadLookup(sdr))
            Loop
          End Using
        Catch ex As Exception
          oCampaigns.Success = False
          oCampaigns.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          oCampaigns.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
          Return oCampaigns
        End Try
      End Using
    Else
      oCampaigns.Success = False
      oCampaigns.ErrorContext = vt.ErrorContext
      Return oCampaigns
    End If
    Return oCampaigns

  End Function

  ''' <summary>
  ''' Returns the lookup model for one Guid, excluding soft-deleted rows. When no row matches, the
  ''' reply keeps Success untouched and Model is left as the new reply context set it.
  ''' </summary>
  Public Async Function CampaignLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelReplyContext(Of Models.LKCampaignModel))

    Dim oCampaign As New Models.ServerLKModelReplyContext(Of Models.LKCampaignModel)
    Dim SQL As String = ""

    Dim vt As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim LocalTableName As String = "tblCampaign"
    If UseMasterDatabase = True Then
      LocalTableName += "Master"
    End If

    If vt.Success = True Then
      ' The Guid string is formatted directly into the where clause instead of being bound as a
      ' parameter.
      Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Campaign = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
          cmd.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
            ' The loop keeps the last row read; the primary key allows at most one.
            Do While sdr.Read()
              oCampaign.Model = ReadLookup(sdr)
            Loop
          End Using
        Catch ex As Exception
          oCampaign.Success = False
          oCampaign.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          oCampaign.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
          Return oCampaign
        End Try
      End Using
    Else
      ' Returns a new reply carrying the validation error rather than the oCampaign instance built
      ' above.
      Return New Models.ServerLKModelReplyContext(Of Models.LKCampaignModel) With {.Success = False, .ErrorContext = vt.ErrorContext}
    End If

    Return oCampaign
  End Function
#End Region

End Class
