' Writes group-member records into a local SQLite table, either the regular table or its "Master"
' counterpart depending on UseMasterDatabase. The batch method checks each model's GroupMemberID
' with a SELECT, then either updates the existing row or inserts a new one. The delete method
' either removes the row or only flags it as deleted. In both methods the RecordInSync flag
' decides how the row is stamped: as matching the server, or as changed locally. Both methods
' validate the target table first, run every command on the shared LocalDatabase connection
' without opening or closing it, and report failures through the returned ServerReplyContext
' instead of throwing.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Threading.Tasks

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Upserts each model in list order, reusing three prepared commands. It stops at the first
    ''' failure, so rows written before that failure stay in the table, since no transaction is
    ''' used. An empty list runs no SQL and returns the freshly constructed reply unchanged.
    ''' </summary>
    Public Async Function UpdateGroupMemberListToSyncAsync(ByVal RecordInSync As Boolean, syncGroupMemberModels As List(Of syncGroupMemberModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ServerReplyContext As ServerReplyContext
        Dim ctx As ServerObjectReplyContext(Of Boolean)
        Dim TableName As String

        ' Validation runs before any command is built, so a failed check returns its own converted
        ' reply and there is nothing to dispose.
        ctx = ValidateLocalTable(UseMasterDatabase)
        If Not ctx.Success Then Return ctx.ToServerReplyContext()

        TableName = "tblGroupMember"
        ' With UseMasterDatabase set, the name becomes "tblGroupMemberMaster". The table name is
        ' concatenated into the SQL because parameters cannot stand for identifiers, and only
        ' these two fixed values can reach the string.
        If UseMasterDatabase Then TableName += "Master"

        ' Used only as an existence probe; the selected column is never read.
        Dim SelectMemberIDcmnd As New SqliteCommand("Select [GroupMemberID] from " & TableName & " where GroupMemberID = @GroupMemberID", LocalDatabase.LocalDatabaseConnection)
        SelectMemberIDcmnd.CommandType = CommandType.Text

        ' Writes GroupMemberID back to its own value and leaves RecordDeleted alone, so a row
        ' previously flagged as deleted stays flagged after an update.
        Dim UpdateMemberNocmnd As New SqliteCommand("Update " & TableName & " Set [GroupMemberID] = @GroupMemberID,[GroupID] = @GroupID,[PupilID] = @PupilID,[Status] = @Status,[StartDate] = @StartDate,[FinishDate] = @FinishDate,[Subject] = @Subject,[Part] = @Part,[MemberNo] = @MemberNo,[Notes] = @Notes,[Booker] = @Booker,[LeaveReason] = @LeaveReason,[ApplicationDateTime] = @ApplicationDateTime,[ApplicationRef] = @ApplicationRef,[AdditionalInformationXML] = @AdditionalInformationXML,[AdditionalInformationForm] = @AdditionalInformationForm,[AuditionApplicant] = @AuditionApplicant,[Tags] = @Tags,[Debtor] = @Debtor,[InvoiceTransID] = @InvoiceTransID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [GroupMemberID]= @GroupMemberID", LocalDatabase.LocalDatabaseConnection)
        UpdateMemberNocmnd.CommandType = CommandType.Text
        Dim hasrow As Boolean

        ' New rows always start with RecordDeleted set to the literal 0.
        Dim insertMemberNocmnd As New SqliteCommand("Insert into " & TableName & "([GroupMemberID],[GroupID],[PupilID],[Status],[StartDate],[FinishDate],[Subject],[Part],[MemberNo],[Notes],[Booker],[LeaveReason],[ApplicationDateTime],[ApplicationRef],[AdditionalInformationXML],[AdditionalInformationForm],[AuditionApplicant],[Tags],[Debtor],[InvoiceTransID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@GroupMemberID,@GroupID,@PupilID,@Status,@StartDate,@FinishDate,@Subject,@Part,@MemberNo,@Notes,@Booker,@LeaveReason,@ApplicationDateTime,@ApplicationRef,@AdditionalInformationXML,@AdditionalInformationForm,@AuditionApplicant,@Tags,@Debtor,@InvoiceTransID,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertMemberNocmnd.CommandType = CommandType.Text

        ServerReplyContext = New ServerReplyContext
        Try
            For Each MemberModel In syncGroupMemberModels

                hasrow = False
                ' For a new database the lookup is skipped and every model is inserted, saving one
                ' query per row. If the list holds the same ID twice, both copies are then sent to
                ' the INSERT.
                If LocalDatabase.IsNewDatabase Then
                    hasrow = False
                Else

                    ' The command is reused across iterations, so the previous row's parameter
                    ' must be cleared first, or a second "@GroupMemberID" would be added.
                    SelectMemberIDcmnd.Parameters.Clear()
                    SelectMemberIDcmnd.Parameters.AddWithValue("@GroupMemberID", MemberModel.GroupMemberID.ToString)

                    Try
                        Using reader = Await SelectMemberIDcmnd.ExecuteReaderAsync()

                            ' The loop only drains the reader; returning any row at all marks the
                            ' ID as present.
                            While reader.Read()
                                hasrow = True
                            End While

                        End Using
                    Catch ex As Exception
                        ServerReplyContext.Success = False
                        ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SelectMemberIDcmnd)
                        ' Returning from inside the outer Try still runs its Finally, so all three
                        ' commands are disposed on this path too.
                        Return ServerReplyContext
                    End Try

                End If

                If hasrow Then

                    UpdateMemberNocmnd.Parameters.Clear()
                    Try
                        UpdateMemberNocmnd.Parameters.AddWithValue("@GroupMemberID", MemberModel.GroupMemberID.ToString)
                        UpdateMemberNocmnd.Parameters.AddWithValue("@GroupID", MemberModel.GroupID.ToString)
                        UpdateMemberNocmnd.Parameters.AddWithValue("@PupilID", MemberModel.PupilID.ToString)
                        ' Status, Part, MemberNo, Notes, ApplicationRef, AdditionalInformationXML
                        ' and Tags are bound as-is. Optional dates and Guids go through
                        ' SetSQLiteNullable, with the type name passed as a string.
                        UpdateMemberNocmnd.Parameters.AddWithValue("@Status", MemberModel.Status)

                        UpdateMemberNocmnd.Parameters.AddWithValue("@StartDate", SetSQLiteNullable(MemberModel.StartDate, "DateTime"))
                        UpdateMemberNocmnd.Parameters.AddWithValue("@FinishDate", SetSQLiteNullable(MemberModel.FinishDate, "DateTime"))
                        UpdateMemberNocmnd.Parameters.AddWithValue("@Subject", SetSQLiteNullable(MemberModel.Subject, "Guid"))
                        UpdateMemberNocmnd.Parameters.AddWithValue("@Part", MemberModel.Part)
                        UpdateMemberNocmnd.Parameters.AddWithValue("@MemberNo", MemberModel.MemberNo)

                        UpdateMemberNocmnd.Parameters.AddWithValue("@Notes", MemberModel.Notes)
                        UpdateMemberNocmnd.Parameters.AddWithValue("@Booker", SetSQLiteNullable(MemberModel.Booker, "Guid"))
                        UpdateMemberNocmnd.Parameters.AddWithValue("@LeaveReason", SetSQLiteNullable(MemberModel.LeaveReason, "Guid"))
                        ' The "yyyy-MM-dd HH:mm" pattern keeps minutes only, so a time of 14:05:37
                        ' is stored as 14:05.
                        UpdateMemberNocmnd.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", MemberModel.ApplicationDateTime))
                        UpdateMemberNocmnd.Parameters.AddWithValue("@ApplicationRef", MemberModel.ApplicationRef)
                        UpdateMemberNocmnd.Parameters.AddWithValue("@AdditionalInformationXML", MemberModel.AdditionalInformationXML)
                        UpdateMemberNocmnd.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(MemberModel.AdditionalInformationForm, "Guid"))
                        UpdateMemberNocmnd.Parameters.AddWithValue("@AuditionApplicant", SetSQLiteNullable(MemberModel.AuditionApplicant, "Guid"))
                        UpdateMemberNocmnd.Parameters.AddWithValue("@Tags", MemberModel.Tags)
                        UpdateMemberNocmnd.Parameters.AddWithValue("@Debtor", SetSQLiteNullable(MemberModel.Debtor, "Guid"))
                        UpdateMemberNocmnd.Parameters.AddWithValue("@InvoiceTransID", SetSQLiteNullable(MemberModel.InvoiceTransID, "Guid"))


                        ' When RecordInSync is set, ModifiedDateTime is cleared and
                        ' LastSyncDateTime becomes the current local time, marking the row as
                        ' matching the server. Otherwise ModifiedDateTime is set to now and the
                        ' model's own LastSyncDateTime is kept, so the row reads as changed after
                        ' its last sync.
                        If RecordInSync Then
                            UpdateMemberNocmnd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateMemberNocmnd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))

                        Else
                            UpdateMemberNocmnd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdateMemberNocmnd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", MemberModel.LastSyncDateTime))

                        End If

                        ' A failure here ends the whole batch at once, just as a failed lookup
                        ' does.
                        Await UpdateMemberNocmnd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ServerReplyContext.Success = False
                        ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateMemberNocmnd)
                        Return ServerReplyContext
                    End Try

                Else

                    Try
                        ' Same parameter binding as the update branch. The parameter names must
                        ' match the column list in the INSERT text exactly.
                        insertMemberNocmnd.Parameters.Clear()
                        insertMemberNocmnd.Parameters.AddWithValue("@GroupMemberID", MemberModel.GroupMemberID.ToString)
                        insertMemberNocmnd.Parameters.AddWithValue("@GroupID", MemberModel.GroupID.ToString)
                        insertMemberNocmnd.Parameters.AddWithValue("@PupilID", MemberModel.PupilID.ToString)
                        insertMemberNocmnd.Parameters.AddWithValue("@Status", MemberModel.Status)

                        insertMemberNocmnd.Parameters.AddWithValue("@StartDate", SetSQLiteNullable(MemberModel.StartDate, "DateTime"))
                        insertMemberNocmnd.Parameters.AddWithValue("@FinishDate", SetSQLiteNullable(MemberModel.FinishDate, "DateTime"))
                        insertMemberNocmnd.Parameters.AddWithValue("@Subject", SetSQLiteNullable(MemberModel.Subject, "Guid"))
                        insertMemberNocmnd.Parameters.AddWithValue("@Part", MemberModel.Part)
                        insertMemberNocmnd.Parameters.AddWithValue("@MemberNo", MemberModel.MemberNo)

                        insertMemberNocmnd.Parameters.AddWithValue("@Notes", MemberModel.Notes)
                        insertMemberNocmnd.Parameters.AddWithValue("@Booker", SetSQLiteNullable(MemberModel.Booker, "Guid"))
                        insertMemberNocmnd.Parameters.AddWithValue("@LeaveReason", SetSQLiteNullable(MemberModel.LeaveReason, "Guid"))
                        insertMemberNocmnd.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", MemberModel.ApplicationDateTime))
                        insertMemberNocmnd.Parameters.AddWithValue("@ApplicationRef", MemberModel.ApplicationRef)
                        insertMemberNocmnd.Parameters.AddWithValue("@AdditionalInformationXML", MemberModel.AdditionalInformationXML)
                        insertMemberNocmnd.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(MemberModel.AdditionalInformationForm, "Guid"))
                        insertMemberNocmnd.Parameters.AddWithValue("@AuditionApplicant", SetSQLiteNullable(MemberModel.AuditionApplicant, "Guid"))
                        insertMemberNocmnd.Parameters.AddWithValue("@Tags", MemberModel.Tags)
                        insertMemberNocmnd.Parameters.AddWithValue("@Debtor", SetSQLiteNullable(MemberModel.Debtor, "Guid"))
                        insertMemberNocmnd.Parameters.AddWithValue("@InvoiceTransID", SetSQLiteNullable(MemberModel.InvoiceTransID, "Guid"))
                        ' Same timestamp rule as the update branch, so a row stamped as inserted
                        ' is indistinguishable from one stamped as updated.
                        If RecordInSync Then
                            insertMemberNocmnd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertMemberNocmnd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))

                        Else
                            insertMemberNocmnd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            insertMemberNocmnd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", MemberModel.LastSyncDateTime))

                        End If
                        Await insertMemberNocmnd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ServerReplyContext.Success = False
                        ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertMemberNocmnd)
                        ' Leaving the loop with Exit For instead of returning drops to the final
                        ' Return. The caller sees the same failed reply as in the other two
                        ' failure paths.
                        Exit For
                    End Try

                End If

            Next

        Catch ex As Exception
            ' Catches errors outside the inner handlers, such as a Nothing list failing when For
            ' Each starts to enumerate it. Here the connection string is recorded instead of a
            ' command.
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ServerReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early returns from the inner handlers.
            SelectMemberIDcmnd.Dispose()
            UpdateMemberNocmnd.Dispose()
            insertMemberNocmnd.Dispose()
        End Try

        Return ServerReplyContext
    End Function

    ''' <summary>
    ''' Removes one group member by ID, either as a hard delete or as a soft flag. An ID with no
    ''' matching row affects nothing and still returns the reply unchanged.
    ''' </summary>
    Public Async Function DeleteGroupMemberToSyncAsync(ByVal RecordInSync As Boolean, ByVal GroupMemberID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim ServerReplyContext As ServerReplyContext
        Dim ctx As ServerObjectReplyContext(Of Boolean)
        Dim TableName As String

        ctx = ValidateLocalTable(UseMasterDatabase)
        If Not ctx.Success Then Return ctx.ToServerReplyContext()

        TableName = "tblGroupMember"
        If UseMasterDatabase Then TableName += "Master"

        ServerReplyContext = New ServerReplyContext

        ' An in-sync deletion removes the row outright, since no later sync step needs to see it.
        If RecordInSync Then

            Using cmnd = New SqliteCommand("Delete from " & TableName & " where [GroupMemberID] = @GroupMemberID", LocalDatabase.LocalDatabaseConnection)
                cmnd.CommandType = CommandType.Text
                Try

                    ' The Guid is bound as text, in the same form the upsert method uses to store
                    ' GroupMemberID, so the WHERE clause can match it.
                    cmnd.Parameters.AddWithValue("@GroupMemberID", GroupMemberID.ToString)

                    Await cmnd.ExecuteNonQueryAsync()

                Catch ex As Exception
                    ServerReplyContext.Success = False
                    ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' No Return is needed; execution falls through to the shared Return with the
                    ' failure recorded.
                    ServerReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmnd)

                End Try
            End Using
        Else

            ' An out-of-sync deletion keeps the row but sets RecordDeleted to 1. Unlike the
            ' upsert, it does not touch ModifiedDateTime or LastSyncDateTime.
            Using cmnd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupMemberID] = @GroupMemberID", LocalDatabase.LocalDatabaseConnection)

                cmnd.CommandType = CommandType.Text
                Try

                    cmnd.Parameters.AddWithValue("@GroupMemberID", GroupMemberID.ToString)

                    Await cmnd.ExecuteNonQueryAsync()

                Catch ex As Exception
                    ServerReplyContext.Success = False
                    ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' This failure path also leaves the Using block normally, so the command is
                    ' disposed before the reply is returned.
                    ServerReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmnd)
                End Try
            End Using

        End If

        ' Returns the reply with its default state on success, or with the recorded error from
        ' whichever branch failed.
        Return ServerReplyContext
    End Function

End Class
