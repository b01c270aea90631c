' Writes a batch of adjustment records into a local SQLite table. A record whose TransID is not
' yet stored is inserted, and a record whose TransID is already stored has every column
' overwritten. UpdateDLAdjustmentListToSyncAsync opens one connection and one transaction and
' prepares a lookup, an update and an insert command once, then rebinds their parameters for each
' record in list order. The RecordInSync flag decides which of the two timestamp columns records
' the write. Any failure stops the loop and returns a ServerReplyContext with Success set to False
' and error details, and only a run through the whole list commits.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Each element is looked up by TransID, then updated or inserted. An empty list runs no
    ''' statements, commits an empty transaction and returns res as it was created. If the list
    ''' holds the same TransID twice, the second occurrence sees the row written by the first
    ''' through the same transaction, so it takes the update path and the later element's values are
    ''' what remain.
    ''' </summary>
    Public Async Function UpdateDLAdjustmentListToSyncAsync(RecordInSync As Boolean, DLAdjustmentModels As List(Of DLAdjustmentModel)) As Task(Of ServerReplyContext)

        ' res is only changed on failure. A full run returns it without setting Success here, so
        ' the success value is whatever a new ServerReplyContext carries.
        Dim res As New ServerReplyContext()
        Dim TableName As String = "tblDLAdjustment"
        ' When UseMasterDatabase is True, every statement targets tblDLAdjustmentMaster instead,
        ' so that table needs the same columns. The name is joined into the SQL text rather than
        ' bound, because SQLite parameters cannot stand for a table name.
        If UseMasterDatabase Then TableName &= "Master"

        Using parentdb As New DatabaseConnection
            ' Passing True asks Microsoft.Data.Sqlite for a deferred transaction, which takes the
            ' database lock at the first read or write rather than at once. Leaving this Using
            ' block without Commit disposes the transaction uncommitted, and disposal rolls it
            ' back.
            Using transaction As SqliteTransaction = parentdb.Connection.BeginTransaction(True)
                ' Each command is given the transaction because Microsoft.Data.Sqlite refuses to
                ' run a command on a connection with an open transaction unless the command is
                ' enlisted in it. The three commands are built once and reused for every record,
                ' and only their parameters change.
                Dim cmd As New SqliteCommand("Select [TransID] from " & TableName & " where TransID = @TransID", parentdb.Connection, transaction)
                cmd.CommandType = CommandType.Text
                ' The update sets every column except RecordDeleted, so an existing row keeps its
                ' deletion flag. TransID is set to the same value it is matched on, so the key
                ' never changes.
                Dim updateCmd As New SqliteCommand("Update " & TableName & " Set [TransID] = @TransID,[TransNo] = @TransNo,[TransType] = @TransType,[TransDate] = @TransDate,[Debtor] = @Debtor,[Status] = @Status,[AcademicYear] = @AcademicYear,[AcademicYearTerm] = @AcademicYearTerm,[InvoiceTransID] = @InvoiceTransID,[Tags] = @Tags,[CreatedBy] = @CreatedBy,[AuthorisedDate] = @AuthorisedDate,[AuthorisedBy] = @AuthorisedBy,[CreditReason] = @CreditReason,[VATCode] = @VATCode,[VATRate] = @VATRate,[Cost] = @Cost,[Subsidy] = @Subsidy,[SubsidyAmt] = @SubsidyAmt,[SubsidyTransLineID] = @SubsidyTransLineID,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[Remission] = @Remission,[RemissionAmt] = @RemissionAmt,[DiscountCodeID] = @DiscountCodeID,[DiscountCodeAmt] = @DiscountCodeAmt,[DiscountDsc] = @DiscountDsc,[SiblingDiscount] = @SiblingDiscount,[MultiDiscount] = @MultiDiscount,[Discount] = @Discount,[GoodsValue] = @GoodsValue,[VATValue] = @VATValue,[Narrative] = @Narrative,[LedgerCode] = @LedgerCode,[AdjReason] = @AdjReason,[ServiceType] = @ServiceType,[SourceType] = @SourceType,[SourceID] = @SourceID,[ActivityRate] = @ActivityRate,[PupilID] = @PupilID,[Reference] = @Reference,[ExportedDate] = @ExportedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransID]= @TransID", parentdb.Connection, transaction)
                updateCmd.CommandType = CommandType.Text
                ' New rows always get RecordDeleted 0. The other 46 columns take parameters in the
                ' same order as the column list.
                Dim insertCmd As New SqliteCommand("Insert into " & TableName & "([TransID],[TransNo],[TransType],[TransDate],[Debtor],[Status],[AcademicYear],[AcademicYearTerm],[InvoiceTransID],[Tags],[CreatedBy],[AuthorisedDate],[AuthorisedBy],[CreditReason],[VATCode],[VATRate],[Cost],[Subsidy],[SubsidyAmt],[SubsidyTransLineID],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[Remission],[RemissionAmt],[DiscountCodeID],[DiscountCodeAmt],[DiscountDsc],[SiblingDiscount],[MultiDiscount],[Discount],[GoodsValue],[VATValue],[Narrative],[LedgerCode],[AdjReason],[ServiceType],[SourceType],[SourceID],[ActivityRate],[PupilID],[Reference],[ExportedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransID,@TransNo,@TransType,@TransDate,@Debtor,@Status,@AcademicYear,@AcademicYearTerm,@InvoiceTransID,@Tags,@CreatedBy,@AuthorisedDate,@AuthorisedBy,@CreditReason,@VATCode,@VATRate,@Cost,@Subsidy,@SubsidyAmt,@SubsidyTransLineID,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@Remission,@RemissionAmt,@DiscountCodeID,@DiscountCodeAmt,@DiscountDsc,@SiblingDiscount,@MultiDiscount,@Discount,@GoodsValue,@VATValue,@Narrative,@LedgerCode,@AdjReason,@ServiceType,@SourceType,@SourceID,@ActivityRate,@PupilID,@Reference,@ExportedDate,@ModifiedDateTime,@LastSyncDateTime,0)", parentdb.Connection, transaction)
                insertCmd.CommandType = CommandType.Text
                ' This outer handler catches failures outside the per-statement handlers, such as
                ' an exception while binding the lookup parameter or moving through the list.
                Try
                    Dim exists As Boolean

                    For Each rec In DLAdjustmentModels
                        ' exists must be reset for each record. Without the reset, a record
                        ' following an existing one would be sent to the update, which would match
                        ' no row and store nothing.
                        exists = False
                        ' AddWithValue appends to the collection, so without Clear each record
                        ' would add another @TransID beside the previous ones.
                        cmd.Parameters.Clear()
                        ' TransID is bound as its ToString text, the same conversion used when
                        ' writing it, so the lookup compares text with text. A row stored with
                        ' TransID in another text form would not match, and the record would be
                        ' inserted instead.
                        cmd.Parameters.AddWithValue("@TransID", rec.TransID.ToString)
                        Try
                            ' The Using closes the reader before the update or insert runs on the
                            ' same connection.
                            Using dr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                                ' Rows are read only to learn whether any exist. If several rows
                                ' share the TransID, exists is still just True, and the update
                                ' then rewrites all of them.
                                While dr.Read
                                    exists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed lookup ends the whole call rather than skipping the record.
                            ' The error context names the current method and carries
                            ' ProxyHelper.DocumentSQLiteCommand's description of the lookup
                            ' command.
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                            Return res
                        End Try


                        ' For example, a record whose TransID returned a row goes to the update
                        ' below, and one that returned nothing goes to the insert.
                        If exists Then
                            '*** UPDATE 
                            updateCmd.Parameters.Clear
                            ' The Clear just above removes the values bound for the previous
                            ' record before all 46 parameters are bound again.
                            Try
                                updateCmd.Parameters.AddWithValue("@TransID", rec.TransID.ToString)
                                updateCmd.Parameters.AddWithValue("@TransNo", rec.TransNo)
                                updateCmd.Parameters.AddWithValue("@TransType", rec.TransType)
                                ' TransDate is converted with ToLocalTime, which treats a value of
                                ' unspecified kind as UTC, then stored as text to the millisecond.
                                ' A time part of 9:05:03.2 in the morning becomes 09:05:03.200.
                                updateCmd.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", rec.TransDate.ToLocalTime))
                                ' Identifiers that are never null, such as Debtor, AcademicYear,
                                ' CreatedBy and InvoiceTransID, are stored as their ToString text,
                                ' matching how TransID is compared in the lookup.
                                updateCmd.Parameters.AddWithValue("@Debtor", rec.Debtor.ToString)
                                updateCmd.Parameters.AddWithValue("@Status", rec.Status)
                                updateCmd.Parameters.AddWithValue("@AcademicYear", rec.AcademicYear.ToString)
                                ' Optional fields go through CoreFunctions.SetSQLiteNullable with
                                ' a type tag of "Guid" or "DateTime". The remaining values are
                                ' bound as they are.
                                updateCmd.Parameters.AddWithValue("@AcademicYearTerm", CoreFunctions.SetSQLiteNullable(rec.AcademicYearTerm, "Guid"))
                                updateCmd.Parameters.AddWithValue("@InvoiceTransID", rec.InvoiceTransID.ToString)
                                updateCmd.Parameters.AddWithValue("@Tags", rec.Tags)
                                updateCmd.Parameters.AddWithValue("@CreatedBy", rec.CreatedBy.ToString)
                                ' AuthorisedDate and ExportedDate use the "DateTime" tag instead
                                ' of the explicit format string used for TransDate. Their stored
                                ' text therefore depends on SetSQLiteNullable, not on this method.
                                updateCmd.Parameters.AddWithValue("@AuthorisedDate", CoreFunctions.SetSQLiteNullable(rec.AuthorisedDate, "DateTime"))
                                updateCmd.Parameters.AddWithValue("@AuthorisedBy", CoreFunctions.SetSQLiteNullable(rec.AuthorisedBy, "Guid"))
                                updateCmd.Parameters.AddWithValue("@CreditReason", CoreFunctions.SetSQLiteNullable(rec.CreditReason, "Guid"))
                                updateCmd.Parameters.AddWithValue("@VATCode", rec.VATCode.ToString)
                                ' Amounts and rates are bound directly, and AddWithValue chooses
                                ' the SQLite type from each value's runtime type.
                                updateCmd.Parameters.AddWithValue("@VATRate", rec.VATRate)
                                updateCmd.Parameters.AddWithValue("@Cost", rec.Cost)
                                updateCmd.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(rec.Subsidy, "Guid"))
                                updateCmd.Parameters.AddWithValue("@SubsidyAmt", rec.SubsidyAmt)
                                updateCmd.Parameters.AddWithValue("@SubsidyTransLineID", CoreFunctions.SetSQLiteNullable(rec.SubsidyTransLineID, "Guid"))
                                updateCmd.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(rec.Bursary1, "Guid"))
                                updateCmd.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(rec.Bursary2, "Guid"))
                                updateCmd.Parameters.AddWithValue("@Bursary1Amt", rec.Bursary1Amt)
                                updateCmd.Parameters.AddWithValue("@Bursary2Amt", rec.Bursary2Amt)
                                updateCmd.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(rec.Remission, "Guid"))
                                updateCmd.Parameters.AddWithValue("@RemissionAmt", rec.RemissionAmt)
                                updateCmd.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(rec.DiscountCodeID, "Guid"))
                                updateCmd.Parameters.AddWithValue("@DiscountCodeAmt", rec.DiscountCodeAmt)
                                updateCmd.Parameters.AddWithValue("@DiscountDsc", rec.DiscountDsc)
                                updateCmd.Parameters.AddWithValue("@SiblingDiscount", rec.SiblingDiscount)
                                updateCmd.Parameters.AddWithValue("@MultiDiscount", rec.MultiDiscount)
                                updateCmd.Parameters.AddWithValue("@Discount", rec.Discount)
                                updateCmd.Parameters.AddWithValue("@GoodsValue", rec.GoodsValue)
                                updateCmd.Parameters.AddWithValue("@VATValue", rec.VATValue)
                                updateCmd.Parameters.AddWithValue("@Narrative", rec.Narrative)
                                updateCmd.Parameters.AddWithValue("@LedgerCode", rec.LedgerCode.ToString)
                                updateCmd.Parameters.AddWithValue("@AdjReason", rec.AdjReason)
                                updateCmd.Parameters.AddWithValue("@ServiceType", rec.ServiceType.ToString)
                                updateCmd.Parameters.AddWithValue("@SourceType", rec.SourceType)
                                updateCmd.Parameters.AddWithValue("@SourceID", CoreFunctions.SetSQLiteNullable(rec.SourceID, "Guid"))
                                updateCmd.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(rec.ActivityRate, "Guid"))
                                updateCmd.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(rec.PupilID, "Guid"))
                                updateCmd.Parameters.AddWithValue("@Reference", rec.Reference)
                                updateCmd.Parameters.AddWithValue("@ExportedDate", CoreFunctions.SetSQLiteNullable(rec.ExportedDate, "DateTime"))
                                ' With RecordInSync True, ModifiedDateTime is stored as NULL and
                                ' LastSyncDateTime as the current local time. With False,
                                ' ModifiedDateTime gets the current local time and
                                ' LastSyncDateTime keeps the record's own value. Either way,
                                ' exactly one of the two columns receives the current time.
                                If RecordInSync Then
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' rec.LastSyncDateTime is formatted without ToLocalTime,
                                    ' unlike TransDate, so its clock value is stored exactly as
                                    ' the record holds it.
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", rec.LastSyncDateTime))
                                End If
                                ' The number of rows changed is not checked. If the row vanished
                                ' between the lookup and this call, the update would affect
                                ' nothing, and the loop would still go on.
                                Await updateCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' Handled like a failed lookup, except that the attached
                                ' description comes from updateCmd, with the values bound for this
                                ' record.
                                res.Success = False
                                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                Return res
                            End Try
                        Else
                            '**** INSERT
                            Try
                                ' The insert binds the same parameters as the update branch, one
                                ' for one. Any change to a column must be made in both lists and
                                ' in both SQL strings.
                                insertCmd.Parameters.Clear
                                insertCmd.Parameters.AddWithValue("@TransID", rec.TransID.ToString)
                                insertCmd.Parameters.AddWithValue("@TransNo", rec.TransNo)
                                insertCmd.Parameters.AddWithValue("@TransType", rec.TransType)
                                ' The same local-time conversion and format as the update keep
                                ' TransDate text consistent whichever branch wrote the row.
                                insertCmd.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", rec.TransDate.ToLocalTime))
                                insertCmd.Parameters.AddWithValue("@Debtor", rec.Debtor.ToString)
                                insertCmd.Parameters.AddWithValue("@Status", rec.Status)
                                insertCmd.Parameters.AddWithValue("@AcademicYear", rec.AcademicYear.ToString)
                                insertCmd.Parameters.AddWithValue("@AcademicYearTerm", CoreFunctions.SetSQLiteNullable(rec.AcademicYearTerm, "Guid"))
                                insertCmd.Parameters.AddWithValue("@InvoiceTransID", rec.InvoiceTransID.ToString)
                                insertCmd.Parameters.AddWithValue("@Tags", rec.Tags)
                                insertCmd.Parameters.AddWithValue("@CreatedBy", rec.CreatedBy.ToString)
                                insertCmd.Parameters.AddWithValue("@AuthorisedDate", CoreFunctions.SetSQLiteNullable(rec.AuthorisedDate, "DateTime"))
                                insertCmd.Parameters.AddWithValue("@AuthorisedBy", CoreFunctions.SetSQLiteNullable(rec.AuthorisedBy, "Guid"))
                                insertCmd.Parameters.AddWithValue("@CreditReason", CoreFunctions.SetSQLiteNullable(rec.CreditReason, "Guid"))
                                insertCmd.Parameters.AddWithValue("@VATCode", rec.VATCode.ToString)
                                insertCmd.Parameters.AddWithValue("@VATRate", rec.VATRate)
                                insertCmd.Parameters.AddWithValue("@Cost", rec.Cost)
                                insertCmd.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(rec.Subsidy, "Guid"))
                                insertCmd.Parameters.AddWithValue("@SubsidyAmt", rec.SubsidyAmt)
                                insertCmd.Parameters.AddWithValue("@SubsidyTransLineID", CoreFunctions.SetSQLiteNullable(rec.SubsidyTransLineID, "Guid"))
                                insertCmd.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(rec.Bursary1, "Guid"))
                                insertCmd.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(rec.Bursary2, "Guid"))
                                insertCmd.Parameters.AddWithValue("@Bursary1Amt", rec.Bursary1Amt)
                                insertCmd.Parameters.AddWithValue("@Bursary2Amt", rec.Bursary2Amt)
                                insertCmd.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(rec.Remission, "Guid"))
                                insertCmd.Parameters.AddWithValue("@RemissionAmt", rec.RemissionAmt)
                                insertCmd.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(rec.DiscountCodeID, "Guid"))
                                insertCmd.Parameters.AddWithValue("@DiscountCodeAmt", rec.DiscountCodeAmt)
                                insertCmd.Parameters.AddWithValue("@DiscountDsc", rec.DiscountDsc)
                                insertCmd.Parameters.AddWithValue("@SiblingDiscount", rec.SiblingDiscount)
                                insertCmd.Parameters.AddWithValue("@MultiDiscount", rec.MultiDiscount)
                                insertCmd.Parameters.AddWithValue("@Discount", rec.Discount)
                                insertCmd.Parameters.AddWithValue("@GoodsValue", rec.GoodsValue)
                                insertCmd.Parameters.AddWithValue("@VATValue", rec.VATValue)
                                insertCmd.Parameters.AddWithValue("@Narrative", rec.Narrative)
                                insertCmd.Parameters.AddWithValue("@LedgerCode", rec.LedgerCode.ToString)
                                insertCmd.Parameters.AddWithValue("@AdjReason", rec.AdjReason)
                                insertCmd.Parameters.AddWithValue("@ServiceType", rec.ServiceType.ToString)
                                insertCmd.Parameters.AddWithValue("@SourceType", rec.SourceType)
                                insertCmd.Parameters.AddWithValue("@SourceID", CoreFunctions.SetSQLiteNullable(rec.SourceID, "Guid"))
                                insertCmd.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(rec.ActivityRate, "Guid"))
                                insertCmd.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(rec.PupilID, "Guid"))
                                insertCmd.Parameters.AddWithValue("@Reference", rec.Reference)
                                insertCmd.Parameters.AddWithValue("@ExportedDate", CoreFunctions.SetSQLiteNullable(rec.ExportedDate, "DateTime"))
                                ' The timestamp rule is the same as for the update, so a row first
                                ' inserted with RecordInSync True has a NULL ModifiedDateTime.
                                If RecordInSync Then
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", rec.LastSyncDateTime))
                                End If
                                ' An exception from the insert ends the call through the handler
                                ' below, with insertCmd's description attached.
                                Await insertCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                res.Success = False
                                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                ' As with a failed lookup or update, this return skips Commit, so
                                ' the whole batch is rolled back.
                                Return res
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Unlike the inner handlers, this one attaches the connection string instead
                    ' of a command description, because the failing statement is not known at this
                    ' level.
                    res.Success = False
                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = "Connection String : " & parentdb.Connection.ConnectionString
                    Return res
                End Try
                ' Commit is reached only on a full run. The select, update and insert failures
                ' and the outer catch return before this line.
                transaction.Commit()
            End Using
        End Using
        ' This line is reached only after Commit returns. An exception thrown by Commit itself is
        ' not caught in this method and passes to the caller.
        Return res
    End Function


End Class
