' Writes a batch of tuition applicant models into the local SQLite store as an upsert, inside one
' transaction. For each model, a lookup by key decides between an update of every column and an
' insert that also marks the row as not deleted. The caller's RecordInSync flag decides whether
' each row is stamped as just synchronised or as locally modified. Any failure stops the batch,
' fills the returned ServerReplyContext with the error and the failing command, and leaves without
' committing, so either every model in the list is written or none is.
Imports System.Data.Common
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Text.Json.Nodes
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Takes the sync flag and the list to write, and returns a reply object that callers read for
    ''' Success and ErrorContext. The same object comes back on success and on every failure path.
    ''' RecordInSync True means the rows should look freshly synchronised, while False means they
    ''' are stamped as local edits. An empty list runs no commands and still commits an empty
    ''' transaction.
    ''' </summary>
    Public Async Function UpdateTuitionApplicantListToSyncAsync(ByVal RecordInSync As Boolean, ByVal TuitionApplicantModels As List(Of TuitionApplicantModel)) As Task(Of ServerReplyContext)
        ' Created once and written only on failure paths, so a successful run returns it in
        ' whatever state its constructor leaves it.
        Dim SvrResp As New ServerReplyContext
        ' The table name is built only from this literal and an optional fixed suffix, giving
        ' either tblTuitionApplicant or tblTuitionApplicantMaster. That is why it can be placed
        ' into the SQL text directly, while every value goes through parameters.
        Dim TableName As String = "tblTuitionApplicant"
        ' UseMasterDatabase is read once here, so every model in this call goes to the same table.
        If UseMasterDatabase Then TableName &= "Master"
        ' The connection is disposed at End Using on every path, including the early Returns
        ' inside the loop.
        Using conn As New DatabaseConnection

            ' BeginTransaction(True) opens a deferred SQLite transaction, so locks are taken only
            ' when the first read or write runs. Disposing the transaction without Commit rolls it
            ' back, which is what makes an early Return undo every row already written in this
            ' batch.
            Using SqliteTran As SqliteTransaction = conn.Connection.BeginTransaction(True)
                ' All three commands are built once, bound to the same connection and transaction,
                ' and reused for every model; only their parameter lists change per iteration. The
                ' check selects just the key column because the code needs to know whether a row
                ' exists, not what it contains.
                Dim SqlCheck As New SqliteCommand($"Select [TuitionApplicant] from {TableName} where TuitionApplicant = @TuitionApplicant", conn.Connection, SqliteTran)
                SqlCheck.CommandType = CommandType.Text

                ' Sets every column, including the key itself to the same value, but leaves
                ' RecordDeleted untouched, so an existing row keeps whatever deleted flag it
                ' already has. Each placeholder here needs a matching AddWithValue in the update
                ' branch, so adding a column means editing this text, that parameter block and the
                ' insert together.
                Dim SqlUpdate As New SqliteCommand($"Update {TableName} Set [TuitionApplicant] = @TuitionApplicant,[PupilID] = @PupilID,[Booker] = @Booker,[ServiceType] = @ServiceType,[VenueContactID] = @VenueContactID,[Debtor] = @Debtor,[ProspectusItem] = @ProspectusItem,[ActivityPlan] = @ActivityPlan,[ApplicationDateTime] = @ApplicationDateTime,[ApplicationRef] = @ApplicationRef,[Status] = @Status,[InterestSource] = @InterestSource,[StartDate] = @StartDate,[HireRequired] = @HireRequired,[CurrentLevel] = @CurrentLevel,[AdditionalInformationForm] = @AdditionalInformationForm,[AdditionalInformationXML] = @AdditionalInformationXML,[Activity] = @Activity,[TeacherID] = @TeacherID,[Subject] = @Subject,[ActivityPlanType] = @ActivityPlanType,[ActivityRate] = @ActivityRate,[DiscountCodeID] = @DiscountCodeID,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[Remission] = @Remission,[Subsidy] = @Subsidy,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[VATCode] = @VATCode,[Narrative] = @Narrative,[FinishDate] = @FinishDate,[LeaveReason] = @LeaveReason,[Tags] = @Tags,[OfferDate] = @OfferDate,[Notes] = @Notes,[OfferDetails] = @OfferDetails,[RejectionDetails] = @RejectionDetails,[ChangeRequestDate] = @ChangeRequestDate,[ChangeRequestInfo] = @ChangeRequestInfo,[LeaveRequestNotificationDate] = @LeaveRequestNotificationDate,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReasonInfo] = @LeaveReasonInfo,[HireID] = @HireID,[AcademicYear] = @AcademicYear,[TransferedFrom] = @TransferedFrom,[PupilFirstName] = @PupilFirstName,[PupilLastName] = @PupilLastName,[PupilSchoolYear] = @PupilSchoolYear,[PupilSchoolClass] = @PupilSchoolClass,[PupilDOB] = @PupilDOB,[Gender] = @Gender,[ParentGuardianEmail] = @ParentGuardianEmail,[LastConnectionRequest] = @LastConnectionRequest,[ConnectionRequestCnt] = @ConnectionRequestCnt,[AcceptedDate] = @AcceptedDate,[ProgressedFrom] = @ProgressedFrom,[ProgressedNotification] = @ProgressedNotification,[Term1InvoiceLineID] = @Term1InvoiceLineID,[Term2InvoiceLineID] = @Term2InvoiceLineID,[Term3InvoiceLineID] = @Term3InvoiceLineID,[Term4InvoiceLineID] = @Term4InvoiceLineID,[Term5InvoiceLineID] = @Term5InvoiceLineID,[Term6InvoiceLineID] = @Term6InvoiceLineID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TuitionApplicant]= @TuitionApplicant", conn.Connection, SqliteTran)
                SqlUpdate.CommandType = CommandType.Text

                ' Inserts the same columns as the update plus RecordDeleted, written as the
                ' literal 0, so a newly inserted row always starts as not deleted. The column list
                ' and the values list are matched by position and must stay in the same order.
                Dim SqlInsert As New SqliteCommand($"Insert into {TableName}([TuitionApplicant],[PupilID],[Booker],[ServiceType],[VenueContactID],[Debtor],[ProspectusItem],[ActivityPlan],[ApplicationDateTime],[ApplicationRef],[Status],[InterestSource],[StartDate],[HireRequired],[CurrentLevel],[AdditionalInformationForm],[AdditionalInformationXML],[Activity],[TeacherID],[Subject],[ActivityPlanType],[ActivityRate],[DiscountCodeID],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[Remission],[Subsidy],[DiscountDsc],[Discount],[VATCode],[Narrative],[FinishDate],[LeaveReason],[Tags],[OfferDate],[Notes],[OfferDetails],[RejectionDetails],[ChangeRequestDate],[ChangeRequestInfo],[LeaveRequestNotificationDate],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReasonInfo],[HireID],[AcademicYear],[TransferedFrom],[PupilFirstName],[PupilLastName],[PupilSchoolYear],[PupilSchoolClass],[PupilDOB],[Gender],[ParentGuardianEmail],[LastConnectionRequest],[ConnectionRequestCnt],[AcceptedDate],[ProgressedFrom],[ProgressedNotification],[Term1InvoiceLineID],[Term2InvoiceLineID],[Term3InvoiceLineID],[Term4InvoiceLineID],[Term5InvoiceLineID],[Term6InvoiceLineID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TuitionApplicant,@PupilID,@Booker,@ServiceType,@VenueContactID,@Debtor,@ProspectusItem,@ActivityPlan,@ApplicationDateTime,@ApplicationRef,@Status,@InterestSource,@StartDate,@HireRequired,@CurrentLevel,@AdditionalInformationForm,@AdditionalInformationXML,@Activity,@TeacherID,@Subject,@ActivityPlanType,@ActivityRate,@DiscountCodeID,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@Remission,@Subsidy,@DiscountDsc,@Discount,@VATCode,@Narrative,@FinishDate,@LeaveReason,@Tags,@OfferDate,@Notes,@OfferDetails,@RejectionDetails,@ChangeRequestDate,@ChangeRequestInfo,@LeaveRequestNotificationDate,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReasonInfo,@HireID,@AcademicYear,@TransferedFrom,@PupilFirstName,@PupilLastName,@PupilSchoolYear,@PupilSchoolClass,@PupilDOB,@Gender,@ParentGuardianEmail,@LastConnectionRequest,@ConnectionRequestCnt,@AcceptedDate,@ProgressedFrom,@ProgressedNotification,@Term1InvoiceLineID,@Term2InvoiceLineID,@Term3InvoiceLineID,@Term4InvoiceLineID,@Term5InvoiceLineID,@Term6InvoiceLineID,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, SqliteTran)
                SqlInsert.CommandType = CommandType.Text

                Try
                    ' Models are processed strictly in list order. A key that appears twice in the
                    ' list is inserted on its first occurrence and updated on its second, because
                    ' the check runs inside the same transaction and sees that uncommitted row, so
                    ' the later model wins.
                    For Each TuitionApplicantModel As TuitionApplicantModel In TuitionApplicantModels
                        ' Starts False for each model, and only the lookup below can set it.
                        Dim RecordUpdated As Boolean = False
                        ' Cleared before each use because the command object is shared across
                        ' iterations; without this, a second @TuitionApplicant would be added and
                        ' the parameter list would grow with every model.
                        SqlCheck.Parameters.Clear()

                        ' The key is bound as text, the same form used by the update's Where
                        ' clause and by the insert, so a row written by this method is found again
                        ' by this lookup.
                        SqlCheck.Parameters.AddWithValue("@TuitionApplicant", TuitionApplicantModel.TuitionApplicant.ToString)

                        Try
                            ' The reader is disposed before the update or insert runs, so no open
                            ' reader is left on the connection while the next command executes.
                            Using Results As SqliteDataReader = Await SqlCheck.ExecuteReaderAsync
                                ' Any returned row means the key already exists; the loop just
                                ' drains the reader, so several matching rows still yield only
                                ' True.
                                While Results.Read
                                    RecordUpdated = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed lookup stops the whole batch: the reply is marked failed,
                            ' the exception and the current method go into the error context, and
                            ' the text of the check command is attached.
                            SvrResp.Success = False
                            SvrResp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            SvrResp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCheck)
                            ' Returning here skips Commit, so the transaction is rolled back on
                            ' disposal and no model from this call is kept.
                            Return SvrResp
                        End Try

                        ' True sends the model to the update branch and False to the insert;
                        ' nothing else from the lookup is used.
                        If RecordUpdated Then
                            ' Same reason as for the check command: the shared update command
                            ' would otherwise still carry the previous model's parameters.
                            SqlUpdate.Parameters.Clear()

                            Try
                                ' Parameters are matched by name, so their order here does not
                                ' have to follow the SET list, but each name must exist in the SQL
                                ' text.
                                SqlUpdate.Parameters.AddWithValue("@TuitionApplicant", TuitionApplicantModel.TuitionApplicant.ToString)
                                ' Optional reference columns go through
                                ' CoreFunctions.SetSQLiteNullable with a type tag of Guid or
                                ' DateTime. That helper decides what is stored when the model has
                                ' no value, and each column uses the same tag in both branches.
                                SqlUpdate.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.PupilID, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Booker", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Booker, "Guid"))
                                ' ServiceType, VenueContactID and Activity are written through
                                ' ToString rather than the nullable helper, so they are stored as
                                ' their text form and never passed as a database null.
                                SqlUpdate.Parameters.AddWithValue("@ServiceType", TuitionApplicantModel.ServiceType.ToString)
                                SqlUpdate.Parameters.AddWithValue("@VenueContactID", TuitionApplicantModel.VenueContactID.ToString)
                                SqlUpdate.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Debtor, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@ProspectusItem", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ProspectusItem, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ActivityPlan, "Guid"))
                                ' ApplicationDateTime is converted with ToLocalTime and written as
                                ' fixed-width text; for example, a time of 14:09:05.4 becomes text
                                ' ending in 14:09:05.400. A value whose Kind is Utc or Unspecified
                                ' is shifted by the machine's offset, while a Local value is kept
                                ' as is, so it lands on the same local clock as the Date.Now
                                ' stamps written below.
                                SqlUpdate.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TuitionApplicantModel.ApplicationDateTime.ToLocalTime))
                                ' Plain values such as text, numbers and flags are passed as they
                                ' are, letting AddWithValue infer the SQLite type from the .NET
                                ' value.
                                SqlUpdate.Parameters.AddWithValue("@ApplicationRef", TuitionApplicantModel.ApplicationRef)
                                SqlUpdate.Parameters.AddWithValue("@Status", TuitionApplicantModel.Status)
                                SqlUpdate.Parameters.AddWithValue("@InterestSource", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.InterestSource, "Guid"))
                                ' Date columns such as StartDate use the DateTime tag, so their
                                ' stored form comes from the helper. ApplicationDateTime and the
                                ' two sync stamps, by contrast, are formatted explicitly in this
                                ' method.
                                SqlUpdate.Parameters.AddWithValue("@StartDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.StartDate, "DateTime"))
                                SqlUpdate.Parameters.AddWithValue("@HireRequired", TuitionApplicantModel.HireRequired)
                                SqlUpdate.Parameters.AddWithValue("@CurrentLevel", TuitionApplicantModel.CurrentLevel)
                                SqlUpdate.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.AdditionalInformationForm, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@AdditionalInformationXML", TuitionApplicantModel.AdditionalInformationXML)
                                SqlUpdate.Parameters.AddWithValue("@Activity", TuitionApplicantModel.Activity.ToString)
                                SqlUpdate.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.TeacherID, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Subject, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@ActivityPlanType", TuitionApplicantModel.ActivityPlanType)
                                SqlUpdate.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ActivityRate, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.DiscountCodeID, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Bursary1, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Bursary2, "Guid"))
                                ' Amounts such as Bursary1Amt and Discount are passed as their
                                ' model values, without conversion or defaulting in this method.
                                SqlUpdate.Parameters.AddWithValue("@Bursary1Amt", TuitionApplicantModel.Bursary1Amt)
                                SqlUpdate.Parameters.AddWithValue("@Bursary2Amt", TuitionApplicantModel.Bursary2Amt)
                                SqlUpdate.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Remission, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Subsidy, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@DiscountDsc", TuitionApplicantModel.DiscountDsc)
                                SqlUpdate.Parameters.AddWithValue("@Discount", TuitionApplicantModel.Discount)
                                SqlUpdate.Parameters.AddWithValue("@VATCode", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.VATCode, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Narrative", TuitionApplicantModel.Narrative)
                                SqlUpdate.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.FinishDate, "DateTime"))
                                SqlUpdate.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.LeaveReason, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Tags", TuitionApplicantModel.Tags)
                                SqlUpdate.Parameters.AddWithValue("@OfferDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.OfferDate, "DateTime"))
                                SqlUpdate.Parameters.AddWithValue("@Notes", TuitionApplicantModel.Notes)
                                SqlUpdate.Parameters.AddWithValue("@OfferDetails", TuitionApplicantModel.OfferDetails)
                                SqlUpdate.Parameters.AddWithValue("@RejectionDetails", TuitionApplicantModel.RejectionDetails)
                                SqlUpdate.Parameters.AddWithValue("@ChangeRequestDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ChangeRequestDate, "DateTime"))
                                SqlUpdate.Parameters.AddWithValue("@ChangeRequestInfo", TuitionApplicantModel.ChangeRequestInfo)
                                SqlUpdate.Parameters.AddWithValue("@LeaveRequestNotificationDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.LeaveRequestNotificationDate, "DateTime"))
                                SqlUpdate.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.LeaveRequestDate, "DateTime"))
                                SqlUpdate.Parameters.AddWithValue("@LeaveRequestInfo", TuitionApplicantModel.LeaveRequestInfo)
                                SqlUpdate.Parameters.AddWithValue("@LeaveReasonInfo", TuitionApplicantModel.LeaveReasonInfo)
                                SqlUpdate.Parameters.AddWithValue("@HireID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.HireID, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@AcademicYear", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.AcademicYear, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@TransferedFrom", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.TransferedFrom, "Guid"))
                                ' Pupil name, class and email fields are copied exactly as they
                                ' are on the model; this method does no trimming or checking of
                                ' them.
                                SqlUpdate.Parameters.AddWithValue("@PupilFirstName", TuitionApplicantModel.PupilFirstName)
                                SqlUpdate.Parameters.AddWithValue("@PupilLastName", TuitionApplicantModel.PupilLastName)
                                SqlUpdate.Parameters.AddWithValue("@PupilSchoolYear", TuitionApplicantModel.PupilSchoolYear)
                                SqlUpdate.Parameters.AddWithValue("@PupilSchoolClass", TuitionApplicantModel.PupilSchoolClass)
                                SqlUpdate.Parameters.AddWithValue("@PupilDOB", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.PupilDOB, "DateTime"))
                                SqlUpdate.Parameters.AddWithValue("@Gender", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Gender, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@ParentGuardianEmail", TuitionApplicantModel.ParentGuardianEmail)
                                SqlUpdate.Parameters.AddWithValue("@LastConnectionRequest", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.LastConnectionRequest, "DateTime"))
                                ' ConnectionRequestCnt is written as given; the counter is not
                                ' incremented here, so the model must already carry the value to
                                ' store.
                                SqlUpdate.Parameters.AddWithValue("@ConnectionRequestCnt", TuitionApplicantModel.ConnectionRequestCnt)
                                SqlUpdate.Parameters.AddWithValue("@AcceptedDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.AcceptedDate, "DateTime"))
                                SqlUpdate.Parameters.AddWithValue("@ProgressedFrom", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ProgressedFrom, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@ProgressedNotification", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ProgressedNotification, "DateTime"))
                                SqlUpdate.Parameters.AddWithValue("@Term1InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term1InvoiceLineID, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Term2InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term2InvoiceLineID, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Term3InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term3InvoiceLineID, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Term4InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term4InvoiceLineID, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Term5InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term5InvoiceLineID, "Guid"))
                                SqlUpdate.Parameters.AddWithValue("@Term6InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term6InvoiceLineID, "Guid"))

                                ' Only the two timestamp columns differ between the sync modes,
                                ' and both branches always bind both parameters, so the command
                                ' text needs no variation.
                                If RecordInSync Then
                                    ' A row written from synchronised data has no pending local
                                    ' change, so ModifiedDateTime is cleared to NULL and
                                    ' LastSyncDateTime records this moment in local time.
                                    SqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    ' A local edit is marked by stamping ModifiedDateTime with the
                                    ' current local time, while LastSyncDateTime keeps the model's
                                    ' own value, so the previous sync point is preserved.
                                    SqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' This value is formatted directly as text here rather than
                                    ' passed through the nullable helper.
                                    SqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TuitionApplicantModel.LastSyncDateTime))
                                End If

                                ' The affected row count is not inspected, because the check above
                                ' has already decided that the row exists.
                                Await SqlUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' A failed update ends the batch the same way as a failed lookup,
                                ' with the update command's text attached so the failing values
                                ' can be seen.
                                SvrResp.Success = False
                                SvrResp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                SvrResp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlUpdate)
                                ' Returning here rolls back every earlier write of this call,
                                ' including rows inserted or updated for models earlier in the
                                ' list.
                                Return SvrResp
                            End Try
                        Else
                            Try
                                ' Cleared inside the Try, unlike the update branch, but for the
                                ' same reason: the shared insert command must start each model
                                ' with an empty parameter list.
                                SqlInsert.Parameters.Clear()

                                ' The insert binds the same names and conversions as the update.
                                ' Keeping the two branches in step means a model produces the same
                                ' stored values whether it was new or already present.
                                SqlInsert.Parameters.AddWithValue("@TuitionApplicant", TuitionApplicantModel.TuitionApplicant.ToString)
                                SqlInsert.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.PupilID, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Booker", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Booker, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@ServiceType", TuitionApplicantModel.ServiceType.ToString)
                                SqlInsert.Parameters.AddWithValue("@VenueContactID", TuitionApplicantModel.VenueContactID.ToString)
                                SqlInsert.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Debtor, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@ProspectusItem", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ProspectusItem, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ActivityPlan, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TuitionApplicantModel.ApplicationDateTime.ToLocalTime))
                                SqlInsert.Parameters.AddWithValue("@ApplicationRef", TuitionApplicantModel.ApplicationRef)
                                SqlInsert.Parameters.AddWithValue("@Status", TuitionApplicantModel.Status)
                                SqlInsert.Parameters.AddWithValue("@InterestSource", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.InterestSource, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@StartDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.StartDate, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@HireRequired", TuitionApplicantModel.HireRequired)
                                SqlInsert.Parameters.AddWithValue("@CurrentLevel", TuitionApplicantModel.CurrentLevel)
                                SqlInsert.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.AdditionalInformationForm, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@AdditionalInformationXML", TuitionApplicantModel.AdditionalInformationXML)
                                SqlInsert.Parameters.AddWithValue("@Activity", TuitionApplicantModel.Activity.ToString)
                                SqlInsert.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.TeacherID, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Subject, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@ActivityPlanType", TuitionApplicantModel.ActivityPlanType)
                                SqlInsert.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ActivityRate, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.DiscountCodeID, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Bursary1, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Bursary2, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Bursary1Amt", TuitionApplicantModel.Bursary1Amt)
                                SqlInsert.Parameters.AddWithValue("@Bursary2Amt", TuitionApplicantModel.Bursary2Amt)
                                SqlInsert.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Remission, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Subsidy, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@DiscountDsc", TuitionApplicantModel.DiscountDsc)
                                SqlInsert.Parameters.AddWithValue("@Discount", TuitionApplicantModel.Discount)
                                SqlInsert.Parameters.AddWithValue("@VATCode", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.VATCode, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Narrative", TuitionApplicantModel.Narrative)
                                SqlInsert.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.FinishDate, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.LeaveReason, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Tags", TuitionApplicantModel.Tags)
                                SqlInsert.Parameters.AddWithValue("@OfferDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.OfferDate, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@Notes", TuitionApplicantModel.Notes)
                                SqlInsert.Parameters.AddWithValue("@OfferDetails", TuitionApplicantModel.OfferDetails)
                                SqlInsert.Parameters.AddWithValue("@RejectionDetails", TuitionApplicantModel.RejectionDetails)
                                SqlInsert.Parameters.AddWithValue("@ChangeRequestDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ChangeRequestDate, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@ChangeRequestInfo", TuitionApplicantModel.ChangeRequestInfo)
                                SqlInsert.Parameters.AddWithValue("@LeaveRequestNotificationDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.LeaveRequestNotificationDate, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.LeaveRequestDate, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@LeaveRequestInfo", TuitionApplicantModel.LeaveRequestInfo)
                                SqlInsert.Parameters.AddWithValue("@LeaveReasonInfo", TuitionApplicantModel.LeaveReasonInfo)
                                SqlInsert.Parameters.AddWithValue("@HireID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.HireID, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@AcademicYear", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.AcademicYear, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@TransferedFrom", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.TransferedFrom, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@PupilFirstName", TuitionApplicantModel.PupilFirstName)
                                SqlInsert.Parameters.AddWithValue("@PupilLastName", TuitionApplicantModel.PupilLastName)
                                SqlInsert.Parameters.AddWithValue("@PupilSchoolYear", TuitionApplicantModel.PupilSchoolYear)
                                SqlInsert.Parameters.AddWithValue("@PupilSchoolClass", TuitionApplicantModel.PupilSchoolClass)
                                SqlInsert.Parameters.AddWithValue("@PupilDOB", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.PupilDOB, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@Gender", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Gender, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@ParentGuardianEmail", TuitionApplicantModel.ParentGuardianEmail)
                                SqlInsert.Parameters.AddWithValue("@LastConnectionRequest", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.LastConnectionRequest, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@ConnectionRequestCnt", TuitionApplicantModel.ConnectionRequestCnt)
                                SqlInsert.Parameters.AddWithValue("@AcceptedDate", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.AcceptedDate, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@ProgressedFrom", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ProgressedFrom, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@ProgressedNotification", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.ProgressedNotification, "DateTime"))
                                SqlInsert.Parameters.AddWithValue("@Term1InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term1InvoiceLineID, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Term2InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term2InvoiceLineID, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Term3InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term3InvoiceLineID, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Term4InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term4InvoiceLineID, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Term5InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term5InvoiceLineID, "Guid"))
                                SqlInsert.Parameters.AddWithValue("@Term6InvoiceLineID", CoreFunctions.SetSQLiteNullable(TuitionApplicantModel.Term6InvoiceLineID, "Guid"))

                                ' Same timestamp rule as the update branch, so a newly inserted
                                ' row is marked as synced or as locally modified in the same way
                                ' as an updated one.
                                If RecordInSync Then
                                    SqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    SqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    SqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TuitionApplicantModel.LastSyncDateTime))
                                End If

                                ' On success, RecordDeleted is 0 from the literal in the SQL text,
                                ' not from any model value.
                                Await SqlInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' A failed insert, for example one that breaks a table constraint,
                                ' is reported with the insert command attached and ends the batch
                                ' without a commit.
                                SvrResp.Success = False
                                SvrResp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                SvrResp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlInsert)
                                Return SvrResp
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches anything raised outside the three inner handlers, such as a Nothing
                    ' list, whose enumeration throws.
                    SvrResp.Success = False
                    SvrResp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' Here the connection string is attached instead of a command text, because
                    ' the failure is not tied to one of the three commands.
                    SvrResp.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return SvrResp
                End Try
                ' Commit is reached only when every model was looked up and written without error,
                ' and it makes the whole batch visible at once.
                SqliteTran.Commit()
            End Using

        End Using
        ' Returned after both Using blocks have disposed the transaction and the connection.
        Return SvrResp
    End Function

End Class
