' Writes card schedule lines received through sync into a local SQLite table, and removes them
' from it, using either the regular table or its Master copy depending on a flag. The upsert
' method validates the table and builds one lookup command, one update command and one insert
' command. For each incoming line it looks up the key and then runs either the update or the
' insert with freshly bound parameters. The delete method either removes a row outright or only
' flags it, depending on whether the record is already in sync. Both methods report through a
' ServerReplyContext instead of throwing, filling its error context with the exception and the
' failing command.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class CardScheduleLineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Upserts each line in list order and stops at the first failure. Lines written before the
    ''' failure stay in the table, because no transaction is opened here. RecordInSync decides which
    ''' of the two timestamp columns gets the current time. An empty list runs no statements and
    ''' returns the reply as constructed.
    ''' </summary>
    Public Async Function UpdateCardScheduleLineListToSyncAsync(RecordInSync As Boolean,
                                             syncCardScheduleLineModels As List(Of syncCardScheduleLineModel),
                                             Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateLocalTableReplyContext As ServerObjectReplyContext(Of Boolean)
        Dim TableName As String

        ' When validation fails, nothing is built or run against the database, and its reply is
        ' converted and returned as is.
        ValidateLocalTableReplyContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateLocalTableReplyContext.Success = False Then
            Return ValidateLocalTableReplyContext.ToServerReplyContext
        End If

        ' With UseMasterDatabase set, the name becomes tblCardScheduleLineMaster. The name is
        ' concatenated into all three statements, while every value goes in as a parameter.
        TableName = "tblCardScheduleLine"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' Used only to learn whether a row with the key exists; any returned row counts, so
        ' duplicate keys behave the same as one.
        Dim CheckItemExistSQLCommand As SqliteCommand =
            New SqliteCommand("Select [CardScheduleLine] from " & TableName & " where CardScheduleLine = @CardScheduleLine",
                              LocalDatabase.LocalDatabaseConnection)

        CheckItemExistSQLCommand.CommandType = CommandType.Text

        ' The key column is assigned the same value it is matched on, so an update never changes a
        ' row's key. RecordDeleted is not in the set list, so an update leaves an existing
        ' deletion flag as it was.
        Dim UpdateSQLCommand As SqliteCommand =
            New SqliteCommand("Update " & TableName &
                              " Set [CardScheduleLine] = @CardScheduleLine,[CardSchedule] = @CardSchedule,[DueDate] = @DueDate,[ScheduleDate] = @ScheduleDate,[ProcessDate] = @ProcessDate,[Amount] = @Amount,[Status] = @Status,[Notes] = @Notes,[Attempts] = @Attempts,[CardTransaction1] = @CardTransaction1,[CardTransaction2] = @CardTransaction2,[CardTransaction3] = @CardTransaction3,[CardTransaction4] = @CardTransaction4,[CardTransactionManual] = @CardTransactionManual,[CardTransactionNoticeEmail] = @CardTransactionNoticeEmail,[CardTransaction1FailedEmail] = @CardTransaction1FailedEmail,[CardTransaction2FailedEmail] = @CardTransaction2FailedEmail,[CardTransaction3FailedEmail] = @CardTransaction3FailedEmail,[CardTransaction4FailedEmail] = @CardTransaction4FailedEmail,[CardTransactionSuccessEmail] = @CardTransactionSuccessEmail,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
                              " Where  [CardScheduleLine]= @CardScheduleLine",
                              LocalDatabase.LocalDatabaseConnection)
        UpdateSQLCommand.CommandType = CommandType.Text

        ' RecordDeleted is written as the literal 0, so every inserted line starts out not
        ' deleted.
        Dim InsertSQLCommand As New SqliteCommand("Insert into " & TableName &
                                               "([CardScheduleLine],[CardSchedule],[DueDate],[ScheduleDate],[ProcessDate],[Amount]," &
                                               "[Status],[Notes],[Attempts],[CardTransaction1],[CardTransaction2],[CardTransaction3],[CardTransaction4]," &
                                               "[CardTransactionManual],[CardTransactionNoticeEmail],[CardTransaction1FailedEmail],[CardTransaction2FailedEmail],[CardTransaction3FailedEmail],[CardTransaction4FailedEmail],[CardTransactionSuccessEmail],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted])" &
                                               " values (@CardScheduleLine,@CardSchedule,@DueDate,@ScheduleDate,@ProcessDate,@Amount" &
                                               ",@Status,@Notes,@Attempts,@CardTransaction1,@CardTransaction2,@CardTransaction3,@CardTransaction4" &
                                               ",@CardTransactionManual,@CardTransactionNoticeEmail,@CardTransaction1FailedEmail,@CardTransaction2FailedEmail,@CardTransaction3FailedEmail,@CardTransaction4FailedEmail,@CardTransactionSuccessEmail,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertSQLCommand.CommandType = CommandType.Text

        ' One reply is shared by every step and is only changed when something fails.
        Dim ReplyContext As ServerReplyContext
        ReplyContext = New ServerReplyContext


        ' The three commands are built once and reused for every line, so each branch must clear
        ' its parameters before binding new ones; otherwise AddWithValue would add a second
        ' parameter with the same name.
        Try
            For Each line As syncCardScheduleLineModel In syncCardScheduleLineModels
                Dim ItemExist As Boolean = False

                ' A new database is taken to have no rows yet, so the lookup is skipped and every
                ' line goes to the insert branch.
                If LocalDatabase.IsNewDatabase Then
                    ItemExist = False
                Else
                    ' Keys are bound as Guid text, the lowercase hyphenated form from
                    ' Guid.ToString, so matching depends on the stored keys having that same text
                    ' form.
                    CheckItemExistSQLCommand.Parameters.Clear()
                    CheckItemExistSQLCommand.Parameters.AddWithValue("@CardScheduleLine", line.CardScheduleLine.ToString)

                    Try
                        ' The Using block closes the reader before the update or insert runs on
                        ' the same connection.
                        Using DataReader As SqliteDataReader = Await CheckItemExistSQLCommand.ExecuteReaderAsync

                            Do While DataReader.Read
                                ItemExist = True
                            Loop
                        End Using
                    Catch ex As Exception
                        ' A failed lookup returns at once, and the Finally block below still
                        ' disposes all three commands.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckItemExistSQLCommand)
                        Return ReplyContext
                    End Try
                End If

                ' ItemExist chooses update or insert for this line only; it is reset to False at
                ' the top of every pass.
                If ItemExist Then
                    UpdateSQLCommand.Parameters.Clear()
                    Try
                        UpdateSQLCommand.Parameters.AddWithValue("@CardScheduleLine", line.CardScheduleLine.ToString)
                        UpdateSQLCommand.Parameters.AddWithValue("@CardSchedule", line.CardSchedule.ToString)
                        ' Dates are stored as text to the minute, so seconds are dropped: a time
                        ' of 14:07:59 is written with its date followed by 14:07. These two dates
                        ' are bound directly, without the nullable helper.
                        UpdateSQLCommand.Parameters.AddWithValue("@DueDate", $"{line.DueDate:yyyy-MM-dd HH:mm}")
                        UpdateSQLCommand.Parameters.AddWithValue("@ScheduleDate", $"{line.ScheduleDate:yyyy-MM-dd HH:mm}")
                        ' Optional columns (the process date and the transaction and email links)
                        ' go through SetSQLiteNullable with the name of their type, while required
                        ' values are bound directly.
                        UpdateSQLCommand.Parameters.AddWithValue("@ProcessDate", ProxyHelper.SetSQLiteNullable(line.ProcessDate, "DateTime"))
                        UpdateSQLCommand.Parameters.AddWithValue("@Amount", line.Amount)
                        UpdateSQLCommand.Parameters.AddWithValue("@Status", line.Status)
                        UpdateSQLCommand.Parameters.AddWithValue("@Notes", line.Notes)
                        UpdateSQLCommand.Parameters.AddWithValue("@Attempts", line.Attempts)
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransaction1", ProxyHelper.SetSQLiteNullable(line.CardTransaction1, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransaction2", ProxyHelper.SetSQLiteNullable(line.CardTransaction2, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransaction3", ProxyHelper.SetSQLiteNullable(line.CardTransaction3, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransaction4", ProxyHelper.SetSQLiteNullable(line.CardTransaction4, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransactionManual", ProxyHelper.SetSQLiteNullable(line.CardTransactionManual, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransactionNoticeEmail", ProxyHelper.SetSQLiteNullable(line.CardTransactionNoticeEmail, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransaction1FailedEmail", ProxyHelper.SetSQLiteNullable(line.CardTransaction1FailedEmail, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransaction2FailedEmail", ProxyHelper.SetSQLiteNullable(line.CardTransaction2FailedEmail, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransaction3FailedEmail", ProxyHelper.SetSQLiteNullable(line.CardTransaction3FailedEmail, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransaction4FailedEmail", ProxyHelper.SetSQLiteNullable(line.CardTransaction4FailedEmail, "Guid"))
                        UpdateSQLCommand.Parameters.AddWithValue("@CardTransactionSuccessEmail", ProxyHelper.SetSQLiteNullable(line.CardTransactionSuccessEmail, "Guid"))
                        ' For a record in sync, ModifiedDateTime is cleared and LastSyncDateTime
                        ' is set to the local current time, to the minute.
                        If RecordInSync Then
                            UpdateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            ' For a record not in sync, the row is stamped as modified now, and
                            ' the sync time is copied from the incoming line rather than replaced.
                            UpdateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            UpdateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{line.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        ' The affected row count is not checked; the lookup above is what
                        ' guarantees a matching row.
                        Await UpdateSQLCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLCommand)
                        Return ReplyContext
                    End Try

                Else
                    ' The insert branch binds the same parameter list and follows the same
                    ' timestamp rule as the update branch, so a change to one list has to be made
                    ' in both.
                    Try
                        InsertSQLCommand.Parameters.Clear()
                        InsertSQLCommand.Parameters.AddWithValue("@CardScheduleLine", line.CardScheduleLine.ToString)
                        InsertSQLCommand.Parameters.AddWithValue("@CardSchedule", line.CardSchedule.ToString)
                        InsertSQLCommand.Parameters.AddWithValue("@DueDate", $"{line.DueDate:yyyy-MM-dd HH:mm}")
                        InsertSQLCommand.Parameters.AddWithValue("@ScheduleDate", $"{line.ScheduleDate:yyyy-MM-dd HH:mm}")
                        InsertSQLCommand.Parameters.AddWithValue("@ProcessDate", ProxyHelper.SetSQLiteNullable(line.ProcessDate, "DateTime"))
                        InsertSQLCommand.Parameters.AddWithValue("@Amount", line.Amount)
                        InsertSQLCommand.Parameters.AddWithValue("@Status", line.Status)
                        InsertSQLCommand.Parameters.AddWithValue("@Notes", line.Notes)
                        InsertSQLCommand.Parameters.AddWithValue("@Attempts", line.Attempts)
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransaction1", ProxyHelper.SetSQLiteNullable(line.CardTransaction1, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransaction2", ProxyHelper.SetSQLiteNullable(line.CardTransaction2, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransaction3", ProxyHelper.SetSQLiteNullable(line.CardTransaction3, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransaction4", ProxyHelper.SetSQLiteNullable(line.CardTransaction4, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransactionManual", ProxyHelper.SetSQLiteNullable(line.CardTransactionManual, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransactionNoticeEmail", ProxyHelper.SetSQLiteNullable(line.CardTransactionNoticeEmail, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransaction1FailedEmail", ProxyHelper.SetSQLiteNullable(line.CardTransaction1FailedEmail, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransaction2FailedEmail", ProxyHelper.SetSQLiteNullable(line.CardTransaction2FailedEmail, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransaction3FailedEmail", ProxyHelper.SetSQLiteNullable(line.CardTransaction3FailedEmail, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransaction4FailedEmail", ProxyHelper.SetSQLiteNullable(line.CardTransaction4FailedEmail, "Guid"))
                        InsertSQLCommand.Parameters.AddWithValue("@CardTransactionSuccessEmail", ProxyHelper.SetSQLiteNullable(line.CardTransactionSuccessEmail, "Guid"))
                        ' Same timestamp rule as the update branch: in sync clears the modified
                        ' time and stamps the sync time; otherwise the reverse.
                        If RecordInSync Then
                            InsertSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            InsertSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            InsertSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{line.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        Await InsertSQLCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQLCommand)
                        ' Unlike lookup and update failures, an insert failure leaves the loop
                        ' with Exit For and reaches the final Return after Finally. The effect is
                        ' the same: the remaining lines are not processed.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the inner Try blocks, such as clearing or binding the
            ' lookup parameters or reading IsNewDatabase. No single command can be documented
            ' then, so the connection string is recorded instead.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every path, including the early Returns inside the loop, so the commands are
            ' always disposed; the shared connection itself is left open.
            CheckItemExistSQLCommand.Dispose()
            UpdateSQLCommand.Dispose()
            InsertSQLCommand.Dispose()
        End Try

        ' On full success the reply comes back exactly as it was constructed.
        Return ReplyContext

    End Function

    ''' <summary>
    ''' Removes one line by key. A record in sync is deleted from the table; otherwise only its
    ''' RecordDeleted flag is set to 1. A key with no row affects nothing and records no error.
    ''' </summary>
    Public Async Function DeleteCardScheduleLineToSyncAsync(RecordInSync As Boolean,
                                                     CardScheduleLine As Guid,
                                                     Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateLocalTableReplyContext As ServerObjectReplyContext(Of Boolean)
        Dim TableName As String

        ' Uses the same table check and name choice as the upsert method, so both methods always
        ' target the same table for a given flag.
        ValidateLocalTableReplyContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateLocalTableReplyContext.Success = False Then
            Return ValidateLocalTableReplyContext.ToServerReplyContext
        End If

        TableName = "tblCardScheduleLine"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim ReplyContext As ServerReplyContext
        ReplyContext = New ServerReplyContext


        ' Each branch owns its command in a Using block, so the command is disposed even after the
        ' Catch records an error.
        If RecordInSync Then
            Using DeleteSQLCommand As SqliteCommand = New SqliteCommand("Delete from " & TableName &
                                                                                    " where [CardScheduleLine] = @CardScheduleLine", LocalDatabase.LocalDatabaseConnection)
                DeleteSQLCommand.CommandType = CommandType.Text

                Try
                    ' The key is bound as Guid text, matching the form the upsert method stores.
                    DeleteSQLCommand.Parameters.AddWithValue("@CardScheduleLine", CardScheduleLine.ToString)

                    Await DeleteSQLCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQLCommand)
                End Try
            End Using
        Else
            ' The row stays in the table with RecordDeleted set to 1, and its timestamps are left
            ' unchanged. The upsert update never touches this column, so a later upsert of the
            ' same key leaves the row flagged.
            Using DeleteSQLCommand As SqliteCommand =
                New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1" &
                                  " where [CardScheduleLine] = @CardScheduleLine",
                                  LocalDatabase.LocalDatabaseConnection)
                DeleteSQLCommand.CommandType = CommandType.Text

                Try
                    DeleteSQLCommand.Parameters.AddWithValue("@CardScheduleLine", CardScheduleLine.ToString)

                    ' Zero affected rows is not treated as an error here.
                    Await DeleteSQLCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    ' The failing statement text and its bound key are recorded, so the caller can
                    ' see which row the update targeted.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQLCommand)
                End Try
            End Using
        End If

        ' Errors reach the caller only through ReplyContext; nothing is rethrown from either
        ' branch.
        Return ReplyContext

    End Function

End Class
