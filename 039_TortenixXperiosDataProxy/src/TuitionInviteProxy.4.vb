' Writes a batch of tuition invite models into the local SQLite table as an upsert inside one
' transaction. For each model, a select on the TuitionInvite key decides between a prepared update
' and a prepared insert. The three commands are built once and rebound for every row. The
' RecordInSync flag chooses the timestamp pair: an in-sync write clears ModifiedDateTime and
' stamps LastSyncDateTime with the current time, while any other write stamps ModifiedDateTime and
' keeps the model's LastSyncDateTime. The first failure fills the returned ServerReplyContext with
' error details and returns before Commit, so the batch is written entirely or not at all.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Reflection

Partial Public Class TuitionInviteProxy
    Inherits TortenixBaseProxy

#Region " Sync "

#Region " Update records to Sync "

    ''' <summary>
    ''' Update a collection a records into the local database
    ''' </summary>
    ''' <param name="TuitionInviteModels"></param>
    ''' <returns></returns>
    Public Async Function UpdateTuitionInviteListToSyncAsync(RecordInSync As Boolean, TuitionInviteModels As List(Of TuitionInviteModel)) As Task(Of ServerReplyContext)
        ' The reply is created up front and shared by every exit path. This method sets Success
        ' only to False, on failures, and never sets it on the success path, so a successful call
        ' returns the context as its constructor left it.
        Dim ServerReplyContext As New ServerReplyContext
        ' The target is tblTuitionInvite, or tblTuitionInviteMaster when the inherited
        ' UseMasterDatabase flag is set. The table name is the only part of the SQL that is
        ' concatenated rather than bound, and all three commands use the same name.
        Dim TableName As String = "tblTuitionInvite"
        If UseMasterDatabase Then TableName += "Master"

        ' The connection wrapper is disposed when the method leaves this block on every path,
        ' including the early returns from inside the loop.
        Using DatabaseConnection = New DatabaseConnection()

            ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' database lock is taken at the first read or write rather than here. Every command
            ' below is bound to this transaction, which lets the select see rows inserted earlier
            ' in the same batch.
            Using DatabaseTransaction As SqliteTransaction = DatabaseConnection.Connection.BeginTransaction(True)

                ' Get existing records
                Dim SelectCommand = New SqliteCommand(
                "Select [TuitionInvite] from " & TableName & " where TuitionInvite = @TuitionInvite", DatabaseConnection.Connection, DatabaseTransaction)
                ' The select fetches only the key column because the loop needs to know only
                ' whether a row with this TuitionInvite exists, not its contents.
                SelectCommand.CommandType = CommandType.Text

                ' The update rewrites every data column for the matching key, including
                ' TuitionInvite with its own value. It leaves RecordDeleted untouched, so an
                ' existing row keeps whatever deletion flag it already had.
                Dim UpdateCommand = New SqliteCommand(
                "Update " & TableName & " Set " &
                "[TuitionInvite] = @TuitionInvite," &
                "[PupilID] = @PupilID," &
                "[PupilFirstName] = @PupilFirstName," &
                "[Debtor] = @Debtor," &
                "[DebtorTitle] = @DebtorTitle," &
                "[DebtorFirstName] = @DebtorFirstName," &
                "[DebtorLastName] = @DebtorLastName," &
                "[DebtorEmail] = @DebtorEmail," &
                "[ActivityPlanYear] = @ActivityPlanYear," &
                "[Subject] = @Subject," &
                "[TuitionActivityRate] = @TuitionActivityRate," &
                "[TuitionRemission] = @TuitionRemission," &
                "[TuitionSubsidy] = @TuitionSubsidy," &
                "[TuitionDiscountDsc] = @TuitionDiscountDsc," &
                "[TuitionDiscount] = @TuitionDiscount," &
                "[HireAvailable] = @HireAvailable," &
                "[ResourceGroup] = @ResourceGroup," &
                "[HireActivityRate] = @HireActivityRate," &
                "[HireRemission] = @HireRemission," &
                "[HireSubsidy] = @HireSubsidy," &
                "[HireDiscountDsc] = @HireDiscountDsc," &
                "[HireDiscount] = @HireDiscount," &
                "[Status] = @Status," &
                "[InviteDate] = @InviteDate," &
                "[NotificationDate] = @NotificationDate," &
                "[ProcessedDate] = @ProcessedDate," &
                "[TuitionApplicant] = @TuitionApplicant," &
                "[Tags] = @Tags," &
                "[ModifiedDateTime] = @ModifiedDateTime, " &
                "[LastSyncDateTime] = @LastSyncDateTime Where  [TuitionInvite]= @TuitionInvite", DatabaseConnection.Connection, DatabaseTransaction)
                UpdateCommand.CommandType = CommandType.Text

                ' Insert Command
                Dim InsertCommand = New SqliteCommand(
                "Insert into " & TableName & "(" &
                "[TuitionInvite]," &
                "[PupilID]," &
                "[PupilFirstName]," &
                "[Debtor]," &
                "[DebtorTitle]," &
                "[DebtorFirstName]," &
                "[DebtorLastName]," &
                "[DebtorEmail]," &
                "[ActivityPlanYear]," &
                "[Subject]," &
                "[TuitionActivityRate]," &
                "[TuitionRemission]," &
                "[TuitionSubsidy]," &
                "[TuitionDiscountDsc]," &
                "[TuitionDiscount]," &
                "[HireAvailable]," &
                "[ResourceGroup]," &
                "[HireActivityRate]," &
                "[HireRemission]," &
                "[HireSubsidy]," &
                "[HireDiscountDsc]," &
                "[HireDiscount]," &
                "[Status]," &
                "[InviteDate]," &
                "[NotificationDate]," &
                "[ProcessedDate]," &
                "[TuitionApplicant]," &
                "[Tags]," &
                "[ModifiedDateTime]," &
                "[LastSyncDateTime]," &
                "[RecordDeleted]" &
                ") values (" &
                "@TuitionInvite," &
                "@PupilID," &
                "@PupilFirstName," &
                "@Debtor," &
                "@DebtorTitle," &
                "@DebtorFirstName," &
                "@DebtorLastName," &
                "@DebtorEmail," &
                "@ActivityPlanYear," &
                "@Subject," &
                "@TuitionActivityRate," &
                "@TuitionRemission," &
                "@TuitionSubsidy," &
                "@TuitionDiscountDsc," &
                "@TuitionDiscount," &
                "@HireAvailable," &
                "@ResourceGroup," &
                "@HireActivityRate," &
                "@HireRemission," &
                "@HireSubsidy," &
                "@HireDiscountDsc," &
                "@HireDiscount," &
                "@Status," &
                "@InviteDate," &
                "@NotificationDate," &
                "@ProcessedDate," &
                "@TuitionApplicant," &
                "@Tags," &
                "@ModifiedDateTime," &
                "@LastSyncDateTime," &
                "0" &
                ")", DatabaseConnection.Connection, DatabaseTransaction)
                ' The insert writes the same columns as the update plus RecordDeleted. That column
                ' is fixed at the literal 0 rather than taken from the model, so every newly
                ' inserted row starts as not deleted.
                InsertCommand.CommandType = CommandType.Text

                ' This outer Try covers the work in the loop that the per-command handlers do not
                ' wrap, such as binding the select parameter or clearing the update parameters
                ' before its own Try.
                Try
                    ' An empty list skips the loop and falls through to Commit with nothing
                    ' written. Rows are handled in list order, and the select runs inside the same
                    ' transaction. A key repeated in the list is therefore inserted on its first
                    ' occurrence and updated on later ones. Example: with keys A, B, A and A
                    ' absent from the table, the steps are insert A, insert B, then update A with
                    ' the third model's values.
                    For Each TuitionInviteModel In TuitionInviteModels

                        ' Reset for each model so that the previous row's select result cannot
                        ' carry over into this one.
                        Dim RecordExists As Boolean = False

                        ' The three commands are reused across iterations, so their parameters are
                        ' cleared before rebinding. Without this step, AddWithValue would keep
                        ' adding parameters with the same names from earlier rows.
                        SelectCommand.Parameters.Clear()
                        ' The key is bound as its string form, just as the update and insert bind
                        ' it, so the lookup compares against the same text that the insert stores.
                        SelectCommand.Parameters.AddWithValue("@TuitionInvite", TuitionInviteModel.TuitionInvite.ToString)
                        Try
                            ' The reader is disposed by the Using block before the update or
                            ' insert runs on the same connection.
                            Using reader = Await SelectCommand.ExecuteReaderAsync()
                                ' Any row read marks the record as existing. One matching row or
                                ' several give the same result.
                                While reader.Read()
                                    RecordExists = True
                                End While

                            End Using
                        Catch ex As Exception
                            ' A select failure stops the whole batch. The reply is marked failed,
                            ' the exception and current method name go into the error context, and
                            ' a description of the select command is attached before returning
                            ' without Commit.
                            ServerReplyContext.Success = False
                            ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
                            Return ServerReplyContext
                        End Try

                        ' Takes the update path when the key already exists and the insert path
                        ' otherwise. Both paths bind the same model fields in the same way.
                        If RecordExists Then

                            ' Update Command
                            UpdateCommand.Parameters.Clear()
                            Try
                                UpdateCommand.Parameters.AddWithValue("@TuitionInvite", TuitionInviteModel.TuitionInvite.ToString)
                                ' Fields passed through CoreFunctions.SetSQLiteNullable get a
                                ' "Guid" or "DateTime" type hint. Text fields, Status, the two
                                ' discounts and HireAvailable are bound directly. ActivityPlanYear
                                ' and TuitionActivityRate are bound as their ToString form.
                                UpdateCommand.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.PupilID, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@PupilFirstName", TuitionInviteModel.PupilFirstName)
                                UpdateCommand.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.Debtor, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@DebtorTitle", TuitionInviteModel.DebtorTitle)
                                UpdateCommand.Parameters.AddWithValue("@DebtorFirstName", TuitionInviteModel.DebtorFirstName)
                                UpdateCommand.Parameters.AddWithValue("@DebtorLastName", TuitionInviteModel.DebtorLastName)
                                UpdateCommand.Parameters.AddWithValue("@DebtorEmail", TuitionInviteModel.DebtorEmail)
                                UpdateCommand.Parameters.AddWithValue("@ActivityPlanYear", TuitionInviteModel.ActivityPlanYear.ToString)
                                UpdateCommand.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.Subject, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@TuitionActivityRate", TuitionInviteModel.TuitionActivityRate.ToString)
                                UpdateCommand.Parameters.AddWithValue("@TuitionRemission", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.TuitionRemission, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@TuitionSubsidy", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.TuitionSubsidy, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@TuitionDiscountDsc", TuitionInviteModel.TuitionDiscountDsc)
                                UpdateCommand.Parameters.AddWithValue("@TuitionDiscount", TuitionInviteModel.TuitionDiscount)
                                UpdateCommand.Parameters.AddWithValue("@HireAvailable", TuitionInviteModel.HireAvailable)
                                UpdateCommand.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.ResourceGroup, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@HireActivityRate", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.HireActivityRate, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@HireRemission", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.HireRemission, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@HireSubsidy", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.HireSubsidy, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@HireDiscountDsc", TuitionInviteModel.HireDiscountDsc)
                                UpdateCommand.Parameters.AddWithValue("@HireDiscount", TuitionInviteModel.HireDiscount)
                                UpdateCommand.Parameters.AddWithValue("@Status", TuitionInviteModel.Status)
                                ' InviteDate is converted with ToLocalTime before formatting, so a
                                ' UTC value is stored as local wall time; under .NET rules, a
                                ' value of unspecified kind is treated as UTC by that conversion.
                                ' The pattern keeps millisecond precision.
                                UpdateCommand.Parameters.AddWithValue("@InviteDate", $"{TuitionInviteModel.InviteDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                UpdateCommand.Parameters.AddWithValue("@NotificationDate", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.NotificationDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@ProcessedDate", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.ProcessedDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@TuitionApplicant", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.TuitionApplicant, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Tags", TuitionInviteModel.Tags)
                                ' When RecordInSync is True, the row is marked as matching the
                                ' server: ModifiedDateTime is written as null and LastSyncDateTime
                                ' gets the local current time. When it is False, the row is marked
                                ' as a local edit: ModifiedDateTime gets the current time and the
                                ' model's own LastSyncDateTime is written unchanged, without
                                ' ToLocalTime.
                                If RecordInSync = True Then
                                    ' use the record details
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    ' flag record as modified
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{TuitionInviteModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                ' The affected row count is not checked, because the select has
                                ' already confirmed that the key exists in this transaction.
                                Await UpdateCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' An update failure is reported like a select failure, but with a
                                ' description of the update command attached.
                                ServerReplyContext.Success = False
                                ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                Return ServerReplyContext
                            End Try

                        Else

                            ' Insert Command
                            Try
                                ' The insert branch binds exactly as the update branch does. A
                                ' change to either branch's fields needs the same change in the
                                ' other branch and in both SQL texts, or the two paths will store
                                ' different values for the same model.
                                InsertCommand.Parameters.Clear()
                                InsertCommand.Parameters.AddWithValue("@TuitionInvite", TuitionInviteModel.TuitionInvite.ToString)
                                InsertCommand.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.PupilID, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@PupilFirstName", TuitionInviteModel.PupilFirstName)
                                InsertCommand.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.Debtor, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@DebtorTitle", TuitionInviteModel.DebtorTitle)
                                InsertCommand.Parameters.AddWithValue("@DebtorFirstName", TuitionInviteModel.DebtorFirstName)
                                InsertCommand.Parameters.AddWithValue("@DebtorLastName", TuitionInviteModel.DebtorLastName)
                                InsertCommand.Parameters.AddWithValue("@DebtorEmail", TuitionInviteModel.DebtorEmail)
                                InsertCommand.Parameters.AddWithValue("@ActivityPlanYear", TuitionInviteModel.ActivityPlanYear.ToString)
                                InsertCommand.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.Subject, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@TuitionActivityRate", TuitionInviteModel.TuitionActivityRate.ToString)
                                InsertCommand.Parameters.AddWithValue("@TuitionRemission", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.TuitionRemission, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@TuitionSubsidy", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.TuitionSubsidy, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@TuitionDiscountDsc", TuitionInviteModel.TuitionDiscountDsc)
                                InsertCommand.Parameters.AddWithValue("@TuitionDiscount", TuitionInviteModel.TuitionDiscount)
                                InsertCommand.Parameters.AddWithValue("@HireAvailable", TuitionInviteModel.HireAvailable)
                                InsertCommand.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.ResourceGroup, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@HireActivityRate", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.HireActivityRate, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@HireRemission", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.HireRemission, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@HireSubsidy", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.HireSubsidy, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@HireDiscountDsc", TuitionInviteModel.HireDiscountDsc)
                                InsertCommand.Parameters.AddWithValue("@HireDiscount", TuitionInviteModel.HireDiscount)
                                InsertCommand.Parameters.AddWithValue("@Status", TuitionInviteModel.Status)
                                InsertCommand.Parameters.AddWithValue("@InviteDate", $"{TuitionInviteModel.InviteDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                InsertCommand.Parameters.AddWithValue("@NotificationDate", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.NotificationDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@ProcessedDate", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.ProcessedDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@TuitionApplicant", CoreFunctions.SetSQLiteNullable(TuitionInviteModel.TuitionApplicant, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Tags", TuitionInviteModel.Tags)
                                ' This is the same timestamp choice as in the update branch.
                                ' RecordInSync is tested directly here rather than compared with
                                ' True, which gives the same result.
                                If RecordInSync Then
                                    ' use the record details
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    ' flag record as modified
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{TuitionInviteModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                ' Like the update, the insert's row count is not inspected, and a
                                ' constraint or type failure surfaces only through the exception
                                ' handler below.
                                Await InsertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' The insert failure details mirror the select and update
                                ' handlers, with a description of the insert command attached.
                                ServerReplyContext.Success = False
                                ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                ' An insert failure returns, like the select and update failures, so the
                                ' rows written earlier in this batch are rolled back.
                                Return ServerReplyContext
                            End Try

                        End If

                    Next
                Catch ex As Exception
                    ' Marks the reply failed with the exception and method name, in the same way
                    ' as the inner handlers.
                    ServerReplyContext.Success = False
                    ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' A failure outside the per-command handlers records the connection string
                    ' instead of a command. The method then returns before Commit.
                    ServerReplyContext.ErrorContext.AdditionalInformation = $"Connection String : {DatabaseConnection.Connection.ConnectionString}"
                    Return ServerReplyContext
                End Try

                ' This is reached only after the whole list is processed. The failure paths
                ' return before it, so nothing is committed for a failed call.
                DatabaseTransaction.Commit()

            End Using

        End Using

        ' On success, the reply is returned after the commit, and both Using blocks have already
        ' disposed the transaction and the connection.
        Return ServerReplyContext

    End Function

#End Region

#End Region

End Class
