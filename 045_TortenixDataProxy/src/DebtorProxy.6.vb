' Writes debtor records received for synchronisation into the local SQLite debtor table, or into
' its "Master" twin when UseMasterDatabase is set, and deletes them on request. Both methods first
' call ValidateLocalTable and hand back its failure unchanged, then build parameterised commands
' on the shared LocalDatabase connection. The list method checks whether each record's key already
' exists to choose between an UPDATE and an INSERT. The delete method either removes the row or
' only flags it as deleted. RecordInSync decides whether a write is stamped as already
' synchronised or kept as a pending local change, and exceptions from the commands are caught and
' returned in a ServerReplyContext.
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

#Region "Update Debtor to Sync"

    ''' <summary>
    ''' Walks the list in order, reusing three prepared commands and clearing their parameters for
    ''' each record. A failed key check or update returns at once, and a failed insert leaves the
    ''' loop, so records after the failing one are never written. An empty list skips the loop and
    ''' returns a freshly created ServerReplyContext.
    ''' </summary>
    Public Async Function UpdateDebtorListToSyncAsync(RecordInSync As Boolean, syncDebtorModels As List(Of syncDebtorModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim valid As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not valid.Success Then
            Return valid.ToServerReplyContext
        End If
        ' The table name is joined into the SQL text because SQLite cannot bind table names as
        ' parameters, and it can only be "tblDebtor" or "tblDebtorMaster".
        Dim DatabaseTable As String = "tblDebtor"
        If UseMasterDatabase Then
            DatabaseTable = DatabaseTable & "Master"
        End If
        Dim DebtorCheck As New SqliteCommand("Select [Debtor] from " & DatabaseTable & " where Debtor = @Debtor", LocalDatabase.LocalDatabaseConnection)
        DebtorCheck.CommandType = CommandType.Text

        ' Every synced column is overwritten, but RecordDeleted is left out, so a row already
        ' flagged as deleted stays flagged after an update.
        Dim sqlStringforupdate As New SqliteCommand("Update " & DatabaseTable &
                                                    " Set [Debtor] = @Debtor,[AccountNo] = @AccountNo,[DebtorStatus] = @DebtorStatus,[DebtAllowance] = @DebtAllowance,[DebtAllowanceDate] = @DebtAllowanceDate,[DebtAllowanceNotes] = @DebtAllowanceNotes,[DDStartDate] = @DDStartDate,[DDSortCode] = @DDSortCode,[DDAccountNo] = @DDAccountNo,[DDAccountName] = @DDAccountName,[DDAmount] = @DDAmount,[DDRef] = @DDRef,[GiftAidAgreementDate] = @GiftAidAgreementDate,[Archive] = @Archive,[ArchivedDate] = @ArchivedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
                                                    " Where  [Debtor]= @Debtor",
                                                    LocalDatabase.LocalDatabaseConnection)
        sqlStringforupdate.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted set to the literal 0.
        Dim sqlStringForInsert As New SqliteCommand("Insert into " & DatabaseTable & "([Debtor],[AccountNo],[DebtorStatus],[DebtAllowance],[DebtAllowanceDate],[DebtAllowanceNotes],[DDStartDate],[DDSortCode],[DDAccountNo],[DDAccountName],[DDAmount],[DDRef],[GiftAidAgreementDate],[Archive],[ArchivedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Debtor,@AccountNo,@DebtorStatus,@DebtAllowance,@DebtAllowanceDate,@DebtAllowanceNotes,@DDStartDate,@DDSortCode,@DDAccountNo,@DDAccountName,@DDAmount,@DDRef,@GiftAidAgreementDate,@Archive,@ArchivedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        sqlStringForInsert.CommandType = CommandType.Text

        Dim ReplyContext As New ServerReplyContext
        Try
            Dim recordExists As Boolean
            For Each syncDebtor As syncDebtorModel In syncDebtorModels
                ' Reset for each record so that a match found for the previous debtor cannot make
                ' this one look existing.
                recordExists = False
                ' On a newly created database the key check is skipped and every record goes down
                ' the insert path.
                If LocalDatabase.IsNewDatabase = True Then
                    recordExists = False
                Else
                    DebtorCheck.Parameters.Clear()
                    ' The key is bound as text, the same form the update, insert and delete
                    ' commands use, so the lookup matches rows written by this code.
                    DebtorCheck.Parameters.AddWithValue("@Debtor", syncDebtor.Debtor.ToString())

                    Try
                        Using reader = Await DebtorCheck.ExecuteReaderAsync()
                            ' Any returned row marks the record as existing, and reading to the
                            ' end drains the reader. The Using block closes the reader before the
                            ' update or insert runs on the same connection.
                            While reader.Read
                                recordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' The command text and its parameters are attached to the error, and the
                        ' Finally block still disposes all three commands even on this early
                        ' return.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DebtorCheck)
                        Return ReplyContext
                    End Try
                End If

                If recordExists = True Then
                    sqlStringforupdate.Parameters.Clear()
                    Try
                        'Update 
                        sqlStringforupdate.Parameters.AddWithValue("@Debtor", syncDebtor.Debtor.ToString)
                        sqlStringforupdate.Parameters.AddWithValue("@AccountNo", syncDebtor.AccountNo)
                        sqlStringforupdate.Parameters.AddWithValue("@DebtorStatus", syncDebtor.DebtorStatus)
                        sqlStringforupdate.Parameters.AddWithValue("@DebtAllowance", syncDebtor.DebtAllowance)
                        sqlStringforupdate.Parameters.AddWithValue("@DebtAllowanceDate", ProxyHelper.SetSQLiteNullable(syncDebtor.DebtAllowanceDate, "DateTime"))
                        sqlStringforupdate.Parameters.AddWithValue("@DebtAllowanceNotes", syncDebtor.DebtAllowanceNotes)
                        sqlStringforupdate.Parameters.AddWithValue("@DDStartDate", ProxyHelper.SetSQLiteNullable(syncDebtor.DDStartDate, "DateTime"))
                        sqlStringforupdate.Parameters.AddWithValue("@DDSortCode", syncDebtor.DDSortCode)
                        sqlStringforupdate.Parameters.AddWithValue("@DDAccountNo", syncDebtor.DDAccountNo)
                        sqlStringforupdate.Parameters.AddWithValue("@DDAccountName", syncDebtor.DDAccountName)
                        sqlStringforupdate.Parameters.AddWithValue("@DDAmount", syncDebtor.DDAmount)
                        sqlStringforupdate.Parameters.AddWithValue("@DDRef", syncDebtor.DDRef)
                        sqlStringforupdate.Parameters.AddWithValue("@GiftAidAgreementDate", ProxyHelper.SetSQLiteNullable(syncDebtor.GiftAidAgreementDate, "DateTime"))
                        sqlStringforupdate.Parameters.AddWithValue("@Archive", syncDebtor.Archive)
                        sqlStringforupdate.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(syncDebtor.ArchivedDate, "DateTime"))
                        ' An in-sync write clears ModifiedDateTime and stamps LastSyncDateTime
                        ' with the current local time. Otherwise ModifiedDateTime gets the current
                        ' time and the incoming LastSyncDateTime is kept. The format keeps only
                        ' minutes, so a clock reading of 9:07:59 is stored with hour 09 and minute
                        ' 07, and two writes within the same minute get the same stamp.
                        If RecordInSync Then
                            sqlStringforupdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlStringforupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            sqlStringforupdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            sqlStringforupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDebtor.LastSyncDateTime))
                        End If
                        Await sqlStringforupdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An update failure returns immediately with the failing command
                        ' documented, and no further records are processed.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlStringforupdate)
                        Return ReplyContext
                    End Try

                Else
                    Try
                        sqlStringForInsert.Parameters.Clear()
                        'Insert
                        sqlStringForInsert.Parameters.AddWithValue("@Debtor", syncDebtor.Debtor.ToString)
                        sqlStringForInsert.Parameters.AddWithValue("@AccountNo", syncDebtor.AccountNo)
                        sqlStringForInsert.Parameters.AddWithValue("@DebtorStatus", syncDebtor.DebtorStatus)
                        sqlStringForInsert.Parameters.AddWithValue("@DebtAllowance", syncDebtor.DebtAllowance)
                        sqlStringForInsert.Parameters.AddWithValue("@DebtAllowanceDate", ProxyHelper.SetSQLiteNullable(syncDebtor.DebtAllowanceDate, "DateTime"))
                        sqlStringForInsert.Parameters.AddWithValue("@DebtAllowanceNotes", syncDebtor.DebtAllowanceNotes)
                        sqlStringForInsert.Parameters.AddWithValue("@DDStartDate", ProxyHelper.SetSQLiteNullable(syncDebtor.DDStartDate, "DateTime"))
                        sqlStringForInsert.Parameters.AddWithValue("@DDSortCode", syncDebtor.DDSortCode)
                        sqlStringForInsert.Parameters.AddWithValue("@DDAccountNo", syncDebtor.DDAccountNo)
                        sqlStringForInsert.Parameters.AddWithValue("@DDAccountName", syncDebtor.DDAccountName)
                        sqlStringForInsert.Parameters.AddWithValue("@DDAmount", syncDebtor.DDAmount)
                        sqlStringForInsert.Parameters.AddWithValue("@DDRef", syncDebtor.DDRef)
                        sqlStringForInsert.Parameters.AddWithValue("@GiftAidAgreementDate", ProxyHelper.SetSQLiteNullable(syncDebtor.GiftAidAgreementDate, "DateTime"))
                        sqlStringForInsert.Parameters.AddWithValue("@Archive", syncDebtor.Archive)
                        sqlStringForInsert.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(syncDebtor.ArchivedDate, "DateTime"))
                        ' Same timestamp rule as the update path, so a record is stamped
                        ' identically whether it was inserted or updated.
                        If RecordInSync Then
                            sqlStringForInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlStringForInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            sqlStringForInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            sqlStringForInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDebtor.LastSyncDateTime))
                        End If
                        Await sqlStringForInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' Unlike the update path, this leaves the loop with Exit For. Control then
                        ' runs through Finally and reaches the final Return with this error
                        ' context, so the caller sees the same outcome as an early return.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlStringForInsert)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches exceptions raised outside the per-command Try blocks, for example while
            ' enumerating the list. It records the connection string instead of a command, because
            ' no single command is to blame.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the Return statements inside the loop, so the
            ' prepared commands are always released.
            DebtorCheck.Dispose()
            sqlStringforupdate.Dispose()
            sqlStringForInsert.Dispose()
        End Try

        Return ReplyContext
    End Function

