' Writes a batch of diary models into the local SQLite diary table, using either the plain or the
' master table depending on the proxy's UseMasterDatabase setting. For each model, a select by
' DiaryID decides whether to update the existing row or insert a new one. The three commands are
' built once and reused, with their parameters cleared and refilled for each model. Everything
' runs in one transaction on a single connection, which is committed only after every model has
' been written. The first failure returns a ServerReplyContext holding the error and details of
' the command that failed, and the RecordInSync flag decides how ModifiedDateTime and
' LastSyncDateTime are stamped on each row.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' When RecordInSync is True, every written row is marked as synced now and its modified stamp
    ''' is cleared. When it is False, the row is stamped as modified now and keeps the model's own
    ''' sync time. Models are processed in list order. A DiaryID that appears twice in the list is
    ''' inserted on its first occurrence and updated on its second, because the select runs inside
    ''' the same transaction and sees the earlier uncommitted insert.
    ''' </summary>
    Public Async Function UpdateDiaryListToSyncAsync(RecordInSync As Boolean, DiaryModels As List(Of DiaryModel)) As Task(Of ServerReplyContext)

        ' On the success path this reply is returned without changes. Only the failure paths below
        ' set Success and ErrorContext on it.
        Dim _serverReplyContext As New ServerReplyContext

        ' The table name is placed directly into all three SQL strings rather than bound as a
        ' parameter, because SQLite parameters can stand only for values, not for table names.
        Dim tableName As String = "tblDiary"
        ' With UseMasterDatabase True, the name becomes "tblDiaryMaster"; otherwise it stays
        ' "tblDiary".
        If UseMasterDatabase Then tableName &= "Master"

        ' The Using blocks dispose the connection and transaction on every way out of the method,
        ' including each early error return inside the loop.
        Using _dbConnection As New DatabaseConnection
            ' On a SqliteConnection, the True argument asks for a deferred transaction, so SQLite
            ' takes its locks at the first read and first write rather than at BEGIN. All three
            ' commands below are tied to this transaction, because Microsoft.Data.Sqlite rejects a
            ' command run on this connection without the open transaction.
            Using _dbTransaction = _dbConnection.Connection.BeginTransaction(True)

                ' The select only tests whether a row exists; the DiaryID value it returns is
                ' never read.
                Dim _selectSQLCommand As New SqliteCommand($"Select [DiaryID] from {tableName} where DiaryID = @DiaryID", _dbConnection.Connection, _dbTransaction)

                _selectSQLCommand.CommandType = CommandType.Text

                ' The update writes every column from the model, including DiaryID onto itself. It
                ' leaves RecordDeleted as it is, whereas the insert always writes 0 there.
                Dim _updateSQLCommand As New SqliteCommand($"Update {tableName} Set [DiaryID] = @DiaryID,[Owner] = @Owner,[Subject] = @Subject,[Location] = @Location,[SubLocation] = @SubLocation,[Description] = @Description,[ContactCategory] = @ContactCategory,[ActivityPlanYear] = @ActivityPlanYear,[AcademicYearTerm] = @AcademicYearTerm,[AcademicYear] = @AcademicYear,[SessionNo] = @SessionNo,[MadeUp] = @MadeUp,[MakeUp] = @MakeUp,[Duration] = @Duration,[StartDateTime] = @StartDateTime,[VenueRoom] = @VenueRoom,[TaskResult] = @TaskResult,[DiaryEntryType] = @DiaryEntryType,[Virtual] = @Virtual,[AllDayEvent] = @AllDayEvent,[Reminder] = @Reminder,[ReminderMinutesBeforeStart] = @ReminderMinutesBeforeStart,[RegisterKey] = @RegisterKey,[Assessment] = @Assessment,[TeachingGroup] = @TeachingGroup,[Cost] = @Cost,[PaymentType] = @PaymentType,[TeacherContract] = @TeacherContract,[AdhocPayment] = @AdhocPayment,[TravelDistance] = @TravelDistance,[TravelAllowance] = @TravelAllowance,[BreakAllowance] = @BreakAllowance,[LastNotification] = @LastNotification,[TuitionApplicant] = @TuitionApplicant,[ConsultationEventSession] = @ConsultationEventSession,[ConsultationEventBooking] = @ConsultationEventBooking,[CustomerConfirmed] = @CustomerConfirmed,[CustomerDisputed] = @CustomerDisputed,[CustomerDisputedReason] = @CustomerDisputedReason,[PayClaimProcessed] = @PayClaimProcessed,[OriginalDiaryID] = @OriginalDiaryID,[CreditProcessed] = @CreditProcessed,[PupilOffset] = @PupilOffset,[SchoolID] = @SchoolID,[CentreID] = @CentreID,[TeacherID] = @TeacherID,[GroupMemberID] = @GroupMemberID,[EventDelegate] = @EventDelegate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DiaryID]= @DiaryID", _dbConnection.Connection, _dbTransaction)

                _updateSQLCommand.CommandType = CommandType.Text

                ' The column list and the VALUES list must stay in the same order, because VALUES
                ' is matched to columns by position. Parameters are matched by name, so the
                ' AddWithValue calls below may come in any order.
                Dim _SQLCommand As New SqliteCommand($"Insert into {tableName}([DiaryID],[Owner],[Subject],[Location],[SubLocation],[Description],[ContactCategory],[ActivityPlanYear],[AcademicYearTerm],[AcademicYear],[SessionNo],[MadeUp],[MakeUp],[Duration],[StartDateTime],[VenueRoom],[TaskResult],[DiaryEntryType],[Virtual],[AllDayEvent],[Reminder],[ReminderMinutesBeforeStart],[RegisterKey],[Assessment],[TeachingGroup],[Cost],[PaymentType],[TeacherContract],[AdhocPayment],[TravelDistance],[TravelAllowance],[BreakAllowance],[LastNotification],[TuitionApplicant],[ConsultationEventSession],[ConsultationEventBooking],[CustomerConfirmed],[CustomerDisputed],[CustomerDisputedReason],[PayClaimProcessed],[OriginalDiaryID],[CreditProcessed],[PupilOffset],[SchoolID],[CentreID],[TeacherID],[GroupMemberID],[EventDelegate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DiaryID,@Owner,@Subject,@Location,@SubLocation,@Description,@ContactCategory,@ActivityPlanYear,@AcademicYearTerm,@AcademicYear,@SessionNo,@MadeUp,@MakeUp,@Duration,@StartDateTime,@VenueRoom,@TaskResult,@DiaryEntryType,@Virtual,@AllDayEvent,@Reminder,@ReminderMinutesBeforeStart,@RegisterKey,@Assessment,@TeachingGroup,@Cost,@PaymentType,@TeacherContract,@AdhocPayment,@TravelDistance,@TravelAllowance,@BreakAllowance,@LastNotification,@TuitionApplicant,@ConsultationEventSession,@ConsultationEventBooking,@CustomerConfirmed,@CustomerDisputed,@CustomerDisputedReason,@PayClaimProcessed,@OriginalDiaryID,@CreditProcessed,@PupilOffset,@SchoolID,@CentreID,@TeacherID,@GroupMemberID,@EventDelegate,@ModifiedDateTime,@LastSyncDateTime,0)", _dbConnection.Connection, _dbTransaction)

                _SQLCommand.CommandType = CommandType.Text

                Try

                    ' Each model finishes its select and its update or insert before the next
                    ' model starts; no statement covers more than one model.
                    For Each _diaryModel In DiaryModels

                        ' The flag is reset for each model so that a hit for one model cannot
                        ' carry over to the next.
                        Dim _recordExists As Boolean = False

                        ' The same command object is used on every pass, so without this Clear
                        ' each pass would add another @DiaryID to the parameters left from the
                        ' previous model.
                        _selectSQLCommand.Parameters.Clear()
                        ' DiaryID is bound as its string form, so the lookup only matches rows
                        ' whose key is stored as that same text. The update and insert bind it the
                        ' same way, which keeps the three commands consistent.
                        _selectSQLCommand.Parameters.AddWithValue("@DiaryID", _diaryModel.DiaryID.ToString())

                        Try
                            ' The Using closes the reader before the update or insert runs on the
                            ' same connection.
                            Using _reader As SqliteDataReader = Await _selectSQLCommand.ExecuteReaderAsync()
                                ' Any returned row counts. Because the filter is on DiaryID, two
                                ' or more rows still only mean that the record exists.
                                While _reader.Read
                                    _recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed lookup stops the whole batch at this model. Models after it
                            ' in the list are never examined.
                            _serverReplyContext.Success = False
                            _serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ' The select command is recorded here, so the report points at the
                            ' existence check and not at a write.
                            _serverReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_selectSQLCommand)
                            Return _serverReplyContext
                        End Try

                        ' True means at least one row with this DiaryID exists, so the update path
                        ' runs; otherwise the model goes to the insert path.
                        If _recordExists Then

                            ' This Clear sits outside the Try, unlike on the insert path, so an
                            ' exception from it would reach the outer handler instead of the
                            ' update handler.
                            _updateSQLCommand.Parameters.Clear()

                            Try
                                ' Owner, like DiaryID, is bound through ToString, so both are
                                ' stored as text.
                                _updateSQLCommand.Parameters.AddWithValue("@DiaryID", _diaryModel.DiaryID.ToString())
                                _updateSQLCommand.Parameters.AddWithValue("@Owner", _diaryModel.Owner.ToString())
                                ' Text and plain value fields such as Subject are bound as they
                                ' are. Key and date fields first pass through
                                ' CoreFunctions.SetSQLiteNullable with a "Guid" or "DateTime" tag.
                                _updateSQLCommand.Parameters.AddWithValue("@Subject", _diaryModel.Subject)
                                _updateSQLCommand.Parameters.AddWithValue("@Location", _diaryModel.Location)
                                _updateSQLCommand.Parameters.AddWithValue("@SubLocation", _diaryModel.SubLocation)
                                _updateSQLCommand.Parameters.AddWithValue("@Description", _diaryModel.Description)
                                _updateSQLCommand.Parameters.AddWithValue("@ContactCategory", _diaryModel.ContactCategory)
                                ' The fields and tags bound here match the insert path line for
                                ' line. A column change therefore has to be made in both branches
                                ' and in both SQL strings.
                                _updateSQLCommand.Parameters.AddWithValue("@ActivityPlanYear", CoreFunctions.SetSQLiteNullable(_diaryModel.ActivityPlanYear, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@AcademicYearTerm", CoreFunctions.SetSQLiteNullable(_diaryModel.AcademicYearTerm, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@AcademicYear", CoreFunctions.SetSQLiteNullable(_diaryModel.AcademicYear, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@SessionNo", _diaryModel.SessionNo)
                                _updateSQLCommand.Parameters.AddWithValue("@MadeUp", _diaryModel.MadeUp)
                                _updateSQLCommand.Parameters.AddWithValue("@MakeUp", _diaryModel.MakeUp)
                                _updateSQLCommand.Parameters.AddWithValue("@Duration", _diaryModel.Duration)
                                _updateSQLCommand.Parameters.AddWithValue("@StartDateTime", CoreFunctions.SetSQLiteNullable(_diaryModel.StartDateTime, "DateTime"))
                                _updateSQLCommand.Parameters.AddWithValue("@VenueRoom", CoreFunctions.SetSQLiteNullable(_diaryModel.VenueRoom, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@TaskResult", CoreFunctions.SetSQLiteNullable(_diaryModel.TaskResult, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@DiaryEntryType", _diaryModel.DiaryEntryType)
                                _updateSQLCommand.Parameters.AddWithValue("@Virtual", _diaryModel.Virtual)
                                _updateSQLCommand.Parameters.AddWithValue("@AllDayEvent", _diaryModel.AllDayEvent)
                                _updateSQLCommand.Parameters.AddWithValue("@Reminder", _diaryModel.Reminder)
                                _updateSQLCommand.Parameters.AddWithValue("@ReminderMinutesBeforeStart", _diaryModel.ReminderMinutesBeforeStart)
                                _updateSQLCommand.Parameters.AddWithValue("@RegisterKey", CoreFunctions.SetSQLiteNullable(_diaryModel.RegisterKey, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@Assessment", CoreFunctions.SetSQLiteNullable(_diaryModel.Assessment, "Guid"))
                                ' TeachingGroup is bound directly, without SetSQLiteNullable,
                                ' unlike the other reference-style fields around it.
                                _updateSQLCommand.Parameters.AddWithValue("@TeachingGroup", _diaryModel.TeachingGroup)
                                _updateSQLCommand.Parameters.AddWithValue("@Cost", _diaryModel.Cost)
                                _updateSQLCommand.Parameters.AddWithValue("@PaymentType", _diaryModel.PaymentType)
                                _updateSQLCommand.Parameters.AddWithValue("@TeacherContract", CoreFunctions.SetSQLiteNullable(_diaryModel.TeacherContract, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@AdhocPayment", _diaryModel.AdhocPayment)
                                _updateSQLCommand.Parameters.AddWithValue("@TravelDistance", _diaryModel.TravelDistance)
                                _updateSQLCommand.Parameters.AddWithValue("@TravelAllowance", _diaryModel.TravelAllowance)
                                _updateSQLCommand.Parameters.AddWithValue("@BreakAllowance", _diaryModel.BreakAllowance)
                                _updateSQLCommand.Parameters.AddWithValue("@LastNotification", CoreFunctions.SetSQLiteNullable(_diaryModel.LastNotification, "DateTime"))
                                _updateSQLCommand.Parameters.AddWithValue("@TuitionApplicant", CoreFunctions.SetSQLiteNullable(_diaryModel.TuitionApplicant, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@ConsultationEventSession", CoreFunctions.SetSQLiteNullable(_diaryModel.ConsultationEventSession, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@ConsultationEventBooking", CoreFunctions.SetSQLiteNullable(_diaryModel.ConsultationEventBooking, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@CustomerConfirmed", CoreFunctions.SetSQLiteNullable(_diaryModel.CustomerConfirmed, "DateTime"))
                                _updateSQLCommand.Parameters.AddWithValue("@CustomerDisputed", CoreFunctions.SetSQLiteNullable(_diaryModel.CustomerDisputed, "DateTime"))
                                _updateSQLCommand.Parameters.AddWithValue("@CustomerDisputedReason", _diaryModel.CustomerDisputedReason)
                                _updateSQLCommand.Parameters.AddWithValue("@PayClaimProcessed", CoreFunctions.SetSQLiteNullable(_diaryModel.PayClaimProcessed, "DateTime"))
                                _updateSQLCommand.Parameters.AddWithValue("@OriginalDiaryID", CoreFunctions.SetSQLiteNullable(_diaryModel.OriginalDiaryID, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@CreditProcessed", CoreFunctions.SetSQLiteNullable(_diaryModel.CreditProcessed, "DateTime"))
                                ' PupilOffset is bound as its raw value; only the fields wrapped
                                ' in SetSQLiteNullable get the "Guid" or "DateTime" handling.
                                _updateSQLCommand.Parameters.AddWithValue("@PupilOffset", _diaryModel.PupilOffset)
                                _updateSQLCommand.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(_diaryModel.SchoolID, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@CentreID", CoreFunctions.SetSQLiteNullable(_diaryModel.CentreID, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(_diaryModel.TeacherID, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@GroupMemberID", CoreFunctions.SetSQLiteNullable(_diaryModel.GroupMemberID, "Guid"))
                                _updateSQLCommand.Parameters.AddWithValue("@EventDelegate", CoreFunctions.SetSQLiteNullable(_diaryModel.EventDelegate, "Guid"))

                                ' This flag chooses which of the two timestamp columns receives
                                ' the current time.
                                If RecordInSync Then
                                    ' A synced row gets a null ModifiedDateTime, so it no longer
                                    ' counts as changed locally.
                                    _updateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' The current local time is written as text. For example, a
                                    ' time of 14:05:07.042 gives the time part "14:05:07.042": HH
                                    ' is the 24-hour hour and fff is three-digit milliseconds, so
                                    ' strings in this format sort in time order.
                                    _updateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                Else
                                    ' The current local time marks the row as changed since its
                                    ' last sync.
                                    _updateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                    ' The model's LastSyncDateTime is formatted the same way,
                                    ' so the previous sync time is kept while the row is
                                    ' stamped as modified.
                                    _updateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _diaryModel.LastSyncDateTime))
                                End If

                                ' The number of affected rows is not checked, because the select
                                ' above has already found the row.
                                Await _updateSQLCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' The parameters added before the failure remain on the command,
                                ' so the recorded command shows the model that was being written
                                ' when the update failed.
                                _serverReplyContext.Success = False
                                _serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                ' The update command is recorded here, so the report names the
                                ' failing write instead of the lookup.
                                _serverReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_updateSQLCommand)
                                Return _serverReplyContext
                            End Try

                        Else

                            Try
                                ' The Clear is inside the Try here, so an exception from it is
                                ' reported against the insert command.
                                _SQLCommand.Parameters.Clear()

                                ' The insert binds the same fields with the same conversions as
                                ' the update path above.
                                _SQLCommand.Parameters.AddWithValue("@DiaryID", _diaryModel.DiaryID.ToString())
                                _SQLCommand.Parameters.AddWithValue("@Owner", _diaryModel.Owner.ToString())
                                _SQLCommand.Parameters.AddWithValue("@Subject", _diaryModel.Subject)
                                _SQLCommand.Parameters.AddWithValue("@Location", _diaryModel.Location)
                                _SQLCommand.Parameters.AddWithValue("@SubLocation", _diaryModel.SubLocation)
                                _SQLCommand.Parameters.AddWithValue("@Description", _diaryModel.Description)
                                _SQLCommand.Parameters.AddWithValue("@ContactCategory", _diaryModel.ContactCategory)
                                _SQLCommand.Parameters.AddWithValue("@ActivityPlanYear", CoreFunctions.SetSQLiteNullable(_diaryModel.ActivityPlanYear, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@AcademicYearTerm", CoreFunctions.SetSQLiteNullable(_diaryModel.AcademicYearTerm, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@AcademicYear", CoreFunctions.SetSQLiteNullable(_diaryModel.AcademicYear, "Guid"))
                                ' SessionNo, MadeUp, MakeUp and Duration are bound as plain
                                ' values, just as on the update path.
                                _SQLCommand.Parameters.AddWithValue("@SessionNo", _diaryModel.SessionNo)
                                _SQLCommand.Parameters.AddWithValue("@MadeUp", _diaryModel.MadeUp)
                                _SQLCommand.Parameters.AddWithValue("@MakeUp", _diaryModel.MakeUp)
                                _SQLCommand.Parameters.AddWithValue("@Duration", _diaryModel.Duration)
                                _SQLCommand.Parameters.AddWithValue("@StartDateTime", CoreFunctions.SetSQLiteNullable(_diaryModel.StartDateTime, "DateTime"))
                                _SQLCommand.Parameters.AddWithValue("@VenueRoom", CoreFunctions.SetSQLiteNullable(_diaryModel.VenueRoom, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@TaskResult", CoreFunctions.SetSQLiteNullable(_diaryModel.TaskResult, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@DiaryEntryType", _diaryModel.DiaryEntryType)
                                _SQLCommand.Parameters.AddWithValue("@Virtual", _diaryModel.Virtual)
                                _SQLCommand.Parameters.AddWithValue("@AllDayEvent", _diaryModel.AllDayEvent)
                                _SQLCommand.Parameters.AddWithValue("@Reminder", _diaryModel.Reminder)
                                _SQLCommand.Parameters.AddWithValue("@ReminderMinutesBeforeStart", _diaryModel.ReminderMinutesBeforeStart)
                                _SQLCommand.Parameters.AddWithValue("@RegisterKey", CoreFunctions.SetSQLiteNullable(_diaryModel.RegisterKey, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@Assessment", CoreFunctions.SetSQLiteNullable(_diaryModel.Assessment, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@TeachingGroup", _diaryModel.TeachingGroup)
                                _SQLCommand.Parameters.AddWithValue("@Cost", _diaryModel.Cost)
                                _SQLCommand.Parameters.AddWithValue("@PaymentType", _diaryModel.PaymentType)
                                _SQLCommand.Parameters.AddWithValue("@TeacherContract", CoreFunctions.SetSQLiteNullable(_diaryModel.TeacherContract, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@AdhocPayment", _diaryModel.AdhocPayment)
                                _SQLCommand.Parameters.AddWithValue("@TravelDistance", _diaryModel.TravelDistance)
                                _SQLCommand.Parameters.AddWithValue("@TravelAllowance", _diaryModel.TravelAllowance)
                                _SQLCommand.Parameters.AddWithValue("@BreakAllowance", _diaryModel.BreakAllowance)
                                _SQLCommand.Parameters.AddWithValue("@LastNotification", CoreFunctions.SetSQLiteNullable(_diaryModel.LastNotification, "DateTime"))
                                _SQLCommand.Parameters.AddWithValue("@TuitionApplicant", CoreFunctions.SetSQLiteNullable(_diaryModel.TuitionApplicant, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@ConsultationEventSession", CoreFunctions.SetSQLiteNullable(_diaryModel.ConsultationEventSession, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@ConsultationEventBooking", CoreFunctions.SetSQLiteNullable(_diaryModel.ConsultationEventBooking, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@CustomerConfirmed", CoreFunctions.SetSQLiteNullable(_diaryModel.CustomerConfirmed, "DateTime"))
                                _SQLCommand.Parameters.AddWithValue("@CustomerDisputed", CoreFunctions.SetSQLiteNullable(_diaryModel.CustomerDisputed, "DateTime"))
                                _SQLCommand.Parameters.AddWithValue("@CustomerDisputedReason", _diaryModel.CustomerDisputedReason)
                                _SQLCommand.Parameters.AddWithValue("@PayClaimProcessed", CoreFunctions.SetSQLiteNullable(_diaryModel.PayClaimProcessed, "DateTime"))
                                _SQLCommand.Parameters.AddWithValue("@OriginalDiaryID", CoreFunctions.SetSQLiteNullable(_diaryModel.OriginalDiaryID, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@CreditProcessed", CoreFunctions.SetSQLiteNullable(_diaryModel.CreditProcessed, "DateTime"))
                                _SQLCommand.Parameters.AddWithValue("@PupilOffset", _diaryModel.PupilOffset)
                                _SQLCommand.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(_diaryModel.SchoolID, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@CentreID", CoreFunctions.SetSQLiteNullable(_diaryModel.CentreID, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(_diaryModel.TeacherID, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@GroupMemberID", CoreFunctions.SetSQLiteNullable(_diaryModel.GroupMemberID, "Guid"))
                                _SQLCommand.Parameters.AddWithValue("@EventDelegate", CoreFunctions.SetSQLiteNullable(_diaryModel.EventDelegate, "Guid"))

                                ' This is the same stamping choice as on the update path, applied
                                ' to a newly created row.
                                If RecordInSync Then
                                    ' A row inserted as already synced starts with no modified
                                    ' stamp.
                                    _SQLCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' The sync time is the current local time in the same text
                                    ' format as on the update path.
                                    _SQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                Else
                                    ' As on the update path, ModifiedDateTime and the model's
                                    ' LastSyncDateTime use the "yyyy-MM-dd HH:mm:ss.fff"
                                    ' pattern.
                                    _SQLCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                    ' A new row that is not yet synced takes its LastSyncDateTime
                                    ' from the model rather than from the clock.
                                    _SQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _diaryModel.LastSyncDateTime))
                                End If

                                ' The SQL text fixes RecordDeleted at 0, so every inserted row
                                ' starts out as not deleted.
                                Await _SQLCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                _serverReplyContext.Success = False
                                _serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                ' The insert command passed here still holds the parameters of the
                                ' failing model.
                                _serverReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLCommand)
                                ' As with a select or update failure, this early return skips
                                ' Commit, so the whole batch is rolled back.
                                Return _serverReplyContext
                            End Try

                        End If
                    Next

                Catch ex As Exception
                    ' This catches failures outside the per-command handlers, for example a
                    ' Nothing DiaryModels list, which For Each cannot iterate. The connection
                    ' string is recorded instead of a command, and the return skips Commit.
                    _serverReplyContext.Success = False
                    ' The error context here is built the same way as in the inner handlers. The
                    ' difference is that no single command is known to have failed.
                    _serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    ' The connection string is recorded in place of command details, because no
                    ' single command can be blamed for a failure at this level.
                    _serverReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & _dbConnection.Connection.ConnectionString
                    Return _serverReplyContext
                End Try

                ' Commit is reached only after a full loop. With an
                ' empty list nothing is written and an empty transaction is committed.
                _dbTransaction.Commit()

            End Using
        End Using

        ' This line is reached only after Commit, so the reply carries no error context from this
        ' call.
        Return _serverReplyContext

    End Function

End Class
