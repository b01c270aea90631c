' Provides two StudyMember data operations: a re-invite lookup sent to a remote route through the
' base proxy's list fetch, and a batch write of study member models into a local SQLite table. The
' batch write picks the ordinary or master table from UseMasterDatabase. Inside one transaction it
' then checks each model's StudyMember key and either updates the existing row or inserts a new
' one. The RecordInSync flag decides which of the two timestamp columns gets the current time, so
' rows are marked either as just synced or as locally changed. Any failing step stops the batch
' and returns an error context instead of throwing.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sends the service type as the only query argument, formatted as ServiceType= followed by the
    ''' Guid's default hyphenated text, and returns whatever GetModelListAsync yields for the
    ''' StudyMember/SelectReInvites route.
    ''' </summary>
    Public Async Function SelectReInvitesAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of StudyMember_SelectReInvitesModel))

        Dim Arguments As String = ""


        Arguments = String.Format("ServiceType={0}", ServiceType)


        ' ConfigureAwait(False) lets the continuation resume on any thread, since nothing after
        ' the await needs the caller's context.
        Return Await GetModelListAsync(Of StudyMember_SelectReInvitesModel)("StudyMember/SelectReInvites", Arguments).ConfigureAwait(False)

    End Function
    ''' <summary>
    ''' Upserts each model by its StudyMember key within one transaction. RecordInSync True stamps
    ''' LastSyncDateTime with the current time and clears ModifiedDateTime. False stamps
    ''' ModifiedDateTime with the current time and keeps the model's own LastSyncDateTime. At the
    ''' first failure it returns a context with Success False and an ErrorContext; otherwise it
    ''' returns the context as first constructed.
    ''' </summary>
    Public Async Function UpdateStudyMemberListToSyncAsync(RecordInSync As Boolean, StudyMemberModels As List(Of StudyMemberModel)) As Task(Of ServerReplyContext)
        Dim serverReplyContext As New ServerReplyContext
        Dim tableName As String

        tableName = "tblStudyMember"

        ' The same SQL runs against both tables, so the master table must carry the same columns
        ' under the name tblStudyMemberMaster.
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If

        Using dbConnection As New DatabaseConnection
            ' BeginTransaction(True) opens a deferred SQLite transaction, taking locks only when
            ' the first statement runs. Every command below is bound to it. An early Return
            ' therefore leaves the Using without Commit, and disposal rolls back rows already
            ' written in this batch, keeping the batch all-or-nothing.
            Using dbTransaction As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)
                Dim dtrHasSomething As Boolean
                ' The three commands are built once and reused for every model, with only their
                ' parameters reset per iteration. The table name is concatenated because SQL
                ' cannot take it as a parameter, and it is only ever one of the two fixed names
                ' chosen above.
                Dim CheckStudyMemberCommand As SqliteCommand = New SqliteCommand("Select [StudyMember] from " & tableName & " where StudyMember = @StudyMember", dbConnection.Connection, dbTransaction)
                CheckStudyMemberCommand.CommandType = CommandType.Text
                Dim UpdateStudyMemberCommand As SqliteCommand = New SqliteCommand("Update " & tableName & " Set [StudyMember] = @StudyMember,[Study] = @Study,[PupilID] = @PupilID,[Debtor] = @Debtor,[ApplicationRef] = @ApplicationRef,[Status] = @Status,[AuditionApplicant] = @AuditionApplicant,[Notes] = @Notes,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReason] = @LeaveReason,[LeaveReasonInfo] = @LeaveReasonInfo,[FinishDate] = @FinishDate,[VATCode] = @VATCode,[InvoiceTransID] = @InvoiceTransID,[OfferDate] = @OfferDate,[InviteDate] = @InviteDate,[AcceptDate] = @AcceptDate,[OfferInfo] = @OfferInfo,[ChangeRequestDate] = @ChangeRequestDate,[ChangeRequestInfo] = @ChangeRequestInfo,[PreviousStudyMember] = @PreviousStudyMember,[Tags] = @Tags,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [StudyMember]= @StudyMember", dbConnection.Connection, dbTransaction)
                UpdateStudyMemberCommand.CommandType = CommandType.Text
                ' The insert sets RecordDeleted to 0 explicitly, while the update leaves that
                ' column untouched, so updating a row already flagged as deleted keeps its flag.
                Dim InsertStudyMemberCommand As SqliteCommand = New SqliteCommand("Insert into " & tableName & "([StudyMember],[Study],[PupilID],[Debtor],[ApplicationRef],[Status],[AuditionApplicant],[Notes],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReason],[LeaveReasonInfo],[FinishDate],[VATCode],[InvoiceTransID],[OfferDate],[InviteDate],[AcceptDate],[OfferInfo],[ChangeRequestDate],[ChangeRequestInfo],[PreviousStudyMember],[Tags],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@StudyMember,@Study,@PupilID,@Debtor,@ApplicationRef,@Status,@AuditionApplicant,@Notes,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReason,@LeaveReasonInfo,@FinishDate,@VATCode,@InvoiceTransID,@OfferDate,@InviteDate,@AcceptDate,@OfferInfo,@ChangeRequestDate,@ChangeRequestInfo,@PreviousStudyMember,@Tags,@ModifiedDateTime,@LastSyncDateTime,0)", dbConnection.Connection, dbTransaction)
                InsertStudyMemberCommand.CommandType = CommandType.Text
                Try
                    ' An empty list runs no statements and commits an empty transaction. If the
                    ' list holds the same StudyMember twice, the first entry inserts it. The
                    ' second then updates that row with its own values, because the check runs in
                    ' the same transaction and sees the insert.
                    For Each StudyMemberModel In StudyMemberModels
                        dtrHasSomething = False
                        ' The command is shared across iterations, so without clearing, a second
                        ' @StudyMember parameter would be added on each pass.
                        CheckStudyMemberCommand.Parameters.Clear()
                        ' Keys are compared as text, so the Guid's ToString form here matches only
                        ' rows whose key was stored in that same form.
                        CheckStudyMemberCommand.Parameters.AddWithValue("@StudyMember", StudyMemberModel.StudyMember.ToString)
                        Try
                            Using dtr = Await CheckStudyMemberCommand.ExecuteReaderAsync
                                ' Any row at all sets the flag, and the rows are read only to
                                ' learn whether one exists.
                                While dtr.Read
                                    dtrHasSomething = True
                                End While
                            End Using

                        Catch ex As Exception
                            ' The reply records the exception and ProxyHelper's description of the
                            ' failing command. The Return exits both Using blocks without
                            ' committing.
                            serverReplyContext.Success = False
                            serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            serverReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckStudyMemberCommand)
                            Return serverReplyContext
                        End Try

                        ' A found key means overwrite every listed column of the existing row;
                        ' otherwise a new row is inserted with the same values.
                        If dtrHasSomething Then
                            UpdateStudyMemberCommand.Parameters.Clear()
                            Try
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@StudyMember", StudyMemberModel.StudyMember.ToString)
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@Study", StudyMemberModel.Study.ToString)
                                ' Optional Guid and DateTime fields go through
                                ' CoreFunctions.SetSQLiteNullable with a type name. Required keys
                                ' such as Study and VATCode are written as their ToString text,
                                ' and plain text fields are passed as given.
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(StudyMemberModel.PupilID, "Guid"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(StudyMemberModel.Debtor, "Guid"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@ApplicationRef", StudyMemberModel.ApplicationRef)
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@Status", StudyMemberModel.Status)
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@AuditionApplicant", CoreFunctions.SetSQLiteNullable(StudyMemberModel.AuditionApplicant, "Guid"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@Notes", StudyMemberModel.Notes)
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.LeaveRequestDate, "DateTime"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@LeaveRequestInfo", StudyMemberModel.LeaveRequestInfo)
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(StudyMemberModel.LeaveReason, "Guid"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@LeaveReasonInfo", StudyMemberModel.LeaveReasonInfo)
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.FinishDate, "DateTime"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@VATCode", StudyMemberModel.VATCode.ToString)
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(StudyMemberModel.InvoiceTransID, "Guid"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@OfferDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.OfferDate, "DateTime"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@InviteDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.InviteDate, "DateTime"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@AcceptDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.AcceptDate, "DateTime"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@OfferInfo", StudyMemberModel.OfferInfo)
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@ChangeRequestDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.ChangeRequestDate, "DateTime"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@ChangeRequestInfo", StudyMemberModel.ChangeRequestInfo)
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@PreviousStudyMember", CoreFunctions.SetSQLiteNullable(StudyMemberModel.PreviousStudyMember, "Guid"))
                                UpdateStudyMemberCommand.Parameters.AddWithValue("@Tags", StudyMemberModel.Tags)
                                ' Both stamps use local DateTime.Now formatted as yyyy-MM-dd
                                ' HH:mm:ss.fff. That gives 23 characters (10 for the date, 1
                                ' space, 8 for the time, 4 for the milliseconds), and the text
                                ' sorts chronologically as a plain string.
                                If RecordInSync Then
                                    UpdateStudyMemberCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateStudyMemberCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    ' Not in sync means a local change: ModifiedDateTime gets the
                                    ' current time.
                                    UpdateStudyMemberCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' The model's previous sync time is reformatted rather than
                                    ' cleared, so an unsynced edit keeps it alongside the new
                                    ' modified time.
                                    UpdateStudyMemberCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyMemberModel.LastSyncDateTime))
                                End If
                                Await UpdateStudyMemberCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' Same error shape as the check failure, but the attached command
                                ' text shows the update parameters that were bound when it failed.
                                serverReplyContext.Success = False
                                serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                serverReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateStudyMemberCommand)
                                Return serverReplyContext
                            End Try
                        Else
                            Try
                                ' Cleared inside the try here, but with the same effect as the
                                ' update branch: each insert starts from an empty parameter set.
                                InsertStudyMemberCommand.Parameters.Clear()
                                '[StudyMember],[Study],[PupilID],[Debtor],[ApplicationRef],[Status],[AuditionApplicant],[Notes],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReason],[LeaveReasonInfo],[FinishDate],[VATCode],[InvoiceTransID],[OfferDate],[InviteDate],[AcceptDate],[OfferInfo],[ChangeRequestDate],[ChangeRequestInfo],[PreviousStudyMember],[Tags],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]
                                InsertStudyMemberCommand.Parameters.AddWithValue("@StudyMember", StudyMemberModel.StudyMember.ToString)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@Study", StudyMemberModel.Study.ToString)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(StudyMemberModel.PupilID, "Guid"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(StudyMemberModel.Debtor, "Guid"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@ApplicationRef", StudyMemberModel.ApplicationRef)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@Status", StudyMemberModel.Status)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@AuditionApplicant", CoreFunctions.SetSQLiteNullable(StudyMemberModel.AuditionApplicant, "Guid"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@Notes", StudyMemberModel.Notes)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.LeaveRequestDate, "DateTime"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@LeaveRequestInfo", StudyMemberModel.LeaveRequestInfo)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(StudyMemberModel.LeaveReason, "Guid"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@LeaveReasonInfo", StudyMemberModel.LeaveReasonInfo)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.FinishDate, "DateTime"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@VATCode", StudyMemberModel.VATCode.ToString)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(StudyMemberModel.InvoiceTransID, "Guid"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@OfferDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.OfferDate, "DateTime"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@InviteDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.InviteDate, "DateTime"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@AcceptDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.AcceptDate, "DateTime"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@OfferInfo", StudyMemberModel.OfferInfo)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@ChangeRequestDate", CoreFunctions.SetSQLiteNullable(StudyMemberModel.ChangeRequestDate, "DateTime"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@ChangeRequestInfo", StudyMemberModel.ChangeRequestInfo)
                                InsertStudyMemberCommand.Parameters.AddWithValue("@PreviousStudyMember", CoreFunctions.SetSQLiteNullable(StudyMemberModel.PreviousStudyMember, "Guid"))
                                InsertStudyMemberCommand.Parameters.AddWithValue("@Tags", StudyMemberModel.Tags)
                                ' Same timestamp rule as the update branch, so a new row and an
                                ' updated row get matching stamp columns for the same RecordInSync
                                ' value.
                                If RecordInSync Then
                                    InsertStudyMemberCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertStudyMemberCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    InsertStudyMemberCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsertStudyMemberCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyMemberModel.LastSyncDateTime))
                                End If
                                Await InsertStudyMemberCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' The description attached here is of the insert command with the
                                ' parameters bound so far, which helps locate the failing field.
                                serverReplyContext.Success = False
                                serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                serverReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertStudyMemberCommand)
                                Return serverReplyContext
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Handles exceptions raised outside the inner handlers, for example
                    ' enumerating a Nothing list or reading StudyMember from a Nothing entry while
                    ' binding the check parameter. Here the connection string is recorded instead
                    ' of a command description.
                    serverReplyContext.Success = False
                    serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    serverReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & dbConnection.Connection.ConnectionString
                    Return serverReplyContext
                End Try
                ' Reached only after every model succeeded. This Commit is the single point where
                ' the batch becomes durable.
                dbTransaction.Commit()
            End Using
        End Using
        ' On success the context is returned exactly as constructed, so its Success value is
        ' whatever ServerReplyContext's defaults set.
        Return serverReplyContext
    End Function


End Class
