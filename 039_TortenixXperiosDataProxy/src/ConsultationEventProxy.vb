' Keeps consultation event records in a local SQLite table and also calls a remote web service for
' the same records, choosing between tblConsultationEvent and tblConsultationEventMaster through
' UseMasterDatabase on each local call. The local methods assume the table that ValidateLocalTable
' checks exists; it drops and recreates that table when its recorded version differs from 1 or the
' table is missing. The ToSync methods write or delete local rows inside one transaction, and
' RecordInSync decides whether a change is left pending (ModifiedDateTime set, or RecordDeleted =
' 1) or recorded as already synchronised. The lookup methods read the non-deleted rows back
' through LookupSQL and ReadLookup, while the web service methods only build query strings and
' hand them to the inherited model calls. The SQL-running methods catch command exceptions and
' return them as reply contexts with Success = False and an ErrorContext.
Imports System.Net.Http

Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Proxy for one entity. UseMasterDatabase, APIKey, UseUnauthorisedAPIService and the generic
''' GetModelAsync, UpdateModelAsync, GetModelListAsync and GetToSyncAsync helpers come from
''' TortenixBaseProxy, and this class adds the entity's table names, routes and column mappings.
''' </summary>
Public Class ConsultationEventProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at whatever TortenixBaseProxy
    ''' sets by default.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the UseMaster-only overload,
    ''' so choosing an overload changes the value stored when that argument is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' Base construction runs first, so the assignments below override any defaults it sets.
        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster

        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so the base default stays in place.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Database Synchronization"

    ''' <summary>
    ''' Checks the local table against the expected schema version and rebuilds it when needed.
    ''' ReplyObject is True when the table already existed at version 1 and False when it was
    ''' created in this call. Success False means a helper call or a SQL statement failed, and that
    ''' failure's ErrorContext is copied into the reply.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)


        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblConsultationEvent"
        ' Master mode uses a separate table with the same create script, e.g.
        ' tblConsultationEventMaster instead of tblConsultationEvent.
        If Me.UseMasterDatabase = True Then TableName &= "Master"
        Using db As New DatabaseConnection
            ' Expected schema version. Raising it makes every existing local table be dropped and
            ' rebuilt on its next check, which loses its rows.
            Dim dbTableVersionNo As Integer = 1

            'Get table version
            Dim tableVersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
            ' A failed version lookup ends the check before the table is inspected or changed.
            If tableVersionReply.Success = False Then Return tableVersionReply.AsServerObjectReplyContext(False)

            ' The existence check runs after the version lookup, and both must succeed before
            ' anything is dropped or created.
            Dim tableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, db.Connection)
            If tableExistsReply.Success = False Then Return tableExistsReply

            ' Rebuilds when the version differs or the table is missing. E.g. stored version 0
            ' with the table present: drop, run the create statements, return ReplyObject False.
            ' Stored version 1 with the table present: nothing runs and ReplyObject stays True.
            If tableVersionReply.ReplyObject <> dbTableVersionNo OrElse tableExistsReply.ReplyObject = False Then

                If tableExistsReply.ReplyObject = True Then
                    ' Dropping discards every local row, including rows with a ModifiedDateTime
                    ' set by UpdateConsultationEventListToSyncAsync.
                    Dim reply1 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}", db.Connection)
                    If reply1.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = reply1.ErrorContext

                        Return reply
                    End If
                End If

                ' The create script is a list of statements run in order. The first failure stops
                ' the loop, and statements already run stay applied because no transaction wraps
                ' them.
                Dim sql As List(Of String) = ConsultationEventModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sqlStatement As String In sql
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sqlStatement, db.Connection)
                    If createReply.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = createReply.ErrorContext

                        Return reply
                    End If
                Next

                ' False tells the caller that the table was just created in this call.
                reply.ReplyObject = False
            End If


        End Using

        Return reply

    End Function

#End Region

