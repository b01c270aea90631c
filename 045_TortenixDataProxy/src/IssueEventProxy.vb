' Moves issue-event records between a remote service and a local SQLite cache table, which is
' named tblIssueEvent, or tblIssueEventMaster when the master flag is set. The remote calls build
' a URL query string and hand it to inherited helpers such as GetListAsync, GetAsync, UpdateAsync
' and GetToSyncAsync. Every local method first calls ValidateLocalTable, which drops and rebuilds
' the table when its version in tblSyncTables is not 3 or the table is missing. It then remembers
' the name in LocalDatabase.ValidatedObjectList, so later calls skip those checks. Sync writes
' upsert rows with a select followed by an update or an insert, and deletes either remove rows or
' set RecordDeleted. Lookup reads skip rows with RecordDeleted set and map each row through
' ReadLookup.
Imports System.Text
Imports Newtonsoft.Json
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

''' <summary>
''' Holds no fields of its own; the API key, LocalDatabase and the remote helpers all come from
''' TortenixBaseProxy.
''' </summary>
Public Class IssueEventProxy
  Inherits TortenixBaseProxy

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' VB runs the base parameterless constructor implicitly before the inherited APIKey is assigned.
  ''' </summary>
  Public Sub New(ByVal APIKey As String)
    Me.APIKey = APIKey
  End Sub
  ''' <summary>
  ''' The reply's ReplyObject is True when the table was already current (or already validated in
  ''' this process) and False when it was just created or rebuilt. Success is False, with the
  ''' database ErrorContext, if any step fails. Callers must check Success before touching the
  ''' table.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim FunctionReturnValue As New ServerObjectReplyContext(Of Boolean)

    FunctionReturnValue.ReplyObject = True

    ' The same name rule is repeated in every local method below; all copies must agree, or a
    ' method could validate one table and query another.
    Dim LocalTableName As String = "tblIssueEvent"
    If UseMasterDatabase Then LocalTableName &= "Master"


    ' The name is added to the list only once validation succeeds. A later call for the same name
    ' returns True at once and makes no database calls.
    If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) = False Then
      ' This is the schema version. Raising it makes every existing local table with a different
      ' stored number get dropped and rebuilt on its next validation, which discards its local
      ' rows.
      Dim TableVersionNo As Integer = 3

      ' The code below treats -1 from this call as "no row in tblSyncTables yet" and inserts a row
      ' instead of updating it.
      Dim VersionNoReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
      If VersionNoReply.Success = False Then Return VersionNoReply.asServerObjectReplyContext(False)

      Dim TableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName)
      If TableExistsReply.Success = False Then Return TableExistsReply

      ' Example: the stored version is 2 and the table exists, so the table is dropped, recreated
      ' and indexed, its row is updated to 3, and the method returns False. If the stored version
      ' is 3 but the table is missing, it is still created.
      If VersionNoReply.ReplyObject <> TableVersionNo OrElse TableExistsReply.ReplyObject = False Then

        ' The drop runs only when the table exists, so a missing table never reaches DROP.
        If TableExistsReply.ReplyObject = True Then
          Dim LocalSQlDropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
          If LocalSQlDropReply.Success = False Then
            FunctionReturnValue.Success = False
            FunctionReturnValue.ErrorContext = LocalSQlDropReply.ErrorContext
            Return FunctionReturnValue
          End If
        End If

        ' Columns marked NOT NULL must be supplied by every insert. RecordDeleted marks
        ' soft-deleted rows. ModifiedDateTime and LastSyncDateTime are nullable because an in-sync
        ' write stores NULL in ModifiedDateTime.
        Dim sqlStatement As New StringBuilder
        sqlStatement.AppendLine("CREATE TABLE " & LocalTableName & "(")
        sqlStatement.AppendLine("  [IssueEventID] [text]  Not NULL Primary Key, ")
        sqlStatement.AppendLine("  [IssueID] [text]  Not NULL, ")
        sqlStatement.AppendLine("  [AuthorZendevioID] [text]  Not NULL, ")
        sqlStatement.AppendLine("  [AuthorName] [nvarchar]  Not NULL, ")
        sqlStatement.AppendLine("  [IssueEventDetail] [nvarchar]  Not NULL, ")
        sqlStatement.AppendLine("  [IssueEventDateTime] [datetime]  Not NULL, ")
        sqlStatement.AppendLine("  [EventType] [nvarchar]  Not NULL, ")
        sqlStatement.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sqlStatement.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sqlStatement.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        Dim LocalSQLCreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If LocalSQLCreateReply.Success = False Then
          FunctionReturnValue.Success = False
          FunctionReturnValue.ErrorContext = LocalSQLCreateReply.ErrorContext
          Return FunctionReturnValue
        End If

        ' This index on IssueID serves the IssueID filter used by IssueEventLookupByIssueIDAsync.
        sqlStatement = New StringBuilder
        sqlStatement.AppendLine("CREATE INDEX " & LocalTableName & "_IssueID On " & LocalTableName & " (IssueID)")

        LocalSQLCreateReply = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If LocalSQLCreateReply.Success = False Then
          FunctionReturnValue.Success = False
          FunctionReturnValue.ErrorContext = LocalSQLCreateReply.ErrorContext
          Return FunctionReturnValue
        End If

        ' A -1 version needs a new row in tblSyncTables. Any other value already has a row, which
        ' is updated so the next validation sees 3.
        If VersionNoReply.ReplyObject = -1 Then
          LocalSQLCreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "'," & TableVersionNo.ToString & ")")
          If LocalSQLCreateReply.Success = False Then
            FunctionReturnValue.Success = False
            FunctionReturnValue.ErrorContext = LocalSQLCreateReply.ErrorContext
            Return FunctionReturnValue
          End If
        Else
          LocalSQLCreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableVersionNo.ToString & " where TableName = '" & LocalTableName & "'")
          If LocalSQLCreateReply.Success = False Then
            FunctionReturnValue.Success = False
            FunctionReturnValue.ErrorContext = LocalSQLCreateReply.ErrorContext
            Return FunctionReturnValue
          End If
        End If

        ' False tells callers, including GetToSyncAsync, that the table is empty because it was
        ' just built.
        FunctionReturnValue.ReplyObject = False
      End If

      ' This is reached only after every step has succeeded, because each failure returns earlier.
      ' So a failed validation is retried in full on the next call.
      LocalDatabase.ValidatedObjectList.Add(LocalTableName & "")
    End If

    Return FunctionReturnValue
  End Function
  ''' <summary>
  ''' Maps the current reader row to a lookup model. The three ID columns are stored as GUID text
  ''' and parsed with Guid.Parse, which throws on malformed text; the lookup callers catch that.
  ''' RecordDeleted and the two sync timestamps are not read. The method is Shared and uses only the
  ''' reader it is given.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKIssueEventModel
    Dim m As New LKIssueEventModel
    m.IssueEventID = Guid.Parse(sdr.Item("IssueEventID"))
    m.IssueID = Guid.Parse(sdr.Item("IssueID"))
    m.AuthorZendevioID = Guid.Parse(sdr.Item("AuthorZendevioID"))
    m.AuthorName = sdr.Item("AuthorName")
    m.IssueEventDetail = sdr.Item("IssueEventDetail")
    m.IssueEventDateTime = sdr.Item("IssueEventDateTime")
    m.EventType = sdr.Item("EventType")

    Return m
  End Function
  ''' <summary>
  ''' Returns a bare SELECT with no WHERE clause, because every caller appends its own " where ..."
  ''' clause. Adding a filter here would produce two WHERE clauses.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim LocalTableName As String = "tblIssueEvent"
    If UseMasterDatabase Then LocalTableName &= "Master"

    Return "Select * from " & LocalTableName & ""
  End Function

  Protected Overrides Function IsSharedTable() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' Builds a query such as IncludeArchive=True&amp;Offset=20&amp;Take=10; the Boolean formats as
  ''' True or False. Paging is left entirely to the remote endpoint.
  ''' </summary>
  Public Async Function GetIssueEventListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueEventModel))
    Dim URLParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Dim ReplyContext As ServerModelListReplyContext(Of IssueEventModel) = Await GetListAsync(Of IssueEventModel)("IssueEvent/GetIssueEventListAsync", URLParams, UseMaster).ConfigureAwait(False)

    Return ReplyContext
  End Function

  ''' <summary>
  ''' The Guid is formatted in its default hyphenated form.
  ''' </summary>
  Public Async Function GetIssueEventAsync(ByVal IssueEventID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of IssueEventModel))
    Dim URLParams As String = String.Format("IssueEventID={0}", IssueEventID)
    Dim ReplyContext As ServerModelReplyContext(Of IssueEventModel) = Await GetAsync(Of IssueEventModel)("IssueEvent", URLParams, UseMaster).ConfigureAwait(False)

    Return ReplyContext
  End Function

  Public Async Function GetIssueEventByIssueIDAsync(ByVal IssueID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueEventModel))
    Dim URLParams As String = String.Format("IssueID={0}", IssueID)
    Dim ReplyContext As ServerModelListReplyContext(Of IssueEventModel) = Await GetListAsync(Of IssueEventModel)("IssueEvent/GetIssueEventByIssueIDAsync", URLParams, UseMaster).ConfigureAwait(False)

    Return ReplyContext
  End Function


  ''' <summary>
  ''' Change flags are cleared only when the save succeeds, so a failed save leaves the model marked
  ''' as changed for a retry.
  ''' </summary>
  Public Async Function UpdateIssueEventAsync(ByVal IssueEventModel As IssueEventModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim SaveContext As ServerReplyContext = Await UpdateAsync(Of IssueEventModel)("IssueEvent", IssueEventModel, UseMaster).ConfigureAwait(False)

    If SaveContext.Success Then IssueEventModel.AcceptAllChanges()

    Return SaveContext
  End Function

  ''' <summary>
  ''' Sends only models that are added, modified or deleted. An empty input list returns a new
  ''' ServerReplyContext without calling the server. A non-empty list in which nothing has changed
  ''' still calls UpdateListAsync, with an empty list.
  ''' </summary>
  Public Async Function UpdateIssueEventListAsync(ByVal IssueEventModels As List(Of IssueEventModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    If IssueEventModels.Count > 0 Then
      Dim UpdatedModels As List(Of IssueEventModel) = (From m In IssueEventModels Where m.IsAddedOrModified Or m.IsDeleted).ToList


      Dim ReplyContext As ServerReplyContext = Await UpdateListAsync(Of IssueEventModel)("IssueEvent", UpdatedModels, UseMaster).ConfigureAwait(False)

      ' Only the models that were actually sent have their changes accepted; unchanged models are
      ' left as they were.
      If ReplyContext.Success Then
        For Each m As IssueEventModel In UpdatedModels
          m.AcceptAllChanges()
        Next
      End If
      Return ReplyContext
    Else
      Return New ServerReplyContext
    End If
  End Function

  ''' <summary>
  ''' Validation runs first, so GetToSyncAsync receives whether the local table was already current
  ''' (True) or just rebuilt (False).
  ''' </summary>
  Public Async Function GetIssueEventToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncIssueEventModel))
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateReply.Success Then
      Return Await GetToSyncAsync(Of syncIssueEventModel)("IssueEvent", ValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase, CustomerID).ConfigureAwait(False)
    Else
      Dim FunctionReturnValue As New ServerLKModelListReplyContext(Of syncIssueEventModel)
      ' The validation error is copied onto the list-reply type, and no remote call is made.
      FunctionReturnValue.SetError(ValidateReply.ErrorContext, "")
      Return FunctionReturnValue
    End If
  End Function


  ''' <summary>
  ''' Wraps the single model in a one-item list so that single and batch writes share the same
  ''' upsert path.
  ''' </summary>
  Public Async Function UpdateIssueEventToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueEventModel As syncIssueEventModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim SaveContext As ServerReplyContext = Await UpdateIssueEventListToSyncAsync(RecordInSync, New List(Of syncIssueEventModel) From {syncIssueEventModel}, UseMasterDatabase)

    Return SaveContext
  End Function

  ''' <summary>
  ''' For each model, looks up its IssueEventID and then updates or inserts it. The three commands
  ''' are built once and reused, with their parameters cleared before each use. Rows already written
  ''' for earlier models are not undone when a later model fails.
  ''' </summary>
  Public Async Function UpdateIssueEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueEventModels As List(Of syncIssueEventModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateReply.Success = False Then Return ValidateReply.ToServerReplyContext

    Dim LocalTableName As String = "tblIssueEvent"
    If UseMasterDatabase Then LocalTableName &= "Master"

    ' This existence check reads only the key column; any returned row means the record exists.
    Dim SaveCmd As New SqliteCommand("Select [IssueEventID] from " & LocalTableName & " where IssueEventID = @IssueEventID", LocalDatabase.LocalDatabaseConnection)
    SaveCmd.CommandType = CommandType.Text

    ' The update never sets RecordDeleted, so a soft-deleted row stays hidden from lookups after
    ' it is updated.
    Dim UpdateCmd As New SqliteCommand("Update " & LocalTableName & " Set " &
                                       "[IssueEventID] = @IssueEventID," &
                                       "[IssueID] = @IssueID," &
                                       "[AuthorZendevioID] = @AuthorZendevioID," &
                                       "[AuthorName] = @AuthorName," &
                                       "[IssueEventDetail] = @IssueEventDetail," &
                                       "[IssueEventDateTime] = @IssueEventDateTime," &
                                       "[EventType] = @EventType," &
                                       "[ModifiedDateTime] = @ModifiedDateTime, " &
                                       "[LastSyncDateTime] = @LastSyncDateTime " &
                                       "Where  [IssueEventID]= @IssueEventID", LocalDatabase.LocalDatabaseConnection)
    UpdateCmd.CommandType = CommandType.Text

    ' New rows always start with RecordDeleted set to 0.
    Dim InsertCmd As New SqliteCommand("Insert into " & LocalTableName & "(" &
                                         "[IssueEventID]," &
                                         "[IssueID]," &
                                         "[AuthorZendevioID]," &
                                         "[AuthorName]," &
                                         "[IssueEventDetail]," &
                                         "[IssueEventDateTime]," &
                                         "[EventType]," &
                                         "[ModifiedDateTime]," &
                                         "[LastSyncDateTime]," &
                                         "[RecordDeleted]) " &
                                         "values (" &
                                         "@IssueEventID," &
                                         "@IssueID," &
                                         "@AuthorZendevioID," &
                                         "@AuthorName," &
                                         "@IssueEventDetail," &
                                         "@IssueEventDateTime," &
                                         "@EventType," &
                                         "@ModifiedDateTime," &
                                         "@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    InsertCmd.CommandType = CommandType.Text

    Dim SaveReply As New ServerReplyContext
    Try
      For Each m As syncIssueEventModel In syncIssueEventModels
        Dim RecordExists As Boolean = False

        ' On a database that is known to be new, the existence query is skipped and every model is
        ' inserted.
        If LocalDatabase.IsNewDatabase Then
          'We know that no records exists jump to Insert and save processing
          RecordExists = False
        Else
          SaveCmd.Parameters.Clear()
          SaveCmd.Parameters.AddWithValue("@IssueEventID", m.IssueEventID.ToString)

          Try
            ' The loop only sets the flag; because IssueEventID is the primary key, at most one
            ' row can match.
            Using sdr As SqliteDataReader = Await SaveCmd.ExecuteReaderAsync()
              While sdr.Read()
                RecordExists = True
              End While
            End Using 'sdr As SqliteDataReader = SaveCmd.ExecuteReaderAsync()

          Catch ex As Exception
            ' A failed existence check stops the whole batch at once and returns the SQL text of
            ' the failing command.
            SaveReply.Success = False
            SaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            SaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SaveCmd)
            Return SaveReply
          End Try
        End If


        If RecordExists Then
          UpdateCmd.Parameters.Clear()
          Try
            UpdateCmd.Parameters.AddWithValue("@IssueEventID", m.IssueEventID.ToString)
            UpdateCmd.Parameters.AddWithValue("@IssueID", m.IssueID.ToString)
            UpdateCmd.Parameters.AddWithValue("@AuthorZendevioID", m.AuthorZendevioID.ToString)
            UpdateCmd.Parameters.AddWithValue("@AuthorName", m.AuthorName)
            UpdateCmd.Parameters.AddWithValue("@IssueEventDetail", m.IssueEventDetail)
            ' Dates are stored as text to the minute, so seconds are dropped; for example,
            ' 14:05:59 is stored as 14:05.
            UpdateCmd.Parameters.AddWithValue("@IssueEventDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.IssueEventDateTime))
            UpdateCmd.Parameters.AddWithValue("@EventType", m.EventType)

            ' An in-sync write clears ModifiedDateTime and stamps LastSyncDateTime with the
            ' current time. Otherwise ModifiedDateTime is set to now, which marks a pending local
            ' change, and the model's own LastSyncDateTime is kept.
            If RecordInSync Then
              UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
            End If

            ' An update failure returns immediately. The Finally block below still disposes all
            ' three commands.
            Await UpdateCmd.ExecuteNonQueryAsync()
          Catch ex As Exception
            SaveReply.Success = False
            SaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            SaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCmd)
            Return SaveReply
          End Try
        Else
          Try
            InsertCmd.Parameters.Clear()
            InsertCmd.Parameters.AddWithValue("@IssueEventID", m.IssueEventID.ToString)
            InsertCmd.Parameters.AddWithValue("@IssueID", m.IssueID.ToString)
            InsertCmd.Parameters.AddWithValue("@AuthorZendevioID", m.AuthorZendevioID.ToString)
            InsertCmd.Parameters.AddWithValue("@AuthorName", m.AuthorName)
            InsertCmd.Parameters.AddWithValue("@IssueEventDetail", m.IssueEventDetail)
            InsertCmd.Parameters.AddWithValue("@IssueEventDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.IssueEventDateTime))
            InsertCmd.Parameters.AddWithValue("@EventType", m.EventType)

            If RecordInSync Then
              InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
            End If

            Await InsertCmd.ExecuteNonQueryAsync()
          Catch ex As Exception
            SaveReply.Success = False
            SaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            SaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCmd)
            ' An insert failure leaves the loop instead of returning. The error reply is then
            ' returned after the Finally block runs, and the remaining models are not processed.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Catches anything outside the per-command handlers and attaches the connection string
      ' instead of SQL text.
      SaveReply.Success = False
      SaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      SaveReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      ' This runs on every exit path, including the early Returns inside the loop.
      SaveCmd.Dispose()
      UpdateCmd.Dispose()
      InsertCmd.Dispose()
    End Try

    Return SaveReply
  End Function
  ''' <summary>
  ''' When the record is in sync, the row is physically deleted. Otherwise RecordDeleted is set to
  ''' 1, which keeps the row but hides it from the lookups, since they filter on RecordDeleted = 0.
  ''' An ID that matches no row changes nothing and still reports success, because the affected
  ''' count n is not checked.
  ''' </summary>
  Public Async Function DeleteIssueEventToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueEventID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateReply.Success = False Then Return ValidateReply.ToServerReplyContext

    Dim LocalTableName As String = "tblIssueEvent"
    If UseMasterDatabase Then LocalTableName &= "Master"

    Dim SaveContext As New ServerReplyContext

    If RecordInSync Then
      Dim SaveCmd As New SqliteCommand("Delete from " & LocalTableName & " where [IssueEventID] = @IssueEventID", LocalDatabase.LocalDatabaseConnection)
      Try
        SaveCmd.CommandType = CommandType.Text

        Try
          SaveCmd.Parameters.AddWithValue("@IssueEventID", IssueEventID.ToString)

          Dim n As Integer = Await SaveCmd.ExecuteNonQueryAsync
        Catch ex As Exception
          SaveContext.Success = False
          SaveContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          SaveContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SaveCmd)
        End Try
      Finally
        SaveCmd.Dispose()
      End Try
    Else
      Dim SaveCmd As New SqliteCommand("Update " & LocalTableName & " " &
                                    "Set RecordDeleted = 1 " &
                                    "where [IssueEventID] = @IssueEventID", LocalDatabase.LocalDatabaseConnection)
      Try
        SaveCmd.CommandType = CommandType.Text

        Try
          SaveCmd.Parameters.AddWithValue("@IssueEventID", IssueEventID.ToString)

          Dim n As Integer = Await SaveCmd.ExecuteNonQueryAsync
        Catch ex As Exception
          SaveContext.Success = False
          SaveContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          SaveContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SaveCmd)
        End Try
      Finally
        SaveCmd.Dispose()
      End Try
    End If

    Return SaveContext
  End Function
  ''' <summary>
  ''' Same physical-or-soft rule as the single delete, applied to all IDs in a single statement.
  ''' </summary>
  Public Async Function DeleteIssueEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueEventIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateReply.Success = False Then Return ValidateReply.ToServerReplyContext

    Dim LocalTableName As String = "tblIssueEvent"
    If UseMasterDatabase Then LocalTableName &= "Master"

    ' Builds a quoted, comma-separated list; for example, two GUIDs become 'a-…','b-…', matching
    ' the GUID text stored in IssueEventID.
    Dim syncIssueEventIDGuidBuilder As New StringBuilder
    For Each SyncIssueEventID As Guid In syncIssueEventIDGuids
      ' The builder is still empty only before the first ID, so the comma goes before every ID
      ' except the first.
      If syncIssueEventIDGuidBuilder.ToString = "" Then
      Else
        syncIssueEventIDGuidBuilder.Append(",")
      End If

      syncIssueEventIDGuidBuilder.Append("'" & SyncIssueEventID.ToString & "'")
    Next

    Dim SaveContext As New ServerReplyContext

    If RecordInSync Then
      Dim SaveCmd As New SqliteCommand("Delete from " & LocalTableName & " where [IssueEventID] In (" & syncIssueEventIDGuidBuilder.ToString & ")", LocalDatabase.LocalDatabaseConnection)
      Try
        SaveCmd.CommandType = CommandType.Text

        Try
          Dim n As Integer = Await SaveCmd.ExecuteNonQueryAsync
        Catch ex As Exception
          SaveContext.Success = False
          SaveContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          SaveContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SaveCmd)
        End Try
      Finally
        SaveCmd.Dispose()
      End Try
    Else
      Dim SaveCmd As New SqliteCommand("Update " & LocalTableName & " " &
                                    "Set RecordDeleted = 1 " &
                                    "where [IssueEventID] In (" & syncIssueEventIDGuidBuilder.ToString & ")", LocalDatabase.LocalDatabaseConnection)
      Try
        SaveCmd.CommandType = CommandType.Text

        Try
          Dim n As Integer = Await SaveCmd.ExecuteNonQueryAsync

        Catch ex As Exception
          SaveContext.Success = False
          SaveContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          SaveContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SaveCmd)
        End Try
      Finally
        SaveCmd.Dispose()
      End Try
    End If

    Return SaveContext
  End Function

  ''' <summary>
  ''' Predicate is a raw SQL fragment that refers to this table's columns. It is wrapped in
  ''' parentheses so that an OR inside it cannot bypass the RecordDeleted = 0 filter. A failure
  ''' while reading returns the list gathered so far, marked as failed.
  ''' </summary>
  Public Async Function IssueEventLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKIssueEventModel))
    Dim ListContext As New ServerLKModelListReplyContext(Of LKIssueEventModel)

    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim LocalTableName As String = "tblIssueEvent"
    If UseMasterDatabase Then LocalTableName &= "Master"

    If ValidateReply.Success Then
      Dim SQLStatement As String = ""
      Dim Sort As String = GetLookupListSortOrder()
      ' With no configured sort order, rows are ordered by IssueID, qualified with the table name.
      If Sort = "" Then Sort = "order by " & LocalTableName & ".IssueID"

      SQLStatement = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SQLStatement &= " where " & LocalTableName & ".RecordDeleted = 0 " & Sort
      Else
        SQLStatement &= " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & Sort
      End If

      Dim SaveCmd As New SqliteCommand(SQLStatement, LocalDatabase.LocalDatabaseConnection)
      Try
        Try
          SaveCmd.CommandType = CommandType.Text

          Using sdr As SqliteDataReader = Await SaveCmd.ExecuteReaderAsync
            While sdr.Read()
              Dim m As LKIssueEventModel = ReadLookup(sdr)

              ListContext.ModelList.Add(m)
            End While
          End Using 'SqliteDataReader = SaveCmd.ExecuteReaderAsync


        Catch ex As Exception
          ListContext.Success = False
          ListContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ListContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SaveCmd)
          Return ListContext
        End Try

      Finally
        SaveCmd.Dispose()
      End Try
    Else
      ListContext.Success = False
      ListContext.ErrorContext = ValidateReply.ErrorContext
      Return ListContext
    End If

    Return ListContext
  End Function
  ''' <summary>
  ''' Returns the non-deleted row for the given ID. If no row matches, Model keeps whatever the new
  ''' context holds and Success is left unchanged. Because IssueEventID is the primary key, the read
  ''' loop sets Model at most once.
  ''' </summary>
  Public Async Function IssueEventLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKIssueEventModel))
    Dim ModelContext As New ServerLKModelReplyContext(Of LKIssueEventModel)

    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateReply.Success = True Then
      Dim LocalTableName As String = "tblIssueEvent"
      If UseMasterDatabase Then LocalTableName &= "Master"

      ModelContext = New ServerLKModelReplyContext(Of LKIssueEventModel)
      ' {0} is replaced with the ID's default GUID text, the same form that the sync writes store.
      Dim SaveCmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where IssueEventID = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
      Try
        Try
          SaveCmd.CommandType = CommandType.Text

          Using sdr As SqliteDataReader = Await SaveCmd.ExecuteReaderAsync
            While sdr.Read()
              ModelContext.Model = ReadLookup(sdr)
            End While
          End Using 'sdr As SqliteDataReader = SaveCmd.ExecuteReaderAsync()

        Catch ex As Exception
          ModelContext.Success = False
          ModelContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SaveCmd)
          Return ModelContext
        End Try
      Finally
        SaveCmd.Dispose()
      End Try
    Else
      ModelContext.Success = False
      ModelContext.ErrorContext = ValidateReply.ErrorContext
    End If

    Return ModelContext
  End Function

  ''' <summary>
  ''' Returns every non-deleted event for one issue, using the IssueID index. Unlike the other
  ''' lookups, it uses the ServerModelListReplyContext type.
  ''' </summary>
  Public Async Function IssueEventLookupByIssueIDAsync(ByVal IssueID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKIssueEventModel))
    Dim ModelContext As New ServerModelListReplyContext(Of LKIssueEventModel)

    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateReply.Success = True Then
      Dim LocalTableName As String = "tblIssueEvent"
      If UseMasterDatabase Then LocalTableName &= "Master"

      Dim SQLStatement As String = ""
      Dim Sort As String = GetLookupListSortOrder()
      ' This default sort is unqualified, unlike the one in IssueEventLookupAsync, which is fine
      ' because only one table is queried.
      If Sort = "" Then Sort = "order by IssueID"
      SQLStatement = LookupSQL(UseMasterDatabase)
      SQLStatement &= " where IssueID = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & Sort

      ' String.Format formats the Guid in the same default text form that ToString produces when
      ' rows are written.
      Dim SaveCmd As New SqliteCommand(String.Format(SQLStatement, IssueID), LocalDatabase.LocalDatabaseConnection)
      Try
        Try
          SaveCmd.CommandType = CommandType.Text

          Using sdr As SqliteDataReader = Await SaveCmd.ExecuteReaderAsync
            While sdr.Read()
              ModelContext.ModelList.Add(ReadLookup(sdr))
            End While
          End Using 'sdr As SqliteDataReader = SaveCmd.ExecuteReaderAsync()

        Catch ex As Exception
          ModelContext.Success = False
          ModelContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SaveCmd)
          Return ModelContext
        End Try
      Finally
        SaveCmd.Dispose()
      End Try
    Else
      ModelContext.Success = False
      ModelContext.ErrorContext = ValidateReply.ErrorContext
    End If

    Return ModelContext
  End Function
End Class
