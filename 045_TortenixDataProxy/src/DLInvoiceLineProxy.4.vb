' Writes invoice-line sync models into the local SQLite database, inserting each line whose
' TransLineID is not yet stored and updating each one that is. The single-item method wraps its
' model in a one-element list and hands it to the list method. The list method checks the local
' table first. It then prepares one existence query, one UPDATE and one INSERT, and reuses them
' for every item by clearing and re-adding parameters. The RecordInSync flag decides which
' timestamp column gets the current time, and the first failing command ends the run with its
' error and a description of the command in the returned ServerReplyContext.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Convenience entry for one model: builds a one-element list so that the single and bulk paths
    ''' share the same validation, timestamp rules and error handling.
    ''' </summary>
    Public Async Function UpdateDLInvoiceLineToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDLInvoiceLineModel As syncDLInvoiceLineModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Return Await UpdateDLInvoiceLineListToSyncAsync(RecordInSync, New List(Of syncDLInvoiceLineModel) From {syncDLInvoiceLineModel}, UseMasterDatabase)

    End Function

    ''' <summary>
    ''' With RecordInSync True, ModifiedDateTime is cleared and LastSyncDateTime is set to now; with
    ''' False, ModifiedDateTime is set to now and the model's own LastSyncDateTime is kept.
    ''' UseMasterDatabase is passed to ValidateLocalTable and also selects the table name.
    ''' </summary>
    Public Async Function UpdateDLInvoiceLineListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDLInvoiceLineModels As List(Of syncDLInvoiceLineModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Validation runs before any command is created, so an early return here leaves nothing to
        ' dispose.
        Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateLocalTableReply.Success = False Then Return ValidateLocalTableReply.ToServerReplyContext
        Dim TableName As String = "tblDLInvoiceLine"
        ' Example: with UseMasterDatabase True the commands target tblDLInvoiceLineMaster. The
        ' table name is spliced into the SQL text because SQLite parameters bind values, not
        ' identifiers.
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' The existence probe only needs to know whether a row comes back. It selects the key
        ' column and never counts.
        Dim CheckExisting As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand($"Select [TransLineID] from {TableName} where TransLineID = @TransLineID", LocalDatabase.LocalDatabaseConnection)
        CheckExisting.CommandType = Data.CommandType.Text
        ' The UPDATE rewrites every data column, including TransLineID set to its own value from
        ' the WHERE match, and leaves RecordDeleted as it was.
        Dim UpdateStatement As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand($"Update {TableName} Set [TransLineID] = @TransLineID,[TransID] = @TransID,[TransLineNo] = @TransLineNo,[TransDate] = @TransDate,[Status] = @Status,[VATCode] = @VATCode,[VATRate] = @VATRate,[Cost] = @Cost,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[Remission] = @Remission,[RemissionAmt] = @RemissionAmt,[DiscountCodeID] = @DiscountCodeID,[DiscountCodeAmt] = @DiscountCodeAmt,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[GoodsValue] = @GoodsValue,[VATValue] = @VATValue,[Narrative] = @Narrative,[LedgerCode] = @LedgerCode,[CreatedBy] = @CreatedBy,[AuthorisedDate] = @AuthorisedDate,[AuthorisedBy] = @AuthorisedBy,[AdjReason] = @AdjReason,[ServiceType] = @ServiceType,[SourceType] = @SourceType,[SourceID] = @SourceID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransLineID]= @TransLineID", LocalDatabase.LocalDatabaseConnection)
        UpdateStatement.CommandType = Data.CommandType.Text
        ' New rows get RecordDeleted as the literal 0, so they start undeleted without needing a
        ' parameter.
        Dim InsertStatement As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand($"Insert into {TableName}([TransLineID],[TransID],[TransLineNo],[TransDate],[Status],[VATCode],[VATRate],[Cost],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[Remission],[RemissionAmt],[DiscountCodeID],[DiscountCodeAmt],[DiscountDsc],[Discount],[GoodsValue],[VATValue],[Narrative],[LedgerCode],[CreatedBy],[AuthorisedDate],[AuthorisedBy],[AdjReason],[ServiceType],[SourceType],[SourceID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransLineID,@TransID,@TransLineNo,@TransDate,@Status,@VATCode,@VATRate,@Cost,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@Remission,@RemissionAmt,@DiscountCodeID,@DiscountCodeAmt,@DiscountDsc,@Discount,@GoodsValue,@VATValue,@Narrative,@LedgerCode,@CreatedBy,@AuthorisedDate,@AuthorisedBy,@AdjReason,@ServiceType,@SourceType,@SourceID,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertStatement.CommandType = Data.CommandType.Text
        ' One reply object serves the whole list. Only the failure paths below change it.
        Dim serverReply As ServerReplyContext = New ServerReplyContext
        Try
            ' Items are handled in list order, and each statement runs on its own. When a later
            ' item fails, the earlier items have already been executed.
            For Each syncDLInvoiceLineModel As syncDLInvoiceLineModel In syncDLInvoiceLineModels
                Dim Exists As Boolean = False
                ' On a freshly created database the lookup is skipped and every item takes the
                ' insert branch.
                If LocalDatabase.IsNewDatabase Then
                    Exists = False
                Else
                    ' The command is reused for each item, so Clear is needed. Without it,
                    ' AddWithValue would add a second @TransLineID parameter next to the previous
                    ' item's.
                    CheckExisting.Parameters.Clear()
                    ' The key is bound as its string form, the same form the UPDATE and INSERT
                    ' write, so the lookup compares like with like.
                    CheckExisting.Parameters.AddWithValue("@TransLineID", syncDLInvoiceLineModel.TransLineID.ToString)
                    Try
                        Using ExistingRecords As SqliteDataReader = Await CheckExisting.ExecuteReaderAsync()
                            ' Any returned row marks the line as existing. The loop simply drains
                            ' the reader, so several matching rows give the same result as one.
                            While ExistingRecords.Read()
                                Exists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed lookup ends the whole call at once. The Finally block still
                        ' disposes all three commands before the reply is returned.
                        serverReply.Success = False
                        serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckExisting)
                        Return serverReply
                    End Try
                End If
                If Exists Then
                    UpdateStatement.Parameters.Clear()
                    Try
                        ' Identifier and code fields are bound as ToString text. Optional GUID and
                        ' date fields go through ProxyHelper.SetSQLiteNullable with a type name.
                        ' Amounts, numbers and text are bound as they are.
                        UpdateStatement.Parameters.AddWithValue("@TransLineID", syncDLInvoiceLineModel.TransLineID.ToString)
                        UpdateStatement.Parameters.AddWithValue("@TransID", syncDLInvoiceLineModel.TransID.ToString)
                        UpdateStatement.Parameters.AddWithValue("@TransLineNo", syncDLInvoiceLineModel.TransLineNo)
                        ' Dates are written as "yyyy-MM-dd HH:mm" text, so seconds are dropped.
                        ' For example, a time of 14:05:59 is stored as 14:05, and a later read
                        ' cannot recover the seconds.
                        UpdateStatement.Parameters.AddWithValue("@TransDate", $"{syncDLInvoiceLineModel.TransDate:yyyy-MM-dd HH:mm}")
                        UpdateStatement.Parameters.AddWithValue("@Status", syncDLInvoiceLineModel.Status)
                        UpdateStatement.Parameters.AddWithValue("@VATCode", syncDLInvoiceLineModel.VATCode.ToString)
                        UpdateStatement.Parameters.AddWithValue("@VATRate", syncDLInvoiceLineModel.VATRate)
                        UpdateStatement.Parameters.AddWithValue("@Cost", syncDLInvoiceLineModel.Cost)
                        UpdateStatement.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.Bursary1, "Guid"))
                        UpdateStatement.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.Bursary2, "Guid"))
                        UpdateStatement.Parameters.AddWithValue("@Bursary1Amt", syncDLInvoiceLineModel.Bursary1Amt)
                        UpdateStatement.Parameters.AddWithValue("@Bursary2Amt", syncDLInvoiceLineModel.Bursary2Amt)
                        UpdateStatement.Parameters.AddWithValue("@Remission", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.Remission, "Guid"))
                        UpdateStatement.Parameters.AddWithValue("@RemissionAmt", syncDLInvoiceLineModel.RemissionAmt)
                        UpdateStatement.Parameters.AddWithValue("@DiscountCodeID", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.DiscountCodeID, "Guid"))
                        UpdateStatement.Parameters.AddWithValue("@DiscountCodeAmt", syncDLInvoiceLineModel.DiscountCodeAmt)
                        UpdateStatement.Parameters.AddWithValue("@DiscountDsc", syncDLInvoiceLineModel.DiscountDsc)
                        UpdateStatement.Parameters.AddWithValue("@Discount", syncDLInvoiceLineModel.Discount)
                        UpdateStatement.Parameters.AddWithValue("@GoodsValue", syncDLInvoiceLineModel.GoodsValue)
                        UpdateStatement.Parameters.AddWithValue("@VATValue", syncDLInvoiceLineModel.VATValue)
                        UpdateStatement.Parameters.AddWithValue("@Narrative", syncDLInvoiceLineModel.Narrative)
                        UpdateStatement.Parameters.AddWithValue("@LedgerCode", syncDLInvoiceLineModel.LedgerCode.ToString)
                        UpdateStatement.Parameters.AddWithValue("@CreatedBy", syncDLInvoiceLineModel.CreatedBy.ToString)
                        UpdateStatement.Parameters.AddWithValue("@AuthorisedDate", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.AuthorisedDate, "DateTime"))
                        UpdateStatement.Parameters.AddWithValue("@AuthorisedBy", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.AuthorisedBy, "Guid"))
                        UpdateStatement.Parameters.AddWithValue("@AdjReason", syncDLInvoiceLineModel.AdjReason)
                        UpdateStatement.Parameters.AddWithValue("@ServiceType", syncDLInvoiceLineModel.ServiceType.ToString)
                        UpdateStatement.Parameters.AddWithValue("@SourceType", syncDLInvoiceLineModel.SourceType)
                        UpdateStatement.Parameters.AddWithValue("@SourceID", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.SourceID, "Guid"))
                        ' Marking the row in sync clears ModifiedDateTime and records now as the
                        ' last sync. The row then shows no pending local change.
                        If RecordInSync Then
                            UpdateStatement.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateStatement.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            ' A local change is stamped with the current time, and the sync time
                            ' carried on the model is preserved. The row then shows a modification
                            ' newer than its last sync.
                            UpdateStatement.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            UpdateStatement.Parameters.AddWithValue("@LastSyncDateTime", $"{syncDLInvoiceLineModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        ' Only a thrown exception counts as failure here. The call continues
                        ' whatever number of rows the UPDATE reports as affected.
                        Await UpdateStatement.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' A failed update returns straight from inside the loop. The remaining
                        ' items are not processed, and the command description is attached for
                        ' diagnosis.
                        serverReply.Success = False
                        serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateStatement)
                        Return serverReply
                    End Try
                Else
                    Try
                        ' The insert parameters are rebuilt from scratch for each item, for the
                        ' same reuse reason as the lookup command.
                        InsertStatement.Parameters.Clear()
                        InsertStatement.Parameters.AddWithValue("@TransLineID", syncDLInvoiceLineModel.TransLineID.ToString)
                        InsertStatement.Parameters.AddWithValue("@TransID", syncDLInvoiceLineModel.TransID.ToString)
                        InsertStatement.Parameters.AddWithValue("@TransLineNo", syncDLInvoiceLineModel.TransLineNo)
                        InsertStatement.Parameters.AddWithValue("@TransDate", $"{syncDLInvoiceLineModel.TransDate:yyyy-MM-dd HH:mm}")
                        InsertStatement.Parameters.AddWithValue("@Status", syncDLInvoiceLineModel.Status)
                        InsertStatement.Parameters.AddWithValue("@VATCode", syncDLInvoiceLineModel.VATCode.ToString)
                        InsertStatement.Parameters.AddWithValue("@VATRate", syncDLInvoiceLineModel.VATRate)
                        InsertStatement.Parameters.AddWithValue("@Cost", syncDLInvoiceLineModel.Cost)
                        InsertStatement.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.Bursary1, "Guid"))
                        InsertStatement.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.Bursary2, "Guid"))
                        InsertStatement.Parameters.AddWithValue("@Bursary1Amt", syncDLInvoiceLineModel.Bursary1Amt)
                        InsertStatement.Parameters.AddWithValue("@Bursary2Amt", syncDLInvoiceLineModel.Bursary2Amt)
                        InsertStatement.Parameters.AddWithValue("@Remission", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.Remission, "Guid"))
                        InsertStatement.Parameters.AddWithValue("@RemissionAmt", syncDLInvoiceLineModel.RemissionAmt)
                        InsertStatement.Parameters.AddWithValue("@DiscountCodeID", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.DiscountCodeID, "Guid"))
                        InsertStatement.Parameters.AddWithValue("@DiscountCodeAmt", syncDLInvoiceLineModel.DiscountCodeAmt)
                        InsertStatement.Parameters.AddWithValue("@DiscountDsc", syncDLInvoiceLineModel.DiscountDsc)
                        InsertStatement.Parameters.AddWithValue("@Discount", syncDLInvoiceLineModel.Discount)
                        InsertStatement.Parameters.AddWithValue("@GoodsValue", syncDLInvoiceLineModel.GoodsValue)
                        InsertStatement.Parameters.AddWithValue("@VATValue", syncDLInvoiceLineModel.VATValue)
                        InsertStatement.Parameters.AddWithValue("@Narrative", syncDLInvoiceLineModel.Narrative)
                        InsertStatement.Parameters.AddWithValue("@LedgerCode", syncDLInvoiceLineModel.LedgerCode.ToString)
                        InsertStatement.Parameters.AddWithValue("@CreatedBy", syncDLInvoiceLineModel.CreatedBy.ToString)
                        InsertStatement.Parameters.AddWithValue("@AuthorisedDate", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.AuthorisedDate, "DateTime"))
                        InsertStatement.Parameters.AddWithValue("@AuthorisedBy", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.AuthorisedBy, "Guid"))
                        InsertStatement.Parameters.AddWithValue("@AdjReason", syncDLInvoiceLineModel.AdjReason)
                        InsertStatement.Parameters.AddWithValue("@ServiceType", syncDLInvoiceLineModel.ServiceType.ToString)
                        InsertStatement.Parameters.AddWithValue("@SourceType", syncDLInvoiceLineModel.SourceType)
                        InsertStatement.Parameters.AddWithValue("@SourceID", ProxyHelper.SetSQLiteNullable(syncDLInvoiceLineModel.SourceID, "Guid"))
                        ' The same timestamp rule as the update branch applies here. Inserted and
                        ' updated rows therefore follow one pattern for a given RecordInSync
                        ' value.
                        If RecordInSync Then
                            InsertStatement.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertStatement.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            InsertStatement.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            InsertStatement.Parameters.AddWithValue("@LastSyncDateTime", $"{syncDLInvoiceLineModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await InsertStatement.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' A failed insert records the error and then leaves the loop with Exit For
                        ' instead of Return. Either way the Finally block runs, the remaining
                        ' items are skipped, and the same reply object is returned.
                        serverReply.Success = False
                        serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertStatement)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' This handler catches errors raised outside the per-command handlers, such as a
            ' Nothing list reaching For Each. It records the connection string as the additional
            ' information.
            serverReply.Success = False
            serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            serverReply.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
        Finally
            ' Finally runs on every path, including the early Returns inside the loop, so the
            ' three commands are disposed exactly once per call.
            CheckExisting.Dispose()
            UpdateStatement.Dispose()
            InsertStatement.Dispose()
        End Try

        ' On a fully successful run this method never assigns Success. The caller sees whatever
        ' state a newly constructed ServerReplyContext holds.
        Return serverReply

    End Function

End Class