#Region "Lookup List"

    ''' <summary>
    ''' Maps the current row of a reader over LookupSQL's columns into a lookup model. The key is
    ''' stored as text and parsed back with Guid.Parse, which matches the Guid.ToString text written
    ''' by the insert and update commands. AcademicYear, ContactFrom, ContactTo and ServiceType go
    ''' through ReadSQLiteNullable because those columns may hold NULL. The other columns are
    ''' assigned directly and rely on implicit conversion of the reader value.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKConsultationEventModel
        Return New LKConsultationEventModel With {
            .ConsultationEvent = Guid.Parse(sdr.Item("ConsultationEvent")),
            .ConsultationEventDsc = sdr.Item("ConsultationEventDsc"),
            .Virtual = sdr.Item("Virtual"),
            .FromDate = sdr.Item("FromDate"),
            .ToDate = sdr.Item("ToDate"),
            .AcademicYear = ReadSQLiteNullable(Of Guid)(sdr.Item("AcademicYear"), "Guid"),
            .ContactFrom = ReadSQLiteNullable(Of DateTime)(sdr.Item("ContactFrom"), "DateTime"),
            .ContactTo = ReadSQLiteNullable(Of DateTime)(sdr.Item("ContactTo"), "DateTime"),
            .TimeSlotDuration = sdr.Item("TimeSlotDuration"),
            .GapDuration = sdr.Item("GapDuration"),
            .ConsultationOpen = sdr.Item("ConsultationOpen"),
            .FilterType = sdr.Item("FilterType"),
            .AutomaticTermination = sdr.Item("AutomaticTermination"),
            .NotificationFrequency = sdr.Item("NotificationFrequency"),
            .ServiceType = ReadSQLiteNullable(Of String)(sdr.Item("ServiceType"), "String"),
            .Archive = sdr.Item("Archive")
        }

    End Function

    ''' <summary>
    ''' Returns the bare select with no where or order by clause, so callers append their own.
    ''' ConsultationEventLookupAsync adds the RecordDeleted filter and the sort.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblConsultationEvent"
        If UseMasterDatabase = True Then tableName &= "Master"
        Return $"Select * from {tableName}"

    End Function

#End Region


#Region "Web Service Methods"

    ''' <summary>
    ''' Get an instance of the ConsultationEventModel object
    ''' </summary>
    ''' <param name="ConsultationEvent">The GUID of the record to fetch</param>
    ''' <param name="ConsultationEventDependantsMask">The Consultation Event  dependancy mask to be applied</param>
    ''' <returns>ConsultationEventModel Object</returns>
    ''' <remarks></remarks>
    Public Async Function GetConsultationEventModelAsync(ConsultationEvent As Guid, ConsultationEventDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ConsultationEventModel))

        ' Guids interpolate in their default hyphenated text and the mask as a decimal integer, so
        ' neither value contains characters that need URL escaping.
        Dim Parameters As String = $"ConsultationEvent={ConsultationEvent}&ConsultationEventDependantsMask={ConsultationEventDependantsMask}"

        Return Await GetModelAsync(Of ConsultationEventModel)("ConsultationEvent", Parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Get a List of Consultation Event objects
    ''' </summary>
    ''' <returns>List of ConsultationEventModel Objects</returns>
    ''' <remarks></remarks>
    Public Async Function GetConsultationEventModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ConsultationEventModel))

        ' Booleans interpolate as True or False. Offset and Take page the list, and Take defaults
        ' to 10000 rows per call.
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetModelListAsync(Of ConsultationEventModel)("ConsultationEvent/GetConsultationEventModelList", Parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Get a List of Consultation Event objects by it's associated Academic Year
    ''' </summary>
    ''' <returns>List of ConsultationEventModel Objects</returns>
    ''' <remarks></remarks>
    Public Async Function GetConsultationEventModelListByAcademicYearAsync(AcademicYear As Guid, ConsultationEventDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ConsultationEventModel))

        ' Same parameter pattern as the single-model call, filtered by academic year instead of by
        ' event key.
        Dim Parameters As String = $"AcademicYear={AcademicYear}&ConsultationEventDependantsMask={ConsultationEventDependantsMask}"

        Return Await GetModelListAsync(Of ConsultationEventModel)("ConsultationEvent/GetConsultationEventModelListByAcademicYear", Parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    '''  Updates a ConsultationEvent on the server
    ''' </summary>
    ''' <param name="ConsultationEventModel">The ConsultationEventModel object to be updated</param>
    ''' <remarks>ServerReplyContext with a Success value of True if successful or False if not</remarks>
    Public Async Function UpdateConsultationEventModelAsync(ConsultationEventModel As ConsultationEventModel) As Task(Of ServerReplyContext)

        ' The whole model is sent to the shared ConsultationEvent route.
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of ConsultationEventModel)("ConsultationEvent", ConsultationEventModel).ConfigureAwait(False)

        ' Change tracking is cleared only after the server accepts the update, so a failed call
        ' leaves the model still marked as changed and it can be sent again.
        If reply.Success = True Then

            ConsultationEventModel.AcceptAllChanges()

        End If

        Return reply

    End Function


    ''' <summary>
    ''' Builds the two keys into the query string, and the route decides which rows come back.
    ''' </summary>
    Public Async Function SelectAttendeesByTeacherAsync(ConsultationEvent As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEvent_SelectAttendeesByTeacherModel))

        Dim Parameters As String = $"ConsultationEvent={ConsultationEvent}&TeacherID={TeacherID}"

        Return Await GetModelListAsync(Of ConsultationEvent_SelectAttendeesByTeacherModel)("ConsultationEvent/SelectAttendeesByTeacher", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function SelectSummaryAsync(ConsultationEvent As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEvent_SelectSummaryModel))

        Dim Parameters As String = $"ConsultationEvent={ConsultationEvent}&TeacherID={TeacherID}"

        Return Await GetModelListAsync(Of ConsultationEvent_SelectSummaryModel)("ConsultationEvent/SelectSummary", Parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Despite the name, this goes through GetModelListAsync like the read calls and returns
    ''' whatever list the route sends back.
    ''' </summary>
    Public Async Function UpdateLastNotifiedOnEventSessionsAsync(ConsultationEvent As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel))

        Dim Parameters As String = $"ConsultationEvent={ConsultationEvent}"

        Return Await GetModelListAsync(Of ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel)("ConsultationEvent/UpdateLastNotifiedOnEventSessions", Parameters).ConfigureAwait(False)

    End Function


    Public Async Function UpdateConsultationEventModelListAsync(ConsultationEventModels As List(Of ConsultationEventModel)) As Task(Of ServerReplyContext)

        ' An empty input skips the server call and returns a fresh ServerReplyContext with its
        ' default values.
        If ConsultationEventModels.Count > 0 Then

            ' Only added, modified or deleted models are sent. E.g. of five models where two are
            ' modified and one is deleted, three go to the server. If none qualify, an empty list
            ' is still sent.
            Dim updateModels As List(Of ConsultationEventModel) = ConsultationEventModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList

            Dim reply As ServerReplyContext = Await Me.UpdateModelListAsync(Of ConsultationEventModel)("ConsultationEvent", updateModels).ConfigureAwait(False)

            If reply.Success = True Then
                ' AcceptAllChanges runs only on the models that were sent, and only when the whole
                ' list call succeeded.
                For Each model As ConsultationEventModel In updateModels
                    model.AcceptAllChanges()
                Next
            End If

            Return reply

        End If

        Return New ServerReplyContext

    End Function

    Public Async Function GetConsultationEventToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ConsultationEventModel))
        ' Paging, customer, owner and split mode are passed straight through to the inherited
        ' GetToSyncAsync under the ConsultationEvent route.
        Return Await Me.GetToSyncAsync(Of ConsultationEventModel)("ConsultationEvent", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

#End Region

#Region "Non-Generated Web Service Methods"

    ''' <summary>
    '''  Updates a ConsultationEvent record in the synchronisation database and if successful maps the record to the web service call to update on the server
    ''' </summary>
    ''' <param name="ConsultationEventModel">The ConsultationEventModel object to be updated</param>
    ''' <remarks>ServerReplyContext with a Success value of True if successful or False if not</remarks>
    Public Async Function UpdateConsultationEventToSyncAsync(RecordInSync As Boolean, ConsultationEventModel As ConsultationEventModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list so it uses the list method's transaction and
        ' upsert logic.
        Return Await UpdateConsultationEventListToSyncAsync(RecordInSync, New List(Of ConsultationEventModel) From {ConsultationEventModel})

    End Function

    ''' <summary>
    ''' Updates Consultation Event records in the synchronisation database and if successful maps the record to the web service call to update on the server
    ''' </summary>
    ''' <param name="ConsultationEventModels"></param>
    ''' <returns></returns>
    Public Async Function UpdateConsultationEventListToSyncAsync(RecordInSync As Boolean, ConsultationEventModels As List(Of ConsultationEventModel)) As Task(Of ServerReplyContext)

        ' Upserts each model into the local table inside one transaction. A select by key decides
        ' between the prepared update and insert commands, and all rows are committed together at
        ' the end. Any failure returns straight out of the Using block before Commit, and
        ' disposing an uncommitted SqliteTransaction rolls back every row already written in this
        ' call.
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblConsultationEvent"

        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If

        Using db As New DatabaseConnection

            ' BeginTransaction(True) starts a deferred SQLite transaction, so the database lock is
            ' taken at the first read or write rather than at once.
            Using tran As SqliteTransaction = db.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every model. Each iteration
                ' clears and refills their parameters so values from the previous model never
                ' carry over.
                Dim checkCmd As New SqliteCommand($"Select [ConsultationEvent] from {tableName} where ConsultationEvent = @ConsultationEvent", db.Connection, tran)
                checkCmd.CommandType = CommandType.Text

                Dim updateCmd As New SqliteCommand($"Update {tableName} Set [ConsultationEvent] = @ConsultationEvent,[ConsultationEventDsc] = @ConsultationEventDsc,[Virtual] = @Virtual,[FromDate] = @FromDate,[ToDate] = @ToDate,[AcademicYear] = @AcademicYear,[ContactFrom] = @ContactFrom,[ContactTo] = @ContactTo,[TimeSlotDuration] = @TimeSlotDuration,[GapDuration] = @GapDuration,[ConsultationOpen] = @ConsultationOpen,[FilterType] = @FilterType,[AutomaticTermination] = @AutomaticTermination,[NotificationFrequency] = @NotificationFrequency,[ServiceType] = @ServiceType,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ConsultationEvent]= @ConsultationEvent", db.Connection, tran)
                updateCmd.CommandType = CommandType.Text

                ' New rows always start with RecordDeleted = 0.
                Dim insertCmd As New SqliteCommand($"Insert into {tableName}([ConsultationEvent],[ConsultationEventDsc],[Virtual],[FromDate],[ToDate],[AcademicYear],[ContactFrom],[ContactTo],[TimeSlotDuration],[GapDuration],[ConsultationOpen],[FilterType],[AutomaticTermination],[NotificationFrequency],[ServiceType],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ConsultationEvent,@ConsultationEventDsc,@Virtual,@FromDate,@ToDate,@AcademicYear,@ContactFrom,@ContactTo,@TimeSlotDuration,@GapDuration,@ConsultationOpen,@FilterType,@AutomaticTermination,@NotificationFrequency,@ServiceType,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, tran)
                insertCmd.CommandType = CommandType.Text

                Try

                    For Each model As ConsultationEventModel In ConsultationEventModels

                        Dim recordFound As Boolean = False

                        checkCmd.Parameters.Clear()
                        ' Keys are bound as Guid.ToString text, the same form that ReadLookup
                        ' parses and that the lookup predicates compare with.
                        checkCmd.Parameters.AddWithValue("@ConsultationEvent", model.ConsultationEvent.ToString)

                        Try

                            Using sdr As SqliteDataReader = Await checkCmd.ExecuteReaderAsync

                                ' Any returned row marks the record as present, and the row's
                                ' contents are not read.
                                While sdr.Read
                                    recordFound = True
                                End While

                            End Using
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ' The check command is documented into the error so its SQL and values
                            ' travel with the failure.
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(checkCmd)
                            Return reply
                        End Try

                        ' Existing row: every column is overwritten from the model. RecordDeleted
                        ' is not in the update, so a row that was already soft-deleted stays
                        ' deleted.
                        If recordFound = True Then
                            updateCmd.Parameters.Clear()

                            Try

                                updateCmd.Parameters.AddWithValue("@ConsultationEvent", model.ConsultationEvent.ToString)
                                updateCmd.Parameters.AddWithValue("@ConsultationEventDsc", model.ConsultationEventDsc)
                                updateCmd.Parameters.AddWithValue("@Virtual", model.Virtual)
                                ' Dates are converted to local time and stored as text in
                                ' yyyy-MM-dd HH:mm:ss.fff form. For four-digit years this fixed,
                                ' zero-padded layout makes text order match time order.
                                updateCmd.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.FromDate.ToLocalTime))
                                updateCmd.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.ToDate.ToLocalTime))
                                ' Nullable values go through SetSQLiteNullable with the same type
                                ' names that ReadLookup passes to ReadSQLiteNullable.
                                updateCmd.Parameters.AddWithValue("@AcademicYear", SetSQLiteNullable(model.AcademicYear, "Guid"))
                                updateCmd.Parameters.AddWithValue("@ContactFrom", SetSQLiteNullable(model.ContactFrom, "DateTime"))
                                updateCmd.Parameters.AddWithValue("@ContactTo", SetSQLiteNullable(model.ContactTo, "DateTime"))
                                updateCmd.Parameters.AddWithValue("@TimeSlotDuration", model.TimeSlotDuration)
                                updateCmd.Parameters.AddWithValue("@GapDuration", model.GapDuration)
                                updateCmd.Parameters.AddWithValue("@ConsultationOpen", model.ConsultationOpen)
                                updateCmd.Parameters.AddWithValue("@FilterType", model.FilterType)
                                updateCmd.Parameters.AddWithValue("@AutomaticTermination", model.AutomaticTermination)
                                updateCmd.Parameters.AddWithValue("@NotificationFrequency", model.NotificationFrequency)
                                updateCmd.Parameters.AddWithValue("@ServiceType", SetSQLiteNullable(model.ServiceType, "String"))
                                updateCmd.Parameters.AddWithValue("@Archive", model.Archive)
                                ' RecordInSync True records the row as matching the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime is set to now.
                                ' False records a local change: ModifiedDateTime is set to now and
                                ' the model's own LastSyncDateTime is kept.
                                If RecordInSync = True Then
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' model.LastSyncDateTime is formatted without ToLocalTime,
                                    ' unlike FromDate and ToDate, so it is written in whatever
                                    ' DateTime kind the model holds.
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If

                                Await updateCmd.ExecuteNonQueryAsync

                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCmd)
                                Return reply
                            End Try

                        Else

                            ' No row was found, so a new row is inserted with the same parameter
                            ' values as in the update branch.
                            Try

                                insertCmd.Parameters.Clear()
                                insertCmd.Parameters.AddWithValue("@ConsultationEvent", model.ConsultationEvent.ToString)
                                insertCmd.Parameters.AddWithValue("@ConsultationEventDsc", model.ConsultationEventDsc)
                                insertCmd.Parameters.AddWithValue("@Virtual", model.Virtual)
                                insertCmd.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.FromDate.ToLocalTime))
                                insertCmd.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.ToDate.ToLocalTime))
                                insertCmd.Parameters.AddWithValue("@AcademicYear", SetSQLiteNullable(model.AcademicYear, "Guid"))
                                insertCmd.Parameters.AddWithValue("@ContactFrom", SetSQLiteNullable(model.ContactFrom, "DateTime"))
                                insertCmd.Parameters.AddWithValue("@ContactTo", SetSQLiteNullable(model.ContactTo, "DateTime"))
                                insertCmd.Parameters.AddWithValue("@TimeSlotDuration", model.TimeSlotDuration)
                                insertCmd.Parameters.AddWithValue("@GapDuration", model.GapDuration)
                                insertCmd.Parameters.AddWithValue("@ConsultationOpen", model.ConsultationOpen)
                                insertCmd.Parameters.AddWithValue("@FilterType", model.FilterType)
                                insertCmd.Parameters.AddWithValue("@AutomaticTermination", model.AutomaticTermination)
                                insertCmd.Parameters.AddWithValue("@NotificationFrequency", model.NotificationFrequency)
                                insertCmd.Parameters.AddWithValue("@ServiceType", SetSQLiteNullable(model.ServiceType, "String"))
                                insertCmd.Parameters.AddWithValue("@Archive", model.Archive)
                                ' Same in-sync rule as the update branch: either ModifiedDateTime
                                ' is null, or it holds the current time.
                                If RecordInSync = True Then
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If

                                Await insertCmd.ExecuteNonQueryAsync

                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertCmd)
                                Return reply
                            End Try

                        End If


                    Next
                Catch ex As Exception
                    ' Catches exceptions raised outside the three inner handlers, for example a
                    ' Nothing entry in the list reaching model.ConsultationEvent. In that case the
                    ' connection string is reported instead of a command.
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return reply
                End Try

                ' Reached only when every model was written, and reply still holds its default
                ' values here.
                tran.Commit()

            End Using

            Return reply

        End Using
    End Function

    ''' <summary>
    ''' Marks a Consultation Event record for deletion
    ''' </summary>
    ''' <param name="ConsultationEvent">The GUID of the record to delete</param>
    ''' <param name="RecordInSync">Whether the record should not be flagged for synchronisation, default = false</param>
    ''' <returns></returns>
    Public Async Function DeleteConsultationEventToSyncAsync(RecordInSync As Boolean, ConsultationEvent As Guid) As Task(Of ServerReplyContext)

        ' Removes one record locally. With RecordInSync True the row is physically deleted. With
        ' False it is soft-deleted by setting RecordDeleted = 1, which hides it from the lookup
        ' methods while the row stays in the table.
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblConsultationEvent"

        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If

        Using db As New DatabaseConnection

            Using tran As SqliteTransaction = db.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    ' Physical delete, so no row is left that a later sync could read.
                    Using deleteCmd As New SqliteCommand($"Delete from {tableName} where [ConsultationEvent] = @ConsultationEvent", db.Connection, tran)

                        With deleteCmd
                            .CommandType = CommandType.Text
                        End With

                        Try
                            deleteCmd.Parameters.AddWithValue("@ConsultationEvent", ConsultationEvent.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' Errors are written to reply rather than thrown. A key with no
                            ' matching row is not an error, because the command simply affects no
                            ' rows.
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCmd)
                        End Try

                    End Using

                Else
                    ' Soft delete: only the flag changes, so ModifiedDateTime and the other
                    ' columns keep their values.
                    Using deleteCmd As New SqliteCommand($"Update {tableName} Set RecordDeleted = 1 where [ConsultationEvent] = @ConsultationEvent", db.Connection, tran)

                        With deleteCmd
                            .CommandType = CommandType.Text
                        End With

                        Try
                            deleteCmd.Parameters.AddWithValue("@ConsultationEvent", ConsultationEvent.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCmd)
                        End Try

                    End Using
                End If

                tran.Commit()

            End Using
        End Using

        Return reply

    End Function

    ''' <summary>
    ''' Mark Consultation Evemt records for deletion
    ''' </summary>
    ''' <param name="syncConsultationEventGuids">List of GUID's representing the records to be deleted</param>
    ''' <returns></returns>
    Public Async Function DeleteConsultationEventListToSyncAsync(RecordInSync As Boolean, syncConsultationEventGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        ' Applies the same hard or soft delete as the single-record version, but to many keys in
        ' one statement.
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblConsultationEvent"

        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If

        ' Create list of Guids inside in Clause.
        Dim ConsultationEventsToBeDeleted As String = ""

        ' Builds the IN list text from the keys. E.g. two Guids g1 and g2 give 'g1','g2', each
        ' quoted in the same Guid.ToString form the rows store. Duplicate Guids just repeat in the
        ' list and match the same row.
        For Each syncConsultationEventGuid As Guid In syncConsultationEventGuids

            If ConsultationEventsToBeDeleted <> "" Then
                ConsultationEventsToBeDeleted += ","
            End If

            ConsultationEventsToBeDeleted += $"'{syncConsultationEventGuid.ToString}'"

        Next

        Using db As New DatabaseConnection

            Using tran As SqliteTransaction = db.Connection.BeginTransaction(True)

                If RecordInSync Then

                    ' The key list is inlined in the SQL text, so this command has no parameters.
                    Using deleteCmd As New SqliteCommand($"Delete from {tableName} where [ConsultationEvent] In ({ConsultationEventsToBeDeleted})", db.Connection, tran)

                        With deleteCmd
                            .CommandType = CommandType.Text
                        End With

                        Try
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCmd)
                        End Try

                    End Using

                Else

                    ' Same inlined key list as the physical delete, with only the RecordDeleted
                    ' flag set.
                    Using deleteCmd As New SqliteCommand($"Update {tableName} Set RecordDeleted = 1 where [ConsultationEvent] In ({ConsultationEventsToBeDeleted})", db.Connection, tran)

                        With deleteCmd
                            .CommandType = CommandType.Text
                        End With

                        Try
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCmd)
                        End Try

                    End Using

                End If

                tran.Commit()

            End Using

        End Using

        Return reply

    End Function