#End Region

#Region "Delete Debtor to Sync"

    ''' <summary>
    ''' With RecordInSync the row is removed outright. Otherwise it stays in place with
    ''' RecordDeleted set to 1, and ModifiedDateTime and LastSyncDateTime are left unchanged. If no
    ''' row has the key, either statement affects zero rows and no error is reported.
    ''' </summary>
    Public Async Function DeleteDebtorToSyncAsync(RecordInSync As Boolean, Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim valid As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not valid.Success Then
            Return valid.ToServerReplyContext
        End If

        ' The table name is chosen the same way as in the list method, so both methods always
        ' address the same table for the same UseMasterDatabase value.
        Dim DatabaseTable As String = "tblDebtor"
        If UseMasterDatabase Then
            DatabaseTable = DatabaseTable & "Master"
        End If

        Dim ReplyContext As New ServerReplyContext

        If RecordInSync Then

            ' The delete runs without first checking that the key exists. The Guid is bound as
            ' text to match the keys written by the list method.
            Using sqlStringForDelete As New SqliteCommand("Delete from " & DatabaseTable & " where [Debtor] = @Debtor", LocalDatabase.LocalDatabaseConnection)
                sqlStringForDelete.CommandType = CommandType.Text
                Try
                    sqlStringForDelete.Parameters.AddWithValue("@Debtor", Debtor.ToString)
                    Await sqlStringForDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ' A failed delete is recorded with its command text and parameters. The Using
                    ' block still disposes the command, and the method goes on to return the
                    ' failed context.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlStringForDelete)
                End Try
            End Using
        Else
            ' This soft delete only flips the flag and never resets it. A later in-sync call for
            ' the same debtor removes the row entirely.
            Using sqlStringForDelete As New SqliteCommand("Update " & DatabaseTable & " Set RecordDeleted = 1 where [Debtor] = @Debtor", LocalDatabase.LocalDatabaseConnection)
                sqlStringForDelete.CommandType = CommandType.Text
                Try
                    sqlStringForDelete.Parameters.AddWithValue("@Debtor", Debtor.ToString)
                    Await sqlStringForDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlStringForDelete)
                End Try
            End Using
        End If


        ' The returned context is marked as failed only when the delete or flag command threw.
        Return ReplyContext
    End Function

#End Region

End Class
