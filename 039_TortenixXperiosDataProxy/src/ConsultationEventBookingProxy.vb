' Keeps a local SQLite table of consultation event bookings in step with a remote service, and
' passes the other booking operations on to that service. Remote methods turn their arguments into
' a name=value query string and give it, with a route, to the inherited list, model, update and
' sync helpers. Local methods open a new DatabaseConnection for each call. They work on a table
' whose name gets a "Master" suffix when UseMasterDatabase is set. The local sync writes, deletes
' and lookups all need the table that ValidateLocalTable creates or rebuilds. Lookups return only
' rows whose RecordDeleted flag is 0, and the sync delete methods set that flag when they are not
' removing rows outright.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Reflection
Imports System.Linq


''' <summary>
''' UseMasterDatabase, APIKey and UseUnauthorisedAPIService are inherited settings. Every method
''' below reads UseMasterDatabase to choose between the plain table and the Master table.
''' </summary>
Public Class ConsultationEventBookingProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Leaves all inherited settings at whatever the base constructor sets.
  ''' </summary>
  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' UseUnauthorisedAPIService defaults to True here but to False in the overload without an API
  ''' key, so the two overloads differ when it is omitted.
  ''' </summary>
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Sets no APIKey, so remote calls use whatever key the base class already holds.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
  End Sub

  ''' <summary>
  ''' ReplyObject True means the table already existed at the expected version. False with Success
  ''' means it was just created or rebuilt. A failed reply carries the ErrorContext of the step that
  ''' failed. Example: stored version 0 and table present leads to a drop, the create statements,
  ''' and ReplyObject False.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

    Dim response As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim TableName As String = "tblConsultationEventBooking"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Using db As New DatabaseConnection
      ' The schema version this code expects. If the create SQL changes but this number does not,
      ' existing local tables are left on the old layout.
      Dim CurrentDBVersion As Integer = 1
      Dim currentVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)

      If Not currentVersion.Success Then
        ' Turns the failed Integer reply into a Boolean reply with ReplyObject False, keeping its
        ' error details.
        response = currentVersion.AsServerObjectReplyContext(Of Boolean)(False)
        Return response
      End If

      Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, db.Connection)
      If Not TableExists.Success Then
        ' Returned as is, because its type already matches this method's reply.
        Return TableExists
      End If

      ' Either condition forces a rebuild. A missing table is created without a drop, whatever
      ' version number is stored for it.
      If currentVersion.ReplyObject <> CurrentDBVersion OrElse Not TableExists.ReplyObject Then

        If TableExists.ReplyObject Then
          ' Dropping discards every local row in this table; they come back only through later
          ' sync writes.
          Dim dropResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}", db.Connection)
          If Not dropResult.Success Then
            response.Success = False
            response.ErrorContext = dropResult.ErrorContext
            Return response
          End If
        End If

        ' Statements run in list order with no transaction around them. If one fails, the method
        ' stops and the earlier statements stay applied.
        Dim sqliteSQL As List(Of String) = ConsultationEventBookingModel.GetCreateSQLite(UseMasterDatabase)
        For Each sql As String In sqliteSQL
          Dim createResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, db.Connection)
          If Not createResult.Success Then
            response.Success = False
            response.ErrorContext = createResult.ErrorContext
            Return response
          End If
        Next

        ' Tells the caller the table is new or empty, for example so it can start a full sync.
        response.ReplyObject = False

      End If

    End Using

    Return response

  End Function

  ''' <summary>
  ''' Maps one reader row to a lookup model by column name. Guid columns are stored as text and
  ''' parsed back, so a malformed value throws. Notes and Comment go through CStr, so a NULL there
  ''' raises an exception. The three nullable date columns pass through ReadSQLiteNullable instead.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKConsultationEventBookingModel
    Dim result As New LKConsultationEventBookingModel
    result.ConsultationEventBooking = Guid.Parse(CStr(sdr("ConsultationEventBooking")))
    result.ConsultationEventSession = Guid.Parse(CStr(sdr("ConsultationEventSession")))
    result.ContactID = Guid.Parse(CStr(sdr("ContactID")))
    result.TuitionApplicant = Guid.Parse(CStr(sdr("TuitionApplicant")))
    result.SessionNo = CInt(sdr("SessionNo"))
    result.DateBooked = CDate(sdr("DateBooked"))
    result.Notes = CStr(sdr("Notes"))
    result.ContactJoined = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ContactJoined"), "DateTime")
    result.TeacherPresentAtStart = CBool(sdr("TeacherPresentAtStart"))
    ' CByte needs a stored Rating from 0 to 255; anything outside that range throws an overflow
    ' exception.
    result.Rating = CByte(sdr("Rating"))
    result.Comment = CStr(sdr("Comment"))
    result.NotificationSent = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("NotificationSent"), "DateTime")
    result.ReminderSent = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ReminderSent"), "DateTime")
    Return result
  End Function

  ''' <summary>
  ''' Returns the bare select with no where or order by clause. ConsultationEventBookingLookupAsync
  ''' appends both.
  ''' </summary>
  Public Function LookupSQL() As String
    Dim TableName As String = "tblConsultationEventBooking"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Return $"Select * from {TableName}"
  End Function

  ''' <summary>
  ''' Puts the booking id in the query string for the DeleteExistingConsultationEventBookings route
  ''' through the list-fetch helper, and returns whatever model list the service sends back. The
  ''' local table is not touched.
  ''' </summary>
  Public Async Function DeleteExistingConsultationEventBookingsAsync(ConsultationEventBooking As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel))
    Dim params As String = $"ConsultationEventBooking={ConsultationEventBooking}"
    Return Await GetModelListAsync(Of ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel)("ConsultationEventBooking/DeleteExistingConsultationEventBookings", params).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' This method and the next two each format one Guid as a query parameter and fetch full booking
  ''' models from the matching remote route. They do not read the local table.
  ''' </summary>
  Public Async Function GetConsultationEventBookingModelListByConsultationEventSessionAsync(ConsultationEventSession As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBookingModel))
    Dim params As String = $"ConsultationEventSession={ConsultationEventSession}"
    Return Await GetModelListAsync(Of ConsultationEventBookingModel)("ConsultationEventBooking/GetConsultationEventBookingModelListByConsultationEventSession", params).ConfigureAwait(False)
  End Function

  Public Async Function GetConsultationEventBookingModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBookingModel))
    Dim params As String = $"ContactID={ContactID}"
    Return Await GetModelListAsync(Of ConsultationEventBookingModel)("ConsultationEventBooking/GetConsultationEventBookingModelListByContactID", params).ConfigureAwait(False)
  End Function

  Public Async Function GetConsultationEventBookingModelListByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBookingModel))
    Dim params As String = $"TuitionApplicant={TuitionApplicant}"
    Return Await GetModelListAsync(Of ConsultationEventBookingModel)("ConsultationEventBooking/GetConsultationEventBookingModelListByTuitionApplicant", params).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' AcceptAllChanges runs only after a successful update, so a failed update leaves the model's
  ''' change tracking as it was and the same model can be sent again.
  ''' </summary>
  Public Async Function UpdateConsultationEventBookingModelAsync(ConsultationEventBookingModel As ConsultationEventBookingModel) As Task(Of ServerReplyContext)
    Dim result As ServerReplyContext = Await UpdateModelAsync(Of ConsultationEventBookingModel)("ConsultationEventBooking", ConsultationEventBookingModel).ConfigureAwait(False)
    If result.Success Then ConsultationEventBookingModel.AcceptAllChanges()
    Return result
  End Function

  ''' <summary>
  ''' An empty input list returns a new ServerReplyContext without calling the service. Otherwise
  ''' only added, modified or deleted models are sent. Example: three models, one modified, one
  ''' unchanged and one deleted, sends two. A non-empty list with no changes still makes the call,
  ''' with an empty list.
  ''' </summary>
  Public Async Function UpdateConsultationEventBookingModelListAsync(ConsultationEventBookingModels As List(Of ConsultationEventBookingModel)) As Task(Of ServerReplyContext)

    If ConsultationEventBookingModels.Count > 0 Then

      Dim updateList As List(Of ConsultationEventBookingModel) = ConsultationEventBookingModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
      ' Only the models that were sent have their changes accepted. Unchanged models in the input
      ' are left alone.
      Dim result As ServerReplyContext = Await UpdateModelListAsync(Of ConsultationEventBookingModel)("ConsultationEventBooking", updateList).ConfigureAwait(False)

      If result.Success Then
        For Each m As ConsultationEventBookingModel In updateList
          m.AcceptAllChanges()
        Next
      End If

      Return result

    Else
      Return New ServerReplyContext
    End If

  End Function

  ''' <summary>
  ''' Fetches one page of records, selected by the last sync time, customer, owner and split mode.
  ''' Offset and Take set the page position and size, so callers step Offset forward by Take until a
  ''' page comes back short.
  ''' </summary>
  Public Async Function GetConsultationEventBookingToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ConsultationEventBookingModel))
    Return Await GetToSyncAsync(Of ConsultationEventBookingModel)("ConsultationEventBooking", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Wraps the single model in a list so that one record goes through the same transaction and
  ''' upsert path as a batch.
  ''' </summary>
  Public Async Function UpdateConsultationEventBookingToSyncAsync(RecordInSync As Boolean, ConsultationEventBookingModel As ConsultationEventBookingModel) As Task(Of ServerReplyContext)
    Return Await UpdateConsultationEventBookingListToSyncAsync(RecordInSync, New List(Of ConsultationEventBookingModel) From {ConsultationEventBookingModel})
  End Function

  ''' <summary>
  ''' Upserts each model by its booking id inside one transaction. RecordInSync decides the
  ''' timestamps. True clears ModifiedDateTime and stamps LastSyncDateTime with now, marking the row
  ''' as matching the server. False stamps ModifiedDateTime with now and keeps the model's
  ''' LastSyncDateTime, marking a local change that is still waiting to sync.
  ''' </summary>
  Public Async Function UpdateConsultationEventBookingListToSyncAsync(RecordInSync As Boolean, ConsultationEventBookingModels As List(Of ConsultationEventBookingModel)) As Task(Of ServerReplyContext)

    Dim response As New ServerReplyContext
    Dim TableName As String = "tblConsultationEventBooking"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Using db As New DatabaseConnection
      ' The argument is Microsoft.Data.Sqlite's deferred flag, so locks are taken at the first
      ' read or write rather than when the transaction begins.
      Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)

        ' The select, update and insert commands are built once and reused for every model. Their
        ' parameters are cleared before each use so values from the previous model do not carry
        ' over.
        Using cmdSelect As New SqliteCommand($"Select [ConsultationEventBooking] from {TableName} where ConsultationEventBooking = @ConsultationEventBooking", db.Connection, trans)
          cmdSelect.CommandType = CommandType.Text
          Using cmdUpdate As New SqliteCommand($"Update {TableName} Set [ConsultationEventBooking] = @ConsultationEventBooking,[ConsultationEventSession] = @ConsultationEventSession,[ContactID] = @ContactID,[TuitionApplicant] = @TuitionApplicant,[SessionNo] = @SessionNo,[DateBooked] = @DateBooked,[Notes] = @Notes,[ContactJoined] = @ContactJoined,[TeacherPresentAtStart] = @TeacherPresentAtStart,[Rating] = @Rating,[Comment] = @Comment,[NotificationSent] = @NotificationSent,[ReminderSent] = @ReminderSent,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ConsultationEventBooking]= @ConsultationEventBooking", db.Connection, trans)
            cmdUpdate.CommandType = CommandType.Text
            ' An insert always writes RecordDeleted 0. The update statement does not set
            ' RecordDeleted, so updating a soft-deleted row leaves it deleted.
            Using cmdInsert As New SqliteCommand($"Insert into {TableName}([ConsultationEventBooking],[ConsultationEventSession],[ContactID],[TuitionApplicant],[SessionNo],[DateBooked],[Notes],[ContactJoined],[TeacherPresentAtStart],[Rating],[Comment],[NotificationSent],[ReminderSent],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ConsultationEventBooking,@ConsultationEventSession,@ContactID,@TuitionApplicant,@SessionNo,@DateBooked,@Notes,@ContactJoined,@TeacherPresentAtStart,@Rating,@Comment,@NotificationSent,@ReminderSent,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, trans)
              cmdInsert.CommandType = CommandType.Text

              Try

                For Each model As ConsultationEventBookingModel In ConsultationEventBookingModels

                  Dim rowExists As Boolean = False
                  cmdSelect.Parameters.Clear()
                  cmdSelect.Parameters.AddWithValue("@ConsultationEventBooking", model.ConsultationEventBooking.ToString)

                  Try

                    ' The id is the key, so at most one row is expected. Any row returned sets
                    ' rowExists.
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync()
                      While sdr.Read
                        rowExists = True
                      End While
                    End Using

                  Catch ex As Exception
                    response.Success = False
                    ' Attaches the failing command and its parameters to the error, then returns
                    ' before the commit, so the whole batch is left uncommitted.
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                    Return response
                  End Try

                  If rowExists Then

                    cmdUpdate.Parameters.Clear()

                    Try

                      cmdUpdate.Parameters.AddWithValue("@ConsultationEventBooking", model.ConsultationEventBooking.ToString)
                      cmdUpdate.Parameters.AddWithValue("@ConsultationEventSession", model.ConsultationEventSession.ToString)
                      cmdUpdate.Parameters.AddWithValue("@ContactID", model.ContactID.ToString)
                      cmdUpdate.Parameters.AddWithValue("@TuitionApplicant", model.TuitionApplicant.ToString)
                      cmdUpdate.Parameters.AddWithValue("@SessionNo", model.SessionNo)
                      ' Converted to local time and stored as text in the format yyyy-MM-dd
                      ' HH:mm:ss.fff. A value whose Kind is Unspecified is treated as UTC and
                      ' shifted too. The sync timestamps below are formatted without this
                      ' conversion.
                      cmdUpdate.Parameters.AddWithValue("@DateBooked", $"{model.DateBooked.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                      cmdUpdate.Parameters.AddWithValue("@Notes", model.Notes)
                      ' SetSQLiteNullable supplies the stored form for an empty nullable date,
                      ' matching how ReadLookup reads it back through ReadSQLiteNullable.
                      cmdUpdate.Parameters.AddWithValue("@ContactJoined", CoreFunctions.SetSQLiteNullable(model.ContactJoined, "DateTime"))
                      cmdUpdate.Parameters.AddWithValue("@TeacherPresentAtStart", model.TeacherPresentAtStart)
                      cmdUpdate.Parameters.AddWithValue("@Rating", model.Rating)
                      cmdUpdate.Parameters.AddWithValue("@Comment", model.Comment)
                      cmdUpdate.Parameters.AddWithValue("@NotificationSent", CoreFunctions.SetSQLiteNullable(model.NotificationSent, "DateTime"))
                      cmdUpdate.Parameters.AddWithValue("@ReminderSent", CoreFunctions.SetSQLiteNullable(model.ReminderSent, "DateTime"))

                      ' Without these two parameters the update fails, because its SQL refers to
                      ' @ModifiedDateTime and @LastSyncDateTime.
                      If RecordInSync Then
                          cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                          cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                      Else
                          cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                          cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                      End If

                      Await cmdUpdate.ExecuteNonQueryAsync()

                    Catch ex As Exception
                      response.Success = False
                      response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                      response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                      Return response
                    End Try
                  Else
                    Try

                      cmdInsert.Parameters.Clear()
                      ' Same parameter list as the update, so the insert and update paths store
                      ' identical columns for the same model.
                      cmdInsert.Parameters.AddWithValue("@ConsultationEventBooking", model.ConsultationEventBooking.ToString)
                      cmdInsert.Parameters.AddWithValue("@ConsultationEventSession", model.ConsultationEventSession.ToString)
                      cmdInsert.Parameters.AddWithValue("@ContactID", model.ContactID.ToString)
                      cmdInsert.Parameters.AddWithValue("@TuitionApplicant", model.TuitionApplicant.ToString)
                      cmdInsert.Parameters.AddWithValue("@SessionNo", model.SessionNo)
                      cmdInsert.Parameters.AddWithValue("@DateBooked", $"{model.DateBooked.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                      cmdInsert.Parameters.AddWithValue("@Notes", model.Notes)
                      cmdInsert.Parameters.AddWithValue("@ContactJoined", CoreFunctions.SetSQLiteNullable(model.ContactJoined, "DateTime"))
                      cmdInsert.Parameters.AddWithValue("@TeacherPresentAtStart", model.TeacherPresentAtStart)
                      cmdInsert.Parameters.AddWithValue("@Rating", model.Rating)
                      cmdInsert.Parameters.AddWithValue("@Comment", model.Comment)
                      cmdInsert.Parameters.AddWithValue("@NotificationSent", CoreFunctions.SetSQLiteNullable(model.NotificationSent, "DateTime"))
                      cmdInsert.Parameters.AddWithValue("@ReminderSent", CoreFunctions.SetSQLiteNullable(model.ReminderSent, "DateTime"))

                      ' Same timestamp rule as the update branch, so a new row starts either
                      ' marked as in sync or marked as changed locally.
                      If RecordInSync Then
                          cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                          cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                      Else
                          cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                          cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                      End If

                      Await cmdInsert.ExecuteNonQueryAsync()

                    Catch ex As Exception
                      response.Success = False
                      response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                      response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                      Return response
                    End Try
                  End If

                Next

              Catch ex As Exception
                ' Catches failures outside the three inner handlers, such as building the select
                ' parameters. It records the connection string instead of a command.
                response.Success = False
                response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                response.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                Return response
              End Try

              ' A select, update or insert failure returns before this commit, and the
              ' uncommitted transaction is rolled back when it is disposed.
              trans.Commit()

            End Using
          End Using
        End Using
      End Using
    End Using

    ' On success the response is returned as it was created, with no fields set here.
    Return response
  End Function

  ''' <summary>
  ''' Removes one booking locally. RecordInSync True deletes the row outright. False sets
  ''' RecordDeleted to 1, so lookups hide the row while it stays in the table until the deletion is
  ''' synced.
  ''' </summary>
  Public Async Function DeleteConsultationEventBookingToSyncAsync(RecordInSync As Boolean, ConsultationEventBooking As Guid) As Task(Of ServerReplyContext)

    Dim response As New ServerReplyContext
    Dim TableName As String = "tblConsultationEventBooking"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Using db As New DatabaseConnection

      Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
        If RecordInSync Then

          Using cmdDelete As New SqliteCommand($"Delete from {TableName} where [ConsultationEventBooking] = @ConsultationEventBooking", db.Connection, trans)
            cmdDelete.CommandType = CommandType.Text
            Try
              cmdDelete.Parameters.AddWithValue("@ConsultationEventBooking", ConsultationEventBooking.ToString)
              Await cmdDelete.ExecuteNonQueryAsync()
            Catch ex As Exception
              response.Success = False
              response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
              response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
            End Try
          End Using

        Else

          Using cmdUpdate As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [ConsultationEventBooking] = @ConsultationEventBooking", db.Connection, trans)
            cmdUpdate.CommandType = CommandType.Text
            Try
              cmdUpdate.Parameters.AddWithValue("@ConsultationEventBooking", ConsultationEventBooking.ToString)
              Await cmdUpdate.ExecuteNonQueryAsync()
            Catch ex As Exception
              response.Success = False
              response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
              response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
            End Try
          End Using

        End If
        ' Reached both on success and after a caught command failure, so callers must read the
        ' outcome from the response, not from whether a commit happened.
        trans.Commit()
      End Using
    End Using

    Return response
  End Function

  ''' <summary>
  ''' Same delete rule as the single-id method, applied to a list of ids in one statement.
  ''' </summary>
  Public Async Function DeleteConsultationEventBookingListToSyncAsync(RecordInSync As Boolean, syncConsultationEventBookingGuids As List(Of Guid)) As Task(Of ServerReplyContext)

    Dim response As New ServerReplyContext
    Dim TableName As String = "tblConsultationEventBooking"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim ConsultationEventBookingIDs As String = ""
    ' Builds a quoted, comma-separated list, for example two ids give 'id1','id2'. Guid.ToString
    ' gives the same text form the upsert stores, so the text comparison matches. An empty list
    ' gives In (), which SQLite accepts and which matches no rows.
    For Each id As Guid In syncConsultationEventBookingGuids
      If ConsultationEventBookingIDs <> "" Then ConsultationEventBookingIDs &= ","
      ConsultationEventBookingIDs &= $"'{id.ToString}'"
    Next

    Using db As New DatabaseConnection

      Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
        If RecordInSync Then

          Using cmdDelete As New SqliteCommand($"Delete from {TableName} where [ConsultationEventBooking] In ({ConsultationEventBookingIDs})", db.Connection, trans)
            cmdDelete.CommandType = CommandType.Text
            Try
              Await cmdDelete.ExecuteNonQueryAsync()
            Catch ex As Exception
              response.Success = False
              response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
              response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
            End Try
          End Using

        Else

          Using cmdUpdate As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [ConsultationEventBooking] In ({ConsultationEventBookingIDs})", db.Connection, trans)
            cmdUpdate.CommandType = CommandType.Text
            Try
              Await cmdUpdate.ExecuteNonQueryAsync()
            Catch ex As Exception
              response.Success = False
              response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
              response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
            End Try
          End Using

        End If
        ' As in the single-id delete, this commit runs whether or not the command failed.
        trans.Commit()
      End Using
    End Using

    Return response
  End Function

  ''' <summary>
  ''' Fetches summary models for a session's bookers from the remote SelectBookerSummary route.
  ''' </summary>
  Public Async Function SelectBookerSummaryAsync(ConsultationEventSession As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_SelectBookerSummaryModel))
    Dim params As String = $"ConsultationEventSession={ConsultationEventSession}"
    Return Await GetModelListAsync(Of ConsultationEventBooking_SelectBookerSummaryModel)("ConsultationEventBooking/SelectBookerSummary", params).ConfigureAwait(False)
  End Function
  ''' <summary>
  ''' Predicate is a raw SQL fragment. It is wrapped in parentheses so an OR inside it cannot get
  ''' past the RecordDeleted filter. Example: "a = 1 or b = 2" becomes where (a = 1 or b = 2) and
  ''' tblConsultationEventBooking.RecordDeleted = 0.
  ''' </summary>
  Public Async Function ConsultationEventBookingLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventBookingModel))

    Dim response As New ServerLKModelListReplyContext(Of LKConsultationEventBookingModel)
    Dim modelList As New List(Of LKConsultationEventBookingModel)

    Dim TableName As String = "tblConsultationEventBooking"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim SQL As String = ""

    'OrderBy
    Dim orderby As String = GetLookupListSortOrder()
      ' An empty inherited sort order falls back to ordering by session, qualified with the
      ' current table name.
      If orderby = "" Then
          orderby = $"order by {TableName}.ConsultationEventSession" ' Order by ConsultationEventSession
      End If

    SQL = LookupSQL()

    If Predicate = "" Then
      SQL &= $" where {TableName}.RecordDeleted = 0 {orderby}"
    Else
      SQL &= $" where ({Predicate}) and {TableName}.RecordDeleted = 0 {orderby}"
    End If

    Using db As New DatabaseConnection

      Using cmd As New SqliteCommand(SQL, db.Connection)

        Try
          cmd.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()

            While sdr.Read()
              modelList.Add(ReadLookup(sdr))
            End While
          End Using

          ' Set only after every row has been read. If reading fails, ModelList is left as the
          ' response created it and Success is False.
          response.ModelList = modelList

        Catch ex As Exception
          response.Success = False
          response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
          response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try

      End Using

    End Using

    Return response

  End Function

  ''' <summary>
  ''' Looks up one booking by id through the general lookup. Model is Nothing when no live row
  ''' matches, for example when the row is soft-deleted.
  ''' </summary>
  Public Async Function ConsultationEventBookingLookupItemAsync(ConsultationEventBooking As Guid) As Task(Of ServerLKModelReplyContext(Of LKConsultationEventBookingModel))
    Dim response As New ServerLKModelReplyContext(Of LKConsultationEventBookingModel)

    Dim TableName As String = If(UseMasterDatabase, "tblConsultationEventBookingMaster", "tblConsultationEventBooking")
    ' The predicate is qualified with the table name so it matches the name LookupSQL selects
    ' from.
    Dim serverResponse As ServerLKModelListReplyContext(Of LKConsultationEventBookingModel) = Await ConsultationEventBookingLookupAsync(String.Format(TableName & ".ConsultationEventBooking = '{0}'", ConsultationEventBooking))

    If serverResponse.Success Then
      response.Model = serverResponse.ModelList.FirstOrDefault
    Else
      ' Copies the error from the list lookup onto this single-model reply.
      response.SetError(serverResponse.ErrorContext, "")
    End If

    Return response
  End Function

  ''' <summary>
  ''' This method and the next two quote the Guid text inside the predicate, which matches the text
  ''' form written by the upsert.
  ''' </summary>
  Public Async Function ConsultationEventBookingLookupByConsultationEventSessionAsync(ConsultationEventSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventBookingModel))
    Dim TableName As String = If(UseMasterDatabase, "tblConsultationEventBookingMaster", "tblConsultationEventBooking")
    Return Await ConsultationEventBookingLookupAsync(String.Format("{0}.ConsultationEventSession = '{1}'", TableName, ConsultationEventSession))
  End Function

  Public Async Function ConsultationEventBookingLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventBookingModel))
    Dim TableName As String = If(UseMasterDatabase, "tblConsultationEventBookingMaster", "tblConsultationEventBooking")
    Return Await ConsultationEventBookingLookupAsync(String.Format("{0}.ContactID = '{1}'", TableName, ContactID))
  End Function

  Public Async Function ConsultationEventBookingLookupByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventBookingModel))
    Dim TableName As String = If(UseMasterDatabase, "tblConsultationEventBookingMaster", "tblConsultationEventBooking")
    Return Await ConsultationEventBookingLookupAsync(String.Format("{0}.TuitionApplicant = '{1}'", TableName, TuitionApplicant))
  End Function

  ''' <summary>
  ''' Fetches pupil summary models for one booking from the remote SelectPupilSummary route.
  ''' </summary>
  Public Async Function SelectPupilSummaryAsync(ConsultationEventBooking As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_SelectPupilSummaryModel))
    Dim params As String = $"ConsultationEventBooking={ConsultationEventBooking}"
    Return Await GetModelListAsync(Of ConsultationEventBooking_SelectPupilSummaryModel)("ConsultationEventBooking/SelectPupilSummary", params).ConfigureAwait(False)
  End Function

  Public Async Function SendRemindersAsync() As Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_SendRemindersModel))
    ' Sends an empty parameter string; the route takes no arguments.
    Dim params As String = $""
    Return Await GetModelListAsync(Of ConsultationEventBooking_SendRemindersModel)("ConsultationEventBooking/SendReminders", params).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Passes the booking id to the remote UpdateReminderSentOnEventBooking route and returns the
  ''' model list it replies with.
  ''' </summary>
  Public Async Function UpdateReminderSentOnEventBookingAsync(ConsultationEventBooking As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_UpdateReminderSentOnEventBookingModel))
    Dim params As String = $"ConsultationEventBooking={ConsultationEventBooking}"
    Return Await GetModelListAsync(Of ConsultationEventBooking_UpdateReminderSentOnEventBookingModel)("ConsultationEventBooking/UpdateReminderSentOnEventBooking", params).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' The defaults fetch the first 10000 records without archive. Booleans appear in the query
  ''' string as True or False.
  ''' </summary>
  Public Async Function GetConsultationEventBookingModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ConsultationEventBookingModel))
    Dim params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetModelListAsync(Of ConsultationEventBookingModel)("ConsultationEventBooking/GetConsultationEventBookingModelList", params).ConfigureAwait(False)
  End Function

#Region "removed in nuget deployment"
  ''' <summary>
  ''' Fetches one full booking model by id from the base ConsultationEventBooking route, not from
  ''' the local table.
  ''' </summary>
  Public Async Function GetConsultationEventBookingModelAsync(ConsultationEventBooking As Guid) As Task(Of ServerModelReplyContext(Of ConsultationEventBookingModel))
    Dim params As String = $"ConsultationEventBooking={ConsultationEventBooking}"
    Return Await GetModelAsync(Of ConsultationEventBookingModel)("ConsultationEventBooking", params).ConfigureAwait(False)
  End Function

#End Region

End Class