#End Region

#Region "Method Calls"

    ''' <summary>
    ''' Reads lookup rows from the local table and always excludes rows with RecordDeleted = 1.
    ''' Predicate is raw SQL inserted as written and may refer to the table by name. It is wrapped
    ''' in parentheses so an OR inside a well-formed predicate stays grouped. E.g. Predicate "A or
    ''' B" gives: Select * from tblConsultationEvent where (A or B) and
    ''' tblConsultationEvent.RecordDeleted = 0 order by tblConsultationEvent.ConsultationEventDsc.
    ''' </summary>
    Public Async Function ConsultationEventLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventModel))

        Dim reply As New ServerLKModelListReplyContext(Of LKConsultationEventModel)
        Dim collection As New List(Of LKConsultationEventModel)

        Dim tableName As String = "tblConsultationEvent"

        If Me.UseMasterDatabase = True Then tableName &= "Master"

        Dim sql As String = ""

        ' The inherited GetLookupListSortOrder may supply a complete order by clause, and an empty
        ' result falls back to sorting by description.
        Dim sortOrder As String = Me.GetLookupListSortOrder

        If sortOrder = "" Then sortOrder = $"order by {tableName}.ConsultationEventDsc"

        sql = LookupSQL()

        If Predicate = "" Then
            sql &= $" where {tableName}.RecordDeleted = 0 {sortOrder}"
        Else
            sql &= $" where ({Predicate}) and {tableName}.RecordDeleted = 0 {sortOrder}"
        End If

        Using db As New DatabaseConnection

            Using cmd As New SqliteCommand(sql, db.Connection)

                Try

                    With cmd
                        .CommandType = CommandType.Text
                    End With

                    ' Runs without a transaction. Rows are mapped one by one through ReadLookup,
                    ' so a row whose key text fails Guid.Parse ends the read and lands in the
                    ' catch below.
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()

                        While sdr.Read

                            collection.Add(ConsultationEventProxy.ReadLookup(sdr))

                        End While

                    End Using

                    ' ModelList is set only after every row has been read. On failure the reply
                    ' carries the error, and the rows collected so far are not returned.
                    reply.ModelList = collection

                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try

            End Using

        End Using

        Return reply

    End Function

    ''' <summary>
    '''  Get a lookup model from the stored sqlite database
    ''' </summary>
    ''' <param name="ConsultationEvent">The GUID key that represents the record</param>
    ''' <returns></returns>
    Public Async Function ConsultationEventLookupItemAsync(ConsultationEvent As Guid) As Task(Of ServerLKModelReplyContext(Of LKConsultationEventModel))

        Dim reply As New ServerLKModelReplyContext(Of LKConsultationEventModel)
        ' The table name comes from If() here instead of by appending Master, and it gives the
        ' same two names as LookupSQL.
        Dim tableName As String = If(UseMasterDatabase, "tblConsultationEventMaster", "tblConsultationEvent")

        ' The key is matched through the general lookup's predicate, so soft-deleted rows are
        ' excluded here too. FirstOrDefault gives Nothing when no row matches, and Success stays
        ' as the list call set it.
        Dim GetLook As ServerLKModelListReplyContext(Of LKConsultationEventModel) = Await ConsultationEventLookupAsync($"{tableName}.ConsultationEvent = '{ConsultationEvent}'")

        If GetLook.Success = True Then
            reply.Model = GetLook.ModelList.FirstOrDefault
        Else
            ' Copies the list call's ErrorContext into the single-item reply.
            reply.SetError(GetLook.ErrorContext, "")
        End If

        Return reply

    End Function

    ''' <summary>
    ''' Returns all Consultation Event Lookup records by AcademicYear ID
    ''' </summary>
    ''' <param name="AcademicYear"></param>
    ''' <returns></returns>
    Public Async Function ConsultationEventLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventModel))

        ' Filters the lookup on the AcademicYear column text. Rows with a NULL AcademicYear never
        ' match, and soft-deleted rows are excluded as in the general lookup.
        Dim tableName As String = If(UseMasterDatabase, "tblConsultationEventMaster", "tblConsultationEvent")

        Return Await ConsultationEventLookupAsync($"{tableName}.AcademicYear = '{AcademicYear}'")

    End Function

#End Region

End Class
