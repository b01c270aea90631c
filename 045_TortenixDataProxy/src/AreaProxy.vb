' Keeps a local SQLite copy of Area records in step with a web server, in table tblArea or, when
' the master flag is set, tblAreaMaster. Server reads, updates and sync pulls go through the base
' proxy's GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync. Local writes upsert rows,
' hard-delete them or flag them RecordDeleted, and lookups read non-deleted rows into LKAreaModel
' through ReadLookup. Each method that runs SQL against the local table first calls
' ValidateLocalTable, which creates or rebuilds the table once per name and records it in
' LocalDatabase.ValidatedObjectList. A False ReplyObject from validation means the table was just
' created, and GetAreaToSyncAsync passes that flag on.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
''' <summary>
''' Every method builds the table name the same way, appending "Master" to "tblArea", so the plain
''' and master tables are versioned, validated and written separately.
''' </summary>
Public Class AreaProxy : Inherits TortenixBaseProxy

  ''' <summary>
  ''' Constructor.
  ''' </summary>
  Public Sub New()
    'Call parent constructor for parameterless access.
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Constructor.
  ''' </summary>
  ''' <param name="APIKey">API Key to pass in cookie header for all web server calls.</param>
  Public Sub New(APIKey As String)
    'Set the servers API Key
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Validate Table Structure
  ''' </summary>
  ''' <returns></returns>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

    ' ReplyObject starts True, meaning the table was already valid, and becomes False only after a
    ' create or rebuild.
    Dim theResults As New ServerObjectReplyContext(Of Boolean)
    theResults.ReplyObject = True
    'SetObject Table Name
    Dim theTableName As String = "tblArea"
    ' For example, True gives "tblAreaMaster", which gets its own ValidatedObjectList entry and
    ' its own tblSyncTables row.
    If UseMasterDatabase = True Then
      theTableName = theTableName & "Master"
    End If

    'Check to see if Table is in Validation array
    If LocalDatabase.ValidatedObjectList.Contains(theTableName) = False Then
      ' Schema version this code expects; raising it makes the next validation drop and re-create
      ' any existing table, losing its local rows.
      Dim TableVersionNo As Integer = 1
      'Get Version No from the Database
      Dim VeriReply = LocalDatabase.GetLocalObjectVersionNo(theTableName)
      If VeriReply.Success = False Then
        ' A failed version read is turned into a Boolean reply carrying False and the same error.
        theResults = VeriReply.asServerObjectReplyContext(False)
        Return theResults
      End If

      ' Existence is checked separately because a version row and the table itself can be out of
      ' step, and either one alone forces a rebuild.
      Dim doesTableExist = LocalDatabase.TableExists(theTableName)
      If doesTableExist.Success = False Then
        Return doesTableExist
      End If

      ' Traced: version 1 with the table present skips all of this and keeps True; version -1 with
      ' no table creates it, inserts the version row and returns False; version 0 with the table
      ' present drops it, re-creates it and updates the row.
      If VeriReply.ReplyObject <> TableVersionNo OrElse doesTableExist.ReplyObject = False Then 'Yeah we need to rebuild the database.

        If doesTableExist.ReplyObject = True Then 'Table exists we need to drop it before we create it.
          ' Dropping discards every local row, including any not yet synced.
          Dim dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & theTableName & "")
          If dropReply.Success = False Then
            theResults.Success = False
            theResults.ErrorContext = dropReply.ErrorContext
            Return theResults
          End If
        End If

        'Create the new Area Table.
        Dim sSQL As System.Text.StringBuilder = New Text.StringBuilder
        ' Area holds the GUID as text and is the primary key, so there is at most one row per
        ' Area; RecordDeleted is the soft-delete flag the lookups filter on, and ModifiedDateTime
        ' is set or nulled by the sync writes below.
        sSQL.AppendLine("CREATE TABLE " & theTableName & "(")
        sSQL.AppendLine("  [Area] [text]  Not NULL Primary Key, ")
        sSQL.AppendLine("  [AreaDsc] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim createReply = LocalDatabase.ExecuteLocalSQL(sSQL.ToString)
        If createReply.Success = False Then
          theResults.Success = False
          theResults.ErrorContext = createReply.ErrorContext
          Return theResults
        End If

        'Record entry
        If VeriReply.ReplyObject = -1 Then
          createReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & theTableName & "',1)")
          If createReply.Success = False Then
            theResults.Success = False
            theResults.ErrorContext = createReply.ErrorContext
            Return theResults
          End If
        Else
          createReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & theTableName & "'")
          If createReply.Success = False Then
            theResults.Success = False
            theResults.ErrorContext = createReply.ErrorContext
            Return theResults
          End If
        End If

        ' GetAreaToSyncAsync hands this False on to GetToSyncAsync, so the sync pull knows the
        ' local table is freshly built.
        theResults.ReplyObject = False  'Tell the calling procedure that the table was created or had to be rebuilt.
      End If


      'Finally record the table as being validated
      LocalDatabase.ValidatedObjectList.Add("" & theTableName & "")
    End If
    ' Once the name is in ValidatedObjectList, later calls for it skip every check and return
    ' True.
    Return theResults
  End Function

  ''' <summary>
  ''' Open table and read all the columns into the lookup model.
  ''' </summary>
  ''' <param name="sdr">Sqlite data reader for source of data.</param>
  ''' <returns></returns>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAreaModel
    ' Reads only Area, AreaDsc and Archive from the reader's current row, which LookupSQL's Select
    ' * supplies; callers advance the reader.
    Dim theItem As New LKAreaModel
    ' Area is stored as text, so Guid.Parse throws if a row holds anything other than a GUID
    ' string; in the lookup methods that exception is caught and reported.
    theItem.Area = Guid.Parse(CStr(sdr("Area")))
    theItem.AreaDsc = CStr(sdr("AreaDsc"))
    ' Archive is written from a Boolean parameter, and CBool turns the stored 0 or 1 back into
    ' False or True.
    theItem.Archive = CBool(sdr("Archive"))
    Return theItem
  End Function

  ''' <summary>
  ''' Returns the prepared SQL Command for the lookup.
  ''' </summary>
  ''' <returns></returns>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String

    ' Returns only the bare select; callers append their own where and order by clauses.
    Dim theTableName As String = "tblArea"
    If UseMasterDatabase Then
      theTableName &= "Master"
    End If

    'prepare sql
    Dim tSQL As String = "Select * from " & theTableName & ""

    'Return Model
    Return tSQL
  End Function


  ''' <summary>
  ''' Returns a list of models based on supplied criteria.
  ''' </summary>
  ''' <param name="IncludeArchive">Include Archive.</param>
  ''' <param name="Offset">Offset from zero.</param>
  ''' <param name="Take">Number of records to take.</param>
  ''' <returns></returns>
  Public Async Function GetAreaListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AreaModel))

    '******************************************************************************************
    'Create sub results
    Dim theParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    ' For IncludeArchive False, Offset 20 and Take 10 the parameter string is
    ' "IncludeArchive=False&Offset=20&Take=10".
    Dim theResults = Await GetListAsync(Of AreaModel)("Area/GetAreaListAsync", theParams, UseMaster).ConfigureAwait(False)

    ' Success and failure both return the base reply unchanged.
    If theResults.Success = False Then
      Return theResults
    End If

    '******************************************************************************************
    'Return results.
    Return theResults

  End Function

  ''' <summary>
  ''' Returns a single model based on Area ID passed.
  ''' </summary>
  ''' <param name="Area">Area Identifier</param>
  ''' <returns></returns>
  Public Async Function GetAreaAsync(Area As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AreaModel))

    '******************************************************************************************
    'Create sub results
    Dim theParams As String = String.Format("Area={0}", Area)
    ' The GUID is formatted in its hyphenated form as the single "Area" parameter.
    Dim theResults = Await GetAsync(Of AreaModel)("Area", theParams, UseMaster).ConfigureAwait(False)

    If theResults.Success = False Then
      Return theResults
    End If


    '******************************************************************************************
    'Return results.
    Return theResults

  End Function

  ''' <summary>
  ''' Updates the Model
  ''' </summary>
  ''' <param name="AreaModel">AreaModel to update in the database</param>
  ''' <returns></returns>
  Public Async Function UpdateAreaAsync(AreaModel As AreaModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

    Dim theResults = Await UpdateAsync("Area", AreaModel, UseMaster).ConfigureAwait(False)
    If theResults.Success = True Then
      ' AcceptAllChanges runs only when the server reports success; on failure the model is left
      ' as it was.
      AreaModel.AcceptAllChanges()
    End If

    Return theResults

  End Function

  ''' <summary>
  ''' Validates the local table, then asks the base proxy for records to sync from LastSyncDateTime,
  ''' paged by Offset and Take, passing whether the table was just created. A validation failure
  ''' becomes an empty list reply carrying the validation error.
  ''' </summary>
  Public Async Function GetAreaToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAreaModel))

    'Validate Database Objects
    Dim toValidate = ValidateLocalTable(UseMasterDatabase)
    If toValidate.Success = True Then

      Dim theResults = Await GetToSyncAsync(Of syncAreaModel)("Area", toValidate.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)

      Return theResults
    Else

      Dim theResults As New ServerLKModelListReplyContext(Of syncAreaModel)
      theResults.SetError(toValidate.ErrorContext, "")
      Return theResults

    End If

  End Function

  ''' <summary>
  ''' Wraps the single model in a one-item list so that both paths share the upsert logic.
  ''' </summary>
  Public Async Function UpdateAreaToSyncAsync(RecordInSync As Boolean, syncAreaModel As syncAreaModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim theModels As New List(Of syncAreaModel)
    theModels.Add(syncAreaModel)
    Return Await UpdateAreaListToSyncAsync(RecordInSync, theModels, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Upserts each model: one select, update and insert command is built before the loop and reused,
  ''' with its parameters cleared per model. Each model is written as it is reached, so models
  ''' written before a failure keep their changes.
  ''' </summary>
  Public Async Function UpdateAreaListToSyncAsync(RecordInSync As Boolean, syncAreaModels As List(Of syncAreaModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    'Validate Database Objects
    Dim toValidate = ValidateLocalTable(UseMasterDatabase)
    If toValidate.Success = False Then
      Return toValidate.ToServerReplyContext()
    End If

    Dim tableName As String = "tblArea"
    If UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    ' Used only to test whether a row with this Area already exists.
    Dim selectCmd As SqliteCommand = New SqliteCommand("Select [Area] from " & tableName & " where Area = @Area", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
    ' Area is set to its own value since the where clause matches on it; RecordDeleted is not
    ' touched, so a soft-deleted row stays flagged after an update.
    Dim updateCmd As SqliteCommand = New SqliteCommand("Update " & tableName & " Set [Area] = @Area,[AreaDsc] = @AreaDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Area]= @Area", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
    ' New rows always start with RecordDeleted 0.
    Dim insertCmd As SqliteCommand = New SqliteCommand("Insert into " & tableName & "([Area],[AreaDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Area,@AreaDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

    Dim theResult As ServerReplyContext = New ServerReplyContext
    Try

      For Each syncAreaModel As syncAreaModel In syncAreaModels

        Dim RecordExists As Boolean = False
        ' On a new database the existence query is skipped and every model goes to the insert,
        ' where a repeated Area would break the primary key and fail.
        If (LocalDatabase.IsNewDatabase = True) Then
          RecordExists = False
        Else

          'Check to see if record exists
          selectCmd.Parameters.Clear()
          selectCmd.Parameters.AddWithValue("@Area", syncAreaModel.Area.ToString())

          Try
            Using sdr As SqliteDataReader = Await selectCmd.ExecuteReaderAsync()

              ' Any returned row marks the record as existing; the primary key limits this to one.
              While sdr.Read
                RecordExists = True
              End While
            End Using
          Catch ex As Exception
            ' A failed existence check returns at once; the Finally block still disposes all three
            ' commands.
            theResult.Success = False
            theResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            theResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
            Return theResult
          End Try

        End If


        If RecordExists = True Then 'Update Record

          'Now update the SyncAreaRecord
          updateCmd.Parameters.Clear()
          Try
            updateCmd.Parameters.AddWithValue("@Area", syncAreaModel.Area.ToString())
            updateCmd.Parameters.AddWithValue("@AreaDsc", syncAreaModel.AreaDsc)
            updateCmd.Parameters.AddWithValue("@Archive", syncAreaModel.Archive)

            ' True means the server already has this state, so ModifiedDateTime is nulled and
            ' LastSyncDateTime stamped now; False marks a pending local change with
            ' ModifiedDateTime now and keeps the model's own LastSyncDateTime.
            If RecordInSync = True Then 'Then the ModifiedDateTime should be set to null
              updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              ' Times are stored as local-time text with minute precision, so 14:05:59 is written
              ' as 14:05 after the date.
              updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else 'Keep the Record out of sync as it was
              updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncAreaModel.LastSyncDateTime))
            End If

            Await updateCmd.ExecuteNonQueryAsync()
          Catch ex As Exception
            theResult.Success = False
            theResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            theResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
            ' An update failure returns straight away with the failing command described.
            Return theResult
          End Try

        Else 'Insert Record

          Try
            'Now update the SyncAreaRecord with the model.
            insertCmd.Parameters.Clear()
            insertCmd.Parameters.AddWithValue("@Area", syncAreaModel.Area.ToString())
            insertCmd.Parameters.AddWithValue("@AreaDsc", syncAreaModel.AreaDsc)
            insertCmd.Parameters.AddWithValue("@Archive", syncAreaModel.Archive)

            If RecordInSync = True Then 'Then the ModifiedDateTime should be set to null
              insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else 'Keep the Record out of sync as it was
              insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncAreaModel.LastSyncDateTime))
            End If

            Await insertCmd.ExecuteNonQueryAsync()
          Catch ex As Exception
            theResult.Success = False
            theResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            theResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
            ' An insert failure leaves the loop instead of returning, so the Finally block and the
            ' final Return still deliver the same error result.
            Exit For
          End Try

        End If

      Next

    Catch ex As Exception
      ' Catches exceptions thrown outside the inner Try blocks, such as from the loop or parameter
      ' clearing, and attaches the connection string instead of a command.
      theResult.Success = False
      theResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      theResult.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      ' Disposal runs on every path, including the early returns inside the loop.
      selectCmd.Dispose()
      updateCmd.Dispose()
      insertCmd.Dispose()
    End Try

    Return theResult

  End Function

  ''' <summary>
  ''' With RecordInSync True the row is physically deleted; otherwise it is only flagged
  ''' RecordDeleted = 1 so the deletion can still be synced later. Either way the lookups stop
  ''' returning it, and an Area with no row affects nothing and still succeeds.
  ''' </summary>
  Public Async Function DeleteAreaToSyncAsync(RecordInSync As Boolean, Area As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    'Validate Database Objects
    Dim toValidate = ValidateLocalTable(UseMasterDatabase)
    If toValidate.Success = False Then
      Return toValidate.ToServerReplyContext()
    End If

    Dim tableName As String = "tblArea"
    If UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    Dim theResult As New ServerReplyContext
    If RecordInSync = True Then 'Then Delete the Record
      Using deleteCmd As SqliteCommand = New SqliteCommand("Delete from " & tableName & " where [Area] = @Area", LocalDatabase.LocalDatabaseConnection)
        deleteCmd.CommandType = CommandType.Text
        Try
          deleteCmd.Parameters.AddWithValue("@Area", Area.ToString())
          Await deleteCmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          theResult.Success = False
          theResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          theResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
        End Try
      End Using
    Else 'Flag the record as deleted.
      Using deleteCmd As SqliteCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [Area] = @Area", LocalDatabase.LocalDatabaseConnection)
        deleteCmd.CommandType = CommandType.Text
        Try
          deleteCmd.Parameters.AddWithValue("@Area", Area.ToString())
          Await deleteCmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          theResult.Success = False
          theResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          theResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
        End Try
      End Using
    End If

    Return theResult

  End Function
  ''' <summary>
  ''' Same delete-or-flag choice as DeleteAreaToSyncAsync, applied to many Areas in one statement.
  ''' </summary>
  Public Async Function DeleteAreaListToSyncAsync(RecordInSync As Boolean, syncAreaGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    'Validate Database Objects
    Dim toValidate = ValidateLocalTable(UseMasterDatabase)
    If toValidate.Success = False Then
      Return toValidate.ToServerReplyContext()
    End If

    Dim tableName As String = "tblArea"
    If UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    'Prepare list
    Dim sIDList As String = ""
    ' Builds a quoted, comma-separated list, e.g. two GUIDs give 'first','second' inside the In
    ' clause.
    For Each sID In syncAreaGuids
      If sIDList <> "" Then sIDList &= ","
      sIDList &= "'" & sID.ToString() & "'"
    Next

    Dim theResult As New ServerReplyContext
    If RecordInSync = True Then 'Then Delete the Record
      Using deleteCmd As SqliteCommand = New SqliteCommand("Delete from " & tableName & " where [Area] In (" & sIDList & ")", LocalDatabase.LocalDatabaseConnection)
        deleteCmd.CommandType = CommandType.Text
        Try
          Await deleteCmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          theResult.Success = False
          theResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          theResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
        End Try
      End Using
    Else 'Flag the record as deleted.
      Using deleteCmd As SqliteCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [Area] In (" & sIDList & ")", LocalDatabase.LocalDatabaseConnection)
        deleteCmd.CommandType = CommandType.Text
        Try
          Await deleteCmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          theResult.Success = False
          theResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          theResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
        End Try
      End Using
    End If

    Return theResult

  End Function

  ''' <summary>
  ''' Executes the lookup SQL and returns the results.
  ''' </summary>
  ''' <returns></returns>
  Public Async Function AreaLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAreaModel))

    ' Reads every non-deleted row of the table, optionally filtered by a caller's SQL predicate,
    ' into lookup models.
    Dim theResults As New ServerLKModelListReplyContext(Of LKAreaModel)
    Dim theConfirm = ValidateLocalTable(UseMasterDatabase)

    Dim tableName As String = "tblArea"
    If UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    If theConfirm.Success = True Then
      Dim tSQL As String = ""

      'Get Sort Order By
      Dim sLookupListSortOrder As String = GetLookupListSortOrder()
      If sLookupListSortOrder = "" Then
        sLookupListSortOrder = "order by " & tableName & ".AreaDsc"
      End If

      'Now set sql.
      tSQL = LookupSQL(UseMasterDatabase)
      ' With Predicate "Archive = 0" the SQL becomes "Select * from tblArea where (Archive = 0)
      ' and tblArea.RecordDeleted = 0 order by tblArea.AreaDsc"; the parentheses keep an OR in the
      ' predicate from overriding the RecordDeleted filter.
      If Predicate = "" Then
        tSQL &= " where " & tableName & ".RecordDeleted = 0 " & sLookupListSortOrder
      Else
        tSQL &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sLookupListSortOrder
      End If

      Using selectCmd As SqliteCommand = New SqliteCommand(tSQL, LocalDatabase.LocalDatabaseConnection)
        Try
          selectCmd.CommandType = CommandType.Text

          Using sdr As SqliteDataReader = Await selectCmd.ExecuteReaderAsync()

            While sdr.Read()
              ' If a row fails to read, rows already added stay in ModelList alongside the error.
              theResults.ModelList.Add(ReadLookup(sdr))
            End While
          End Using

        Catch ex As Exception
          theResults.Success = False
          theResults.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          theResults.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
        End Try
      End Using
    Else
      ' A validation failure is passed on without running the query.
      theResults.Success = False
      theResults.ErrorContext = theConfirm.ErrorContext
    End If

    Return theResults
  End Function

  ''' <summary>
  ''' Returns the non-deleted lookup row for one Area; if none matches, Model is never assigned.
  ''' </summary>
  Public Async Function AreaLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAreaModel))
    Dim theResults As New ServerLKModelReplyContext(Of LKAreaModel)
    Dim theConfirm = ValidateLocalTable(UseMasterDatabase)

    Dim tableName As String = "tblArea"
    If UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    If theConfirm.Success = True Then
      ' The table name is joined into the string before String.Format fills {0} with the GUID.
      Using selectCmd As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Area = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
          selectCmd.CommandType = CommandType.Text

          Using sdr As SqliteDataReader = Await selectCmd.ExecuteReaderAsync()

            While sdr.Read()
              ' The loop keeps the last row read, and the primary key means there is at most one.
              theResults.Model = ReadLookup(sdr)
            End While
          End Using

        Catch ex As Exception
          theResults.Success = False
          theResults.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          theResults.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
        End Try
      End Using
    Else
      theResults.Success = False
      theResults.ErrorContext = theConfirm.ErrorContext

    End If
    Return theResults
  End Function

End Class
