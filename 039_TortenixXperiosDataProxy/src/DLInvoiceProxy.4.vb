' Writes invoice records from the sync layer into a local SQLite table, either by upserting a
' batch of models or by removing one row by TransID. Both methods take the table name from
' UseMasterDatabase, open a DatabaseConnection and do their work inside one transaction that is
' committed only after the statements have run. The RecordInSync flag steers both paths. In the
' upsert it decides whether ModifiedDateTime or LastSyncDateTime gets the current time. In the
' delete it chooses a physical delete over setting RecordDeleted. Failures are reported through
' the returned ServerReplyContext rather than thrown, with the failing command or the connection
' string attached.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports PortableClient

#Disable Warning IDE0130 ' Namespace does not match folder structure
Partial Public Class DLInvoiceProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Upserts every model in DLInvoiceModels within one transaction. For each model, a select by
    ''' TransID decides between the prepared update and insert commands. The first failing statement
    ''' returns at once, so nothing is committed. An empty list runs no statements and commits an
    ''' empty transaction.
    ''' </summary>
    Public Async Function UpdateDLInvoiceListToSyncAsync(ByVal RecordInSync As Boolean, ByVal DLInvoiceModels As List(Of DLInvoiceModel)) As Task(Of ServerReplyContext)

        Dim ReplyToCaller As New ServerReplyContext

        ' The suffix is appended rather than a different name chosen, so when UseMasterDatabase is
        ' set the statements target tblDLInvoiceMaster instead of tblDLInvoice.
        Dim SyncTableName As String = "tblDLInvoice"

        If UseMasterDatabase Then
            SyncTableName &= "Master"
        End If

        Using xConnection As New DatabaseConnection

            ' Every statement below is attached to this transaction, and the commit at the end is
            ' reached only if the loop finishes without an early return.
            Using xTransaction = xConnection.Connection.BeginTransaction(True)

                Try

                    ' The three commands are built once and reused for each model; only their
                    ' parameters change per row. The table name is concatenated into the SQL
                    ' because SQLite parameters cannot stand in for identifiers.
                    Dim xCmdSelect As New SqliteCommand("Select [TransID] from " & SyncTableName & " where TransID = @TransID", xConnection.Connection, xTransaction)
                    xCmdSelect.CommandType = CommandType.Text

                    ' The update writes TransID back to itself and never touches RecordDeleted, so
                    ' a row already flagged as deleted keeps that flag after being refreshed.
                    Dim xCmdUpdate As New SqliteCommand("Update " & SyncTableName & " Set [TransID] = @TransID,[TransNo] = @TransNo,[TransDate] = @TransDate,[Debtor] = @Debtor,[TransValue] = @TransValue,[PaidValue] = @PaidValue,[Status] = @Status,[OrderNo] = @OrderNo,[InvoiceHeading] = @InvoiceHeading,[AcademicYear] = @AcademicYear,[AcademicYearTerm] = @AcademicYearTerm,[InvoiceType] = @InvoiceType,[PaymentSchedule] = @PaymentSchedule,[CreatedBy] = @CreatedBy,[Tags] = @Tags,[ExportedDate] = @ExportedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransID]= @TransID", xConnection.Connection, xTransaction)
                    xCmdUpdate.CommandType = CommandType.Text

                    ' New rows are always inserted with RecordDeleted set to 0. The other columns
                    ' match the update's column list one for one.
                    Dim xCmdInsert As New SqliteCommand("Insert into " & SyncTableName & "([TransID],[TransNo],[TransDate],[Debtor],[TransValue],[PaidValue],[Status],[OrderNo],[InvoiceHeading],[AcademicYear],[AcademicYearTerm],[InvoiceType],[PaymentSchedule],[CreatedBy],[Tags],[ExportedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransID,@TransNo,@TransDate,@Debtor,@TransValue,@PaidValue,@Status,@OrderNo,@InvoiceHeading,@AcademicYear,@AcademicYearTerm,@InvoiceType,@PaymentSchedule,@CreatedBy,@Tags,@ExportedDate,@ModifiedDateTime,@LastSyncDateTime,0)", xConnection.Connection, xTransaction)
                    xCmdInsert.CommandType = CommandType.Text

                    For Each xDLInvoiceModel In DLInvoiceModels

                        Dim RecordExists As Boolean = False

                        ' AddWithValue appends to the collection, so clearing first keeps the
                        ' reused command from carrying the previous model's parameters alongside
                        ' the new ones.
                        xCmdSelect.Parameters.Clear()
                        xCmdSelect.Parameters.AddWithValue("@TransID", xDLInvoiceModel.TransID.ToString)

                        Try
                            ' Existence is decided by whether any row is read at all; the selected
                            ' value itself is never used. TransID is compared in its string form,
                            ' the same form in which it is written below.
                            Using DR As SqliteDataReader = Await xCmdSelect.ExecuteReaderAsync()
                                While DR.Read
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A select failure returns before the update or insert is tried, which
                            ' leaves the transaction uncommitted.
                            ReplyToCaller.Success = False
                            ReplyToCaller.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyToCaller.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xCmdSelect)
                            Return ReplyToCaller
                        End Try

                        ' The choice between insert and update depends only on the TransID lookup.
                        ' Every listed column of an existing row is overwritten with the model's
                        ' values.
                        If RecordExists Then

                            xCmdUpdate.Parameters.Clear()

                            Try

                                xCmdUpdate.Parameters.AddWithValue("@TransID", xDLInvoiceModel.TransID.ToString)
                                xCmdUpdate.Parameters.AddWithValue("@TransNo", xDLInvoiceModel.TransNo)
                                ' TransDate is converted to local time and then formatted as text
                                ' with millisecond precision. Every timestamp written here uses
                                ' the same pattern.
                                xCmdUpdate.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", xDLInvoiceModel.TransDate.ToLocalTime))
                                xCmdUpdate.Parameters.AddWithValue("@Debtor", xDLInvoiceModel.Debtor.ToString)
                                xCmdUpdate.Parameters.AddWithValue("@TransValue", xDLInvoiceModel.TransValue)
                                xCmdUpdate.Parameters.AddWithValue("@PaidValue", xDLInvoiceModel.PaidValue)
                                xCmdUpdate.Parameters.AddWithValue("@Status", xDLInvoiceModel.Status)
                                xCmdUpdate.Parameters.AddWithValue("@OrderNo", xDLInvoiceModel.OrderNo)
                                xCmdUpdate.Parameters.AddWithValue("@InvoiceHeading", xDLInvoiceModel.InvoiceHeading)
                                xCmdUpdate.Parameters.AddWithValue("@AcademicYear", xDLInvoiceModel.AcademicYear.ToString)
                                ' Only AcademicYearTerm, PaymentSchedule and ExportedDate go
                                ' through CoreFunctions.SetSQLiteNullable, with the type name
                                ' passed as text. The remaining fields are bound directly or as
                                ' strings.
                                xCmdUpdate.Parameters.AddWithValue("@AcademicYearTerm", CoreFunctions.SetSQLiteNullable(xDLInvoiceModel.AcademicYearTerm, "Guid"))
                                xCmdUpdate.Parameters.AddWithValue("@InvoiceType", xDLInvoiceModel.InvoiceType)
                                xCmdUpdate.Parameters.AddWithValue("@PaymentSchedule", CoreFunctions.SetSQLiteNullable(xDLInvoiceModel.PaymentSchedule, "Guid"))
                                xCmdUpdate.Parameters.AddWithValue("@CreatedBy", xDLInvoiceModel.CreatedBy.ToString)
                                xCmdUpdate.Parameters.AddWithValue("@Tags", xDLInvoiceModel.Tags)
                                xCmdUpdate.Parameters.AddWithValue("@ExportedDate", CoreFunctions.SetSQLiteNullable(xDLInvoiceModel.ExportedDate, "DateTime"))

                                ' When the caller marks the record as in sync, ModifiedDateTime is
                                ' set to null and LastSyncDateTime becomes the current local time.
                                ' Otherwise ModifiedDateTime gets the current time and the model's
                                ' own LastSyncDateTime is kept, without any time-zone conversion.
                                If RecordInSync Then
                                    xCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    xCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    xCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    xCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", xDLInvoiceModel.LastSyncDateTime))
                                End If

                                ' The affected-row count is not checked, since the preceding
                                ' select has already found the row.
                                Await xCmdUpdate.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyToCaller.Success = False
                                ReplyToCaller.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyToCaller.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xCmdUpdate)
                                Return ReplyToCaller
                            End Try

                        Else

                            Try
                                ' Here the clearing happens inside the Try, unlike in the update
                                ' branch, so a failure while clearing is also reported against the
                                ' insert command.
                                xCmdInsert.Parameters.Clear()

                                xCmdInsert.Parameters.AddWithValue("@TransID", xDLInvoiceModel.TransID.ToString)
                                xCmdInsert.Parameters.AddWithValue("@TransNo", xDLInvoiceModel.TransNo)
                                xCmdInsert.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", xDLInvoiceModel.TransDate.ToLocalTime))
                                xCmdInsert.Parameters.AddWithValue("@Debtor", xDLInvoiceModel.Debtor.ToString)
                                xCmdInsert.Parameters.AddWithValue("@TransValue", xDLInvoiceModel.TransValue)
                                xCmdInsert.Parameters.AddWithValue("@PaidValue", xDLInvoiceModel.PaidValue)
                                xCmdInsert.Parameters.AddWithValue("@Status", xDLInvoiceModel.Status)
                                xCmdInsert.Parameters.AddWithValue("@OrderNo", xDLInvoiceModel.OrderNo)
                                xCmdInsert.Parameters.AddWithValue("@InvoiceHeading", xDLInvoiceModel.InvoiceHeading)
                                xCmdInsert.Parameters.AddWithValue("@AcademicYear", xDLInvoiceModel.AcademicYear.ToString)
                                xCmdInsert.Parameters.AddWithValue("@AcademicYearTerm", CoreFunctions.SetSQLiteNullable(xDLInvoiceModel.AcademicYearTerm, "Guid"))
                                xCmdInsert.Parameters.AddWithValue("@InvoiceType", xDLInvoiceModel.InvoiceType)
                                xCmdInsert.Parameters.AddWithValue("@PaymentSchedule", CoreFunctions.SetSQLiteNullable(xDLInvoiceModel.PaymentSchedule, "Guid"))
                                xCmdInsert.Parameters.AddWithValue("@CreatedBy", xDLInvoiceModel.CreatedBy.ToString)
                                xCmdInsert.Parameters.AddWithValue("@Tags", xDLInvoiceModel.Tags)
                                xCmdInsert.Parameters.AddWithValue("@ExportedDate", CoreFunctions.SetSQLiteNullable(xDLInvoiceModel.ExportedDate, "DateTime"))

                                ' The timestamp rule matches the update branch, so for a given
                                ' RecordInSync value an inserted row and an updated row end in the
                                ' same sync state.
                                If RecordInSync Then
                                    xCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    xCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    xCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    xCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", xDLInvoiceModel.LastSyncDateTime))
                                End If

                                Await xCmdInsert.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyToCaller.Success = False
                                ReplyToCaller.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyToCaller.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xCmdInsert)
                                ' Like a failed select or update, a failed insert returns
                                ' here, so the uncommitted transaction rolls back every row
                                ' written earlier in the batch.
                                Return ReplyToCaller
                            End Try
                        End If
                    Next

                Catch ex As Exception
                    ' Reached by exceptions raised outside the per-statement handlers, such as
                    ' while building the commands. The connection string is attached here instead
                    ' of a command.
                    ReplyToCaller.Success = False
                    ReplyToCaller.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyToCaller.ErrorContext.AdditionalInformation = "Connection String : " & xConnection.Connection.ConnectionString
                    Return ReplyToCaller
                End Try

                ' Reached only when every model has been written.
                xTransaction.Commit()

            End Using
        End Using

        ' When every row succeeds, the reply is returned as constructed; this method sets none of
        ' its fields on that path.
        Return ReplyToCaller

    End Function

    ''' <summary>
    ''' Removes the invoice with the given TransID inside its own transaction. When RecordInSync is
    ''' true the row is deleted outright; otherwise it is kept with RecordDeleted set to 1. A
    ''' TransID with no matching row changes nothing and is not reported.
    ''' </summary>
    Public Async Function DeleteDLInvoiceToSyncAsync(ByVal RecordInSync As Boolean, ByVal TransID As Guid) As Task(Of ServerReplyContext)

        Dim ReplyToCaller As New ServerReplyContext

        Dim SyncTableName As String = "tblDLInvoice"

        If UseMasterDatabase Then
            SyncTableName &= "Master"
        End If

        Using xConnection As New DatabaseConnection

            Using xTransaction = xConnection.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using xCmd As New SqliteCommand("Delete from " & SyncTableName & " where [TransID] = @TransID", xConnection.Connection, xTransaction)
                        xCmd.CommandType = CommandType.Text
                        Try
                            xCmd.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await xCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' Unlike the upsert handlers, this one does not return, so execution
                            ' continues to the commit even after a failure. The caller must read
                            ' Success to detect the failure.
                            ReplyToCaller.Success = False
                            ReplyToCaller.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyToCaller.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xCmd)
                        End Try
                    End Using

                Else

                    Using xCmd As New SqliteCommand("Update " & SyncTableName & " Set RecordDeleted = 1 where [TransID] = @TransID", xConnection.Connection, xTransaction)
                        xCmd.CommandType = CommandType.Text
                        Try
                            xCmd.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await xCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' The same continue-to-commit behaviour applies to the flagging
                            ' update.
                            ReplyToCaller.Success = False
                            ReplyToCaller.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyToCaller.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xCmd)
                        End Try
                    End Using

                End If

                ' The commit runs on both branches, whether or not the statement threw.
                xTransaction.Commit()

            End Using

        End Using

        Return ReplyToCaller

    End Function

End Class
#Enable Warning IDE0130 ' Namespace does not match folder structure
