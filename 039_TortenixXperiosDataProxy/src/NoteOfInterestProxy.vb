' Gives callers two ways to reach note-of-interest records: a local SQLite table, whose name gains
' a "Master" suffix when UseMasterDatabase is set, and a remote service reached through inherited
' helpers that take a route string and a query string. The local methods rely on a table that
' ValidateLocalTable builds when it is missing or its recorded version is not 1. The sync methods
' write server rows into that table, one transaction per call, keyed on the NoteOfInterest column.
' The lookup methods read rows back through LookupSQL and ReadLookup, and caught failures come
' back in each reply's Success and ErrorContext.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class NoteOfInterestProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Leaves the database, service and key settings at whatever the base proxy starts with.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Here the unauthorised service defaults to True, while the overload without a key defaults it
  ''' to False.
  ''' </summary>
  Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub

  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
  End Sub

  ''' <summary>
  ''' Returns True when the table already existed at the current version and False when it had to be
  ''' created or rebuilt, so a caller can tell that the local table is new and empty. For example, a
  ''' stored version of 0 with the table present leads to a drop, a rebuild and a False reply.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim returnValue As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim tableName As String
    tableName = "tblNoteOfInterest"

    If Me.UseMasterDatabase Then
      tableName = tableName & "Master"
    End If

    Using conn As New DatabaseConnection
      ' Raising this number makes every client drop and rebuild its local table on the next call,
      ' losing any rows that were held locally.
      Dim latestVersion = 1
      ' A failed version read is returned at once and converted to a Boolean reply carrying False.
      Dim localVersion = LocalDatabase.GetLocalObjectVersionNo(tableName, conn.Connection)
      If Not localVersion.Success Then
        Return localVersion.AsServerObjectReplyContext(False)
      End If

      Dim tableExist = LocalDatabase.TableExists(tableName, conn.Connection)
      If Not tableExist.Success Then
        Return tableExist
      End If

      ' The table is kept only when both checks pass. A current version with a missing table, or a
      ' present table with an old version, both fall through to the rebuild.
      If localVersion.ReplyObject = latestVersion AndAlso tableExist.ReplyObject Then
        Return returnValue
      End If

      'We Recreate the table here
      If tableExist.ReplyObject Then
        'We drop the table as no data can be trusted at all
        Dim dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName, conn.Connection)
        ' The method stops before running any create statements when the drop fails, and passes
        ' the drop's error back.
        If Not dropReply.Success Then
          returnValue.Success = False
          returnValue.ErrorContext = dropReply.ErrorContext
          Return returnValue
        End If
      End If

      'Recreate the table here
      Dim createSQL As List(Of String) = Models.NoteOfInterestModel.GetCreateSQLite(Me.UseMasterDatabase)

      ' The statements run in list order with no transaction. The first failure returns, and
      ' statements that already ran stay applied.
      For Each sql In createSQL
        Dim createReply = LocalDatabase.ExecuteLocalSQL(sql, conn.Connection)
        If Not createReply.Success Then
          returnValue.Success = False
          returnValue.ErrorContext = createReply.ErrorContext
          Return returnValue
        End If
      Next

      ' False tells the caller the table was just rebuilt rather than found current.
      returnValue.ReplyObject = False

    End Using

    Return returnValue
  End Function

  'The primary use for this is to radically reduce the amount of work occuring when we generate a ton of these rows
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKNoteOfInterestModel
    ' Shared so the lookup loop can build one lightweight model per row without an instance.
    ' Columns are read by name. The key columns hold GUID text, so a null or malformed value makes
    ' Guid.Parse throw. The three optional dates go through ReadSQLiteNullable.
    Dim item As New LKNoteOfInterestModel

    item.NoteOfInterest = Guid.Parse(CStr(sdr("NoteOfInterest")))
    item.NoteOfInterestArea = Guid.Parse(CStr(sdr("NoteOfInterestArea")))
    item.DateOfInterest = CDate(sdr("DateOfInterest"))
    item.ContactID = Guid.Parse(CStr(sdr("ContactID")))
    item.TortenixFormXML = sdr("TortenixFormXML")
    item.LastAcknowledged = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("LastAcknowledged"), "DateTime")
    item.NextAcknowledgmentDue = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("NextAcknowledgmentDue"), "DateTime")
    item.Closed = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("Closed"), "DateTime")
    Return item
  End Function

  ''' <summary>
  ''' Returns only the SELECT and FROM part with no filter. NoteOfInterestLookupAsync appends the
  ''' WHERE and ORDER BY clauses, so with the master flag set the base becomes "Select * from
  ''' tblNoteOfInterestMaster".
  ''' </summary>
  Public Function LookupSQL() As String
    Dim tableName As String = "tblNoteOfInterest"
    If Me.UseMasterDatabase Then tableName = tableName & "Master"
    Return "Select " & "* " & "from " & tableName & ""
  End Function

  Public Async Function SelectByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of NoteOfInterest_SelectByContactIDModel))
    Dim parms = $"ContactID={ContactID}"
    ' The GUID is written into the query string in its default hyphenated text form.
    Return Await Me.GetModelListAsync(Of NoteOfInterest_SelectByContactIDModel)("NoteOfInterest/SelectByContactID", parms).ConfigureAwait(False)
  End Function

  Public Async Function GetNoteOfInterestToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of NoteOfInterestModel))
    ' Passes the paging and filter arguments unchanged to the inherited sync fetch under the
    ' "NoteOfInterest" route.
    Return Await Me.GetToSyncAsync(Of NoteOfInterestModel)("NoteOfInterest", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function

  Public Async Function UpdateNoteOfInterestToSyncAsync(RecordInSync As Boolean, NoteOfInterestModel As NoteOfInterestModel) As Task(Of ServerReplyContext)
    ' Wraps the single model in a list so that single and batch writes share one transaction and
    ' one upsert path.
    Return Await Me.UpdateNoteOfInterestListToSyncAsync(RecordInSync, New List(Of NoteOfInterestModel) From {NoteOfInterestModel})
  End Function

  ''' <summary>
  ''' Upserts each model into the local table. When RecordInSync is True, ModifiedDateTime is
  ''' cleared and LastSyncDateTime becomes now, marking the row as matching the server. When it is
  ''' False, ModifiedDateTime becomes now and the item's own LastSyncDateTime is kept. An empty list
  ''' commits an empty transaction and returns success.
  ''' </summary>
  Public Async Function UpdateNoteOfInterestListToSyncAsync(RecordInSync As Boolean, NoteOfInterestModels As List(Of NoteOfInterestModel)) As Task(Of ServerReplyContext)
    Dim returnReply = New ServerReplyContext

    Dim tableName As String = "tblNoteOfInterest"
    If Me.UseMasterDatabase Then
      tableName = tableName & "Master"
    End If

    Using conn As New DatabaseConnection
      ' Opens a deferred transaction. Every early Return below leaves the Using block without
      ' reaching Commit, so disposal rolls back whatever items were already written.
      Using tn As SqliteTransaction = conn.Connection.BeginTransaction(True)

        ' The three commands are built once and reused for each item, with only their parameters
        ' replaced. All of them join the transaction.
        Dim CheckSQLCommand = New SqliteCommand("Select [NoteOfInterest] from " & tableName & " where NoteOfInterest = @NoteOfInterest", conn.Connection, tn)
        CheckSQLCommand.CommandType = Data.CommandType.Text
        Dim UpdateSQLCommand = New SqliteCommand("Update " & tableName & " Set [NoteOfInterest] = @NoteOfInterest,[NoteOfInterestArea] = @NoteOfInterestArea,[DateOfInterest] = @DateOfInterest,[ContactID] = @ContactID,[TortenixFormXML] = @TortenixFormXML,[LastAcknowledged] = @LastAcknowledged,[NextAcknowledgmentDue] = @NextAcknowledgmentDue,[Closed] = @Closed,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [NoteOfInterest]= @NoteOfInterest", conn.Connection, tn)
        UpdateSQLCommand.CommandType = Data.CommandType.Text
        Dim InsertSQLCommand = New SqliteCommand("Insert into " & tableName & "([NoteOfInterest],[NoteOfInterestArea],[DateOfInterest],[ContactID],[TortenixFormXML],[LastAcknowledged],[NextAcknowledgmentDue],[Closed],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@NoteOfInterest,@NoteOfInterestArea,@DateOfInterest,@ContactID,@TortenixFormXML,@LastAcknowledged,@NextAcknowledgmentDue,@Closed,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, tn)
        InsertSQLCommand.CommandType = Data.CommandType.Text
        Try
          For Each item In NoteOfInterestModels
            'Inclusive of the logic to determine whether we Add or Modify
            Dim rowExists As Boolean = False

            ' AddWithValue appends to the collection, so without Clear the second item would add
            ' duplicate parameter names.
            CheckSQLCommand.Parameters.Clear()
            CheckSQLCommand.Parameters.AddWithValue("@NoteOfInterest", item.NoteOfInterest.ToString)
            Try
              ' Any returned row marks the key as present. The loop drains the reader so it is
              ' closed before the update or insert runs on the same connection.
              Using sdr As SqliteDataReader = Await CheckSQLCommand.ExecuteReaderAsync()
                While Await sdr.ReadAsync
                  rowExists = True
                End While
              End Using
            Catch ex As Exception
              returnReply.Success = False
              returnReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              ' Attaches the command text and parameters to the error so the failing statement can
              ' be reproduced.
              returnReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CheckSQLCommand)
              Return returnReply
            End Try

            'update sql
            If rowExists Then
              UpdateSQLCommand.Parameters.Clear()
              Try
                UpdateSQLCommand.Parameters.AddWithValue("@NoteOfInterest", item.NoteOfInterest.ToString)
                UpdateSQLCommand.Parameters.AddWithValue("@NoteOfInterestArea", item.NoteOfInterestArea.ToString)
                ' The date is converted to local time and stored as text in "yyyy-MM-dd
                ' HH:mm:ss.fff" form. Text in this fixed form sorts in the same order as the dates
                ' it holds.
                UpdateSQLCommand.Parameters.AddWithValue("@DateOfInterest", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.DateOfInterest.ToLocalTime))
                UpdateSQLCommand.Parameters.AddWithValue("@ContactID", item.ContactID.ToString)
                UpdateSQLCommand.Parameters.AddWithValue("@TortenixFormXML", item.TortenixFormXML)
                ' SetSQLiteNullable turns the optional dates into values a parameter can hold,
                ' including the empty case.
                UpdateSQLCommand.Parameters.AddWithValue("@LastAcknowledged", CoreFunctions.SetSQLiteNullable(item.LastAcknowledged, "DateTime"))
                UpdateSQLCommand.Parameters.AddWithValue("@NextAcknowledgmentDue", CoreFunctions.SetSQLiteNullable(item.NextAcknowledgmentDue, "DateTime"))
                UpdateSQLCommand.Parameters.AddWithValue("@Closed", CoreFunctions.SetSQLiteNullable(item.Closed, "DateTime"))

                ' Clearing ModifiedDateTime here means the row carries no pending local change
                ' after it is written.
                If RecordInSync Then
                  UpdateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  UpdateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                Else
                  ' A non-null ModifiedDateTime records that this row was changed locally after
                  ' its last sync.
                  UpdateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                  UpdateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.LastSyncDateTime))
                End If

                Await UpdateSQLCommand.ExecuteNonQueryAsync()

              Catch ex As Exception
                returnReply.Success = False
                returnReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                returnReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQLCommand)
                Return returnReply
              End Try
            Else
              Try
                InsertSQLCommand.Parameters.Clear()
                ' The insert sets the same columns as the update, plus RecordDeleted fixed at 0 in
                ' the SQL, so a new row is visible to the lookups at once.
                InsertSQLCommand.Parameters.AddWithValue("@NoteOfInterest", item.NoteOfInterest.ToString)
                InsertSQLCommand.Parameters.AddWithValue("@NoteOfInterestArea", item.NoteOfInterestArea.ToString)
                InsertSQLCommand.Parameters.AddWithValue("@DateOfInterest", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.DateOfInterest.ToLocalTime))
                InsertSQLCommand.Parameters.AddWithValue("@ContactID", item.ContactID.ToString)
                InsertSQLCommand.Parameters.AddWithValue("@TortenixFormXML", item.TortenixFormXML)
                InsertSQLCommand.Parameters.AddWithValue("@LastAcknowledged", CoreFunctions.SetSQLiteNullable(item.LastAcknowledged, "DateTime"))
                InsertSQLCommand.Parameters.AddWithValue("@NextAcknowledgmentDue", CoreFunctions.SetSQLiteNullable(item.NextAcknowledgmentDue, "DateTime"))
                InsertSQLCommand.Parameters.AddWithValue("@Closed", CoreFunctions.SetSQLiteNullable(item.Closed, "DateTime"))

                If RecordInSync Then
                  InsertSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  InsertSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                Else
                  InsertSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                  InsertSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.LastSyncDateTime))
                End If
                Await InsertSQLCommand.ExecuteNonQueryAsync()

              Catch ex As Exception
                returnReply.Success = False
                returnReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                returnReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertSQLCommand)
                Return returnReply
              End Try
            End If
          Next

        Catch ex As Exception
          ' This outer catch covers failures outside the per-command handlers and reports the
          ' connection string instead of a command.
          returnReply.Success = False
          returnReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          returnReply.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
          Return returnReply
        End Try

        ' Reached only when every item was checked and written without error, so the batch is
        ' stored as a whole or not at all.
        tn.Commit()
      End Using
    End Using

    Return returnReply
  End Function

  ''' <summary>
  ''' When RecordInSync is True, the row is removed outright. Otherwise RecordDeleted is set to 1,
  ''' which hides it from the lookups because they filter on RecordDeleted = 0. Commit runs even
  ''' after a caught error, and the reply still carries that error.
  ''' </summary>
  Public Async Function DeleteNoteOfInterestToSyncAsync(RecordInSync As Boolean, NoteOfInterest As Guid) As Task(Of ServerReplyContext)
    Dim returnReply As New ServerReplyContext

    Dim tableName As String = "tblNoteOfInterest"
    If Me.UseMasterDatabase Then
      tableName = tableName & "Master"
    End If

    Using conn As New DatabaseConnection
      Using tn As SqliteTransaction = conn.Connection.BeginTransaction(True)
        If RecordInSync Then
          Dim DeleteSQLCommand As New SqliteCommand("Delete from " & tableName & " where [NoteOfInterest] = @NoteOfInterest", conn.Connection, tn)
          Using DeleteSQLCommand
            DeleteSQLCommand.CommandType = Data.CommandType.Text
            Try
              DeleteSQLCommand.Parameters.AddWithValue("@NoteOfInterest", NoteOfInterest.ToString)
              Await DeleteSQLCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              returnReply.Success = False
              returnReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              returnReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteSQLCommand)
            End Try
          End Using
        Else
          Dim UpdateSQLCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [NoteOfInterest] = @NoteOfInterest", conn.Connection, tn)
          Using UpdateSQLCommand
            UpdateSQLCommand.CommandType = Data.CommandType.Text
            Try
              UpdateSQLCommand.Parameters.AddWithValue("@NoteOfInterest", NoteOfInterest.ToString)
              Await UpdateSQLCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              returnReply.Success = False
              returnReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              returnReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQLCommand)
            End Try
          End Using
        End If

        tn.Commit()
      End Using
    End Using

    Return returnReply
  End Function

  ''' <summary>
  ''' Applies the same hard or soft delete as DeleteNoteOfInterestToSyncAsync to a whole list in a
  ''' single statement, placing the keys inline in an IN list instead of binding them as parameters.
  ''' </summary>
  Public Async Function DeleteNoteOfInterestListToSyncAsync(RecordInSync As Boolean, syncNoteOfInterestGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim returnReply As New ServerReplyContext

    Dim tableName As String = "tblNoteOfInterest"
    If Me.UseMasterDatabase Then
      tableName = tableName & "Master"
    End If

    Dim deleteGuids As String = ""
    For Each syncGuid In syncNoteOfInterestGuids
      ' A comma goes before every entry except the first, so keys g1 and g2 give 'g1','g2'. Each
      ' key is quoted to match the GUID text stored in the column.
      If deleteGuids <> "" Then deleteGuids &= ","
      deleteGuids &= "'" & syncGuid.ToString & "'"
    Next

    Using conn As New DatabaseConnection
      Using tn As SqliteTransaction = conn.Connection.BeginTransaction(True)
        If RecordInSync Then
          Dim DeleteSQLCommand As New SqliteCommand("Delete from " & tableName & " where [NoteOfInterest] In (" & deleteGuids & ")", conn.Connection, tn)
          Using DeleteSQLCommand
            DeleteSQLCommand.CommandType = Data.CommandType.Text
            Try
              Await DeleteSQLCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              returnReply.Success = False
              returnReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              returnReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteSQLCommand)
            End Try
          End Using
        Else
          Dim UpdateSQLCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [NoteOfInterest] In (" & deleteGuids & ")", conn.Connection, tn)
          Using UpdateSQLCommand
            UpdateSQLCommand.CommandType = Data.CommandType.Text
            Try
              Await UpdateSQLCommand.ExecuteNonQueryAsync()
            Catch ex As Exception
              returnReply.Success = False
              returnReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              returnReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQLCommand)
            End Try
          End Using
        End If

        tn.Commit()
      End Using
    End Using

    Return returnReply
  End Function

  ''' <summary>
  ''' Predicate is raw SQL placed in parentheses and ANDed with the deleted-row filter. The
  ''' parentheses keep an OR inside the predicate from bypassing that filter. With Predicate "x" and
  ''' no configured sort, the statement becomes "Select * from tblNoteOfInterest where (x) and
  ''' tblNoteOfInterest.RecordDeleted = 0 order by tblNoteOfInterest.NoteOfInterestArea".
  ''' </summary>
  Public Async Function NoteOfInterestLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKNoteOfInterestModel))
    Dim returnReply As New ServerLKModelListReplyContext(Of LKNoteOfInterestModel)
    Dim returnList As New List(Of LKNoteOfInterestModel)
    Dim tableName As String = "tblNoteOfInterest"
    If Me.UseMasterDatabase Then
      tableName = tableName & "Master"
    End If

    Dim sql As String = ""
    Dim sortOrder = Me.GetLookupListSortOrder
    ' An empty sort setting falls back to ordering by area. Any other setting is appended as
    ' given, so it must include its own "order by".
    If sortOrder = "" Then sortOrder = "order by " & tableName & ".NoteOfInterestArea"
    sql = Me.LookupSQL
    If Predicate = "" Then
      sql = sql & " where " & tableName & ".RecordDeleted = 0 " & sortOrder
    Else
      sql = sql & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
    End If

    Using conn As New DatabaseConnection
      ' Reads without a transaction, so it sees only rows that sync calls have already committed.
      Using cmd As New SqliteCommand(sql, conn.Connection)
        With cmd
          Try
            .CommandType = Data.CommandType.Text
            Using sdr As SqliteDataReader = Await .ExecuteReaderAsync()
              While sdr.Read
                ' Each row is mapped through the shared ReadLookup, so the column names here must
                ' match what it expects.
                returnList.Add(NoteOfInterestProxy.ReadLookup(sdr))
              End While
            End Using

            ' An empty result still returns success with an empty list.
            returnReply.ModelList = returnList
            Return returnReply

          Catch ex As Exception
            returnReply.Success = False
            returnReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            returnReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            Return returnReply
          End Try
        End With
      End Using
    End Using
  End Function

  ''' <summary>
  ''' The key is qualified with the table name to match the predicate form that
  ''' NoteOfInterestLookupAsync expects. A missing or soft-deleted row leaves Model as Nothing while
  ''' Success stays True, so callers must check Model as well as Success.
  ''' </summary>
  Public Async Function NoteOfInterestLookupItemAsync(NoteOfInterest As Guid) As Task(Of ServerLKModelReplyContext(Of LKNoteOfInterestModel))
    Dim returnReply As New ServerLKModelReplyContext(Of LKNoteOfInterestModel)

    Dim tableName = If(Me.UseMasterDatabase, "tblNoteOfInterestMaster", "tblNoteOfInterest")
    Dim lookupReply As ServerLKModelListReplyContext(Of LKNoteOfInterestModel) = Await Me.NoteOfInterestLookupAsync(String.Format(tableName & ".NoteOfInterest = '{0}'", NoteOfInterest))
    If lookupReply.Success Then
      returnReply.Model = lookupReply.ModelList.FirstOrDefault
    Else
      ' Copies the list lookup's error, so a failed read is reported the same way by both methods.
      returnReply.SetError(lookupReply.ErrorContext, "")
    End If
    Return returnReply
  End Function

  Public Async Function NoteOfInterestLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKNoteOfInterestModel))
    Dim tableName = If(Me.UseMasterDatabase, "tblNoteOfInterestMaster", "tblNoteOfInterest")
    ' Filters the local lookup to one contact. It returns the same ordering and deleted-row filter
    ' as the general lookup.
    Return Await Me.NoteOfInterestLookupAsync(String.Format("{0}.ContactID = '{1}'", tableName, ContactID))
  End Function

  Public Async Function NoteOfInterestLookupByNoteOfInterestAreaAsync(NoteOfInterestArea As Guid) As Task(Of ServerLKModelListReplyContext(Of LKNoteOfInterestModel))
    Dim tableName = If(Me.UseMasterDatabase, "tblNoteOfInterestMaster", "tblNoteOfInterest")
    ' Filters the local lookup to one area. Because the default sort is also by area, results keep
    ' that sort's order.
    Return Await Me.NoteOfInterestLookupAsync(String.Format("{0}.NoteOfInterestArea = '{1}'", tableName, NoteOfInterestArea))
  End Function

  ''' <summary>
  ''' The defaults fetch the first 10000 records. IncludeArchive is sent as its Boolean text.
  ''' </summary>
  Public Async Function GetNoteOfInterestModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of NoteOfInterestModel))
    Dim parms = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await Me.GetModelListAsync(Of NoteOfInterestModel)("NoteOfInterest/GetNoteOfInterestModelList", parms).ConfigureAwait(False)
  End Function

  Public Async Function GetNoteOfInterestModelAsync(NoteOfInterest As Guid) As Task(Of ServerModelReplyContext(Of NoteOfInterestModel))
    Dim parms = $"NoteOfInterest={NoteOfInterest}"
    ' Fetches a single record from the base route, identified by its key in the query string.
    Return Await Me.GetModelAsync(Of NoteOfInterestModel)("NoteOfInterest", parms).ConfigureAwait(False)
  End Function

  Public Async Function GetNoteOfInterestModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of NoteOfInterestModel))
    Dim parms = $"ContactID={ContactID}"
    ' Remote counterpart of the local by-contact lookup. It fetches full models rather than lookup
    ' models.
    Return Await Me.GetModelListAsync(Of NoteOfInterestModel)("NoteOfInterest/GetNoteOfInterestModelListByContactID", parms).ConfigureAwait(False)
  End Function

  Public Async Function GetNoteOfInterestModelListByNoteOfInterestAreaAsync(NoteOfInterestArea As Guid) As Task(Of ServerModelListReplyContext(Of NoteOfInterestModel))
    Dim parms = $"NoteOfInterestArea={NoteOfInterestArea}"
    ' Remote counterpart of the local by-area lookup, likewise returning full models.
    Return Await Me.GetModelListAsync(Of NoteOfInterestModel)("NoteOfInterest/GetNoteOfInterestModelListByNoteOfInterestArea", parms).ConfigureAwait(False)
  End Function

  Public Async Function UpdateNoteOfInterestModelAsync(NoteOfInterestModel As NoteOfInterestModel) As Task(Of ServerReplyContext)
    Dim returnReply = Await UpdateModelAsync("NoteOfInterest", NoteOfInterestModel).ConfigureAwait(False)
    If returnReply.Success Then
      ' Change tracking is reset only after the server accepts the model, so a failed send leaves
      ' the changes marked for a later retry.
      NoteOfInterestModel.AcceptAllChanges()
    End If
    Return returnReply
  End Function

  Public Async Function UpdateNoteOfInterestModelListAsync(NoteOfInterestModels As List(Of NoteOfInterestModel)) As Task(Of ServerReplyContext)
    ' An empty input returns a fresh reply without calling the service. A non-empty input whose
    ' items are all unchanged still calls the service with an empty list.
    If NoteOfInterestModels.Count > 0 Then
      ' Only added, modified or deleted models are sent. Because VB's Or does not short-circuit,
      ' both tests run for every model.
      Dim updateList = NoteOfInterestModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
      Dim returnReply = Await Me.UpdateModelListAsync("NoteOfInterest", updateList).ConfigureAwait(False)
      If returnReply.Success Then
        For Each m In updateList
          ' Only the models that were sent have their tracking reset. Unchanged models in the
          ' input are left as they were.
          m.AcceptAllChanges()
        Next
      End If
      Return returnReply
    End If
    Return New ServerReplyContext
  End Function

End Class
