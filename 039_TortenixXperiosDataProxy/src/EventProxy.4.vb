' Writes a batch of event models into the local SQLite event table, updating rows whose EventID
' already exists and inserting the rest, all inside one transaction. UpdateEventListToSyncAsync
' picks the plain or master table from UseMasterDatabase and prepares a lookup, an update and an
' insert command once. For each model it runs the lookup, then binds the same set of fields to
' whichever write command applies. The RecordInSync flag decides whether rows are stamped as
' freshly synced or as locally modified. Any failure returns a reply with error details before the
' commit, so the batch is kept only when every record is written.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

#Region "Mass Update"
    ''' <summary>
    ''' On a failure, Success is set to False and ErrorContext carries the exception plus either the
    ''' failing command or the connection string, and the method returns at once. An empty list runs
    ''' no commands and still reaches the commit.
    ''' </summary>
    Public Async Function UpdateEventListToSyncAsync(RecordInSync As Boolean, EventModels As List(Of EventModel)) As Task(Of ServerReplyContext)
        Dim Response As New ServerReplyContext
        ' Base table name that all three commands are built from; with the suffix added below, the
        ' target is either tblEvent or tblEventMaster.
        Dim Tablename As String = "tblEvent"
        ' UseMasterDatabase is read once here, so the whole batch goes to one table even if the
        ' property changes while the awaits run.
        If Me.UseMasterDatabase Then Tablename = Tablename & "Master"
        ' The connection stays open across the whole loop and is closed when this block ends,
        ' after the commit or after an early return.
        Using Source As New DatabaseConnection
            ' With Microsoft.Data.Sqlite, passing True asks for a deferred transaction, which
            ' takes its locks only when the first statement runs. Every command below is bound to
            ' this transaction, and returning from inside this block disposes it without Commit,
            ' which rolls back every row already written in this call.
            Using Tran = Source.Connection.BeginTransaction(True)
                ' Existence check keyed on EventID only; a row found here sends the record down
                ' the update path, otherwise it is inserted.
                Dim LookupCommand As New SqliteCommand("Select [EventID] from " & Tablename & " where EventID = @EventID", Source.Connection, Tran)
                LookupCommand.CommandType = CommandType.Text
                ' Sets every column except RecordDeleted, so an update leaves that flag as it was
                ' in the row. EventID is set to the same value the Where clause matches on, so the
                ' key never changes.
                Dim UpdateCommand As New SqliteCommand("Update " & Tablename & " Set [EventID] = @EventID,[EventDsc] = @EventDsc,[CentreID] = @CentreID,[VenueDsc] = @VenueDsc,[VenueRoom] = @VenueRoom,[StartDate] = @StartDate,[EndDate] = @EndDate,[AcademicYear] = @AcademicYear,[Frequency] = @Frequency,[FullDsc] = @FullDsc,[Audience] = @Audience,[ActivitySection] = @ActivitySection,[ActivityLevel] = @ActivityLevel,[EventCode] = @EventCode,[MinimumRequirements] = @MinimumRequirements,[Instructions] = @Instructions,[AgeFrom] = @AgeFrom,[AgeTo] = @AgeTo,[ServiceType] = @ServiceType,[Cost] = @Cost,[Deposit] = @Deposit,[LeadDelegateCost] = @LeadDelegateCost,[AdditionalInformationForm] = @AdditionalInformationForm,[Capacity] = @Capacity,[Threshold] = @Threshold,[OverCapacityOption] = @OverCapacityOption,[LedgerCode] = @LedgerCode,[EventStatus] = @EventStatus,[ActivityCancelReason] = @ActivityCancelReason,[CreatedBy] = @CreatedBy,[ApprovedBy] = @ApprovedBy,[VATCode] = @VATCode,[ApplicantsRequireApproval] = @ApplicantsRequireApproval,[EvidenceRequired] = @EvidenceRequired,[EvidenceDsc] = @EvidenceDsc,[PrimaryTeacherID] = @PrimaryTeacherID,[OpenDate] = @OpenDate,[CloseDate] = @CloseDate,[OfferInstallments] = @OfferInstallments,[PaymentDueBy] = @PaymentDueBy,[RequestExperience] = @RequestExperience,[RequestReason] = @RequestReason,[ImageExists] = @ImageExists,[ReportDiscipline] = @ReportDiscipline,[ExperienceQuestion] = @ExperienceQuestion,[ReasonQuestion] = @ReasonQuestion,[Tags] = @Tags,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EventID]= @EventID", Source.Connection, Tran)
                UpdateCommand.CommandType = CommandType.Text
                ' Same columns as the update in the same order, plus RecordDeleted written as the
                ' literal 0, so every inserted row starts as not deleted.
                Dim InsertCommand As New SqliteCommand("Insert into " & Tablename & "([EventID],[EventDsc],[CentreID],[VenueDsc],[VenueRoom],[StartDate],[EndDate],[AcademicYear],[Frequency],[FullDsc],[Audience],[ActivitySection],[ActivityLevel],[EventCode],[MinimumRequirements],[Instructions],[AgeFrom],[AgeTo],[ServiceType],[Cost],[Deposit],[LeadDelegateCost],[AdditionalInformationForm],[Capacity],[Threshold],[OverCapacityOption],[LedgerCode],[EventStatus],[ActivityCancelReason],[CreatedBy],[ApprovedBy],[VATCode],[ApplicantsRequireApproval],[EvidenceRequired],[EvidenceDsc],[PrimaryTeacherID],[OpenDate],[CloseDate],[OfferInstallments],[PaymentDueBy],[RequestExperience],[RequestReason],[ImageExists],[ReportDiscipline],[ExperienceQuestion],[ReasonQuestion],[Tags],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EventID,@EventDsc,@CentreID,@VenueDsc,@VenueRoom,@StartDate,@EndDate,@AcademicYear,@Frequency,@FullDsc,@Audience,@ActivitySection,@ActivityLevel,@EventCode,@MinimumRequirements,@Instructions,@AgeFrom,@AgeTo,@ServiceType,@Cost,@Deposit,@LeadDelegateCost,@AdditionalInformationForm,@Capacity,@Threshold,@OverCapacityOption,@LedgerCode,@EventStatus,@ActivityCancelReason,@CreatedBy,@ApprovedBy,@VATCode,@ApplicantsRequireApproval,@EvidenceRequired,@EvidenceDsc,@PrimaryTeacherID,@OpenDate,@CloseDate,@OfferInstallments,@PaymentDueBy,@RequestExperience,@RequestReason,@ImageExists,@ReportDiscipline,@ExperienceQuestion,@ReasonQuestion,@Tags,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Source.Connection, Tran)
                InsertCommand.CommandType = CommandType.Text
                ' This outer handler catches what the inner handlers do not cover. A Nothing list
                ' throws when the For Each starts, and a Nothing entry throws when its EventID is
                ' read for the lookup parameter, which sits just outside the inner Try.
                Try
                    For Each ActivityRecord In EventModels
                        ' Reset per record so a match for one event cannot carry over to the next.
                        Dim IsFound As Boolean = False
                        ' The three commands are built once and reused for every record, so their
                        ' parameters must be cleared first; otherwise the second record would add
                        ' a second set of names beside the first.
                        LookupCommand.Parameters.Clear()
                        ' EventID is bound as text, and the update and insert bind it the same
                        ' way, so the lookup compares the same string form that the writes store.
                        LookupCommand.Parameters.AddWithValue("@EventID", ActivityRecord.EventID.ToString())
                        Try
                            ' The reader is disposed before the update or insert runs, so the
                            ' lookup does not keep a read open on the connection while writing.
                            Using Rdr = Await LookupCommand.ExecuteReaderAsync
                                ' Any returned row marks the record as found. The loop drains all
                                ' rows, so a table holding the same EventID twice still gives
                                ' True, and the update then applies to every such row.
                                While Rdr.Read
                                    IsFound = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed lookup ends the batch. The return leaves the transaction
                            ' block without committing, so nothing from this call is kept, and the
                            ' reply records the lookup command text and values through
                            ' DocumentSQLiteCommand.
                            Response.Success = False
                            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCommand)
                            Return Response
                        End Try
                        ' Found rows are updated in place; anything else goes to the insert
                        ' branch, which binds the identical field list.
                        If IsFound Then
                            UpdateCommand.Parameters.Clear()
                            Try
                                ' Binding is inside the Try, so a failure while reading a model
                                ' property is reported with the update command as it stood at that
                                ' point.
                                UpdateCommand.Parameters.AddWithValue("@EventID", ActivityRecord.EventID.ToString())
                                UpdateCommand.Parameters.AddWithValue("@EventDsc", ActivityRecord.EventDsc)
                                UpdateCommand.Parameters.AddWithValue("@CentreID", ActivityRecord.CentreID.ToString())
                                UpdateCommand.Parameters.AddWithValue("@VenueDsc", ActivityRecord.VenueDsc)
                                ' Optional identifier fields go through
                                ' CoreFunctions.SetSQLiteNullable with the "Guid" tag instead of
                                ' being bound directly, while the required identifiers above are
                                ' bound with ToString.
                                UpdateCommand.Parameters.AddWithValue("@VenueRoom", CoreFunctions.SetSQLiteNullable(ActivityRecord.VenueRoom, "Guid"))
                                ' Dates are shifted to local time and written as text in the
                                ' pattern yyyy-MM-dd HH:mm:ss.fff, with a 24-hour clock and three
                                ' fractional digits, so a quarter past two in the afternoon plus
                                ' 50 milliseconds ends in 14:15:00.050.
                                UpdateCommand.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.StartDate.ToLocalTime))
                                UpdateCommand.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.EndDate.ToLocalTime))
                                UpdateCommand.Parameters.AddWithValue("@AcademicYear", ActivityRecord.AcademicYear.ToString())
                                UpdateCommand.Parameters.AddWithValue("@Frequency", ActivityRecord.Frequency)
                                UpdateCommand.Parameters.AddWithValue("@FullDsc", ActivityRecord.FullDsc)
                                UpdateCommand.Parameters.AddWithValue("@Audience", ActivityRecord.Audience)
                                UpdateCommand.Parameters.AddWithValue("@ActivitySection", CoreFunctions.SetSQLiteNullable(ActivityRecord.ActivitySection, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@ActivityLevel", CoreFunctions.SetSQLiteNullable(ActivityRecord.ActivityLevel, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@EventCode", ActivityRecord.EventCode)
                                UpdateCommand.Parameters.AddWithValue("@MinimumRequirements", ActivityRecord.MinimumRequirements)
                                UpdateCommand.Parameters.AddWithValue("@Instructions", ActivityRecord.Instructions)
                                UpdateCommand.Parameters.AddWithValue("@AgeFrom", ActivityRecord.AgeFrom)
                                UpdateCommand.Parameters.AddWithValue("@AgeTo", ActivityRecord.AgeTo)
                                ' ServiceType, LedgerCode, VATCode and AcademicYear are bound
                                ' through ToString, so their columns receive the text form rather
                                ' than the model's own type.
                                UpdateCommand.Parameters.AddWithValue("@ServiceType", ActivityRecord.ServiceType.ToString())
                                UpdateCommand.Parameters.AddWithValue("@Cost", ActivityRecord.Cost)
                                UpdateCommand.Parameters.AddWithValue("@Deposit", ActivityRecord.Deposit)
                                UpdateCommand.Parameters.AddWithValue("@LeadDelegateCost", ActivityRecord.LeadDelegateCost)
                                UpdateCommand.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(ActivityRecord.AdditionalInformationForm, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Capacity", ActivityRecord.Capacity)
                                UpdateCommand.Parameters.AddWithValue("@Threshold", ActivityRecord.Threshold)
                                UpdateCommand.Parameters.AddWithValue("@OverCapacityOption", ActivityRecord.OverCapacityOption)
                                UpdateCommand.Parameters.AddWithValue("@LedgerCode", ActivityRecord.LedgerCode.ToString())
                                UpdateCommand.Parameters.AddWithValue("@EventStatus", ActivityRecord.EventStatus)
                                UpdateCommand.Parameters.AddWithValue("@ActivityCancelReason", CoreFunctions.SetSQLiteNullable(ActivityRecord.ActivityCancelReason, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@CreatedBy", CoreFunctions.SetSQLiteNullable(ActivityRecord.CreatedBy, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@ApprovedBy", CoreFunctions.SetSQLiteNullable(ActivityRecord.ApprovedBy, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@VATCode", ActivityRecord.VATCode.ToString())
                                UpdateCommand.Parameters.AddWithValue("@ApplicantsRequireApproval", ActivityRecord.ApplicantsRequireApproval)
                                UpdateCommand.Parameters.AddWithValue("@EvidenceRequired", ActivityRecord.EvidenceRequired)
                                UpdateCommand.Parameters.AddWithValue("@EvidenceDsc", ActivityRecord.EvidenceDsc)
                                UpdateCommand.Parameters.AddWithValue("@PrimaryTeacherID", CoreFunctions.SetSQLiteNullable(ActivityRecord.PrimaryTeacherID, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.OpenDate.ToLocalTime))
                                UpdateCommand.Parameters.AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.CloseDate.ToLocalTime))
                                UpdateCommand.Parameters.AddWithValue("@OfferInstallments", ActivityRecord.OfferInstallments)
                                UpdateCommand.Parameters.AddWithValue("@PaymentDueBy", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.PaymentDueBy.ToLocalTime))
                                UpdateCommand.Parameters.AddWithValue("@RequestExperience", ActivityRecord.RequestExperience)
                                UpdateCommand.Parameters.AddWithValue("@RequestReason", ActivityRecord.RequestReason)
                                UpdateCommand.Parameters.AddWithValue("@ImageExists", ActivityRecord.ImageExists)
                                UpdateCommand.Parameters.AddWithValue("@ReportDiscipline", CoreFunctions.SetSQLiteNullable(ActivityRecord.ReportDiscipline, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@ExperienceQuestion", ActivityRecord.ExperienceQuestion)
                                UpdateCommand.Parameters.AddWithValue("@ReasonQuestion", ActivityRecord.ReasonQuestion)
                                UpdateCommand.Parameters.AddWithValue("@Tags", ActivityRecord.Tags)
                                UpdateCommand.Parameters.AddWithValue("@Archive", ActivityRecord.Archive)
                                ' RecordInSync chooses the sync stamps. When True,
                                ' ModifiedDateTime is cleared and LastSyncDateTime becomes the
                                ' current time, marking the row as matching the server. When
                                ' False, ModifiedDateTime becomes the current time and
                                ' LastSyncDateTime keeps the model's own value, marking a local
                                ' change not yet sent.
                                If RecordInSync Then
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' DateTime.Now is read separately for each record, so stamps
                                    ' within one batch can differ by the time the loop takes.
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' Unlike the other model dates, this value is formatted
                                    ' without ToLocalTime, so it is stored in whatever form the
                                    ' model holds.
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.LastSyncDateTime))
                                End If
                                ' The affected-row count is not checked; the lookup just before
                                ' has already shown, within this transaction, that a matching row
                                ' exists.
                                Await UpdateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' Same early exit as for the lookup, but the reply describes the
                                ' update command, so the failing record's bound values can be
                                ' seen.
                                Response.Success = False
                                Response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                Return Response
                            End Try
                        Else
                            ' The insert binding mirrors the update binding line for line, so a
                            ' column added to one has to be added to both SQL texts and both
                            ' parameter lists.
                            Try
                                ' Clearing sits inside this Try, unlike in the update branch;
                                ' either way it runs before the first parameter is added for this
                                ' record.
                                InsertCommand.Parameters.Clear()
                                InsertCommand.Parameters.AddWithValue("@EventID", ActivityRecord.EventID.ToString())
                                InsertCommand.Parameters.AddWithValue("@EventDsc", ActivityRecord.EventDsc)
                                InsertCommand.Parameters.AddWithValue("@CentreID", ActivityRecord.CentreID.ToString())
                                InsertCommand.Parameters.AddWithValue("@VenueDsc", ActivityRecord.VenueDsc)
                                InsertCommand.Parameters.AddWithValue("@VenueRoom", CoreFunctions.SetSQLiteNullable(ActivityRecord.VenueRoom, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.StartDate.ToLocalTime))
                                InsertCommand.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.EndDate.ToLocalTime))
                                InsertCommand.Parameters.AddWithValue("@AcademicYear", ActivityRecord.AcademicYear.ToString())
                                InsertCommand.Parameters.AddWithValue("@Frequency", ActivityRecord.Frequency)
                                InsertCommand.Parameters.AddWithValue("@FullDsc", ActivityRecord.FullDsc)
                                InsertCommand.Parameters.AddWithValue("@Audience", ActivityRecord.Audience)
                                InsertCommand.Parameters.AddWithValue("@ActivitySection", CoreFunctions.SetSQLiteNullable(ActivityRecord.ActivitySection, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@ActivityLevel", CoreFunctions.SetSQLiteNullable(ActivityRecord.ActivityLevel, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@EventCode", ActivityRecord.EventCode)
                                InsertCommand.Parameters.AddWithValue("@MinimumRequirements", ActivityRecord.MinimumRequirements)
                                InsertCommand.Parameters.AddWithValue("@Instructions", ActivityRecord.Instructions)
                                InsertCommand.Parameters.AddWithValue("@AgeFrom", ActivityRecord.AgeFrom)
                                InsertCommand.Parameters.AddWithValue("@AgeTo", ActivityRecord.AgeTo)
                                InsertCommand.Parameters.AddWithValue("@ServiceType", ActivityRecord.ServiceType.ToString())
                                InsertCommand.Parameters.AddWithValue("@Cost", ActivityRecord.Cost)
                                InsertCommand.Parameters.AddWithValue("@Deposit", ActivityRecord.Deposit)
                                InsertCommand.Parameters.AddWithValue("@LeadDelegateCost", ActivityRecord.LeadDelegateCost)
                                InsertCommand.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(ActivityRecord.AdditionalInformationForm, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Capacity", ActivityRecord.Capacity)
                                InsertCommand.Parameters.AddWithValue("@Threshold", ActivityRecord.Threshold)
                                InsertCommand.Parameters.AddWithValue("@OverCapacityOption", ActivityRecord.OverCapacityOption)
                                InsertCommand.Parameters.AddWithValue("@LedgerCode", ActivityRecord.LedgerCode.ToString())
                                InsertCommand.Parameters.AddWithValue("@EventStatus", ActivityRecord.EventStatus)
                                InsertCommand.Parameters.AddWithValue("@ActivityCancelReason", CoreFunctions.SetSQLiteNullable(ActivityRecord.ActivityCancelReason, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@CreatedBy", CoreFunctions.SetSQLiteNullable(ActivityRecord.CreatedBy, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@ApprovedBy", CoreFunctions.SetSQLiteNullable(ActivityRecord.ApprovedBy, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@VATCode", ActivityRecord.VATCode.ToString())
                                InsertCommand.Parameters.AddWithValue("@ApplicantsRequireApproval", ActivityRecord.ApplicantsRequireApproval)
                                InsertCommand.Parameters.AddWithValue("@EvidenceRequired", ActivityRecord.EvidenceRequired)
                                InsertCommand.Parameters.AddWithValue("@EvidenceDsc", ActivityRecord.EvidenceDsc)
                                InsertCommand.Parameters.AddWithValue("@PrimaryTeacherID", CoreFunctions.SetSQLiteNullable(ActivityRecord.PrimaryTeacherID, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.OpenDate.ToLocalTime))
                                InsertCommand.Parameters.AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.CloseDate.ToLocalTime))
                                InsertCommand.Parameters.AddWithValue("@OfferInstallments", ActivityRecord.OfferInstallments)
                                InsertCommand.Parameters.AddWithValue("@PaymentDueBy", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.PaymentDueBy.ToLocalTime))
                                InsertCommand.Parameters.AddWithValue("@RequestExperience", ActivityRecord.RequestExperience)
                                InsertCommand.Parameters.AddWithValue("@RequestReason", ActivityRecord.RequestReason)
                                InsertCommand.Parameters.AddWithValue("@ImageExists", ActivityRecord.ImageExists)
                                InsertCommand.Parameters.AddWithValue("@ReportDiscipline", CoreFunctions.SetSQLiteNullable(ActivityRecord.ReportDiscipline, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@ExperienceQuestion", ActivityRecord.ExperienceQuestion)
                                InsertCommand.Parameters.AddWithValue("@ReasonQuestion", ActivityRecord.ReasonQuestion)
                                InsertCommand.Parameters.AddWithValue("@Tags", ActivityRecord.Tags)
                                InsertCommand.Parameters.AddWithValue("@Archive", ActivityRecord.Archive)
                                ' Same stamping rule as the update branch, so a record gets
                                ' identical sync columns whether it was inserted or updated.
                                If RecordInSync Then
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRecord.LastSyncDateTime))
                                End If
                                ' When EventModels holds the same EventID twice, the first copy is
                                ' inserted here. The second copy then finds it in the lookup and
                                ' is applied as an update, because both run on the same connection
                                ' inside the same transaction.
                                Await InsertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' A failed insert also discards the inserts and updates made for
                                ' earlier records in this batch, because the return skips the
                                ' commit.
                                Response.Success = False
                                Response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                Return Response
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Errors outside the per-command handlers are reported with the connection
                    ' string instead of a command description, since no single command is the
                    ' clear cause.
                    Response.Success = False
                    Response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    Response.ErrorContext.AdditionalInformation = "Connection String : " & Source.Connection.ConnectionString
                    Return Response
                End Try
                ' Reached only when every record was looked up and written; this is the single
                ' point where the whole batch becomes permanent.
                Tran.Commit()
            End Using
        End Using
        ' After a commit the reply comes back unchanged from its construction, so callers read
        ' success from whatever ServerReplyContext holds by default.
        Return Response
    End Function

#End Region
End Class
