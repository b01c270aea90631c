' Keeps a local SQLite table of leave reasons and also forwards leave-reason reads and updates to
' the remote service through inherited helpers. The UseMaster flag switches every local operation
' to a parallel table whose name ends in "Master". ValidateLocalTable runs first in each method
' that reads or writes the local table, apart from the row reader and the SQL builder; it rebuilds
' the table when the version recorded in tblSyncTables differs from the one required. It also
' reports whether the table was already present, which GetLeaveReasonToSyncAsync passes on. The
' sync methods upsert rows, or delete them outright or by flag, and the lookup methods return rows
' not flagged deleted.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text
Imports System.Threading.Tasks

Public Class LeaveReasonProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Sets nothing here, so APIKey keeps whatever value the base class gives it.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Stores the key in the inherited APIKey property; no other setup happens in this constructor.
  ''' </summary>
  Public Sub New(APIKey As String)
    Me.APIKey = APIKey
  End Sub


  ''' <summary>
  ''' ReplyObject is True when the table was already valid or was validated earlier in this session,
  ''' and False when this call created or rebuilt it, so the local copy is empty. For example, a
  ''' version lookup of -1 with no table leads to create, insert of (tblLeaveReason,1) and a reply
  ''' of False. Any failed step returns Success False with the step's ErrorContext.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

    ' Starts as True and is set to False only after a successful rebuild, so an already valid
    ' table reports True.
    Dim retVal As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

    Dim TableName As String = "tblLeaveReason"
    ' The same Master suffix rule is repeated in every method below; all of them must build the
    ' same name or they would act on different tables.
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If


    ' ValidatedObjectList lets later calls in the session skip the version and existence queries
    ' and return True at once.
    If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then

      ' When columns change, raise this value to force a drop and rebuild, which discards local
      ' rows. The tblSyncTables statements below write the literal 1, and that value has to match
      ' this one or the mismatch repeats on every new session.
      Dim RequiredVersionNo As Integer = 1
      Dim CurrentVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
      If Not CurrentVersionNo.Success Then
        ' The version lookup failed, so its error is copied into a Boolean reply whose value is
        ' False.
        Return CurrentVersionNo.asServerObjectReplyContext(Of Boolean)(False)
      End If

      Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)

      If Not TableExists.Success Then
        ' TableExists is already a Boolean reply, so it is returned unchanged with its error.
        Return TableExists
      End If

      ' The table is rebuilt either when the recorded version differs or when the table is missing
      ' even though the version matches.
      If CurrentVersionNo.ReplyObject <> RequiredVersionNo OrElse
        Not TableExists.ReplyObject Then


        ' The drop runs only when the table exists, since dropping a missing table would raise an
        ' error.
        If TableExists.ReplyObject Then
          Dim DropScript As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
          If Not DropScript.Success Then
            retVal.Success = False
            retVal.ErrorContext = DropScript.ErrorContext
            Return retVal
          End If

        End If

        ' SQLite applies type affinity, so bracketed type names such as nvarchar, bit and boolean
        ' are accepted as written; LeaveReason holds the GUID as text and is the primary key.
        Dim CreateTableScript As New StringBuilder
        CreateTableScript.AppendLine("CREATE TABLE " & TableName & "(")
        CreateTableScript.AppendLine("  [LeaveReason] [text]  Not NULL Primary Key, ")
        CreateTableScript.AppendLine("  [LeaveReasonDsc] [nvarchar]  Not NULL, ")
        CreateTableScript.AppendLine("  [Archive] [bit]  Not NULL, ")
        CreateTableScript.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        CreateTableScript.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        CreateTableScript.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim CreateScript As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(CreateTableScript.ToString)
        If Not CreateScript.Success Then
          retVal.Success = False
          retVal.ErrorContext = CreateScript.ErrorContext
          Return retVal
        End If

        ' A version of -1 is taken to mean that tblSyncTables has no row for this table yet, so
        ' one is inserted; otherwise the existing row is updated.
        If CurrentVersionNo.ReplyObject = -1 Then

          CreateScript = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
          If Not CreateScript.Success Then
            retVal.Success = False
            retVal.ErrorContext = CreateScript.ErrorContext
            Return retVal
          End If
        Else
          CreateScript = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
          If Not CreateScript.Success Then
            retVal.Success = False
            retVal.ErrorContext = CreateScript.ErrorContext
            Return retVal
          End If
        End If
        ' Tells callers the table is freshly created and holds no rows.
        retVal.ReplyObject = False

      End If
      ' Only the success path reaches this point, because each failure returns earlier; a table
      ' that failed validation is therefore checked again on the next call.
      LocalDatabase.ValidatedObjectList.Add(TableName)
    End If
    Return retVal
  End Function


  ''' <summary>
  ''' Maps one reader row to a lookup model. Guid.Parse throws if the stored text is not a GUID; the
  ''' lookup methods catch that and report the failure.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKLeaveReasonModel

    ' The three columns read here are all declared NOT NULL in the create script, so the casts do
    ' not meet DBNull on rows written by this class.
    Dim retval As New LKLeaveReasonModel With {.LeaveReason = Guid.Parse(CType(sdr("LeaveReason"), String)),
                                               .LeaveReasonDsc = CType(sdr("LeaveReasonDsc"), String),
                                               .Archive = CType(sdr("Archive"), Boolean)}

    Return retval

  End Function
  ''' <summary>
  ''' Returns an unfiltered select; the lookup methods append their where and order clauses, which
  ''' qualify columns with the same table name.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim TableName As String = "tblLeaveReason"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

    Return "Select * from " & TableName


  End Function


  Public Async Function GetLeaveReasonListAsync(IncludeArchive As Boolean,
                                                Offset As Integer,
                                                Take As Integer,
                                                Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of LeaveReasonModel))

    ' Booleans interpolate as True or False, giving, for example,
    ' "IncludeArchive=False&Offset=0&Take=50".
    Dim Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

    ' ConfigureAwait(False) lets the continuation run without returning to the caller's
    ' synchronization context.
    Dim ReturnVal = Await GetListAsync(Of LeaveReasonModel)("LeaveReason/GetLeaveReasonListAsync", Params, UseMaster).ConfigureAwait(False)

    Return ReturnVal

  End Function
  Public Async Function GetLeaveReasonAsync(LeaveReason As Guid,
                                            Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of LeaveReasonModel))


    ' Guid interpolation uses the default hyphenated 32-digit hex form.
    Dim Params As String = $"LeaveReason={LeaveReason}"

    Dim ReturnVal = Await GetAsync(Of LeaveReasonModel)("LeaveReason",
                                                        Params,
                                                        UseMaster).ConfigureAwait(False)

    Return ReturnVal

  End Function

  Public Async Function UpdateLeaveReasonAsync(LeaveReasonModel As LeaveReasonModel,
                                                  Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

    ' The whole model is sent to the inherited UpdateAsync under the "LeaveReason" route.
    Dim ReturnVal As ServerReplyContext = Await UpdateAsync("LeaveReason",
                                                               LeaveReasonModel,
                                                               UseMaster).ConfigureAwait(False)

    If ReturnVal.Success Then
      ' Change tracking is cleared only after the server accepts the update, so a failed call
      ' leaves the model's pending changes in place for a retry.
      LeaveReasonModel.AcceptAllChanges()
    End If

    Return ReturnVal

  End Function
  Public Async Function GetLeaveReasonToSyncAsync(LastSyncDateTime As Date,
                                                 Offset As Integer,
                                                 Take As Integer,
                                                 Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncLeaveReasonModel))

    Dim ReturnVal As ServerLKModelListReplyContext(Of syncLeaveReasonModel)

    ' Validation must run before fetching, because its ReplyObject, False for a just-created
    ' table, is forwarded to GetToSyncAsync.
    Dim ValidTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

    If ValidTable.Success Then

      ReturnVal = Await GetToSyncAsync(Of syncLeaveReasonModel)("LeaveReason",
                                                               ValidTable.ReplyObject,
                                                               LastSyncDateTime,
                                                               Offset,
                                                               Take,
                                                               UseMasterDatabase).ConfigureAwait(False)

    Else
      ' On validation failure an empty list reply is built and given the validation error, with no
      ' server call made.
      ReturnVal = New ServerLKModelListReplyContext(Of syncLeaveReasonModel)
      ReturnVal.SetError(ValidTable.ErrorContext, "")

    End If

    Return ReturnVal

  End Function

  Public Async Function UpdateLeaveReasonToSyncAsync(RecordInSync As Boolean,
                                                     syncLeaveReasonModel As syncLeaveReasonModel,
                                                     Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim ReturnVal As ServerReplyContext

    ' A single model is wrapped in a one-item list so both entry points share the same upsert
    ' code.
    Dim SyncLeaveReasonModels As New List(Of syncLeaveReasonModel)
    SyncLeaveReasonModels.Add(syncLeaveReasonModel)
    ReturnVal = Await UpdateLeaveReasonListToSyncAsync(RecordInSync,
                                                       SyncLeaveReasonModels,
                                                       UseMasterDatabase)
    Return ReturnVal

  End Function

  ''' <summary>
  ''' Upserts each model: an existence check by key, then an update or an insert. With RecordInSync
  ''' True the row gets ModifiedDateTime NULL and LastSyncDateTime set to now; otherwise
  ''' ModifiedDateTime is set to now and LastSyncDateTime keeps the model's value. Times are local
  ''' and formatted to the minute as year-month-day hour:minute. There is no transaction, so rows
  ''' written before a failure stay written.
  ''' </summary>
  Public Async Function UpdateLeaveReasonListToSyncAsync(RecordInSync As Boolean,
                                                         syncLeaveReasonModels As List(Of syncLeaveReasonModel),
                                                         Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim ReturnVal As New ServerReplyContext

    Dim ValidTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

    If ValidTable.Success Then
      Dim TableName As String = "tblLeaveReason"
      If UseMasterDatabase Then
        TableName = TableName & "Master"
      End If
      ' The three commands are built once, reused for every item with their parameters cleared
      ' each time, and disposed in the Finally block.
      Dim SelectCommand As New SqliteCommand("Select [LeaveReason] from " & TableName & " where LeaveReason = @LeaveReason",
                                           LocalDatabase.LocalDatabaseConnection)
      SelectCommand.CommandType = CommandType.Text

      ' The update does not touch RecordDeleted, so a row flagged deleted stays hidden from
      ' lookups after an update.
      Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set [LeaveReason] = @LeaveReason," &
                                               "[LeaveReasonDsc] = @LeaveReasonDsc," &
                                               "[Archive] = @Archive," &
                                               "[ModifiedDateTime] = @ModifiedDateTime, " &
                                               "[LastSyncDateTime] = @LastSyncDateTime " &
                                             "Where  [LeaveReason]= @LeaveReason",
                                             LocalDatabase.LocalDatabaseConnection)

      UpdateCommand.CommandType = CommandType.Text

      ' New rows get RecordDeleted 0, which makes them visible to the lookup methods.
      Dim InsertCommand As New SqliteCommand("Insert into " & TableName &
                                               "([LeaveReason],[LeaveReasonDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " &
                                               "values (@LeaveReason,@LeaveReasonDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)",
                                             LocalDatabase.LocalDatabaseConnection)
      InsertCommand.CommandType = CommandType.Text

      ReturnVal = New ServerReplyContext
      Try

        For Each syncLeaveReasonModel In syncLeaveReasonModels

          Dim RecordExists As Boolean = False

          ' When the database is new, the existence query is skipped and every item is inserted.
          If Not LocalDatabase.IsNewDatabase Then

            SelectCommand.Parameters.Clear()
            SelectCommand.Parameters.AddWithValue("@LeaveReason", syncLeaveReasonModel.LeaveReason.ToString)

            Try
              Using sdr As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync
                ' LeaveReason is the primary key, so the reader yields at most one row.
                While sdr.Read
                  RecordExists = True
                End While
              End Using
            Catch ex As Exception
              ReturnVal.Success = False
              ReturnVal.ErrorContext = GetErrorContext(ex,
                                                       System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ReturnVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SelectCommand)

              ' A failed existence check ends the whole call; later items are not processed.
              Return ReturnVal

            End Try

          Else
            RecordExists = False

          End If

          If RecordExists Then

            UpdateCommand.Parameters.Clear()

            Try

              UpdateCommand.Parameters.AddWithValue("@LeaveReason", syncLeaveReasonModel.LeaveReason.ToString)
              UpdateCommand.Parameters.AddWithValue("@LeaveReasonDsc", syncLeaveReasonModel.LeaveReasonDsc)
              UpdateCommand.Parameters.AddWithValue("@Archive", syncLeaveReasonModel.Archive)
              ' The timestamp choice below decides whether the row counts as in sync or as locally
              ' modified; the insert branch repeats the same rule.
              If RecordInSync Then
                UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              Else
                UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncLeaveReasonModel.LastSyncDateTime))
              End If


              Await UpdateCommand.ExecuteNonQueryAsync
            Catch ex As Exception

              ReturnVal.Success = False
              ReturnVal.ErrorContext = GetErrorContext(ex,
                                                       System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ReturnVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)

              ' A failed update also ends the call at once with the command text attached.
              Return ReturnVal

            End Try

          Else

            Try

              InsertCommand.Parameters.Clear()
              InsertCommand.Parameters.AddWithValue("@LeaveReason", syncLeaveReasonModel.LeaveReason.ToString)
              InsertCommand.Parameters.AddWithValue("@LeaveReasonDsc", syncLeaveReasonModel.LeaveReasonDsc)
              InsertCommand.Parameters.AddWithValue("@Archive", syncLeaveReasonModel.Archive)
              If RecordInSync Then
                InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              Else
                InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncLeaveReasonModel.LastSyncDateTime))
              End If


              Await InsertCommand.ExecuteNonQueryAsync
            Catch ex As Exception

              ReturnVal.Success = False
              ReturnVal.ErrorContext = GetErrorContext(ex,
                                                       System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ReturnVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCommand)

              ' A failed insert leaves the loop rather than returning; the reply is still marked
              ' failed and is returned after the Finally block disposes the commands.
              Exit For

            End Try

          End If

        Next
      Catch ex As Exception

        ' Catches errors raised outside the inner Try blocks and records the connection string
        ' instead of a command.
        ReturnVal.Success = False
        ReturnVal.ErrorContext = GetErrorContext(ex,
                                                 System.Reflection.MethodBase.GetCurrentMethod.ToString)
        ReturnVal.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
      Finally
        SelectCommand.Dispose()
        UpdateCommand.Dispose()
        InsertCommand.Dispose()
      End Try
    Else
      ' Validation failure is converted to a plain reply carrying its error.
      ReturnVal = ValidTable.ToServerReplyContext

    End If


    Return ReturnVal

  End Function

  ''' <summary>
  ''' With RecordInSync True the row is removed; otherwise RecordDeleted is set to 1, which keeps
  ''' the row but hides it from the lookups that filter on RecordDeleted = 0. A key with no matching
  ''' row affects nothing and still returns success.
  ''' </summary>
  Public Async Function DeleteLeaveReasonToSyncAsync(RecordInSync As Boolean,
                                                     LeaveReason As Guid,
                                                     Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim ReturnVal As ServerReplyContext

    Dim ValidTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

    If ValidTable.Success Then

      Dim TableName As String = "tblLeaveReason"
      If UseMasterDatabase Then
        TableName = TableName & "Master"
      End If
      ReturnVal = New ServerReplyContext
      If RecordInSync Then
        Dim DeleteCommand As New SqliteCommand("Delete" & " from " & TableName &
                                               " where [LeaveReason] = @LeaveReason",
                                               LocalDatabase.LocalDatabaseConnection)
        Using DeleteCommand
          DeleteCommand.CommandType = CommandType.Text

          Try
            DeleteCommand.Parameters.AddWithValue("@LeaveReason", LeaveReason.ToString)

            Await DeleteCommand.ExecuteNonQueryAsync

          Catch ex As Exception
            ReturnVal.Success = False
            ReturnVal.ErrorContext = GetErrorContext(ex,
                                       System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReturnVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
          End Try
        End Using

      Else
        ' Despite its name this command is an update that only sets the flag.
        Dim DeleteCommand As New SqliteCommand("Update" & " " & TableName & " Set RecordDeleted = 1" &
                                               " where [LeaveReason] = @LeaveReason",
                                               LocalDatabase.LocalDatabaseConnection)
        Using DeleteCommand
          DeleteCommand.CommandType = CommandType.Text

          Try
            DeleteCommand.Parameters.AddWithValue("@LeaveReason", LeaveReason.ToString)
            Await DeleteCommand.ExecuteNonQueryAsync

          Catch ex As Exception

            ReturnVal.Success = False
            ReturnVal.ErrorContext = GetErrorContext(ex,
                                       System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReturnVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)


          End Try

        End Using
      End If
    Else
      ReturnVal = ValidTable.ToServerReplyContext
    End If

    Return ReturnVal
  End Function

  ''' <summary>
  ''' Same rule as the single delete, applied to many keys in one statement.
  ''' </summary>
  Public Async Function DeleteLeaveReasonListToSyncAsync(RecordInSync As Boolean,
                                                         syncLeaveReasonGuids As List(Of Guid),
                                                         Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim ReturnVal As ServerReplyContext

    Dim ValidTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

    If ValidTable.Success Then

      Dim TableName As String = "tblLeaveReason"
      If UseMasterDatabase Then
        TableName = TableName & "Master"
      End If

      ' Builds a quoted, comma-separated list; two GUIDs a and b give 'a','b', which is placed
      ' inside the In clause.
      Dim cmdString As String = ""
      For Each syncGuid In syncLeaveReasonGuids
        If cmdString <> "" Then
          cmdString = cmdString & ","
        End If
        cmdString = cmdString & ("'" & syncGuid.ToString & "'")
      Next

      ReturnVal = New ServerReplyContext
      If RecordInSync Then
        Dim DeleteCommand As New SqliteCommand("Delete" & " from " & TableName &
                                               " where [LeaveReason] In (" & cmdString & ")",
                                               LocalDatabase.LocalDatabaseConnection)
        Using DeleteCommand
          DeleteCommand.CommandType = CommandType.Text

          Try

            Await DeleteCommand.ExecuteNonQueryAsync

          Catch ex As Exception
            ReturnVal.Success = False
            ReturnVal.ErrorContext = GetErrorContext(ex,
                                       System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReturnVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
          End Try
        End Using

      Else
        Dim DeleteCommand As New SqliteCommand("Update" & " " & TableName & " Set RecordDeleted = 1" &
                                               " where [LeaveReason] In (" & cmdString & ")",
                                               LocalDatabase.LocalDatabaseConnection)
        Using DeleteCommand
          DeleteCommand.CommandType = CommandType.Text

          Try
            Await DeleteCommand.ExecuteNonQueryAsync

          Catch ex As Exception

            ReturnVal.Success = False
            ReturnVal.ErrorContext = GetErrorContext(ex,
                                       System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReturnVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)


          End Try

        End Using
      End If

    Else
      ReturnVal = ValidTable.ToServerReplyContext
    End If

    Return ReturnVal

  End Function

  ''' <summary>
  ''' Predicate is raw SQL placed in parentheses and joined with AND to the RecordDeleted = 0
  ''' filter, so an OR inside it cannot bring back deleted rows. For example, Predicate "Archive =
  ''' 0" gives "Select * from tblLeaveReason where (Archive = 0) and tblLeaveReason.RecordDeleted =
  ''' 0 order by tblLeaveReason.LeaveReasonDsc".
  ''' </summary>
  Public Async Function LeaveReasonLookupAsync(Optional Predicate As String = "",
                                          Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKLeaveReasonModel))
    Dim ReturnVal As New ServerLKModelListReplyContext(Of LKLeaveReasonModel)

    Dim ValidTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblLeaveReason"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

    If ValidTable.Success Then

      Dim SelectSQL As String = ""
      ' The inherited sort order is appended as it stands, so it must contain the "order by"
      ' keywords itself; when it is empty, sorting is by description.
      Dim OrderBy As String = GetLookupListSortOrder()


      If OrderBy = "" Then
        OrderBy = "order by " & TableName & ".LeaveReasonDsc"
      End If

      SelectSQL = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SelectSQL = SelectSQL & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
      Else
        SelectSQL = SelectSQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
      End If

      Dim selectCommand As New SqliteCommand(SelectSQL, LocalDatabase.LocalDatabaseConnection)

      Using selectCommand
        selectCommand.CommandType = CommandType.Text

        Try
          Using sdr As SqliteDataReader = Await selectCommand.ExecuteReaderAsync
            While sdr.Read
              ReturnVal.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
        Catch ex As Exception
          ReturnVal.Success = False
          ReturnVal.ErrorContext = GetErrorContext(ex,
                                   System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ReturnVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectCommand)

          ' Rows read before the error stay in ModelList next to the error.
          Return ReturnVal
        End Try
      End Using
    Else
      ' ModelList stays empty when validation fails.
      ReturnVal.Success = False
      ReturnVal.ErrorContext = ValidTable.ErrorContext

    End If
    Return ReturnVal


  End Function

  ''' <summary>
  ''' Reads one non-deleted row by key. When no row matches, Model is not assigned and the reply is
  ''' not marked failed, so callers must check Model as well as Success.
  ''' </summary>
  Public Async Function LeaveReasonLookupItemAsync(ID As Guid,
                                          Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKLeaveReasonModel))
    Dim ReturnVal As ServerLKModelReplyContext(Of LKLeaveReasonModel)

    Dim ValidTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblLeaveReason"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

    If ValidTable.Success Then

      Dim SelectSQL As String = ""

      ReturnVal = New ServerLKModelReplyContext(Of LKLeaveReasonModel)

      ' The GUID's default text form is embedded in quotes and must match how the sync methods
      ' store LeaveReason, which is ToString as well.
      SelectSQL = String.Format(LookupSQL(UseMasterDatabase) & " where LeaveReason = '{0}' " &
                              "and " & TableName & ".RecordDeleted=0 ",
                              ID.ToString)

      Dim selectCommand As New SqliteCommand(SelectSQL, LocalDatabase.LocalDatabaseConnection)

      Using selectCommand
        selectCommand.CommandType = CommandType.Text

        Try
          Using sdr As SqliteDataReader = Await selectCommand.ExecuteReaderAsync
            While sdr.Read
              ' The key is unique, so the loop assigns at most once.
              ReturnVal.Model = ReadLookup(sdr)
            End While
          End Using
        Catch ex As Exception
          ReturnVal.Success = False
          ReturnVal.ErrorContext = GetErrorContext(ex,
                                   System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ReturnVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectCommand)

          Return ReturnVal
        End Try
      End Using
    Else
      ReturnVal = New ServerLKModelReplyContext(Of LKLeaveReasonModel)
      ReturnVal.Success = False
      ReturnVal.ErrorContext = ValidTable.ErrorContext
    End If
    Return ReturnVal


  End Function
End Class
