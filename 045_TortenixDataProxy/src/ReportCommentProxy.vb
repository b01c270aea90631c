' Keeps a local SQLite table of report comments in step with a server and answers lookups from
' that table. Server reads and updates go through the inherited GetListAsync, GetAsync,
' UpdateAsync and GetToSyncAsync helpers, which are given a route and a URL query string. Each
' local method first calls ValidateLocalTable, which creates or rebuilds tblReportComment (or
' tblReportCommentMaster when the master flag is set) and records the name in ValidatedObjectList
' so later calls skip the check. Rows received during sync are upserted by
' UpdateReportCommentListToSyncAsync and removed or flagged by the delete methods. The lookup
' methods read rows with RecordDeleted = 0 into LKReportCommentModel through ReadLookup.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy.ProxyHelper
Imports Microsoft.Data.Sqlite
Imports Tortenix.DataProxy.ServerProxyHelper
Imports Tortenix.DataProxy.LocalDatabase
Imports System.Threading.Tasks

''' <summary>
''' Every local method derives its table name in the same way, appending "Master" when the master
''' flag is True, so both tables share one schema and one set of SQL statements.
''' </summary>
Public Class ReportCommentProxy
    Inherits TortenixBaseProxy

    Sub New()
        MyBase.new
    End Sub
    ''' <summary>
    ''' The key is stored on the base proxy after base construction, so it is set before any request
    ''' is made through the inherited helpers.
    ''' </summary>
    Sub New(APIKey As String)
        MyBase.New()
        MyBase.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table already existed at the expected version. It is False when
    ''' the table was just dropped and/or created, so callers know local data must be reloaded.
    ''' Success is False, with the failing step's error context, when any database step fails.
    ''' </summary>
    Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ThisServerReply as New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblReportComment"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        ' A name already in ValidatedObjectList returns True at once without touching the
        ' database, so the version check runs only until the first success.
        If ValidatedObjectList.Contains(TableName) Then Return ThisServerReply

        ' This is the schema version the code expects. When the number recorded in tblSyncTables
        ' differs, the table is dropped and recreated, and its local rows are lost. Raise it
        ' whenever the CREATE statement below changes.
        Dim TableVersionNo As Integer = 1
        Dim LocalVersionNo = GetLocalObjectVersionNo(TableName)
        ' The version lookup's error is carried into a Boolean reply with ReplyObject False.
        If Not LocalVersionNo.Success Then
            ThisServerReply = LocalVersionNo.asServerObjectReplyContext(Of Boolean)(False)
            Return ThisServerReply
        End If
        Dim TableExists = LocalDatabase.TableExists(TableName)
        ' A failed existence check returns that reply as it is, before any schema work is done.
        If Not TableExists.Success Then Return TableExists
        ' A rebuild happens on a version mismatch or a missing table. For example, a stored
        ' version of 1 with the table present skips straight to the cache step and returns True.
        If LocalVersionNo.ReplyObject <> TableVersionNo OrElse Not TableExists.ReplyObject Then
            If TableExists.ReplyObject Then
                ' The existing table is dropped before it is recreated, which discards every local
                ' row.
                Dim DropTableReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                If Not DropTableReply.Success Then
                    ThisServerReply.Success = False
                    ThisServerReply.ErrorContext = DropTableReply.ErrorContext
                    Return ThisServerReply
                End If
            End If
            ' ReportComment and ReportCommentCategory hold GUIDs as text. The primary key means
            ' each comment GUID appears at most once, which the upsert and lookup-by-id code
            ' relies on.
            Dim sb As New Text.StringBuilder
            sb.AppendLine("CREATE TABLE " & TableName & "(")
            sb.AppendLine("  [ReportComment] [text]  Not NULL Primary Key, ")
            sb.AppendLine("  [ReportCommentCategory] [text]  Not NULL, ")
            sb.AppendLine("  [CommentText] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [Archive] [bit]  Not NULL, ")
            sb.AppendLine("  [Position] [smallint]  Not NULL, ")
            sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim CreateTableReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If Not CreateTableReply.Success Then
                ThisServerReply.Success = False
                ThisServerReply.ErrorContext = CreateTableReply.ErrorContext
                Return ThisServerReply
            End If
            'Create foregin key indexes
            sb = New Text.StringBuilder
            ' The index on the category column serves the category filter used by
            ' ReportCommentLookupByReportCommentCategoryAsync.
            sb.AppendLine("CREATE INDEX " & TableName & "_ReportCommentCategory On " & TableName & " (ReportCommentCategory)")
            CreateTableReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If Not CreateTableReply.Success Then
                ThisServerReply.Success = False
                ThisServerReply.ErrorContext = CreateTableReply.ErrorContext
                Return ThisServerReply
            End If
            ' A version of -1 is handled as "no row in tblSyncTables yet", so a row is inserted.
            ' Any other value means a row exists and its version is updated to TableVersionNo.
            If LocalVersionNo.ReplyObject = -1 Then
                CreateTableReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                If Not CreateTableReply.Success Then
                    ThisServerReply.Success = False
                    ThisServerReply.ErrorContext = CreateTableReply.ErrorContext
                    Return ThisServerReply
                End If
            Else
                CreateTableReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableVersionNo & " where TableName = '" & TableName & "'")
                If Not CreateTableReply.Success Then
                    ThisServerReply.Success = False
                    ThisServerReply.ErrorContext = CreateTableReply.ErrorContext
                    Return ThisServerReply
                End If
            End If
            ' False tells callers such as GetReportCommentToSyncAsync that the table is empty or
            ' new.
            ThisServerReply.ReplyObject = False 'Object Dropped Or Create - Set to false to force reload
        End If
        ' The name is added only after every step has succeeded. Each failure returns earlier, so
        ' the next call tries again.
        ValidatedObjectList.Add(TableName & "")
        Return ThisServerReply
    End Function 'ValidateLocalTable()

    ''' <summary>
    ''' Maps the reader's current row to a lookup model. The two GUID columns are stored as text and
    ''' go through Guid.Parse, so a malformed value throws a FormatException. The other fields are
    ''' assigned from the reader's Object values by implicit conversion.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportCommentModel
        Dim lookupModel As New LKReportCommentModel With {
            .ReportComment = Guid.Parse(sdr("ReportComment")),
            .ReportCommentCategory = Guid.Parse(sdr("ReportCommentCategory")),
            .CommentText = sdr("CommentText"),
            .Archive = sdr("Archive"),
            .Position = sdr("Position")
        }
        Return lookupModel
    End Function

  ''' <summary>
  ''' Returns only the SELECT and FROM part. Every caller appends its own where clause and sort
  ''' order.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim sql As String = "tblReportComment"
    If UseMasterDatabase = True Then sql = sql & "Master"
    Return "Select * from " & sql & ""
  End Function


  'Get a list of ReportCommentModels
  Public Async Function GetReportCommentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportCommentModel))
    ' Booleans format as True or False in the query string. Offset and Take page the server's
    ' list.
    Dim urlParameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Dim ThisServerReply as ServerModelListReplyContext(Of ReportCommentModel) = Await GetListAsync(Of ReportCommentModel)("ReportComment/GetReportCommentListAsync", urlParameters, UseMaster).ConfigureAwait(false)
    Return ThisServerReply
  End Function 'GetReportCommentList 

  'Gets a ReportCommentModel
  Public Async Function GetReportCommentAsync(ReportComment As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ReportCommentModel))
    Dim urlParameters As String = String.Format("ReportComment={0}", ReportComment)
    ' The single-item request uses the bare "ReportComment" route, with the GUID in its default
    ' hyphenated form.
    Dim ThisServerReply as ServerModelReplyContext(Of ReportCommentModel) = Await GetAsync(Of ReportCommentModel)("ReportComment", urlParameters, UseMaster).ConfigureAwait(False)
    Return ThisServerReply
  End Function 'GetReportComment 

  'Get a list of ReportCommentModels
  Public Async Function GetReportCommentByReportCommentCategoryAsync(ReportCommentCategory As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportCommentModel))
    Dim urlParameters As String = String.Format("ReportCommentCategory={0}", ReportCommentCategory)
    Dim ThisServerReply as ServerModelListReplyContext(Of ReportCommentModel) = Await GetListAsync(Of ReportCommentModel)("ReportComment/GetReportCommentByReportCommentCategoryAsync", urlParameters, UseMaster).ConfigureAwait(False)
    Return ThisServerReply
  End Function 'GetReportCommentByReportCommentCategory 

  Public Async Function UpdateReportCommentAsync(ReportCommentModel As ReportCommentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim ThisServerReply as ServerReplyContext = Await UpdateAsync("ReportComment", ReportCommentModel, UseMaster).ConfigureAwait(False)
    ' Changes are accepted only when the server reports success, so after a failed update the
    ' model keeps its pending changes for a retry.
    If ThisServerReply.Success Then ReportCommentModel.AcceptAllChanges()
    Return ThisServerReply
  End Function 'Update 


  'Get a List of ReportCommentsModels needing to be Synchronized with the server
  Public Async Function GetReportCommentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncReportCommentModel))
    'Make sure local database is structured correctly
    Dim TableExists = ValidateLocalTable(UseMasterDatabase)
    ' TableExists.ReplyObject is passed on to GetToSyncAsync, so the helper learns whether the
    ' local table was already current (True) or was just rebuilt (False).
    If TableExists.Success Then
      Return Await GetToSyncAsync(Of syncReportCommentModel)("ReportComment",TableExists.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(false)
    Else
      ' An error reply is built from the validation failure, with an empty second argument.
      Dim tmpReply As New ServerLKModelListReplyContext(Of syncReportCommentModel)
      tmpReply.SetError(TableExists.ErrorContext, "")
      Return tmpReply
    End If
  End Function

  'Marks a ReportCommentModel as Sychronized with client
  Public Async Function UpdateReportCommentToSyncAsync(RecordInSync As Boolean, syncReportCommentModel As syncReportCommentModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list so that both entry points share one upsert path.
    Return Await UpdateReportCommentListToSyncAsync(RecordInSync, New List(Of syncReportCommentModel) From {syncReportCommentModel}, UseMasterDatabase)
  End Function 'UpdateReportCommentToSync()

  'Marks a List of ReportCommentModel as Synchronized with the client
  Public Async Function UpdateReportCommentListToSyncAsync(RecordInSync As Boolean, syncReportCommentModels As List(Of syncReportCommentModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    'Make sure local database is structured correctly
    Dim validatedLocalTable = ValidateLocalTable(UseMasterDatabase)
    ' A failed table validation stops the method before any command is built.
    If Not validatedLocalTable.Success Then Return validatedLocalTable.ToServerReplyContext
    Dim TableName As String = "tblReportComment"
    If UseMasterDatabase = True Then TableName = TableName & "Master"
    'Create the commands to execute
    Dim CheckForDataCommand As New SqliteCommand("Select [ReportComment] from " & TableName & " where ReportComment = @ReportComment", LocalDatabaseConnection)
    CheckForDataCommand.CommandType = CommandType.Text
    Dim UpdateDataCommand As New SqliteCommand("Update " & TableName & " Set [ReportComment] = @ReportComment,[ReportCommentCategory] = @ReportCommentCategory,[CommentText] = @CommentText,[Archive] = @Archive,[Position] = @Position,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportComment]= @ReportComment", LocalDatabaseConnection)
    UpdateDataCommand.CommandType = CommandType.Text
    Dim InsertDataCommand = New SqliteCommand("Insert into " & TableName & "([ReportComment],[ReportCommentCategory],[CommentText],[Archive],[Position],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportComment,@ReportCommentCategory,@CommentText,@Archive,@Position,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabaseConnection)
    InsertDataCommand.CommandType = CommandType.Text
    Dim tmpReply = New ServerReplyContext
    'Loop through each model in list. Check to see if it exists and then add or update the data
    Try
      For Each ReportComment In syncReportCommentModels
        Dim ExecuteCommand As Boolean = False
        ' For a newly created database the existence query is skipped and every model is inserted.
        If LocalDatabase.IsNewDatabase Then 'If Database is new, no need to check if there. Just add
          ExecuteCommand = False
        Else
          CheckForDataCommand.Parameters.Clear()
          CheckForDataCommand.Parameters.AddWithValue("@ReportComment", ReportComment.ReportComment.ToString)
          ' The flag turns True when the query returns any row. That selects an UPDATE for an
          ' existing GUID and an INSERT otherwise.
          Using sdr As SqliteDataReader = Await CheckForDataCommand.ExecuteReaderAsync()
            Do While sdr.Read()
              ExecuteCommand = True
            Loop
          End Using
        End If
        If ExecuteCommand Then
          ' The UPDATE leaves RecordDeleted as it is, so a row that was flagged as deleted stays
          ' flagged after it is refreshed.
          UpdateDataCommand.Parameters.Clear()
          UpdateDataCommand.Parameters.AddWithValue("@ReportComment", ReportComment.ReportComment.ToString)
          UpdateDataCommand.Parameters.AddWithValue("@ReportCommentCategory", ReportComment.ReportCommentCategory.ToString)
          UpdateDataCommand.Parameters.AddWithValue("@CommentText", ReportComment.CommentText)
          UpdateDataCommand.Parameters.AddWithValue("@Archive", ReportComment.Archive)
          UpdateDataCommand.Parameters.AddWithValue("@Position", ReportComment.Position)
          ' In-sync data clears ModifiedDateTime and stamps LastSyncDateTime with the current
          ' time. Otherwise ModifiedDateTime is stamped, which marks the row as changed on the
          ' device, and the model's own LastSyncDateTime is kept. Times are stored to the minute,
          ' so 14:05:59 is saved as 14:05.
          If RecordInSync Then
            UpdateDataCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
            UpdateDataCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now()))
          Else
            UpdateDataCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now())) 'This has to be dateModified. This gets called if the record is new on the device and needs to be added to the server.
            UpdateDataCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", ReportComment.LastSyncDateTime))
          End If
          Await UpdateDataCommand.ExecuteNonQueryAsync
        Else
          ' The INSERT hard-codes RecordDeleted to 0, so newly added rows are always visible to
          ' the lookup queries.
          InsertDataCommand.Parameters.Clear()
          InsertDataCommand.Parameters.AddWithValue("@ReportComment", ReportComment.ReportComment.ToString)
          InsertDataCommand.Parameters.AddWithValue("@ReportCommentCategory", ReportComment.ReportCommentCategory.ToString)
          InsertDataCommand.Parameters.AddWithValue("@CommentText", ReportComment.CommentText)
          InsertDataCommand.Parameters.AddWithValue("@Archive", ReportComment.Archive)
          InsertDataCommand.Parameters.AddWithValue("@Position", ReportComment.Position)
          ' The timestamps follow the same rule as the update branch: an in-sync record gets a
          ' null ModifiedDateTime and the current sync time, while a local change gets the current
          ' time as ModifiedDateTime.
          If RecordInSync Then
            InsertDataCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
            InsertDataCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now())) 'Set the Sync time to ensure that the record is pulled back down on the next sync.
          Else
            InsertDataCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now()))
            InsertDataCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", ReportComment.LastSyncDateTime))
          End If
          Await InsertDataCommand.ExecuteNonQueryAsync
        End If
      Next
    Catch ex As Exception
      tmpReply.Success = False
      tmpReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      ' The connection string is attached to the error, since the failing command is not known
      ' here.
      tmpReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabaseConnection.ConnectionString
    Finally
      ' Finally disposes all three commands whether the loop completed or threw.
      CheckForDataCommand.Dispose()
      UpdateDataCommand.Dispose()
      InsertDataCommand.Dispose()
    End Try
    Return tmpReply
  End Function 'UpdateReportCommentListToSync()

  'Set the flag to remove the ReportCommentModel from the local database
  Public Async Function DeleteReportCommentToSyncAsync(RecordInSync As Boolean, ReportComment As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    'Make sure table exists in local database
    Dim validatedLocalTable = ValidateLocalTable(UseMasterDatabase)
    If Not validatedLocalTable.Success Then Return validatedLocalTable.ToServerReplyContext
    Dim TableName As String = "tblReportComment"
    If UseMasterDatabase = True Then TableName = TableName & "Master"
    Dim tmpReply = New ServerReplyContext
    ' For in-sync records the row is physically deleted. Otherwise only RecordDeleted is set to 1,
    ' so the row stays in the table but the lookup queries, which filter on RecordDeleted = 0, no
    ' longer return it.
    If RecordInSync Then
      Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [ReportComment] = @ReportComment", LocalDatabaseConnection)
        DeleteCommand.CommandType = CommandType.Text
        Try
          ' The GUID is passed as a parameter in the same text form the upsert stores, so the
          ' comparison matches the stored key.
          DeleteCommand.Parameters.AddWithValue("@ReportComment", ReportComment.ToString)
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          tmpReply.Success = False
          tmpReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ' The failing command is documented into the error's AdditionalInformation so the
          ' statement and its parameter can be inspected.
          tmpReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    Else
      ' The soft-delete UPDATE matches the same key and changes only the flag.
      Using DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportComment] = @ReportComment", LocalDatabaseConnection)
        DeleteCommand.CommandType = CommandType.Text
        Try
          DeleteCommand.Parameters.AddWithValue("@ReportComment", ReportComment.ToString)
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          tmpReply.Success = False
          tmpReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          tmpReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    End If
    Return tmpReply
  End Function 'DeleteReportCommentToSync()

  'Set the flag to remove a List of ReportCommentModel from the local database
  Public Async Function DeleteReportCommentListToSyncAsync(RecordInSync As Boolean, syncReportCommentGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    'Make sure table exists in local database
    Dim validatedLocalTable = ValidateLocalTable(UseMasterDatabase)
    If Not validatedLocalTable.Success Then Return validatedLocalTable.ToServerReplyContext
    Dim TableName As String = "tblReportComment"
    If UseMasterDatabase = True Then TableName = TableName & "Master"
    'Create list of ids in a string to be used in the Delete SQL Statement
    Dim GuidList As String = ""
    For Each syncReportCommentGuid In syncReportCommentGuids
      If GuidList <> "" Then GuidList = GuidList & ","
      GuidList = GuidList & "'" & syncReportCommentGuid.ToString & "'"
    Next
    Dim tmpReply = New ServerReplyContext
    ' The RecordInSync choice between hard delete and soft flag is the same as in
    ' DeleteReportCommentToSyncAsync, applied to all listed GUIDs in one statement.
    If RecordInSync Then
      Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [ReportComment] In (" & GuidList & ")", LocalDatabaseConnection)
        DeleteCommand.CommandType = CommandType.Text
        Try
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          tmpReply.Success = False
          tmpReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          tmpReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    Else
      ' The GUIDs are built into the statement text here rather than passed as parameters, so the
      ' command carries no parameters.
      Using DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportComment] In (" & GuidList & ")", LocalDatabaseConnection)
        DeleteCommand.CommandType = CommandType.Text
        Try
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          tmpReply.Success = False
          tmpReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          tmpReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    End If
    Return tmpReply
  End Function 'DeleteReportCommentListToSync()

  'Get a list of ReportCommentlookup object from the local database
  Public Async Function ReportCommentLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKReportCommentModel))
    ' The table name is derived before the validation result is checked, but it is used only
    ' inside the success branch.
    Dim tmpReply As New ServerLKModelListReplyContext(Of LKReportCommentModel)
    Dim validatedLocalTable = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblReportComment"
    If UseMasterDatabase = True Then TableName = TableName & "Master"
    If validatedLocalTable.Success Then
      Dim SQLPredicate As String = ""
      ' A sort clause supplied by GetLookupListSortOrder replaces the default. An empty string
      ' falls back to ordering by category, qualified with the table name.
      Dim LookupListSortOrder = GetLookupListSortOrder()
      If LookupListSortOrder = "" Then LookupListSortOrder = "order by " & TableName & ".ReportCommentCategory"
      SQLPredicate = LookupSQL(UseMasterDatabase)
      ' The caller's predicate is a raw SQL fragment. It is wrapped in parentheses so that an OR
      ' inside it cannot bypass the deleted-row filter. For example, "Archive = 0" becomes "Select
      ' * from tblReportComment where (Archive = 0) and tblReportComment.RecordDeleted = 0 order
      ' by tblReportComment.ReportCommentCategory".
      If Predicate = "" Then
        SQLPredicate = SQLPredicate & " where " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
      Else
        SQLPredicate = SQLPredicate & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
      End If
      Using ReportCommentCommand As New SqliteCommand(SQLPredicate, LocalDatabaseConnection)
        Try
          ReportCommentCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await ReportCommentCommand.ExecuteReaderAsync
            Do While sdr.Read()
              ' Every matching row is added in query order. No match leaves ModelList as
              ' constructed.
              tmpReply.ModelList.Add(ReadLookup(sdr))
            Loop
          End Using
        Catch ex As Exception
          tmpReply.Success = False
          tmpReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          tmpReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(ReportCommentCommand)
        End Try
      End Using
    Else
      ' A validation failure returns an error reply without running any query.
      tmpReply.Success = False
      tmpReply.ErrorContext = validatedLocalTable.ErrorContext
    End If
    Return tmpReply
  End Function 'GetReportCommentLookupList

  'Get a ReportCommentlookup object from the local database
  Public Async Function ReportCommentLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKReportCommentModel))
    Dim validatedLocalTable = ValidateLocalTable(UseMasterDatabase)
    ' A failed validation returns an error reply, and Model is never set.
    If Not validatedLocalTable.Success Then
      Dim tmpError As New ServerLKModelReplyContext(Of LKReportCommentModel)
      tmpError.Success = False
      tmpError.ErrorContext = validatedLocalTable.ErrorContext
      Return tmpError
    End If
    Dim TableName As String = "tblReportComment"
    If UseMasterDatabase = True Then TableName = TableName & "Master"
    Dim tmpReturn As New ServerLKModelReplyContext(Of LKReportCommentModel)
    ' The ID is formatted into a quoted literal in its default hyphenated form, which is the same
    ' form the upsert stores.
    Using ReportCommentCommand As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ReportComment = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabaseConnection)
      Try
        ReportCommentCommand.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await ReportCommentCommand.ExecuteReaderAsync
          ' The primary key allows at most one matching row. When nothing matches, or the row is
          ' flagged as deleted, Model keeps the value the reply was constructed with.
          Do While sdr.Read()
            tmpReturn.Model = ReadLookup(sdr)
          Loop
        End Using
      Catch ex As Exception
        tmpReturn.Success = False
        tmpReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        tmpReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(ReportCommentCommand)
      End Try
      ' Returning inside the Using still disposes the command. The reply is returned even after an
      ' exception, with Success set to False.
      Return tmpReturn
    End Using
  End Function 'GetReportCommentLookup

  'Get a list of ReportCommentlookup object from the local database
  Public Async Function ReportCommentLookupByReportCommentCategoryAsync(ReportCommentCategory As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKReportCommentModel))
    Dim tmpReply As New ServerModelListReplyContext(Of LKReportCommentModel)
    Dim validatedLocalTable = ValidateLocalTable(UseMasterDatabase)
    If Not validatedLocalTable.Success Then
      tmpReply.Success = False
      tmpReply.ErrorContext = validatedLocalTable.ErrorContext
      Return tmpReply
    End If
    Dim TableName As String = "tblReportComment"
    If UseMasterDatabase = True Then TableName = TableName & "Master"
    Dim SQLPredicate As String = ""
    Dim LookupListSortOrder = GetLookupListSortOrder()
    ' The default sort here is unqualified, unlike ReportCommentLookupAsync, because only one
    ' table is queried.
    If LookupListSortOrder = "" Then LookupListSortOrder = "order by ReportCommentCategory"
    SQLPredicate = LookupSQL(UseMasterDatabase)
    ' {0} is a String.Format placeholder filled with the category GUID on the next line. The sort
    ' clause is already concatenated in before formatting.
    SQLPredicate = SQLPredicate & " where ReportCommentCategory = '{0}' and " & TableName & ".RecordDeleted=0 " & LookupListSortOrder
    Using ReportCommentCommand As New SqliteCommand(String.Format(SQLPredicate, ReportCommentCategory), LocalDatabaseConnection)
      Try
        ReportCommentCommand.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await ReportCommentCommand.ExecuteReaderAsync
          Do While sdr.Read()
            ' Rows are mapped through ReadLookup in the chosen sort order. No match returns an
            ' empty list with no error set.
            tmpReply.ModelList.Add(ReadLookup(sdr))
          Loop
        End Using
      Catch ex As Exception
        tmpReply.Success = False
        tmpReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        tmpReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(ReportCommentCommand)
      End Try
      Return tmpReply
    End Using
  End Function 'GetReportCommentByReportCommentCategory

  End Class
