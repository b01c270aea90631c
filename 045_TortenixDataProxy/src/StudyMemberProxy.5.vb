' Copies a list of study member sync models into the local SQLite table, using either the normal
' table or its "Master" copy, and never contacts the server. For each item it looks the row up by
' its StudyMember key and then runs a prepared update or insert. The RecordInSync flag decides how
' the modified and last-sync timestamps are written. The first failing command stops the loop and
' its error details are returned in the ServerReplyContext. There is no transaction, so rows
' already written before a failure stay in the table.
Imports System.Data.Common
Imports System.Security.Cryptography
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

#Region "Sync related Methods"


    ''' <summary>
    ''' Updates the local database with the list of items provided, this does not upload it to the server
    ''' </summary>
    Public Async Function UpdateStudyMemberListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncStudyMemberModels As List(Of syncStudyMemberModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)


        'check that the local table exists
        Dim tableValidationResult = Me.ValidateLocalTable(UseMasterDatabase)
        ' If the table check fails, its result is converted and returned before any commands are
        ' built, so nothing is read or written.
        If tableValidationResult.Success = False Then
            Return tableValidationResult.ToServerReplyContext
        End If

        ' The table name is built only from fixed strings, so concatenating it into the SQL text
        ' is limited to these two possible names.
        Dim tableName As String = "tblStudyMember"
        If UseMasterDatabase = True Then tableName = tableName & "Master"

        ' This select only answers whether a row with this key already exists; its result decides
        ' between the update and the insert.
        Dim comSelect As New SqliteCommand("Select [StudyMember] from " & tableName & " where StudyMember = @StudyMember", LocalDatabase.LocalDatabaseConnection)
        comSelect.CommandType = CommandType.Text

        ' The update writes every column except RecordDeleted, so a row that is already marked
        ' deleted keeps that flag when it is updated.
        Dim comUpdate As New SqliteCommand("Update " & tableName & " Set [StudyMember] = @StudyMember,[Study] = @Study,[PupilID] = @PupilID,[Debtor] = @Debtor,[ApplicationRef] = @ApplicationRef,[Status] = @Status,[AuditionApplicant] = @AuditionApplicant,[Notes] = @Notes,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReason] = @LeaveReason,[LeaveReasonInfo] = @LeaveReasonInfo,[FinishDate] = @FinishDate,[InvoiceTransID] = @InvoiceTransID,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[VATCode] = @VATCode,[VATRate] = @VATRate,[OfferDate] = @OfferDate,[InviteDate] = @InviteDate,[AcceptDate] = @AcceptDate,[OfferInfo] = @OfferInfo,[ChangeRequestDate] = @ChangeRequestDate,[ChangeRequestInfo] = @ChangeRequestInfo,[PreviousStudyMember] = @PreviousStudyMember,[Tags] = @Tags,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [StudyMember]= @StudyMember", LocalDatabase.LocalDatabaseConnection)
        comUpdate.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted = 0. This is the only column whose value is
        ' written into the SQL text instead of being passed as a parameter.
        Dim comInsert As New SqliteCommand("Insert into " & tableName & "([StudyMember],[Study],[PupilID],[Debtor],[ApplicationRef],[Status],[AuditionApplicant],[Notes],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReason],[LeaveReasonInfo],[FinishDate],[InvoiceTransID],[Bursary1],[Bursary2],[VATCode],[VATRate],[OfferDate],[InviteDate],[AcceptDate],[OfferInfo],[ChangeRequestDate],[ChangeRequestInfo],[PreviousStudyMember],[Tags],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@StudyMember,@Study,@PupilID,@Debtor,@ApplicationRef,@Status,@AuditionApplicant,@Notes,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReason,@LeaveReasonInfo,@FinishDate,@InvoiceTransID,@Bursary1,@Bursary2,@VATCode,@VATRate,@OfferDate,@InviteDate,@AcceptDate,@OfferInfo,@ChangeRequestDate,@ChangeRequestInfo,@PreviousStudyMember,@Tags,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        comInsert.CommandType = CommandType.Text


        ' One reply object collects the outcome for the whole list. The code sets Success only on
        ' failure, so a fully successful run returns it as the constructor left it.
        Dim serverReplyContext As New ServerReplyContext

        Try

            ' For an empty list the loop body never runs, and the untouched reply is returned
            ' after the commands are disposed.
            For Each item In syncStudyMemberModels


                ' Reset for each item. It ends up True only when the lookup returned at least one
                ' row, which sends the item to the update branch.
                Dim readerheight As Boolean = False

                'check if the entri exists
                If LocalDatabase.IsNewDatabase Then
                    'if this is a new database, there is no need ot check for records we already have, they is no recrods
                    readerheight = False
                Else
                    'for existing databases we still check for preexisting records just in case we get doubple ups
                    comSelect.Parameters.Clear()
                    ' The three commands are reused for every item, so their parameters must be
                    ' cleared before each use. Otherwise AddWithValue would add a second parameter
                    ' with the same name.
                    comSelect.Parameters.AddWithValue("@StudyMember", item.StudyMember.ToString)

                    Try
                        ' The reader is disposed by Using before the update or insert runs on the
                        ' same connection.
                        Using reader As SqliteDataReader = Await comSelect.ExecuteReaderAsync
                            ' Reading all rows is only a way to detect whether there is any row; a
                            ' single match is enough to set the flag.
                            While reader.Read()
                                readerheight = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed lookup ends the method at once. The Finally block below still
                        ' disposes all three commands before the reply is returned.
                        serverReplyContext.Success = False
                        serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        serverReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comSelect)
                        Return serverReplyContext
                    End Try

                End If


                ' When the database is new, the lookup is skipped and every item is inserted. If
                ' the list then holds the same StudyMember twice, the outcome depends on the
                ' table's own constraints; a rejected insert ends the loop through the insert's
                ' Catch.
                If readerheight = True Then


                    ' The update and insert branches bind the same first 26 values in the same way
                    ' and differ only in the SQL they run. A change to one list of bindings has to
                    ' be mirrored in the other.
                    comUpdate.Parameters.Clear()
                    Try
                        comUpdate.Parameters.AddWithValue("@StudyMember", item.StudyMember.ToString)
                        comUpdate.Parameters.AddWithValue("@Study", item.Study.ToString)
                        comUpdate.Parameters.AddWithValue("@PupilID", item.PupilID.ToString)
                        comUpdate.Parameters.AddWithValue("@Debtor", item.Debtor.ToString)
                        comUpdate.Parameters.AddWithValue("@ApplicationRef", item.ApplicationRef)
                        comUpdate.Parameters.AddWithValue("@Status", item.Status)
                        ' Optional Guid and DateTime fields go through
                        ' ProxyHelper.SetSQLiteNullable with a type name. The required keys above
                        ' are stored as their ToString text.
                        comUpdate.Parameters.AddWithValue("@AuditionApplicant", ProxyHelper.SetSQLiteNullable(item.AuditionApplicant, "Guid"))
                        comUpdate.Parameters.AddWithValue("@Notes", item.Notes)
                        comUpdate.Parameters.AddWithValue("@LeaveRequestDate", ProxyHelper.SetSQLiteNullable(item.LeaveRequestDate, "DateTime"))
                        comUpdate.Parameters.AddWithValue("@LeaveRequestInfo", item.LeaveRequestInfo)
                        comUpdate.Parameters.AddWithValue("@LeaveReason", ProxyHelper.SetSQLiteNullable(item.LeaveReason, "Guid"))
                        comUpdate.Parameters.AddWithValue("@LeaveReasonInfo", item.LeaveReasonInfo)
                        comUpdate.Parameters.AddWithValue("@FinishDate", ProxyHelper.SetSQLiteNullable(item.FinishDate, "DateTime"))
                        comUpdate.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(item.InvoiceTransID, "Guid"))
                        comUpdate.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(item.Bursary1, "Guid"))
                        comUpdate.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(item.Bursary2, "Guid"))
                        comUpdate.Parameters.AddWithValue("@VATCode", item.VATCode.ToString)
                        comUpdate.Parameters.AddWithValue("@VATRate", item.VATRate)
                        comUpdate.Parameters.AddWithValue("@OfferDate", ProxyHelper.SetSQLiteNullable(item.OfferDate, "DateTime"))
                        comUpdate.Parameters.AddWithValue("@InviteDate", ProxyHelper.SetSQLiteNullable(item.InviteDate, "DateTime"))
                        comUpdate.Parameters.AddWithValue("@AcceptDate", ProxyHelper.SetSQLiteNullable(item.AcceptDate, "DateTime"))
                        comUpdate.Parameters.AddWithValue("@OfferInfo", item.OfferInfo)
                        comUpdate.Parameters.AddWithValue("@ChangeRequestDate", ProxyHelper.SetSQLiteNullable(item.ChangeRequestDate, "DateTime"))
                        comUpdate.Parameters.AddWithValue("@ChangeRequestInfo", item.ChangeRequestInfo)
                        comUpdate.Parameters.AddWithValue("@PreviousStudyMember", ProxyHelper.SetSQLiteNullable(item.PreviousStudyMember, "Guid"))
                        comUpdate.Parameters.AddWithValue("@Tags", item.Tags)

                        ' When RecordInSync is True, ModifiedDateTime is cleared and
                        ' LastSyncDateTime is set to now. When it is False, ModifiedDateTime is
                        ' set to now and the item's own LastSyncDateTime is kept, so the row is
                        ' marked as changed locally.
                        If RecordInSync = True Then

                            comUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Timestamps are stored as text at minute precision, so seconds are
                            ' dropped; for example, a local time of 14:05:59 is stored ending in
                            ' "14:05".
                            comUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))

                        Else

                            comUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            comUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", item.LastSyncDateTime))

                        End If

                        ' The update is awaited before the next item's lookup runs, so all the
                        ' commands share the connection one at a time.
                        Await comUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        serverReplyContext.Success = False
                        serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ' The failing command's text and parameters are saved with the error so
                        ' the exact statement can be inspected.
                        serverReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comUpdate)
                        Return serverReplyContext
                    End Try
                Else

                    Try
                        comInsert.Parameters.Clear()
                        comInsert.Parameters.AddWithValue("@StudyMember", item.StudyMember.ToString)
                        comInsert.Parameters.AddWithValue("@Study", item.Study.ToString)
                        comInsert.Parameters.AddWithValue("@PupilID", item.PupilID.ToString)
                        comInsert.Parameters.AddWithValue("@Debtor", item.Debtor.ToString)
                        comInsert.Parameters.AddWithValue("@ApplicationRef", item.ApplicationRef)
                        comInsert.Parameters.AddWithValue("@Status", item.Status)
                        comInsert.Parameters.AddWithValue("@AuditionApplicant", ProxyHelper.SetSQLiteNullable(item.AuditionApplicant, "Guid"))
                        comInsert.Parameters.AddWithValue("@Notes", item.Notes)
                        comInsert.Parameters.AddWithValue("@LeaveRequestDate", ProxyHelper.SetSQLiteNullable(item.LeaveRequestDate, "DateTime"))
                        comInsert.Parameters.AddWithValue("@LeaveRequestInfo", item.LeaveRequestInfo)
                        comInsert.Parameters.AddWithValue("@LeaveReason", ProxyHelper.SetSQLiteNullable(item.LeaveReason, "Guid"))
                        comInsert.Parameters.AddWithValue("@LeaveReasonInfo", item.LeaveReasonInfo)
                        comInsert.Parameters.AddWithValue("@FinishDate", ProxyHelper.SetSQLiteNullable(item.FinishDate, "DateTime"))
                        comInsert.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(item.InvoiceTransID, "Guid"))
                        comInsert.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(item.Bursary1, "Guid"))
                        comInsert.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(item.Bursary2, "Guid"))
                        comInsert.Parameters.AddWithValue("@VATCode", item.VATCode.ToString)
                        comInsert.Parameters.AddWithValue("@VATRate", item.VATRate)
                        comInsert.Parameters.AddWithValue("@OfferDate", ProxyHelper.SetSQLiteNullable(item.OfferDate, "DateTime"))
                        comInsert.Parameters.AddWithValue("@InviteDate", ProxyHelper.SetSQLiteNullable(item.InviteDate, "DateTime"))
                        comInsert.Parameters.AddWithValue("@AcceptDate", ProxyHelper.SetSQLiteNullable(item.AcceptDate, "DateTime"))
                        comInsert.Parameters.AddWithValue("@OfferInfo", item.OfferInfo)
                        comInsert.Parameters.AddWithValue("@ChangeRequestDate", ProxyHelper.SetSQLiteNullable(item.ChangeRequestDate, "DateTime"))
                        comInsert.Parameters.AddWithValue("@ChangeRequestInfo", item.ChangeRequestInfo)
                        comInsert.Parameters.AddWithValue("@PreviousStudyMember", ProxyHelper.SetSQLiteNullable(item.PreviousStudyMember, "Guid"))
                        comInsert.Parameters.AddWithValue("@Tags", item.Tags)

                        ' The timestamps are chosen the same way as in the update branch, so a
                        ' newly inserted row and an updated row carry the same sync state.
                        If RecordInSync = True Then
                            comInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)

                            comInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            comInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            comInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", item.LastSyncDateTime))
                        End If

                        Await comInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        serverReplyContext.Success = False
                        serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        serverReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comInsert)
                        ' Unlike the lookup and update failures, an insert failure leaves the loop
                        ' with Exit For instead of Return. Control then passes through Finally and
                        ' reaches the final Return with the same error reply.
                        Exit For
                    End Try

                End If

            Next

        Catch ex As Exception
            ' This catch handles exceptions raised outside the inner Try blocks, such as from
            ' iterating the list. It records the connection string instead of a command.
            serverReplyContext.Success = False
            serverReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            serverReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Each command is created once before the loop, so disposing it here covers every exit
            ' path, including the early Returns inside the loop.
            comSelect.Dispose()
            comUpdate.Dispose()
            comInsert.Dispose()
        End Try

        ' Reached after a completed loop, after an insert failure, or after the outer catch; the
        ' early Returns inside the loop skip it.
        Return serverReplyContext

    End Function


#End Region

End Class
