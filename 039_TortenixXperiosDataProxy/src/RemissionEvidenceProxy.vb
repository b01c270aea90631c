' Stores remission-evidence records in a local SQLite table and exchanges the same records with a
' remote service through the inherited base proxy. Each local method picks the plain or Master
' table from UseMasterDatabase, opens its own DatabaseConnection, and writes inside a single
' transaction. The other local methods rely on the table that ValidateLocalTable creates at the
' expected version. Sync callers fetch pages with GetRemissionEvidenceToSyncAsync, then store them
' with the ToSync upsert and delete methods, which use ModifiedDateTime and LastSyncDateTime to
' mark a row as in sync or as locally changed. Lookups return only rows whose RecordDeleted is 0,
' while the Get and Update methods call the server.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class RemissionEvidenceProxy
  Inherits TortenixBaseProxy


  ''' <summary>
  ''' Leaves UseMasterDatabase, APIKey and the API-service flag at whatever the base constructor
  ''' sets.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' When an API key is supplied, UseUnauthorisedAPIService defaults to True. The Boolean-only
  ''' overload below defaults it to False, so the two overloads behave differently when the flag is
  ''' omitted.
  ''' </summary>
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Sets no APIKey, so any key comes from the base class. VB still runs the parameterless base
  ''' constructor implicitly.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
  End Sub


  ''' <summary>
  ''' ReplyObject is True when the table already exists at version 1, and False when the table was
  ''' just created or recreated. Success is False when any step fails. For example, a stored version
  ''' of 0 with an existing table drops the table, runs the create statements, and returns True
  ''' Success with a False ReplyObject.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim procedureReply As New ServerObjectReplyContext(Of Boolean)() With {
       .ReplyObject = True
}
    ' The Master variant appends to the name, so "tblRemissionEvidence" becomes
    ' "tblRemissionEvidenceMaster". The same rule is repeated in every local method and must stay
    ' in step with GetCreateSQLite(UseMasterDatabase).
    Dim tableName As String = "tblRemissionEvidence"
    If UseMasterDatabase = True Then
      tableName = $"{tableName}Master"
    End If
    Using dbc As New DatabaseConnection()
      ' Raise this number whenever the create SQL changes. A mismatch with the stored version
      ' forces a drop and rebuild, which discards the local rows.
      Dim cDBTableVersionNo As Integer = 1
      Dim checkVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, dbc.Connection)
      If checkVersion.Success = False Then
        ' The version lookup's error is carried over into a Boolean reply with ReplyObject False.
        procedureReply = checkVersion.AsServerObjectReplyContext(Of Boolean)(False)
        Return procedureReply
      End If

      Dim checkTable As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, dbc.Connection)
      If checkTable.Success = False Then
        Return checkTable
      End If

      ' The table is rebuilt when either the version differs or the table is missing. The drop is
      ' attempted only if the table exists.
      If checkVersion.ReplyObject <> cDBTableVersionNo OrElse checkTable.ReplyObject = False Then
        If checkTable.ReplyObject = True Then
          Dim droptable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {tableName}", dbc.Connection)
          If droptable.Success = False Then
            procedureReply.Success = False
            procedureReply.ErrorContext = droptable.ErrorContext
            Return procedureReply
          End If
        End If

        ' GetCreateSQLite can return several statements. They run in order, and the first failure
        ' stops the loop and returns its error.
        Dim sql As List(Of String) = RemissionEvidenceModel.GetCreateSQLite(UseMasterDatabase)
        For Each s As String In sql
          Dim createtable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, dbc.Connection)
          If createtable.Success = False Then
            procedureReply.Success = False
            procedureReply.ErrorContext = createtable.ErrorContext
            Return procedureReply
          End If
        Next
        procedureReply.ReplyObject = False
      End If
    End Using

    Return procedureReply
  End Function

  ''' <summary>
  ''' Columns are read by name from a Select * row. The key and ActivityID are stored as text, so
  ''' Guid.Parse requires text that reads as a GUID. The three optional links go through
  ''' ReadSQLiteNullable so that a NULL column maps to an empty value.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKRemissionEvidenceModel
    Return New LKRemissionEvidenceModel() With {
       .RemissionEvidence = Guid.Parse(sdr("RemissionEvidence")),
       .ActivityID = Guid.Parse(sdr("ActivityID")),
       .RemissionEvidenceDsc = sdr("RemissionEvidenceDsc"),
       .MediaType = sdr("MediaType"),
       .FileExtension = sdr("FileExtension"),
       .LinkURL = sdr("LinkURL"),
       .DateEvidenceProvided = sdr("DateEvidenceProvided"),
       .ServiceTypeCategory = sdr("ServiceTypeCategory"),
       .TuitionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TuitionApplicant"), "Guid"),
       .GroupMemberID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("GroupMemberID"), "Guid"),
       .HireID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("HireID"), "Guid")
}
  End Function

  ''' <summary>
  ''' Produces no WHERE or ORDER BY. RemissionEvidenceLookupAsync appends both to this text.
  ''' </summary>
  Public Function LookupSQL() As String
    Dim tableName As String = "tblRemissionEvidence"
    If UseMasterDatabase = True Then
      tableName = $"{tableName}Master"
    End If
    Return $"Select * from {tableName}"
  End Function

  ''' <summary>
  ''' Sends only models that are added, modified or deleted. When the server reports success,
  ''' AcceptAllChanges clears their change state, so a repeat call will not resend them. An empty
  ''' input list returns a default reply without calling the server. A non-empty list with no
  ''' changed models still calls UpdateModelListAsync, with an empty list.
  ''' </summary>
  Public Async Function UpdateRemissionEvidenceModelListAsync(RemissionEvidenceModels As List(Of RemissionEvidenceModel)) As Task(Of ServerReplyContext)


    If RemissionEvidenceModels.Count > 0 Then
      Dim updateRemissionEvidenceModels = RemissionEvidenceModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
      Dim updateRemissionEvidenceModelListReply As ServerReplyContext = Await UpdateModelListAsync("RemissionEvidence", updateRemissionEvidenceModels).ConfigureAwait(False)
      If updateRemissionEvidenceModelListReply.Success Then
        For Each p In updateRemissionEvidenceModels
          p.AcceptAllChanges()
        Next
      End If
      Return updateRemissionEvidenceModelListReply
    Else
      Return New ServerReplyContext()
    End If

  End Function


  ''' <summary>
  ''' Passes the resource name "RemissionEvidence" and the paging window (Offset, Take) to the base
  ''' GetToSyncAsync. Filtering by last sync time, customer, owner and split mode happens there.
  ''' </summary>
  Public Async Function GetRemissionEvidenceToSyncAsync(LastSyncDateTime As Date,
Offset As Integer,
Take As Integer,
CustomerID As Guid,
Owner As Guid,
SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of RemissionEvidenceModel))

    Dim getRemissionEvidenceToSync As ServerLKModelListReplyContext(Of RemissionEvidenceModel) = Await Me.GetToSyncAsync(Of RemissionEvidenceModel)("RemissionEvidence", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    Return getRemissionEvidenceToSync

  End Function

  ''' <summary>
  ''' Wraps the single model in a one-item list, so it follows the same transaction and error rules
  ''' as the list version.
  ''' </summary>
  Public Async Function UpdateRemissionEvidenceToSyncAsync(RecordInSync As Boolean, RemissionEvidenceModel As RemissionEvidenceModel) As Task(Of ServerReplyContext)

    Return Await UpdateRemissionEvidenceListToSyncAsync(RecordInSync, New List(Of RemissionEvidenceModel) From {RemissionEvidenceModel})

  End Function

  ''' <summary>
  ''' Upserts every model in one deferred SQLite transaction. For each model, the select finds out
  ''' whether the key already exists, and the update or insert runs accordingly. Any failure returns
  ''' before the commit, so nothing from the call is kept.
  ''' </summary>
  Public Async Function UpdateRemissionEvidenceListToSyncAsync(RecordInSync As Boolean, RemissionEvidenceModels As List(Of RemissionEvidenceModel)) As Task(Of ServerReplyContext)
    Dim procedureReply As New ServerReplyContext()
    Dim tableName As String = "tblRemissionEvidence"
    If UseMasterDatabase = True Then
      tableName = $"{tableName}Master"
    End If
    Using dbc As New DatabaseConnection()
      ' With the Boolean argument True, Microsoft.Data.Sqlite begins a deferred transaction. Its
      ' lock is taken at the first read or write rather than at once.
      Using transaction As SqliteTransaction = dbc.Connection.BeginTransaction(True)
        ' The three commands are built once and reused. Each iteration clears their parameters
        ' before adding the new values, so values from the previous model never carry over.
        Dim selectCmd As New SqliteCommand($"Select [RemissionEvidence] from {tableName} where RemissionEvidence = @RemissionEvidence",
                dbc.Connection, transaction)
        selectCmd.CommandType = CommandType.Text
        ' The update leaves RecordDeleted untouched, so a row that was soft-deleted stays hidden
        ' from lookups even after it is rewritten.
        Dim updateCmd As New SqliteCommand($"Update {tableName} Set [RemissionEvidence] = @RemissionEvidence,[ActivityID] = @ActivityID,[RemissionEvidenceDsc] = @RemissionEvidenceDsc,[MediaType] = @MediaType,[FileExtension] = @FileExtension,[LinkURL] = @LinkURL,[DateEvidenceProvided] = @DateEvidenceProvided,[ServiceTypeCategory] = @ServiceTypeCategory,[TuitionApplicant] = @TuitionApplicant,[GroupMemberID] = @GroupMemberID,[HireID] = @HireID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [RemissionEvidence]= @RemissionEvidence",
                dbc.Connection, transaction)
        updateCmd.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted 0.
        Dim insertCmd As New SqliteCommand($"Insert into {tableName}([RemissionEvidence],[ActivityID],[RemissionEvidenceDsc],[MediaType],[FileExtension],[LinkURL],[DateEvidenceProvided],[ServiceTypeCategory],[TuitionApplicant],[GroupMemberID],[HireID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@RemissionEvidence,@ActivityID,@RemissionEvidenceDsc,@MediaType,@FileExtension,@LinkURL,@DateEvidenceProvided,@ServiceTypeCategory,@TuitionApplicant,@GroupMemberID,@HireID,@ModifiedDateTime,@LastSyncDateTime,0)",
                dbc.Connection, transaction)
        insertCmd.CommandType = CommandType.Text
        Try
          For Each m As RemissionEvidenceModel In RemissionEvidenceModels
            Dim recordExists As Boolean = False
            selectCmd.Parameters.Clear()
            ' Keys are compared as Guid.ToString() text, the same form the inserts write and
            ' ReadLookup parses.
            selectCmd.Parameters.AddWithValue("@RemissionEvidence", m.RemissionEvidence.ToString())
            Try
              Using r As SqliteDataReader = Await selectCmd.ExecuteReaderAsync()
                ' The loop drains the reader. Any row at all counts as existing.
                While r.Read()
                  recordExists = True
                End While
              End Using
            Catch ex As Exception
              procedureReply.Success = False
              procedureReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              procedureReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
              Return procedureReply
            End Try
            If recordExists = True Then
              updateCmd.Parameters.Clear()
              Try
                updateCmd.Parameters.AddWithValue("@RemissionEvidence", m.RemissionEvidence.ToString())
                updateCmd.Parameters.AddWithValue("@ActivityID", m.ActivityID.ToString())
                updateCmd.Parameters.AddWithValue("@RemissionEvidenceDsc", m.RemissionEvidenceDsc)
                updateCmd.Parameters.AddWithValue("@MediaType", m.MediaType)
                updateCmd.Parameters.AddWithValue("@FileExtension", m.FileExtension)
                updateCmd.Parameters.AddWithValue("@LinkURL", m.LinkURL)
                ' DateEvidenceProvided is converted to local time before formatting, while the
                ' LastSyncDateTime taken from the model is formatted as is. The fixed yyyy-MM-dd
                ' HH:mm:ss.fff layout keeps text order the same as time order.
                updateCmd.Parameters.AddWithValue("@DateEvidenceProvided", $"{m.DateEvidenceProvided.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                updateCmd.Parameters.AddWithValue("@ServiceTypeCategory", m.ServiceTypeCategory)
                updateCmd.Parameters.AddWithValue("@TuitionApplicant", CoreFunctions.SetSQLiteNullable(m.TuitionApplicant, "Guid"))
                updateCmd.Parameters.AddWithValue("@GroupMemberID", CoreFunctions.SetSQLiteNullable(m.GroupMemberID, "Guid"))
                updateCmd.Parameters.AddWithValue("@HireID", CoreFunctions.SetSQLiteNullable(m.HireID, "Guid"))
                ' RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime with the
                ' current time, so the row matches the server. False stamps ModifiedDateTime with
                ' the current time and keeps the model's LastSyncDateTime, so the row reads as
                ' changed locally.
                If RecordInSync Then
                  updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                Else
                  updateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                  updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                End If
                Await updateCmd.ExecuteNonQueryAsync()
              Catch ex As Exception
                procedureReply.Success = False
                procedureReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                procedureReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                Return procedureReply
              End Try
            Else
              Try
                insertCmd.Parameters.Clear()
                insertCmd.Parameters.AddWithValue("@RemissionEvidence", m.RemissionEvidence.ToString())
                insertCmd.Parameters.AddWithValue("@ActivityID", m.ActivityID.ToString())
                insertCmd.Parameters.AddWithValue("@RemissionEvidenceDsc", m.RemissionEvidenceDsc)
                insertCmd.Parameters.AddWithValue("@MediaType", m.MediaType)
                insertCmd.Parameters.AddWithValue("@FileExtension", m.FileExtension)
                insertCmd.Parameters.AddWithValue("@LinkURL", m.LinkURL)
                ' Same local-time conversion as the update branch, so inserted and updated rows
                ' store this date in the same form.
                insertCmd.Parameters.AddWithValue("@DateEvidenceProvided", $"{m.DateEvidenceProvided.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                insertCmd.Parameters.AddWithValue("@ServiceTypeCategory", m.ServiceTypeCategory)
                insertCmd.Parameters.AddWithValue("@TuitionApplicant", CoreFunctions.SetSQLiteNullable(m.TuitionApplicant, "Guid"))
                insertCmd.Parameters.AddWithValue("@GroupMemberID", CoreFunctions.SetSQLiteNullable(m.GroupMemberID, "Guid"))
                insertCmd.Parameters.AddWithValue("@HireID", CoreFunctions.SetSQLiteNullable(m.HireID, "Guid"))
                ' Same in-sync rule as the update branch. A row inserted with RecordInSync False
                ' starts out flagged as locally modified.
                If RecordInSync Then
                  insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                Else
                  insertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                  insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                End If
                Await insertCmd.ExecuteNonQueryAsync()
              Catch ex As Exception
                procedureReply.Success = False
                procedureReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                procedureReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                ' Like the select and update failures, this returns before the commit, so rows
                ' written before the failing insert are rolled back.
                Return procedureReply
              End Try
            End If
          Next
        Catch ex As Exception
          procedureReply.Success = False
          procedureReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          procedureReply.ErrorContext.AdditionalInformation = $"Connection String : {dbc.Connection.ConnectionString}"
          Return procedureReply
        End Try

        ' Reached only after a full loop.
        transaction.Commit()
      End Using
    End Using
    Return procedureReply

  End Function

  ''' <summary>
  ''' RecordInSync True removes the row outright. False sets RecordDeleted to 1, which hides the row
  ''' from every lookup while keeping it in the table. A key with no matching row affects nothing
  ''' and still reports success.
  ''' </summary>
  Public Async Function DeleteRemissionEvidenceToSyncAsync(RecordInSync As Boolean, RemissionEvidence As Guid) As Task(Of ServerReplyContext)
    Dim procedureReply As New ServerReplyContext()
    Dim tableName As String = "tblRemissionEvidence"
    If UseMasterDatabase = True Then
      tableName = $"{tableName}Master"
    End If
    Using dbc As New DatabaseConnection()
      Using transaction As SqliteTransaction = dbc.Connection.BeginTransaction(True)
        If RecordInSync = True Then
          Using cmd As New SqliteCommand($"Delete from {tableName} where [RemissionEvidence] = @RemissionEvidence", dbc.Connection, transaction)
            cmd.CommandType = CommandType.Text
            Try
              ' The key is passed as a parameter in the same text form used by the upserts.
              cmd.Parameters.AddWithValue("@RemissionEvidence", RemissionEvidence.ToString())
              Await cmd.ExecuteNonQueryAsync()
            Catch ex As Exception
              procedureReply.Success = False
              procedureReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ' The failure is recorded in the reply, and the flow then continues to the commit
              ' below.
              procedureReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        Else
          Using cmd As New SqliteCommand($"Update {tableName} Set RecordDeleted = 1 where [RemissionEvidence] = @RemissionEvidence", dbc.Connection, transaction)
            cmd.CommandType = CommandType.Text
            Try
              cmd.Parameters.AddWithValue("@RemissionEvidence", RemissionEvidence.ToString())
              Await cmd.ExecuteNonQueryAsync()
            Catch ex As Exception
              procedureReply.Success = False
              procedureReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              procedureReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        End If

        ' Runs on both branches, including after a caught failure.
        transaction.Commit()
      End Using

    End Using
    Return procedureReply
  End Function

  ''' <summary>
  ''' Applies the same hard-delete or soft-delete rule as the single-key method to a whole list in
  ''' one statement.
  ''' </summary>
  Public Async Function DeleteRemissionEvidenceListToSyncAsync(RecordInSync As Boolean, syncRemissionEvidenceGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim procedureReply As New ServerReplyContext()
    Dim tableName As String = "tblRemissionEvidence"
    If UseMasterDatabase = True Then
      tableName = $"{tableName}Master"
    End If
    ' Builds a comma-separated list of quoted GUID strings. For keys g1 and g2 the clause text
    ' becomes 'g1','g2'. An empty list yields In (), which SQLite accepts and which matches no
    ' rows.
    Dim whereClause As String = ""
    For Each g As Guid In syncRemissionEvidenceGuids
      If whereClause <> "" Then whereClause &= ","
      whereClause &= $"'{g.ToString()}'"
    Next

    Using dbc As New DatabaseConnection()
      Using transaction As SqliteTransaction = dbc.Connection.BeginTransaction(True)
        If RecordInSync = True Then
          Using cmd As New SqliteCommand($"Delete from {tableName} where [RemissionEvidence] In ({whereClause})", dbc.Connection, transaction)
            cmd.CommandType = CommandType.Text
            Try
              Await cmd.ExecuteNonQueryAsync()
            Catch ex As Exception
              procedureReply.Success = False
              procedureReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              procedureReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        Else
          Using cmd As New SqliteCommand($"Update {tableName} Set RecordDeleted = 1 where [RemissionEvidence] In ({whereClause})", dbc.Connection, transaction)
            cmd.CommandType = CommandType.Text
            Try
              Await cmd.ExecuteNonQueryAsync()
            Catch ex As Exception
              procedureReply.Success = False
              procedureReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              procedureReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        End If
        ' Commits even when the statement failed. The reply's Success flag is then the only sign
        ' of the failure.
        transaction.Commit()
      End Using
    End Using
    Return procedureReply
  End Function

  ''' <summary>
  ''' The predicate is raw SQL and is wrapped in parentheses, so an OR inside it cannot bypass the
  ''' RecordDeleted filter. For example, "a = 1 or b = 2" becomes "where (a = 1 or b = 2) and
  ''' tbl.RecordDeleted = 0 order by ...".
  ''' </summary>
  Public Async Function RemissionEvidenceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKRemissionEvidenceModel))
    Dim LKReply As New ServerLKModelListReplyContext(Of LKRemissionEvidenceModel)()
    Dim lkRemissionEvidenceModels As New List(Of LKRemissionEvidenceModel)()
    Dim tableName As String = "tblRemissionEvidence"
    If UseMasterDatabase = True Then
      tableName = $"{tableName}Master"
    End If
    Dim s As String = ""
    ' A non-empty sort order from the base class wins. Otherwise rows are ordered by ActivityID.
    Dim OrderStr As String = GetLookupListSortOrder()
    If OrderStr = "" Then
      OrderStr = $"order by {tableName}.ActivityID"
    End If
    s = LookupSQL()
    If Predicate = "" Then
      s = s & $" where {tableName}.RecordDeleted = 0 " & OrderStr
    Else
      s = s & $" where ({Predicate}) and {tableName}.RecordDeleted = 0 " & OrderStr
    End If

    Using dbc As New DatabaseConnection()
      Using cmd As New SqliteCommand(s, dbc.Connection)
        Try
          cmd.CommandType = CommandType.Text
          ' Each row is mapped through ReadLookup, so the selected columns must include every name
          ' that method reads.
          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
            While sdr.Read()
              lkRemissionEvidenceModels.Add(ReadLookup(sdr))
            End While
          End Using
          ' ModelList is assigned only after every row is read. On failure it keeps its initial
          ' value and Success is False.
          LKReply.ModelList = lkRemissionEvidenceModels
        Catch ex As Exception
          LKReply.Success = False
          LKReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          LKReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End Using
    Return LKReply
  End Function


  ''' <summary>
  ''' Filters on the key through RemissionEvidenceLookupAsync, so a soft-deleted or missing record
  ''' gives a successful reply whose Model is Nothing. FirstOrDefault keeps only the first row if
  ''' more than one matches.
  ''' </summary>
  Public Async Function RemissionEvidenceLookupItemAsync(RemissionEvidence As Guid) As Task(Of ServerLKModelReplyContext(Of LKRemissionEvidenceModel))
    Dim procedureReply As New ServerLKModelReplyContext(Of LKRemissionEvidenceModel)()

    ' The column is qualified with the same table name that LookupSQL selects from. Otherwise the
    ' predicate would reference a table that is not in the FROM clause.
    Dim tablePrefx As String = If(UseMasterDatabase, "tblRemissionEvidenceMaster", "tblRemissionEvidence")
    Dim getList As ServerLKModelListReplyContext(Of LKRemissionEvidenceModel) = Await RemissionEvidenceLookupAsync($"{tablePrefx}.RemissionEvidence = '{RemissionEvidence}'")
    If getList.Success Then
      procedureReply.Model = getList.ModelList.FirstOrDefault()
    Else
      procedureReply.SetError(getList.ErrorContext, "")
    End If

    Return procedureReply
  End Function

  ''' <summary>
  ''' Quotes the GUID because the linked IDs are stored as text. The other lookups below follow the
  ''' same pattern.
  ''' </summary>
  Public Async Function RemissionEvidenceLookupByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRemissionEvidenceModel))
    Dim tablePrefix As String = If(UseMasterDatabase, "tblRemissionEvidenceMaster", "tblRemissionEvidence")
    Return Await RemissionEvidenceLookupAsync($"{tablePrefix}.GroupMemberID = '{GroupMemberID}'")
  End Function

  Public Async Function RemissionEvidenceLookupByHireIDAsync(HireID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRemissionEvidenceModel))
    Dim tablePrefix As String = If(UseMasterDatabase, "tblRemissionEvidenceMaster", "tblRemissionEvidence")
    Return Await RemissionEvidenceLookupAsync($"{tablePrefix}.HireID = '{HireID}'")
  End Function

  Public Async Function RemissionEvidenceLookupByServiceTypeCategoryAsync(ServiceTypeCategory As Byte) As Task(Of ServerLKModelListReplyContext(Of LKRemissionEvidenceModel))
    Dim tablePrefix As String = If(UseMasterDatabase, "tblRemissionEvidenceMaster", "tblRemissionEvidence")
    ' The category is a Byte and is inserted unquoted, so it is compared as a number.
    Return Await RemissionEvidenceLookupAsync($"{tablePrefix}.ServiceTypeCategory = {ServiceTypeCategory}")
  End Function

  Public Async Function RemissionEvidenceLookupByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRemissionEvidenceModel))
    Dim tablePrefix As String = If(UseMasterDatabase, "tblRemissionEvidenceMaster", "tblRemissionEvidence")
    Return Await RemissionEvidenceLookupAsync($"{tablePrefix}.TuitionApplicant = '{TuitionApplicant}'")
  End Function

  ''' <summary>
  ''' Builds a query string from the arguments. With the defaults it reads
  ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", because VB interpolates a Boolean as True
  ''' or False.
  ''' </summary>
  Public Async Function GetRemissionEvidenceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of RemissionEvidenceModel))
    Dim parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await Me.GetModelListAsync(Of RemissionEvidenceModel)("RemissionEvidence/GetRemissionEvidenceModelList", parameters).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Uses the bare "RemissionEvidence" route with the key as the only parameter. The list methods
  ''' instead call named actions under "RemissionEvidence/".
  ''' </summary>
  Public Async Function GetRemissionEvidenceModelAsync(RemissionEvidence As Guid) As Task(Of ServerModelReplyContext(Of RemissionEvidenceModel))
    Dim parameters As String = $"RemissionEvidence={RemissionEvidence}"
    Return Await Me.GetModelAsync(Of RemissionEvidenceModel)("RemissionEvidence", parameters).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' The server does the filtering. Unlike the local lookups, these calls make no RecordDeleted
  ''' check of their own.
  ''' </summary>
  Public Async Function GetRemissionEvidenceModelListByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerModelListReplyContext(Of RemissionEvidenceModel))
    Dim parameters As String = $"GroupMemberID={GroupMemberID}"
    Return Await GetModelListAsync(Of RemissionEvidenceModel)("RemissionEvidence/GetRemissionEvidenceModelListByGroupMemberID", parameters).ConfigureAwait(False)
  End Function

  Public Async Function GetRemissionEvidenceModelListByHireIDAsync(HireID As Guid) As Task(Of ServerModelListReplyContext(Of RemissionEvidenceModel))
    Dim parameters As String = $"HireID={HireID}"
    Return Await GetModelListAsync(Of RemissionEvidenceModel)("RemissionEvidence/GetRemissionEvidenceModelListByHireID", parameters).ConfigureAwait(False)
  End Function

  Public Async Function GetRemissionEvidenceModelListByServiceTypeCategoryAsync(ServiceTypeCategory As Byte) As Task(Of ServerModelListReplyContext(Of RemissionEvidenceModel))
    Dim parameters As String = $"ServiceTypeCategory={ServiceTypeCategory}"
    Return Await GetModelListAsync(Of RemissionEvidenceModel)("RemissionEvidence/GetRemissionEvidenceModelListByServiceTypeCategory", parameters).ConfigureAwait(False)
  End Function

  Public Async Function GetRemissionEvidenceModelListByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of RemissionEvidenceModel))
    Dim parameters As String = $"TuitionApplicant={TuitionApplicant}"
    Return Await GetModelListAsync(Of RemissionEvidenceModel)("RemissionEvidence/GetRemissionEvidenceModelListByTuitionApplicant", parameters).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Accepts the model's changes only after the server reports success. On failure the model keeps
  ''' its change state, so it can be sent again.
  ''' </summary>
  Public Async Function UpdateRemissionEvidenceModelAsync(RemissionEvidenceModel As RemissionEvidenceModel) As Task(Of ServerReplyContext)
    Dim updateRemissionEvidenceModelReply As ServerReplyContext = Await UpdateModelAsync("RemissionEvidence", RemissionEvidenceModel).ConfigureAwait(False)
    If updateRemissionEvidenceModelReply.Success Then
      RemissionEvidenceModel.AcceptAllChanges()
    End If
    Return updateRemissionEvidenceModelReply
  End Function


End Class
