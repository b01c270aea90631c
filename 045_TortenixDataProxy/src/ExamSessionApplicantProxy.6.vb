' Writes a batch of exam-session applicant sync models into the local SQLite table. Rows whose key
' already exists are updated and the rest are inserted, and each row's modification and sync
' timestamps are set according to whether the caller marks the batch as in sync. After the table
' is validated, three parameterised commands (existence check, update, insert) are built once on
' the shared local connection and reused for every model by clearing and re-adding their
' parameters. Any failure is recorded in a single ServerReplyContext together with a text
' rendering of the failing command, processing stops at the first failing model, and the three
' commands are disposed in a Finally block whatever the outcome.
Imports System.Data.Common
Imports System.Reflection
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Tortenix.Core


Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Updates a number of records in the ExamSessionApplicant table in line as being synchronised.
    ''' </summary>
    Public Async Function UpdateExamSessionApplicantListToSyncAsync(RecordInSync As Boolean, syncExamSessionApplicantModels As List(Of syncExamSessionApplicantModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Create validate that we are ok to work with the table.
        Dim ValidateTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        ' ValidateLocalTable reports through its own result type, so a failure is converted to the
        ' plain reply type and returned before any command is created; nothing needs disposing on
        ' this path.
        If Not ValidateTable.Success Then
            Return ValidateTable.ToServerReplyContext()
        End If


        ' With UseMasterDatabase the name becomes "tblExamSessionApplicantMaster". The table name
        ' is concatenated into the SQL text rather than bound, because SQLite parameters can only
        ' stand for values, not identifiers, and here it is built only from these two literals.
        Dim strTableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If

        ' Only the key column is selected, because the query exists just to learn whether at least
        ' one row matches. The key is bound as text from ToString, so the stored key must have the
        ' same text form for a match to be found.
        Dim CheckExists As New Microsoft.Data.Sqlite.SqliteCommand(String.Concat("Select [ExamSessionApplicant] from ", strTableName, " where ExamSessionApplicant = @ExamSessionApplicant"), LocalDatabase.LocalDatabaseConnection)
        CheckExists.CommandType = CommandType.Text
        ' Every column is rewritten, including the key itself (set to its own value), but
        ' RecordDeleted is not in the SET list, so an existing row keeps its current delete flag.
        ' Each @name here needs a matching AddWithValue in the update branch below.
        Dim UpdateToLocalDB As New Microsoft.Data.Sqlite.SqliteCommand(String.Concat("Update ", strTableName, " Set [ExamSessionApplicant] = @ExamSessionApplicant,[ExamSession] = @ExamSession,[PupilID] = @PupilID,[Debtor] = @Debtor,[Booker] = @Booker,[InvoiceTransID] = @InvoiceTransID,[Status] = @Status,[ApplicationDateTime] = @ApplicationDateTime,[ApplicationRef] = @ApplicationRef,[Fee] = @Fee,[DiscountCodeID] = @DiscountCodeID,[DiscountCodeAmt] = @DiscountCodeAmt,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[GoodsValue] = @GoodsValue,[VATCode] = @VATCode,[VATRate] = @VATRate,[VATValue] = @VATValue,[InterestSource] = @InterestSource,[AdditionalInformationXML] = @AdditionalInformationXML,[AdditionalInformationForm] = @AdditionalInformationForm,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReason] = @LeaveReason,[LeaveReasonInfo] = @LeaveReasonInfo,[FinishDate] = @FinishDate,[ChangeRequestDate] = @ChangeRequestDate,[ChangeRequestInfo] = @ChangeRequestInfo,[ExamTime] = @ExamTime,[ExamCentre] = @ExamCentre,[UnavailableDates] = @UnavailableDates,[TeacherGivenPermission] = @TeacherGivenPermission,[PrerequisiteResult] = @PrerequisiteResult,[PrerequisiteDate] = @PrerequisiteDate,[ExamBoardGrade] = @ExamBoardGrade,[Subject] = @Subject,[Notes] = @Notes,[ExamSessionGrade] = @ExamSessionGrade,[AccompanistRequired] = @AccompanistRequired,[AccompanistCost] = @AccompanistCost,[Tags] = @Tags,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamSessionApplicant]= @ExamSessionApplicant"), LocalDatabase.LocalDatabaseConnection)
        UpdateToLocalDB.CommandType = CommandType.Text
        ' RecordDeleted is written as the literal 0, so every inserted row starts as not deleted.
        ' Any column added to the table must be added to this statement, the update statement and
        ' both sets of parameter bindings.
        Dim AddToLocalDB As New Microsoft.Data.Sqlite.SqliteCommand(String.Concat("Insert into ", strTableName, "([ExamSessionApplicant],[ExamSession],[PupilID],[Debtor],[Booker],[InvoiceTransID],[Status],[ApplicationDateTime],[ApplicationRef],[Fee],[DiscountCodeID],[DiscountCodeAmt],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[GoodsValue],[VATCode],[VATRate],[VATValue],[InterestSource],[AdditionalInformationXML],[AdditionalInformationForm],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReason],[LeaveReasonInfo],[FinishDate],[ChangeRequestDate],[ChangeRequestInfo],[ExamTime],[ExamCentre],[UnavailableDates],[TeacherGivenPermission],[PrerequisiteResult],[PrerequisiteDate],[ExamBoardGrade],[Subject],[Notes],[ExamSessionGrade],[AccompanistRequired],[AccompanistCost],[Tags],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamSessionApplicant,@ExamSession,@PupilID,@Debtor,@Booker,@InvoiceTransID,@Status,@ApplicationDateTime,@ApplicationRef,@Fee,@DiscountCodeID,@DiscountCodeAmt,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@GoodsValue,@VATCode,@VATRate,@VATValue,@InterestSource,@AdditionalInformationXML,@AdditionalInformationForm,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReason,@LeaveReasonInfo,@FinishDate,@ChangeRequestDate,@ChangeRequestInfo,@ExamTime,@ExamCentre,@UnavailableDates,@TeacherGivenPermission,@PrerequisiteResult,@PrerequisiteDate,@ExamBoardGrade,@Subject,@Notes,@ExamSessionGrade,@AccompanistRequired,@AccompanistCost,@Tags,@ModifiedDateTime,@LastSyncDateTime,0)"), LocalDatabase.LocalDatabaseConnection)
        AddToLocalDB.CommandType = CommandType.Text

        ' Only the error paths assign Success and ErrorContext on this object. When every model
        ' succeeds, or the list is empty and the loop never runs, it is returned exactly as
        ' constructed.
        Dim objResult As New ServerReplyContext()
        Try
            ' Models are handled in list order, one statement each. This method starts no
            ' transaction of its own, so rows written before a failure stay written unless the
            ' caller wraps the call in one.
            For Each objExamSessionApplicant In syncExamSessionApplicantModels
                Dim RecordExists As Boolean = False
                ' On a newly created database the lookup is skipped and every model takes the
                ' insert branch, saving one query per model. This relies on a new store holding no
                ' rows yet, and two models with the same key would both go to insert.
                If Not LocalDatabase.IsNewDatabase Then
                    ' The command object is reused for every model, so the previous model's
                    ' parameter must be cleared before the new one is added.
                    CheckExists.Parameters.Clear()
                    CheckExists.Parameters.AddWithValue("@ExamSessionApplicant", objExamSessionApplicant.ExamSessionApplicant.ToString())
                    Try
                        ' The Using block closes the reader before the update or insert runs on
                        ' the same connection.
                        Using sdread As Microsoft.Data.Sqlite.SqliteDataReader = Await CheckExists.ExecuteReaderAsync()
                            ' All rows are drained and any row sets the flag, so several rows with
                            ' one key still give a single True.
                            While sdread.Read()
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed lookup returns at once, and the Finally block below still
                        ' disposes all three commands. DocumentSQLiteCommand captures the command
                        ' with its bound parameters so the failing key is visible in the error.
                        objResult.Success = False
                        objResult.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
                        objResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckExists)
                        Return objResult
                    End Try
                Else
                    RecordExists = False
                End If

                If RecordExists Then
                    ' This clear happens before the Try, unlike the insert branch, so only the
                    ' bindings and execution are covered by the catch below.
                    UpdateToLocalDB.Parameters.Clear()
                    Try
                        ' The required identifiers are bound with ToString, so they are stored as
                        ' text in the same form the existence check compares against.
                        UpdateToLocalDB.Parameters.AddWithValue("@ExamSessionApplicant", objExamSessionApplicant.ExamSessionApplicant.ToString())
                        UpdateToLocalDB.Parameters.AddWithValue("@ExamSession", objExamSessionApplicant.ExamSession.ToString())
                        UpdateToLocalDB.Parameters.AddWithValue("@PupilID", objExamSessionApplicant.PupilID.ToString())
                        UpdateToLocalDB.Parameters.AddWithValue("@Debtor", objExamSessionApplicant.Debtor.ToString())
                        UpdateToLocalDB.Parameters.AddWithValue("@Booker", objExamSessionApplicant.Booker.ToString())
                        ' Optional references go through ProxyHelper.SetSQLiteNullable with a type
                        ' label of "Guid" or "DateTime", while required identifiers use ToString
                        ' directly; the same split is repeated field for field in the insert
                        ' branch.
                        UpdateToLocalDB.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.InvoiceTransID, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@Status", objExamSessionApplicant.Status)
                        ' The format keeps only minutes, so two application times within the same
                        ' minute are stored as the same text.
                        UpdateToLocalDB.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", objExamSessionApplicant.ApplicationDateTime))
                        UpdateToLocalDB.Parameters.AddWithValue("@ApplicationRef", objExamSessionApplicant.ApplicationRef)
                        UpdateToLocalDB.Parameters.AddWithValue("@Fee", objExamSessionApplicant.Fee)
                        UpdateToLocalDB.Parameters.AddWithValue("@DiscountCodeID", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.DiscountCodeID, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@DiscountCodeAmt", objExamSessionApplicant.DiscountCodeAmt)
                        UpdateToLocalDB.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.Bursary1, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.Bursary2, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@Bursary1Amt", objExamSessionApplicant.Bursary1Amt)
                        UpdateToLocalDB.Parameters.AddWithValue("@Bursary2Amt", objExamSessionApplicant.Bursary2Amt)
                        UpdateToLocalDB.Parameters.AddWithValue("@GoodsValue", objExamSessionApplicant.GoodsValue)
                        UpdateToLocalDB.Parameters.AddWithValue("@VATCode", objExamSessionApplicant.VATCode.ToString())
                        UpdateToLocalDB.Parameters.AddWithValue("@VATRate", objExamSessionApplicant.VATRate)
                        UpdateToLocalDB.Parameters.AddWithValue("@VATValue", objExamSessionApplicant.VATValue)
                        UpdateToLocalDB.Parameters.AddWithValue("@InterestSource", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.InterestSource, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@AdditionalInformationXML", objExamSessionApplicant.AdditionalInformationXML)
                        UpdateToLocalDB.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.AdditionalInformationForm, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@LeaveRequestDate", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.LeaveRequestDate, "DateTime"))
                        UpdateToLocalDB.Parameters.AddWithValue("@LeaveRequestInfo", objExamSessionApplicant.LeaveRequestInfo)
                        UpdateToLocalDB.Parameters.AddWithValue("@LeaveReason", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.LeaveReason, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@LeaveReasonInfo", objExamSessionApplicant.LeaveReasonInfo)
                        UpdateToLocalDB.Parameters.AddWithValue("@FinishDate", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.FinishDate, "DateTime"))
                        UpdateToLocalDB.Parameters.AddWithValue("@ChangeRequestDate", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.ChangeRequestDate, "DateTime"))
                        UpdateToLocalDB.Parameters.AddWithValue("@ChangeRequestInfo", objExamSessionApplicant.ChangeRequestInfo)
                        UpdateToLocalDB.Parameters.AddWithValue("@ExamTime", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.ExamTime, "DateTime"))
                        UpdateToLocalDB.Parameters.AddWithValue("@ExamCentre", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.ExamCentre, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@UnavailableDates", objExamSessionApplicant.UnavailableDates)
                        UpdateToLocalDB.Parameters.AddWithValue("@TeacherGivenPermission", objExamSessionApplicant.TeacherGivenPermission)
                        UpdateToLocalDB.Parameters.AddWithValue("@PrerequisiteResult", objExamSessionApplicant.PrerequisiteResult)
                        UpdateToLocalDB.Parameters.AddWithValue("@PrerequisiteDate", objExamSessionApplicant.PrerequisiteDate)
                        UpdateToLocalDB.Parameters.AddWithValue("@ExamBoardGrade", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.ExamBoardGrade, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@Subject", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.Subject, "Guid"))
                        UpdateToLocalDB.Parameters.AddWithValue("@Notes", objExamSessionApplicant.Notes)
                        UpdateToLocalDB.Parameters.AddWithValue("@ExamSessionGrade", objExamSessionApplicant.ExamSessionGrade.ToString())
                        UpdateToLocalDB.Parameters.AddWithValue("@AccompanistRequired", objExamSessionApplicant.AccompanistRequired)
                        UpdateToLocalDB.Parameters.AddWithValue("@AccompanistCost", objExamSessionApplicant.AccompanistCost)
                        UpdateToLocalDB.Parameters.AddWithValue("@Tags", objExamSessionApplicant.Tags)
                        ' With RecordInSync the row is marked as matching the other side:
                        ' ModifiedDateTime is cleared to NULL and LastSyncDateTime becomes now.
                        ' Otherwise ModifiedDateTime becomes now, flagging a local change, and the
                        ' model's own LastSyncDateTime is kept.
                        If RecordInSync Then
                            UpdateToLocalDB.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' DateTime.Now is local time in the same minute-precision text as the
                            ' other dates, so sync times compare consistently with those values as
                            ' text.
                            UpdateToLocalDB.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateToLocalDB.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateToLocalDB.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", objExamSessionApplicant.LastSyncDateTime))
                        End If
                        ' The WHERE clause matches on the key, so this affects the row found by
                        ' the existence check. The affected-row count is not examined.
                        Await UpdateToLocalDB.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An update failure also returns immediately, leaving any later models in
                        ' the list unprocessed.
                        objResult.Success = False
                        objResult.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
                        objResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateToLocalDB)
                        Return objResult
                    End Try
                Else
                    Try
                        ' Clearing inside the Try means even a failure while resetting parameters
                        ' is reported against the insert command.
                        AddToLocalDB.Parameters.Clear()
                        ' The insert binds the same parameter set as the update, in the same way,
                        ' so the two branches must be kept in step when fields change.
                        AddToLocalDB.Parameters.AddWithValue("@ExamSessionApplicant", objExamSessionApplicant.ExamSessionApplicant.ToString())
                        AddToLocalDB.Parameters.AddWithValue("@ExamSession", objExamSessionApplicant.ExamSession.ToString())
                        AddToLocalDB.Parameters.AddWithValue("@PupilID", objExamSessionApplicant.PupilID.ToString())
                        AddToLocalDB.Parameters.AddWithValue("@Debtor", objExamSessionApplicant.Debtor.ToString())
                        AddToLocalDB.Parameters.AddWithValue("@Booker", objExamSessionApplicant.Booker.ToString())
                        AddToLocalDB.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.InvoiceTransID, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@Status", objExamSessionApplicant.Status)
                        AddToLocalDB.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", objExamSessionApplicant.ApplicationDateTime))
                        AddToLocalDB.Parameters.AddWithValue("@ApplicationRef", objExamSessionApplicant.ApplicationRef)
                        AddToLocalDB.Parameters.AddWithValue("@Fee", objExamSessionApplicant.Fee)
                        AddToLocalDB.Parameters.AddWithValue("@DiscountCodeID", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.DiscountCodeID, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@DiscountCodeAmt", objExamSessionApplicant.DiscountCodeAmt)
                        AddToLocalDB.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.Bursary1, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.Bursary2, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@Bursary1Amt", objExamSessionApplicant.Bursary1Amt)
                        AddToLocalDB.Parameters.AddWithValue("@Bursary2Amt", objExamSessionApplicant.Bursary2Amt)
                        AddToLocalDB.Parameters.AddWithValue("@GoodsValue", objExamSessionApplicant.GoodsValue)
                        AddToLocalDB.Parameters.AddWithValue("@VATCode", objExamSessionApplicant.VATCode.ToString())
                        AddToLocalDB.Parameters.AddWithValue("@VATRate", objExamSessionApplicant.VATRate)
                        AddToLocalDB.Parameters.AddWithValue("@VATValue", objExamSessionApplicant.VATValue)
                        AddToLocalDB.Parameters.AddWithValue("@InterestSource", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.InterestSource, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@AdditionalInformationXML", objExamSessionApplicant.AdditionalInformationXML)
                        AddToLocalDB.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.AdditionalInformationForm, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@LeaveRequestDate", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.LeaveRequestDate, "DateTime"))
                        AddToLocalDB.Parameters.AddWithValue("@LeaveRequestInfo", objExamSessionApplicant.LeaveRequestInfo)
                        AddToLocalDB.Parameters.AddWithValue("@LeaveReason", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.LeaveReason, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@LeaveReasonInfo", objExamSessionApplicant.LeaveReasonInfo)
                        AddToLocalDB.Parameters.AddWithValue("@FinishDate", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.FinishDate, "DateTime"))
                        AddToLocalDB.Parameters.AddWithValue("@ChangeRequestDate", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.ChangeRequestDate, "DateTime"))
                        AddToLocalDB.Parameters.AddWithValue("@ChangeRequestInfo", objExamSessionApplicant.ChangeRequestInfo)
                        AddToLocalDB.Parameters.AddWithValue("@ExamTime", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.ExamTime, "DateTime"))
                        AddToLocalDB.Parameters.AddWithValue("@ExamCentre", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.ExamCentre, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@UnavailableDates", objExamSessionApplicant.UnavailableDates)
                        AddToLocalDB.Parameters.AddWithValue("@TeacherGivenPermission", objExamSessionApplicant.TeacherGivenPermission)
                        AddToLocalDB.Parameters.AddWithValue("@PrerequisiteResult", objExamSessionApplicant.PrerequisiteResult)
                        AddToLocalDB.Parameters.AddWithValue("@PrerequisiteDate", objExamSessionApplicant.PrerequisiteDate)
                        AddToLocalDB.Parameters.AddWithValue("@ExamBoardGrade", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.ExamBoardGrade, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@Subject", ProxyHelper.SetSQLiteNullable(objExamSessionApplicant.Subject, "Guid"))
                        AddToLocalDB.Parameters.AddWithValue("@Notes", objExamSessionApplicant.Notes)
                        AddToLocalDB.Parameters.AddWithValue("@ExamSessionGrade", objExamSessionApplicant.ExamSessionGrade.ToString())
                        AddToLocalDB.Parameters.AddWithValue("@AccompanistRequired", objExamSessionApplicant.AccompanistRequired)
                        AddToLocalDB.Parameters.AddWithValue("@AccompanistCost", objExamSessionApplicant.AccompanistCost)
                        AddToLocalDB.Parameters.AddWithValue("@Tags", objExamSessionApplicant.Tags)
                        ' The same in-sync rule as the update branch applies, so a newly inserted
                        ' row gets the same timestamp state as an updated one.
                        If RecordInSync Then
                            AddToLocalDB.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            AddToLocalDB.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            AddToLocalDB.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            AddToLocalDB.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", objExamSessionApplicant.LastSyncDateTime))
                        End If
                        ' A duplicate key raises an error here if the table enforces uniqueness,
                        ' and that error is handled by the catch below like any other failure.
                        Await AddToLocalDB.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        objResult.Success = False
                        objResult.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
                        objResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(AddToLocalDB)
                        ' Unlike the lookup and update failures, this leaves the loop rather than
                        ' returning. Control passes through Finally and reaches the final Return,
                        ' so the caller receives the same populated result either way.
                        Exit For
                    End Try
                End If

            Next
        Catch ex As Exception
            ' This handler covers failures outside the inner Try blocks. One example is
            ' enumerating the list, where a Nothing list throws as the loop starts. With no single
            ' command to blame, the connection string is recorded instead.
            objResult.Success = False
            objResult.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
            objResult.ErrorContext.AdditionalInformation = String.Concat("Connection String : ", LocalDatabase.LocalDatabaseConnection.ConnectionString)
        Finally
            ' Finally runs on every exit, including the early Returns inside the loop, so the
            ' commands are always disposed. The connection itself is left open because it belongs
            ' to LocalDatabase and is shared with other callers.
            CheckExists.Dispose()
            UpdateToLocalDB.Dispose()
            AddToLocalDB.Dispose()
        End Try
        ' On success this is the untouched object created before the loop; after an insert failure
        ' or an outer exception it carries the error set above.
        Return objResult
    End Function


End Class
