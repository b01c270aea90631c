' Saves activity plan records into a local SQLite table and deletes, or marks as deleted, a single
' plan, with each call running inside one transaction. Both methods pick the plain or "Master"
' table from UseMasterDatabase, open a DatabaseConnection, begin a transaction on it and report
' the outcome through a Core.ServerReplyContext instead of throwing. The upsert method reuses one
' prepared existence check, one update command and one insert command for every model, swapping
' their parameters per record. RecordInSync steers the timestamps written by the upsert and
' whether the delete removes the row or only sets RecordDeleted.
Imports Microsoft.Data.Sqlite

Partial Public Class ActivityPlanProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Upserts each model keyed on ActivityPlan. A row found by the SELECT is updated and a missing
    ''' one is inserted, so a list that repeats a plan inserts it once and then updates that row.
    ''' The first failing record stops the loop and returns before Commit, so the call either writes
    ''' every model or none of them.
    ''' </summary>
    Public Async Function UpdateActivityPlanListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityPlanModels As List(Of Models.ActivityPlanModel)) As Task(Of Core.ServerReplyContext)
        Dim ctx As New Core.ServerReplyContext
        Dim SQL_Str_Check As String
        Dim SQL_Str_Update As String
        Dim SQL_Str_Insert As String

        Dim SQLiteDA As SqliteCommand
        Dim SQlite_UpdateRows As SqliteCommand
        Dim SQlite_InsertRows As SqliteCommand
        Dim SQLiteDR As SqliteDataReader
        Dim RecordExists As Boolean

        ' Populate SQL Text with the correct table name if this proxy is using the Master Database.
        Dim TableName As String = "tblActivityPlan"
        ' The name is concatenated into the SQL text rather than bound, because SQLite parameters
        ' can only carry values, not identifiers; only the two fixed names can come out of this
        ' step.
        If UseMasterDatabase Then TableName &= "Master"

        Using conn As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, which takes
            ' its locks on the first read or write. Leaving the Using without Commit disposes the
            ' transaction, which rolls back every write made in this call.
            Using tr As SqliteTransaction = conn.Connection.BeginTransaction(True)
                Try
                    'Set Up Vars First
                    '=================

                    SQL_Str_Check = "Select [ActivityPlan] from " & TableName & " where ActivityPlan = @ActivityPlan"
                    ' The check, update and insert commands are built once before the loop and
                    ' bound to the same transaction. Each pass clears and refills their parameters
                    ' instead of creating new commands.
                    SQLiteDA = New SqliteCommand(SQL_Str_Check, conn.Connection, tr)
                    SQLiteDA.CommandType = CommandType.Text

                    SQL_Str_Update = "Update " & TableName & " " & _
                               "Set [ActivityPlan] = @ActivityPlan," & _
                               "[ActivityPlanDsc] = @ActivityPlanDsc," & _
                               "[ContactCategory] = @ContactCategory," & _
                               "[ServiceType] = @ServiceType," & _
                               "[Debtor] = @Debtor," & _
                               "[VenueID] = @VenueID," & _
                               "[StartDate] = @StartDate," & _
                               "[EndDate] = @EndDate," & _
                               "[Activity] = @Activity," & _
                               "[GroupID] = @GroupID," & _
                               "[Audition] = @Audition," & _
                               "[EventID] = @EventID," & _
                               "[ExamSession] = @ExamSession," & _
                               "[LedgerCode] = @LedgerCode," & _
                               "[VATCode] = @VATCode," & _
                               "[LinkedToTerms] = @LinkedToTerms," & _
                               "[IgnoreBankHolidays] = @IgnoreBankHolidays," & _
                               "[SchoolID] = @SchoolID," & _
                               "[CentreID] = @CentreID," & _
                               "[ModifiedDateTime] = @ModifiedDateTime, " & _
                               "[LastSyncDateTime] = @LastSyncDateTime " & _
                           "Where  [ActivityPlan]= @ActivityPlan"
                    ' The SET list assigns ActivityPlan its own key value, so the key never
                    ' changes. RecordDeleted is not in the list, so a row already flagged by the
                    ' delete method stays flagged after an update.
                    SQlite_UpdateRows = New SqliteCommand(SQL_Str_Update, conn.Connection, tr)
                    SQlite_UpdateRows.CommandType = CommandType.Text

                    ' The insert writes RecordDeleted as a literal 0, so every newly inserted plan
                    ' starts out not deleted, whatever the model holds.
                    SQL_Str_Insert = "Insert into " & TableName & "(" & _
                             "[ActivityPlan]," & _
                             "[ActivityPlanDsc]," & _
                             "[ContactCategory]," & _
                             "[ServiceType]," & _
                             "[Debtor]," & _
                             "[VenueID]," & _
                             "[StartDate]," & _
                             "[EndDate]," & _
                             "[Activity]," & _
                             "[GroupID]," & _
                             "[Audition]," & _
                             "[EventID]," & _
                             "[ExamSession]," & _
                             "[LedgerCode]," & _
                             "[VATCode]," & _
                             "[LinkedToTerms]," & _
                             "[IgnoreBankHolidays]," & _
                             "[SchoolID]," & _
                             "[CentreID]," & _
                             "[ModifiedDateTime]," & _
                             "[LastSyncDateTime]," & _
                             "[RecordDeleted]" & _
                      ") values (" & _
                             "@ActivityPlan," & _
                             "@ActivityPlanDsc," & _
                             "@ContactCategory," & _
                             "@ServiceType," & _
                             "@Debtor," & _
                             "@VenueID," & _
                             "@StartDate," & _
                             "@EndDate," & _
                             "@Activity," & _
                             "@GroupID," & _
                             "@Audition," & _
                             "@EventID," & _
                             "@ExamSession," & _
                             "@LedgerCode," & _
                             "@VATCode," & _
                             "@LinkedToTerms," & _
                             "@IgnoreBankHolidays," & _
                             "@SchoolID," & _
                             "@CentreID," & _
                             "@ModifiedDateTime," & _
                             "@LastSyncDateTime," & _
                             "0)"

                    SQlite_InsertRows = New SqliteCommand(SQL_Str_Insert, conn.Connection, tr)
                    SQlite_InsertRows.CommandType = CommandType.Text

                    'Loop through and import data into sqlite 
                    '========================================
                    For Each abmRecord As Models.ActivityPlanModel In ActivityPlanModels
                        ' Reset on every pass. Otherwise a true left over from an earlier record
                        ' would send a missing plan to the UPDATE, which would match no row and
                        ' write nothing.
                        RecordExists = False
                        ' The commands are reused across iterations, so old parameters must be
                        ' cleared. Without this, AddWithValue would keep adding duplicate
                        ' @ActivityPlan entries.
                        SQLiteDA.Parameters.Clear()

                        ' The Guid is bound as its default string form, lowercase with hyphens.
                        ' The check, update and insert all format it the same way, so the text key
                        ' matches in each statement.
                        SQLiteDA.Parameters.AddWithValue("@ActivityPlan", abmRecord.ActivityPlan.ToString)

                        Try
                            '1 : Insert into SQLite if record not already present
                            '====================================================
                            SQLiteDR = Await SQLiteDA.ExecuteReaderAsync()
                            Using SQLiteDR
                                ' The rows are only counted for existence. Any row at all sets the
                                ' flag, and the reader is disposed before the update or insert
                                ' runs on the same connection.
                                Do While SQLiteDR.Read
                                    RecordExists = True
                                Loop
                            End Using
                        Catch ex As Exception

                            ' Returning here skips Commit, so a failed lookup rolls back every row
                            ' written earlier in the batch. The failing command and its parameters
                            ' are recorded for diagnosis.
                            ctx.Success = False
                            ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteDA)
                            Return ctx

                        End Try
                        If RecordExists = True Then
                            SQlite_UpdateRows.Parameters.Clear()
                            Try

                                SQlite_UpdateRows.Parameters.AddWithValue("@ActivityPlan", abmRecord.ActivityPlan.ToString)
                                SQlite_UpdateRows.Parameters.AddWithValue("@ActivityPlanDsc", abmRecord.ActivityPlanDsc)
                                SQlite_UpdateRows.Parameters.AddWithValue("@ContactCategory", abmRecord.ContactCategory)
                                SQlite_UpdateRows.Parameters.AddWithValue("@ServiceType", abmRecord.ServiceType.ToString)
                                SQlite_UpdateRows.Parameters.AddWithValue("@Debtor", Core.CoreFunctions.SetSQLiteNullable(abmRecord.Debtor, "Guid"))
                                SQlite_UpdateRows.Parameters.AddWithValue("@VenueID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.VenueID, "Guid"))
                                ' StartDate is shifted to local time, then written as text with
                                ' millisecond precision in the form yyyy-MM-dd HH:mm:ss.fff. A
                                ' Local value stays as it is, while a Utc or Unspecified value is
                                ' moved by the machine's offset; for example, at UTC+2 a Utc 10:00
                                ' is stored as 12:00.
                                SQlite_UpdateRows.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", abmRecord.StartDate.ToLocalTime))
                                ' Unlike StartDate, EndDate is passed through the shared nullable
                                ' helper with a "DateTime" tag, so its stored form depends on that
                                ' helper rather than on the fixed format string above.
                                SQlite_UpdateRows.Parameters.AddWithValue("@EndDate", Core.CoreFunctions.SetSQLiteNullable(abmRecord.EndDate, "DateTime"))
                                SQlite_UpdateRows.Parameters.AddWithValue("@Activity", abmRecord.Activity.ToString)
                                SQlite_UpdateRows.Parameters.AddWithValue("@GroupID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.GroupID, "Guid"))
                                SQlite_UpdateRows.Parameters.AddWithValue("@Audition", Core.CoreFunctions.SetSQLiteNullable(abmRecord.Audition, "Guid"))
                                SQlite_UpdateRows.Parameters.AddWithValue("@EventID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.EventID, "Guid"))
                                SQlite_UpdateRows.Parameters.AddWithValue("@ExamSession", Core.CoreFunctions.SetSQLiteNullable(abmRecord.ExamSession, "Guid"))
                                SQlite_UpdateRows.Parameters.AddWithValue("@LedgerCode", abmRecord.LedgerCode.ToString)
                                SQlite_UpdateRows.Parameters.AddWithValue("@VATCode", Core.CoreFunctions.SetSQLiteNullable(abmRecord.VATCode, "Guid"))
                                SQlite_UpdateRows.Parameters.AddWithValue("@LinkedToTerms", abmRecord.LinkedToTerms)
                                SQlite_UpdateRows.Parameters.AddWithValue("@IgnoreBankHolidays", abmRecord.IgnoreBankHolidays)
                                SQlite_UpdateRows.Parameters.AddWithValue("@SchoolID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.SchoolID, "Guid"))
                                SQlite_UpdateRows.Parameters.AddWithValue("@CentreID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.CentreID, "Guid"))

                                ' An in-sync record gets a null ModifiedDateTime and the current
                                ' local time as LastSyncDateTime. Otherwise ModifiedDateTime is
                                ' stamped now and LastSyncDateTime keeps the model's value,
                                ' formatted without any local-time conversion.
                                If RecordInSync Then
                                    'Tis record is in sync
                                    '=====================
                                    SQlite_UpdateRows.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' DateTime.Now is read again for each record, so rows in one
                                    ' batch can carry stamps a few milliseconds apart.
                                    SQlite_UpdateRows.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    'This record has been updated since the last sync with the webservice
                                    '====================================================================
                                    SQlite_UpdateRows.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    SQlite_UpdateRows.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", abmRecord.LastSyncDateTime))
                                End If

                                ' The affected-row count is not checked. The existence check ran
                                ' earlier in the same transaction, so the row is expected to be
                                ' there.
                                Await SQlite_UpdateRows.ExecuteNonQueryAsync
                            Catch ex As Exception

                                ' As with the lookup failure, returning before Commit leaves the
                                ' transaction uncommitted, so the whole batch is discarded when
                                ' the connection scope ends.
                                ctx.Success = False
                                ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQlite_UpdateRows)
                                Return ctx

                            End Try

                        Else
                            Try

                                ' The insert branch fills the same parameter set as the update. A
                                ' column added to one statement must be added to the other and to
                                ' both parameter blocks, or that branch fails with a missing
                                ' parameter.
                                SQlite_InsertRows.Parameters.Clear()
                                SQlite_InsertRows.Parameters.AddWithValue("@ActivityPlan", abmRecord.ActivityPlan.ToString)
                                SQlite_InsertRows.Parameters.AddWithValue("@ActivityPlanDsc", abmRecord.ActivityPlanDsc)
                                SQlite_InsertRows.Parameters.AddWithValue("@ContactCategory", abmRecord.ContactCategory)
                                SQlite_InsertRows.Parameters.AddWithValue("@ServiceType", abmRecord.ServiceType.ToString)
                                SQlite_InsertRows.Parameters.AddWithValue("@Debtor", Core.CoreFunctions.SetSQLiteNullable(abmRecord.Debtor, "Guid"))
                                SQlite_InsertRows.Parameters.AddWithValue("@VenueID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.VenueID, "Guid"))
                                SQlite_InsertRows.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", abmRecord.StartDate.ToLocalTime))
                                SQlite_InsertRows.Parameters.AddWithValue("@EndDate", Core.CoreFunctions.SetSQLiteNullable(abmRecord.EndDate, "DateTime"))
                                SQlite_InsertRows.Parameters.AddWithValue("@Activity", abmRecord.Activity.ToString)
                                SQlite_InsertRows.Parameters.AddWithValue("@GroupID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.GroupID, "Guid"))
                                SQlite_InsertRows.Parameters.AddWithValue("@Audition", Core.CoreFunctions.SetSQLiteNullable(abmRecord.Audition, "Guid"))
                                SQlite_InsertRows.Parameters.AddWithValue("@EventID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.EventID, "Guid"))
                                SQlite_InsertRows.Parameters.AddWithValue("@ExamSession", Core.CoreFunctions.SetSQLiteNullable(abmRecord.ExamSession, "Guid"))
                                SQlite_InsertRows.Parameters.AddWithValue("@LedgerCode", abmRecord.LedgerCode.ToString)
                                SQlite_InsertRows.Parameters.AddWithValue("@VATCode", Core.CoreFunctions.SetSQLiteNullable(abmRecord.VATCode, "Guid"))
                                SQlite_InsertRows.Parameters.AddWithValue("@LinkedToTerms", abmRecord.LinkedToTerms)
                                SQlite_InsertRows.Parameters.AddWithValue("@IgnoreBankHolidays", abmRecord.IgnoreBankHolidays)
                                SQlite_InsertRows.Parameters.AddWithValue("@SchoolID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.SchoolID, "Guid"))
                                SQlite_InsertRows.Parameters.AddWithValue("@CentreID", Core.CoreFunctions.SetSQLiteNullable(abmRecord.CentreID, "Guid"))

                                ' The timestamp rule matches the update branch, so a plan ends
                                ' with the same ModifiedDateTime and LastSyncDateTime pattern
                                ' whether it was inserted or updated.
                                If RecordInSync Then
                                    'Tis record is in sync
                                    '=====================
                                    SQlite_InsertRows.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SQlite_InsertRows.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    'This record has been updated since the last sync with the webservice
                                    '====================================================================
                                    SQlite_InsertRows.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    SQlite_InsertRows.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", abmRecord.LastSyncDateTime))
                                End If

                                ' Because the existence check ran just before, this insert is only
                                ' reached when no row with this key was found in this transaction.
                                Await SQlite_InsertRows.ExecuteNonQueryAsync
                            Catch ex As Exception

                                ctx.Success = False
                                ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQlite_InsertRows)
                                ' Returns before Commit so no further plans are tried after a
                                ' failed insert, and earlier writes from this call roll back.
                                Return ctx

                            End Try
                        End If
                    Next

                Catch ex As Exception

                    ' The outer handler catches what the per-record handlers do not cover, such as
                    ' building the commands. It stores the connection string instead of a command
                    ' description, then returns without committing.
                    ctx.Success = False
                    ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ctx.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return ctx
                End Try

                ' Commit is reached only after every model succeeded. An empty list commits an
                ' empty transaction and returns ctx exactly as it was constructed.
                tr.Commit()

            End Using
        End Using

        Return ctx

    End Function
    ''' <summary>
    ''' Removes one plan by key. When RecordInSync is true the row is deleted outright; otherwise it
    ''' is only marked with RecordDeleted = 1 and stays in the table.
    ''' </summary>
    Public Async Function DeleteActivityPlanToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityPlan As Guid) As Task(Of Core.ServerReplyContext)
        Dim ctx As New Core.ServerReplyContext
        Dim SQLStr As String

        ' Populate SQL Text with the correct table name if this proxy is using the Master Database.
        Dim TableName As String = "tblActivityPlan"
        If UseMasterDatabase Then TableName &= "Master"

        Using conn As New DatabaseConnection
            Using tr As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    'This record is in sync, therefore we delete the record
                    '======================================================
                    SQLStr = "Delete from " & TableName & " where [ActivityPlan] = @ActivityPlan"
                    Using SQLiteDA As New SqliteCommand(SQLStr, conn.Connection, tr)
                        SQLiteDA.CommandType = CommandType.Text
                        Try
                            SQLiteDA.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString)
                            Await SQLiteDA.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' This handler records the error but does not return, so control still
                            ' reaches Commit below, and the failure is reported only through ctx.
                            ctx.Success = False
                            ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteDA)

                        End Try
                    End Using
                Else
                    'This record is been updated on the server since the last sync, therefore it will be removed from the sync procedure
                    '====================================================================================================================
                    ' Set the RecordDeleted Flag
                    Using SQlite_UpdateRows As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityPlan] = @ActivityPlan", conn.Connection, tr)
                        ' The flag uses the same RecordDeleted column that the upsert sets to 0 on
                        ' insert and leaves untouched on update. A flagged row therefore stays
                        ' flagged until it is deleted or inserted again.
                        SQlite_UpdateRows.CommandType = CommandType.Text

                        Try

                            SQlite_UpdateRows.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString)
                            Await SQlite_UpdateRows.ExecuteNonQueryAsync
                        Catch ex As Exception

                            ' As in the delete branch, the error is stored in ctx and execution
                            ' falls through to Commit without returning early.
                            ctx.Success = False
                            ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQlite_UpdateRows)
                        End Try
                    End Using
                End If
                ' Commit runs in both branches, whether or not the command failed, so callers must
                ' check ctx rather than assume the row is gone.
                tr.Commit()
            End Using
        End Using

        ' ctx comes back as constructed on success, or with Success false and the error details
        ' after a caught failure.
        Return ctx

    End Function
End Class
