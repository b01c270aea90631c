' Keeps credit reason records in a local SQLite table and exchanges them with a remote web
' service. UseMasterDatabase picks tblCreditReason or tblCreditReasonMaster for every local query.
' ValidateLocalTable checks the table's schema version and rebuilds the table when it is out of
' date. The sync methods then upsert or delete rows inside one transaction, and the lookup methods
' read rows that are not flagged RecordDeleted. The web methods hand off to generic base-class
' helpers under the "CreditReason" route, and all results come back as reply context objects that
' carry Success and ErrorContext.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http
Imports System.Net.Http.Json
Imports Tortenix.Xperios.Core.DataEnums

Public Class CreditReasonProxy
  Inherits TortenixBaseProxy
#Region "Constructors"
  ''' <summary>
  ''' Leaves every setting at the base-class defaults.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the overload
  ''' without an API key.
  ''' </summary>
  Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub
  ''' <summary>
  ''' Sets no API key, so any key must come from base-class defaults or be assigned later.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
  End Sub
#End Region

  ''' <summary>
  ''' ReplyObject is True when the table already existed at the expected version and False when it
  ''' had to be created or rebuilt. Success is False if any lookup, drop or create step fails.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim r As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim tblName As String = "tblCreditReason"

    If UseMasterDatabase Then tblName = tblName & "Master"
    Using lDb As New DatabaseConnection
      ' i is the expected schema version. For example, a stored version of 0 or a missing table
      ' both trigger a rebuild.
      Dim i As Integer = 1
      'Does the table exist
      Dim or2 As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tblName, lDb.Connection) 'can't do anything until we have a connection
      ' A failed version lookup stops here and is converted to a Boolean reply holding False.
      If Not or2.Success Then Return or2.AsServerObjectReplyContext(False)

      Dim oResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tblName, lDb.Connection) 'can't do anything until we have a connection
      If Not oResult.Success Then Return oResult
      ' Rebuilds when the version differs or the table is absent. Either condition alone is
      ' enough.
      If or2.ReplyObject <> i OrElse Not oResult.ReplyObject Then
        ' Drops only an existing table, because a plain DROP on a missing table raises an error.
        ' Dropping discards all local rows.
        If oResult.ReplyObject Then
          Dim rx As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tblName & "", lDb.Connection)
          If rx.Success = False Then
            r.Success = False
            r.ErrorContext = rx.ErrorContext
            Return r
          End If
        End If
        ' Runs the model's create statements in order and stops at the first statement that fails.
        Dim createScript As List(Of String) = CreditReasonModel.GetCreateSQLite(UseMasterDatabase)
        For Each cmdTxt As String In createScript
          Dim rc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(cmdTxt, lDb.Connection)
          If rc.Success = False Then
            r.Success = False
            r.ErrorContext = rc.ErrorContext
            Return r
          End If
        Next
        ' False tells the caller that the table was freshly created and is now empty.
        r.ReplyObject = False
      End If
    End Using

    Return r

  End Function

  ''' <summary>
  ''' Shared, so it uses only the reader. Guids are stored as text and parsed back here, so
  ''' Guid.Parse throws on malformed text, and the casts throw on DBNull values.
  ''' </summary>
  Shared Function ReadLookup(sdr As SqliteDataReader) As LKCreditReasonModel
    Dim rVal As New LKCreditReasonModel With {
                      .CreditReason = Guid.Parse(CType(sdr("CreditReason"), String)),
                      .CreditReasonDsc = CType(sdr("CreditReasonDsc"), String),
                      .Archive = CType(sdr("Archive"), Boolean)
                  }
    Return rVal
  End Function
  ''' <summary>
  ''' Returns the SELECT with no filter. CreditReasonLookupAsync appends the WHERE and ORDER BY
  ''' clauses.
  ''' </summary>
  Function LookupSQL() As String
    Dim tblName As String = "tblCreditReason"
    If UseMasterDatabase Then tblName = tblName & "Master"
    Return "Select * from " & tblName & ""
  End Function

  ''' <summary>
  ''' Upserts each model: a SELECT checks whether the key exists, then the row is updated or
  ''' inserted. Any failure returns before Commit, so disposing the uncommitted transaction rolls
  ''' back the whole list.
  ''' </summary>
  Public Async Function UpdateCreditReasonListToSyncAsync(RecordInSync As Boolean, CreditReasonModels As List(Of CreditReasonModel)) As Task(Of ServerReplyContext)
    Dim oResult As New ServerReplyContext
    Dim tblName As String = "tblCreditReason"
    If UseMasterDatabase = True Then tblName = "tblCreditReasonMaster"

    Using lDB As New DatabaseConnection
      ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, which takes locks
      ' at first access instead of immediately.
      Using tn As SqliteTransaction = lDB.Connection.BeginTransaction(True)
        ' Despite its name, sdr is the existence-check command, not a reader.
        Using sdr As New SqliteCommand("Select [CreditReason] from " & tblName & " where CreditReason = @CreditReason", lDB.Connection, tn)
          sdr.CommandType = CommandType.Text
          Using cmd As New SqliteCommand("Update " & tblName & " Set [CreditReason] = @CreditReason,[CreditReasonDsc] = @CreditReasonDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CreditReason]= @CreditReason", lDB.Connection, tn)
            cmd.CommandType = CommandType.Text
            Using cmdIns As New SqliteCommand("Insert into " & tblName & "([CreditReason],[CreditReasonDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CreditReason,@CreditReasonDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", lDB.Connection, tn)
              cmdIns.CommandType = CommandType.Text
              Try
                For Each creditItem As CreditReasonModel In CreditReasonModels
                  Dim returning As Boolean = False
                  ' The three commands are reused for each item, so parameters must be cleared
                  ' first or Add would duplicate them.
                  sdr.Parameters.Clear()
                  ' Keys are written as Guid.ToString text, which is the form ReadLookup parses
                  ' and the lookups compare against.
                  sdr.Parameters.AddWithValue("@CreditReason", creditItem.CreditReason.ToString)
                  Try
                    Using rdr As SqliteDataReader = Await sdr.ExecuteReaderAsync
                      ' Any row returned marks the record as existing.
                      Do While rdr.Read()
                        returning = True
                      Loop
                    End Using
                  Catch ex As Exception
                    oResult.Success = False
                    oResult.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    oResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sdr)
                    Return oResult
                  End Try

                  If returning = True Then
                    cmd.Parameters.Clear()
                    Try
                      cmd.Parameters.AddWithValue("@CreditReason", creditItem.CreditReason.ToString)
                      cmd.Parameters.AddWithValue("@CreditReasonDsc", creditItem.CreditReasonDsc)
                      cmd.Parameters.AddWithValue("@Archive", creditItem.Archive)
                      ' Rows confirmed by the server get a null ModifiedDateTime and a fresh
                      ' LastSyncDateTime. Local edits get ModifiedDateTime set to now and keep the
                      ' model's own LastSyncDateTime. Times are stored as local-time text in the
                      ' form yyyy-MM-dd HH:mm:ss.fff.
                      If RecordInSync = True Then
                        cmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                      Else
                        cmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                        cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", creditItem.LastSyncDateTime))
                      End If
                      Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                      oResult.Success = False
                      oResult.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                      oResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                      Return oResult
                    End Try
                  Else
                    Try
                      ' New rows always start with RecordDeleted = 0, which the insert statement
                      ' sets.
                      cmdIns.Parameters.Clear()
                      cmdIns.Parameters.AddWithValue("@CreditReason", creditItem.CreditReason.ToString)
                      cmdIns.Parameters.AddWithValue("@CreditReasonDsc", creditItem.CreditReasonDsc)
                      cmdIns.Parameters.AddWithValue("@Archive", creditItem.Archive)
                      If RecordInSync = True Then
                        cmdIns.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        cmdIns.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                      Else
                        cmdIns.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                        cmdIns.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", creditItem.LastSyncDateTime))
                      End If
                      Await cmdIns.ExecuteNonQueryAsync
                    Catch ex As Exception
                      oResult.Success = False
                      oResult.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                      oResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdIns)
                      Return oResult
                    End Try
                  End If
                Next
              Catch ex As Exception
                ' Catches failures outside the per-command handlers and attaches the connection
                ' string instead of the SQL.
                oResult.Success = False
                oResult.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                oResult.ErrorContext.AdditionalInformation = "Connection String : " & lDB.Connection.ConnectionString
                Return oResult
              End Try
              ' Reached only when every item succeeded.
              tn.Commit()
            End Using
          End Using
        End Using
      End Using
    End Using
    Return oResult
  End Function

  ''' <summary>
  ''' When the record is in sync the row is physically deleted. Otherwise it is only flagged
  ''' RecordDeleted = 1, which hides it from the lookups while keeping it for a later sync.
  ''' </summary>
  Public Async Function DeleteCreditReasonToSyncAsync(RecordInSync As Boolean, CreditReason As Guid) As Task(Of ServerReplyContext)
    Dim oResult As New ServerReplyContext
    Dim tblName As String = "tblCreditReason"
    If UseMasterDatabase = True Then tblName = "tblCreditReasonMaster"

    Using lDB As New DatabaseConnection
      Using tn As SqliteTransaction = lDB.Connection.BeginTransaction(True)
        If RecordInSync = True Then
          Using cmd As New SqliteCommand("Delete from " & tblName & " where [CreditReason] = @CreditReason", lDB.Connection, tn)
            cmd.CommandType = CommandType.Text
            Try
              cmd.Parameters.AddWithValue("@CreditReason", CreditReason.ToString)
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              oResult.Success = False
              oResult.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
              oResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
          End Using
        Else
          Using cmd As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [CreditReason] = @CreditReason", lDB.Connection, tn)
            cmd.CommandType = CommandType.Text
            Try
              cmd.Parameters.AddWithValue("@CreditReason", CreditReason.ToString)
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              oResult.Success = False
              oResult.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
              oResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
          End Using
        End If
        tn.Commit()
      End Using
    End Using
    Return oResult
  End Function

  ''' <summary>
  ''' Applies the same delete-or-flag choice as the single-record version, but to a whole list in
  ''' one statement.
  ''' </summary>
  Public Async Function DeleteCreditReasonListToSyncAsync(RecordInSync As Boolean, syncCreditReasonGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim oResult As New ServerReplyContext
    Dim tblName As String = "tblCreditReason"
    If UseMasterDatabase = True Then tblName = "tblCreditReasonMaster"
    Dim Inclause As String = ""
    ' Builds a quoted, comma-separated key list. For example, two Guids a and b give 'a','b'.
    For Each itm As Guid In syncCreditReasonGuids
      If Inclause <> "" Then Inclause = Inclause & ","
      Inclause = Inclause & "'" & itm.ToString & "'"
    Next
    Using lDB As New DatabaseConnection
      Using tn As SqliteTransaction = lDB.Connection.BeginTransaction(True)
        If RecordInSync = True Then
          Using cmd As New SqliteCommand("Delete from " & tblName & " where [CreditReason] In (" & Inclause & ")", lDB.Connection, tn)
            cmd.CommandType = CommandType.Text
            Try
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              oResult.Success = False
              oResult.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
              oResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
          End Using
        Else
          Using cmd As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [CreditReason] In (" & Inclause & ")", lDB.Connection, tn)
            cmd.CommandType = CommandType.Text
            Try
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              oResult.Success = False
              oResult.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
              oResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
          End Using
        End If
        tn.Commit()
      End Using
    End Using
    Return oResult
  End Function

  ''' <summary>
  ''' Returns non-deleted rows, optionally filtered by Predicate, as an SQL fragment over the table
  ''' columns. The sort comes from GetLookupListSortOrder and falls back to CreditReasonDsc when
  ''' that returns an empty string.
  ''' </summary>
  Public Async Function CreditReasonLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCreditReasonModel))
    Dim oResult As New ServerLKModelListReplyContext(Of LKCreditReasonModel)
    Dim oList As New List(Of LKCreditReasonModel)
    Dim tblName As String = "tblCreditReason"
    If UseMasterDatabase Then tblName = tblName & "Master"

    Dim sqlCmd As String = ""
    Dim ordBy As String = GetLookupListSortOrder()
    If ordBy = "" Then ordBy = "order by " & tblName & ".CreditReasonDsc"

    sqlCmd = LookupSQL()
    If Predicate = "" Then
      sqlCmd = sqlCmd & " where " & tblName & ".RecordDeleted = 0 " & ordBy & ""
    Else
      ' The predicate is wrapped in parentheses so an OR inside it cannot bind around the
      ' RecordDeleted filter. For example, "a or b" becomes "(a or b) and ...RecordDeleted = 0".
      sqlCmd = sqlCmd & " where (" & Predicate & ") and " & tblName & ".RecordDeleted = 0 " & ordBy & ""
    End If
    Using lDb As New DatabaseConnection
      Using cmd As New SqliteCommand(sqlCmd, lDb.Connection)
        Try
          cmd.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
            Do While sdr.Read
              oList.Add(ReadLookup(sdr))
            Loop
          End Using
          ' A query with no matching rows still succeeds, with an empty list.
          oResult.ModelList = oList
          Return oResult
        Catch ex As Exception
          oResult.Success = False
          oResult.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
          oResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
          Return oResult
        End Try
      End Using
    End Using


  End Function
  ''' <summary>
  ''' Model is Nothing, with Success still True, when the key is absent or flagged deleted.
  ''' </summary>
  Public Async Function CreditReasonLookupItemAsync(CreditReason As Guid) As Task(Of ServerLKModelReplyContext(Of LKCreditReasonModel))

    Dim oResult As New ServerLKModelReplyContext(Of LKCreditReasonModel)
    Dim tblName As String = "tblCreditReason"
    If UseMasterDatabase = True Then tblName = tblName & "Master"
    ' The Guid's default string format matches how the keys were written, and the column is
    ' table-qualified to match the lookup SQL.
    Dim aryRec = Await CreditReasonLookupAsync(String.Format(tblName & ".CreditReason = '{0}'", CreditReason))
    If aryRec.Success Then
      oResult.Model = aryRec.ModelList.FirstOrDefault
    Else
      oResult.SetError(aryRec.ErrorContext, "")
    End If
    Return oResult
  End Function

#Region "Web Access"


  ''' <summary>
  ''' Pages the server list with Offset and Take, 10000 by default, and excludes archived records
  ''' unless asked.
  ''' </summary>
  Public Async Function GetCreditReasonModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of CreditReasonModel))
    Dim paramList As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetModelListAsync(Of CreditReasonModel)("CreditReason/GetCreditReasonModelList", paramList).ConfigureAwait(False)
  End Function

  Public Async Function GetCreditReasonModelAsync(CreditReason As Guid) As Task(Of ServerModelReplyContext(Of CreditReasonModel))
    Dim paramList As String = $"CreditReason={CreditReason}"
    Return Await GetModelAsync(Of CreditReasonModel)("CreditReason", paramList).ConfigureAwait(False)
  End Function

  Public Async Function UpdateCreditReasonModelAsync(CreditReasonModel As CreditReasonModel) As Task(Of ServerReplyContext)
    Dim updateReply = Await UpdateModelAsync(Of CreditReasonModel)("CreditReason", CreditReasonModel).ConfigureAwait(False)
    ' Change tracking is reset only after a successful save, so a failed model keeps its changes
    ' for a retry.
    If updateReply.Success Then CreditReasonModel.AcceptAllChanges()
    Return updateReply
  End Function

  Public Async Function UpdateCreditReasonModelListAsync(CreditReasonModels As List(Of CreditReasonModel)) As Task(Of ServerReplyContext)
    Try
      If CreditReasonModels.Count > 0 Then
        ' Sends only added, modified or deleted models, but on success clears change state on
        ' every model in the list. An empty list makes no call and returns a default reply.
        Dim updateReply = Await UpdateModelListAsync(Of CreditReasonModel)("CreditReason", CreditReasonModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()).ConfigureAwait(False)
        If updateReply.Success Then
          For Each model In CreditReasonModels
            model.AcceptAllChanges()
          Next model
        End If
        Return updateReply
      End If
      Return New ServerReplyContext
    Catch ex As Exception
      Return New ServerReplyContext With {
        .Success = False,
        .ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
      }
    End Try
  End Function

  ''' <summary>
  ''' Passes the sync window and split mode straight through to the base-class helper.
  ''' </summary>
  Public Async Function GetCreditReasonToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of CreditReasonModel))
    Return Await GetToSyncAsync(Of CreditReasonModel)("CreditReason", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Wraps the single model in a list so it goes through the same transactional upsert.
  ''' </summary>
  Public Async Function UpdateCreditReasonToSyncAsync(RecordInSync As Boolean, CreditReasonModel As CreditReasonModel) As Task(Of ServerReplyContext)
    Return Await UpdateCreditReasonListToSyncAsync(RecordInSync, New List(Of CreditReasonModel) From {CreditReasonModel})
  End Function

#End Region
End Class
