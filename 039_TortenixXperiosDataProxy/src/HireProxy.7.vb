' Writes a batch of hire records into a local SQLite table as an insert-or-update, all inside one
' transaction. UseMasterDatabase picks the table, either tblHire or tblHireMaster. Three commands
' are built once and reused for every model: a key lookup, a full-row update and a full-row
' insert. For each model, the lookup decides which of the other two runs. Any failure returns at
' once with an error context and leaves the transaction uncommitted, so a call either stores the
' whole list or none of it.
Imports System.Reflection
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class HireProxy
    Inherits TortenixBaseProxy

#Region "Update Functions"
    ''' <summary>
    ''' RecordInSync sets how the two timestamp columns are stamped on every row this call writes.
    ''' If HireModels is empty, no row command runs, the empty transaction is committed, and the
    ''' reply comes back as constructed. If the same HireID appears twice, the first pass inserts
    ''' it. The second pass then finds that row through the same transaction and updates it, so the
    ''' later model's values win.
    ''' </summary>
    Public Async Function UpdateHireListToSyncAsync(RecordInSync As Boolean, HireModels As List(Of HireModel)) As Task(Of ServerReplyContext)
        ' On success nothing changes this object, so the caller gets whatever ServerReplyContext's
        ' constructor set. Only the failure paths set Success to False and fill ErrorContext.
        Dim serverReply As New ServerReplyContext
        Dim sqliteCmd As SqliteCommand
        Dim sqliteUpdate As SqliteCommand
        Dim sqliteInsert As SqliteCommand
        Dim recordExists As Boolean
        ' Table names cannot be bound as parameters, so this string is joined into all three SQL
        ' texts. That keeps the lookup, update and insert on the same table.
        Dim tableSource As String = "tblHire"

        ' With the flag set the name becomes tblHireMaster. Otherwise it stays tblHire.
        If UseMasterDatabase Then tableSource &= "Master"

        Using haveconnection As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, passing True asks for a deferred transaction, which takes
            ' its lock at the first read or write rather than at once. Every command below is
            ' created with this transaction, so all rows written here commit or roll back
            ' together.
            Using transaction As SqliteTransaction = haveconnection.Connection.BeginTransaction(True)
                Try
                    ' HireID is bound as text, both here and in the update and insert. The string
                    ' form must stay the same in all three places, or the lookup will miss rows
                    ' that the insert wrote.
                    sqliteCmd = New SqliteCommand("Select [HireID] from " & tableSource & " where HireID = @HireID", haveconnection.Connection, transaction)
                    With sqliteCmd
                        .CommandType = CommandType.Text
                    End With

                    ' The SET list writes HireID back to the same value its WHERE matches, so the
                    ' key of an existing row never changes. RecordDeleted is not in this list, so
                    ' an updated row keeps whatever deleted flag it already had.
                    sqliteUpdate = New SqliteCommand("Update " & tableSource & " Set [HireID] = @HireID,[ApplicationDateTime] = @ApplicationDateTime,[OfferDate] = @OfferDate,[StartDate] = @StartDate,[FinishDate] = @FinishDate,[ServiceType] = @ServiceType,[Notes] = @Notes,[PupilID] = @PupilID,[AdditionalInformationForm] = @AdditionalInformationForm,[AdditionalInformationXML] = @AdditionalInformationXML,[ResourceGroup] = @ResourceGroup,[ResourceType] = @ResourceType,[Quantity] = @Quantity,[Booker] = @Booker,[Debtor] = @Debtor,[ActivityRate] = @ActivityRate,[DiscountCodeID] = @DiscountCodeID,[Remission] = @Remission,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[Subsidy] = @Subsidy,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[VATCode] = @VATCode,[Narrative] = @Narrative,[Status] = @Status,[Tags] = @Tags,[LinkedHire] = @LinkedHire,[ResourcesAssigned] = @ResourcesAssigned,[TransferedFrom] = @TransferedFrom,[AcademicYear] = @AcademicYear,[AcceptedDate] = @AcceptedDate,[ProgressedFrom] = @ProgressedFrom,[ProgressedNotification] = @ProgressedNotification,[LeaveRequestNotificationDate] = @LeaveRequestNotificationDate,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReasonInfo] = @LeaveReasonInfo,[LeaveReason] = @LeaveReason,[Term1InvoiceLineID] = @Term1InvoiceLineID,[Term2InvoiceLineID] = @Term2InvoiceLineID,[Term3InvoiceLineID] = @Term3InvoiceLineID,[Term4InvoiceLineID] = @Term4InvoiceLineID,[Term5InvoiceLineID] = @Term5InvoiceLineID,[Term6InvoiceLineID] = @Term6InvoiceLineID,[DeliveryOffered] = @DeliveryOffered,[DeliveryRequired] = @DeliveryRequired,[DepositRequired] = @DepositRequired,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [HireID]= @HireID", haveconnection.Connection, transaction)
                    With sqliteUpdate
                        .CommandType = CommandType.Text
                    End With

                    ' RecordDeleted is written as the literal 0 rather than a parameter, so every
                    ' newly inserted row starts as not deleted. Each column here lines up by
                    ' position with its value in the values list.
                    sqliteInsert = New SqliteCommand("Insert into " & tableSource & "([HireID],[ApplicationDateTime],[OfferDate],[StartDate],[FinishDate],[ServiceType],[Notes],[PupilID],[AdditionalInformationForm],[AdditionalInformationXML],[ResourceGroup],[ResourceType],[Quantity],[Booker],[Debtor],[ActivityRate],[DiscountCodeID],[Remission],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[Subsidy],[DiscountDsc],[Discount],[VATCode],[Narrative],[Status],[Tags],[LinkedHire],[ResourcesAssigned],[TransferedFrom],[AcademicYear],[AcceptedDate],[ProgressedFrom],[ProgressedNotification],[LeaveRequestNotificationDate],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReasonInfo],[LeaveReason],[Term1InvoiceLineID],[Term2InvoiceLineID],[Term3InvoiceLineID],[Term4InvoiceLineID],[Term5InvoiceLineID],[Term6InvoiceLineID],[DeliveryOffered],[DeliveryRequired],[DepositRequired],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@HireID,@ApplicationDateTime,@OfferDate,@StartDate,@FinishDate,@ServiceType,@Notes,@PupilID,@AdditionalInformationForm,@AdditionalInformationXML,@ResourceGroup,@ResourceType,@Quantity,@Booker,@Debtor,@ActivityRate,@DiscountCodeID,@Remission,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@Subsidy,@DiscountDsc,@Discount,@VATCode,@Narrative,@Status,@Tags,@LinkedHire,@ResourcesAssigned,@TransferedFrom,@AcademicYear,@AcceptedDate,@ProgressedFrom,@ProgressedNotification,@LeaveRequestNotificationDate,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReasonInfo,@LeaveReason,@Term1InvoiceLineID,@Term2InvoiceLineID,@Term3InvoiceLineID,@Term4InvoiceLineID,@Term5InvoiceLineID,@Term6InvoiceLineID,@DeliveryOffered,@DeliveryRequired,@DepositRequired,@ModifiedDateTime,@LastSyncDateTime,0)", haveconnection.Connection, transaction)
                    With sqliteInsert
                        .CommandType = CommandType.Text
                    End With

                    ' Models are handled one at a time in list order. A failure on any model
                    ' returns before later models are touched.
                    For Each HireModel As HireModel In HireModels

                        ' The flag is declared outside the loop, so it must be cleared here.
                        ' Otherwise a row found for one model would send the next, missing model
                        ' down the update path, and its insert would never run.
                        recordExists = False

                        ' The lookup command is reused on every pass, so its old parameters are
                        ' removed before binding the next key. Without this, each pass would add
                        ' another @HireID beside the earlier ones.
                        sqliteCmd.Parameters.Clear()
                        ' This line sits outside the inner Try blocks. A Nothing entry in the list
                        ' therefore fails here and is reported by the outer Catch, with the
                        ' connection string instead of a command description.
                        sqliteCmd.Parameters.AddWithValue("@HireID", HireModel.HireID.ToString)

                        Try
                            ' The Using closes the reader before the update or insert runs on the
                            ' same connection.
                            Using reader As SqliteDataReader = Await sqliteCmd.ExecuteReaderAsync()
                                ' Any returned row sets the flag, whether one or several. Reading
                                ' through to the end also drains the reader before it is disposed.
                                While reader.Read
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' Returning here skips transaction.Commit. Leaving the Using then
                            ' disposes the uncommitted transaction, which rolls back any rows this
                            ' call already wrote for earlier models.
                            serverReply.Success = False
                            serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            ' The text from DocumentSQLiteCommand for the failing lookup is
                            ' attached, so the error shows which command and bound key were
                            ' involved.
                            serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmd)
                            Return serverReply
                        End Try

                        If recordExists Then
                            ' The update command is shared across passes, so it is cleared before
                            ' its parameters are bound again for this model.
                            sqliteUpdate.Parameters.Clear()
                            Try
                                sqliteUpdate.Parameters.AddWithValue("@HireID", HireModel.HireID.ToString)
                                ' ApplicationDateTime is converted to local time and then written
                                ' as text in the pattern four-digit year, month, day, 24-hour time
                                ' and milliseconds, with no offset. A reader of this column gets
                                ' local time with no zone marker.
                                sqliteUpdate.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", HireModel.ApplicationDateTime.ToLocalTime))
                                ' Date and Guid fields go through SetSQLiteNullable, with a second
                                ' argument naming the column kind. Plain fields such as Notes,
                                ' Quantity and the amounts are bound directly as their model
                                ' values.
                                sqliteUpdate.Parameters.AddWithValue("@OfferDate", SetSQLiteNullable(HireModel.OfferDate, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@StartDate", SetSQLiteNullable(HireModel.StartDate, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@FinishDate", SetSQLiteNullable(HireModel.FinishDate, "DateTime"))
                                ' ServiceType, ResourceGroup and VATCode are stored as the text
                                ' their ToString returns, not as their own types.
                                sqliteUpdate.Parameters.AddWithValue("@ServiceType", HireModel.ServiceType.ToString)
                                sqliteUpdate.Parameters.AddWithValue("@Notes", HireModel.Notes)
                                sqliteUpdate.Parameters.AddWithValue("@PupilID", SetSQLiteNullable(HireModel.PupilID, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(HireModel.AdditionalInformationForm, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@AdditionalInformationXML", HireModel.AdditionalInformationXML)
                                sqliteUpdate.Parameters.AddWithValue("@ResourceGroup", HireModel.ResourceGroup.ToString)
                                sqliteUpdate.Parameters.AddWithValue("@ResourceType", SetSQLiteNullable(HireModel.ResourceType, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Quantity", HireModel.Quantity)
                                sqliteUpdate.Parameters.AddWithValue("@Booker", SetSQLiteNullable(HireModel.Booker, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Debtor", SetSQLiteNullable(HireModel.Debtor, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@ActivityRate", SetSQLiteNullable(HireModel.ActivityRate, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@DiscountCodeID", SetSQLiteNullable(HireModel.DiscountCodeID, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Remission", SetSQLiteNullable(HireModel.Remission, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Bursary1", SetSQLiteNullable(HireModel.Bursary1, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Bursary2", SetSQLiteNullable(HireModel.Bursary2, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Bursary1Amt", HireModel.Bursary1Amt)
                                sqliteUpdate.Parameters.AddWithValue("@Bursary2Amt", HireModel.Bursary2Amt)
                                sqliteUpdate.Parameters.AddWithValue("@Subsidy", SetSQLiteNullable(HireModel.Subsidy, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@DiscountDsc", HireModel.DiscountDsc)
                                sqliteUpdate.Parameters.AddWithValue("@Discount", HireModel.Discount)
                                sqliteUpdate.Parameters.AddWithValue("@VATCode", HireModel.VATCode.ToString)
                                sqliteUpdate.Parameters.AddWithValue("@Narrative", HireModel.Narrative)
                                sqliteUpdate.Parameters.AddWithValue("@Status", HireModel.Status)
                                sqliteUpdate.Parameters.AddWithValue("@Tags", HireModel.Tags)
                                sqliteUpdate.Parameters.AddWithValue("@LinkedHire", HireModel.LinkedHire)
                                sqliteUpdate.Parameters.AddWithValue("@ResourcesAssigned", HireModel.ResourcesAssigned)
                                sqliteUpdate.Parameters.AddWithValue("@TransferedFrom", SetSQLiteNullable(HireModel.TransferedFrom, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@AcademicYear", SetSQLiteNullable(HireModel.AcademicYear, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@AcceptedDate", SetSQLiteNullable(HireModel.AcceptedDate, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@ProgressedFrom", SetSQLiteNullable(HireModel.ProgressedFrom, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@ProgressedNotification", SetSQLiteNullable(HireModel.ProgressedNotification, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@LeaveRequestNotificationDate", SetSQLiteNullable(HireModel.LeaveRequestNotificationDate, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@LeaveRequestDate", SetSQLiteNullable(HireModel.LeaveRequestDate, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@LeaveRequestInfo", HireModel.LeaveRequestInfo)
                                sqliteUpdate.Parameters.AddWithValue("@LeaveReasonInfo", HireModel.LeaveReasonInfo)
                                sqliteUpdate.Parameters.AddWithValue("@LeaveReason", SetSQLiteNullable(HireModel.LeaveReason, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Term1InvoiceLineID", SetSQLiteNullable(HireModel.Term1InvoiceLineID, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Term2InvoiceLineID", SetSQLiteNullable(HireModel.Term2InvoiceLineID, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Term3InvoiceLineID", SetSQLiteNullable(HireModel.Term3InvoiceLineID, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Term4InvoiceLineID", SetSQLiteNullable(HireModel.Term4InvoiceLineID, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Term5InvoiceLineID", SetSQLiteNullable(HireModel.Term5InvoiceLineID, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Term6InvoiceLineID", SetSQLiteNullable(HireModel.Term6InvoiceLineID, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@DeliveryOffered", HireModel.DeliveryOffered)
                                sqliteUpdate.Parameters.AddWithValue("@DeliveryRequired", HireModel.DeliveryRequired)
                                sqliteUpdate.Parameters.AddWithValue("@DepositRequired", HireModel.DepositRequired)

                                ' When True, ModifiedDateTime is cleared to NULL and
                                ' LastSyncDateTime is stamped with the current time. When False,
                                ' ModifiedDateTime gets the current time and the model's own
                                ' LastSyncDateTime is kept. In short, True clears the modification
                                ' stamp and renews the sync stamp, while False does the reverse.
                                If RecordInSync Then
                                    sqliteUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Date.Now is read again for each model, so rows in one batch
                                    ' can differ by milliseconds. It is local time in the same
                                    ' text pattern as ApplicationDateTime.
                                    sqliteUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    sqliteUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' Unlike ApplicationDateTime, the model's LastSyncDateTime is
                                    ' formatted as it stands, with no ToLocalTime conversion.
                                    sqliteUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", HireModel.LastSyncDateTime))
                                End If

                                ' The update matches on HireID only, and the lookup just found
                                ' that key inside this transaction, so this runs against the row
                                ' that lookup found.
                                Await sqliteUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' Same exit as the lookup failure. The batch rolls back, and the
                                ' description of the update command, as it was bound for this
                                ' model, is attached.
                                serverReply.Success = False
                                serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteUpdate)
                                Return serverReply
                            End Try

                        Else

                            Try
                                ' Here the Clear sits inside the Try, so a failure while clearing
                                ' or binding is reported with the insert command described, as a
                                ' failure while running it would be.
                                sqliteInsert.Parameters.Clear()
                                sqliteInsert.Parameters.AddWithValue("@HireID", HireModel.HireID.ToString)
                                ' This binding list must match the update's list one for one, and
                                ' both must match their SQL texts. Adding a column means changing
                                ' both statements and both lists together.
                                sqliteInsert.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", HireModel.ApplicationDateTime.ToLocalTime))
                                sqliteInsert.Parameters.AddWithValue("@OfferDate", SetSQLiteNullable(HireModel.OfferDate, "DateTime"))
                                sqliteInsert.Parameters.AddWithValue("@StartDate", SetSQLiteNullable(HireModel.StartDate, "DateTime"))
                                sqliteInsert.Parameters.AddWithValue("@FinishDate", SetSQLiteNullable(HireModel.FinishDate, "DateTime"))
                                sqliteInsert.Parameters.AddWithValue("@ServiceType", HireModel.ServiceType.ToString)
                                sqliteInsert.Parameters.AddWithValue("@Notes", HireModel.Notes)
                                sqliteInsert.Parameters.AddWithValue("@PupilID", SetSQLiteNullable(HireModel.PupilID, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(HireModel.AdditionalInformationForm, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@AdditionalInformationXML", HireModel.AdditionalInformationXML)
                                sqliteInsert.Parameters.AddWithValue("@ResourceGroup", HireModel.ResourceGroup.ToString)
                                sqliteInsert.Parameters.AddWithValue("@ResourceType", SetSQLiteNullable(HireModel.ResourceType, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Quantity", HireModel.Quantity)
                                sqliteInsert.Parameters.AddWithValue("@Booker", SetSQLiteNullable(HireModel.Booker, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Debtor", SetSQLiteNullable(HireModel.Debtor, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@ActivityRate", SetSQLiteNullable(HireModel.ActivityRate, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@DiscountCodeID", SetSQLiteNullable(HireModel.DiscountCodeID, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Remission", SetSQLiteNullable(HireModel.Remission, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Bursary1", SetSQLiteNullable(HireModel.Bursary1, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Bursary2", SetSQLiteNullable(HireModel.Bursary2, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Bursary1Amt", HireModel.Bursary1Amt)
                                sqliteInsert.Parameters.AddWithValue("@Bursary2Amt", HireModel.Bursary2Amt)
                                sqliteInsert.Parameters.AddWithValue("@Subsidy", SetSQLiteNullable(HireModel.Subsidy, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@DiscountDsc", HireModel.DiscountDsc)
                                sqliteInsert.Parameters.AddWithValue("@Discount", HireModel.Discount)
                                sqliteInsert.Parameters.AddWithValue("@VATCode", HireModel.VATCode.ToString)
                                sqliteInsert.Parameters.AddWithValue("@Narrative", HireModel.Narrative)
                                sqliteInsert.Parameters.AddWithValue("@Status", HireModel.Status)
                                sqliteInsert.Parameters.AddWithValue("@Tags", HireModel.Tags)
                                sqliteInsert.Parameters.AddWithValue("@LinkedHire", HireModel.LinkedHire)
                                sqliteInsert.Parameters.AddWithValue("@ResourcesAssigned", HireModel.ResourcesAssigned)
                                sqliteInsert.Parameters.AddWithValue("@TransferedFrom", SetSQLiteNullable(HireModel.TransferedFrom, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@AcademicYear", SetSQLiteNullable(HireModel.AcademicYear, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@AcceptedDate", SetSQLiteNullable(HireModel.AcceptedDate, "DateTime"))
                                sqliteInsert.Parameters.AddWithValue("@ProgressedFrom", SetSQLiteNullable(HireModel.ProgressedFrom, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@ProgressedNotification", SetSQLiteNullable(HireModel.ProgressedNotification, "DateTime"))
                                sqliteInsert.Parameters.AddWithValue("@LeaveRequestNotificationDate", SetSQLiteNullable(HireModel.LeaveRequestNotificationDate, "DateTime"))
                                sqliteInsert.Parameters.AddWithValue("@LeaveRequestDate", SetSQLiteNullable(HireModel.LeaveRequestDate, "DateTime"))
                                sqliteInsert.Parameters.AddWithValue("@LeaveRequestInfo", HireModel.LeaveRequestInfo)
                                sqliteInsert.Parameters.AddWithValue("@LeaveReasonInfo", HireModel.LeaveReasonInfo)
                                sqliteInsert.Parameters.AddWithValue("@LeaveReason", SetSQLiteNullable(HireModel.LeaveReason, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Term1InvoiceLineID", SetSQLiteNullable(HireModel.Term1InvoiceLineID, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Term2InvoiceLineID", SetSQLiteNullable(HireModel.Term2InvoiceLineID, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Term3InvoiceLineID", SetSQLiteNullable(HireModel.Term3InvoiceLineID, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Term4InvoiceLineID", SetSQLiteNullable(HireModel.Term4InvoiceLineID, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Term5InvoiceLineID", SetSQLiteNullable(HireModel.Term5InvoiceLineID, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@Term6InvoiceLineID", SetSQLiteNullable(HireModel.Term6InvoiceLineID, "Guid"))
                                sqliteInsert.Parameters.AddWithValue("@DeliveryOffered", HireModel.DeliveryOffered)
                                sqliteInsert.Parameters.AddWithValue("@DeliveryRequired", HireModel.DeliveryRequired)
                                sqliteInsert.Parameters.AddWithValue("@DepositRequired", HireModel.DepositRequired)

                                ' Same timestamp rule as the update branch, so a new row and an
                                ' updated row get the same stamps for the same RecordInSync value.
                                If RecordInSync Then
                                    sqliteInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqliteInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    sqliteInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    sqliteInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", HireModel.LastSyncDateTime))
                                End If

                                ' Inserting inside the transaction makes the new row visible to
                                ' later lookups in this loop, which is how a repeated HireID
                                ' becomes an update.
                                Await sqliteInsert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' Failure on insert also abandons the whole batch, with the insert
                                ' command's description attached.
                                serverReply.Success = False
                                serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteInsert)
                                Return serverReply
                            End Try
                        End If
                    Next

                Catch ex As Exception
                    ' This catches failures outside the per-row Try blocks, such as building the
                    ' commands, a Nothing list or a Nothing model at the key binding. It returns
                    ' before Commit, so the transaction is rolled back on dispose.
                    serverReply.Success = False
                    serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    ' For these failures the connection string is recorded in place of a command
                    ' description, since no single row command is tied to them.
                    serverReply.ErrorContext.AdditionalInformation = "Connection String : " & haveconnection.Connection.ConnectionString
                    Return serverReply
                End Try
                ' Reached only when every model has been written without a return. This is the
                ' single point where the batch's writes become permanent.
                transaction.Commit()
            End Using
        End Using

        ' On this path serverReply is untouched, so an empty list and a full successful batch
        ' return the same reply.
        Return serverReply
    End Function

#End Region

End Class
