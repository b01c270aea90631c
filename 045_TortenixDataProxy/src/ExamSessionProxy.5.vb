' Writes exam session data into the local SQLite table tblExamSession, or into
' tblExamSessionMaster when the master flag is set, and removes single sessions from it. The list
' method checks that the table is valid, builds one read, one update and one insert command, then
' for each model either updates the existing row or inserts a new one. RecordInSync decides how
' ModifiedDateTime and LastSyncDateTime are stamped. The delete method removes the row outright
' when RecordInSync is true and otherwise sets RecordDeleted = 1. Failures are not thrown to the
' caller; they are recorded in the returned ServerReplyContext.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ExamSessionProxy
    Inherits TortenixBaseProxy

#Region " Synchronising Code "

    ' Call this function with a list of SyncExamSession models and it will update the local database
    Public Async Function UpdateExamSessionListToSyncAsync(ByVal RecordInSync As Boolean, syncExamSessionModels As List(Of syncExamSessionModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Check to make sure that the table we want to fill is valid for our datbase
        Dim rvObject As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' When ValidateLocalTable fails, its reply is converted and returned at once, so no
        ' command is created and the database is not touched.
        If Not rvObject.Success Then Return rvObject.ToServerReplyContext
        ' The table name is built only from these two fixed strings, so the value interpolated
        ' into the SQL below never comes from the caller; for example, UseMasterDatabase = True
        ' gives "tblExamSessionMaster".
        Dim TableName As String = "tblExamSession"
        If UseMasterDatabase Then TableName &= "Master"

        ' This command only tests whether a row with the key exists. The key is bound as the
        ' Guid's string form, and every other statement here binds it the same way, so lookups
        ' match what was stored.
        Dim readCmd As SqliteCommand = New SqliteCommand($"Select [ExamSession] from {TableName} where ExamSession = @ExamSession", LocalDatabase.LocalDatabaseConnection)
        readCmd.CommandType = CommandType.Text
        ' The update rewrites every data column, including the key with its own value, but leaves
        ' RecordDeleted unchanged. A row already flagged by DeleteExamSessionToSyncAsync therefore
        ' keeps its flag after an update.
        Dim updateCmd As SqliteCommand = New SqliteCommand($"Update {TableName} Set [ExamSession] = @ExamSession,[ExamSessionDsc] = @ExamSessionDsc,[ExamSessionCode] = @ExamSessionCode,[ServiceType] = @ServiceType,[StartDate] = @StartDate,[EndDate] = @EndDate,[FullDsc] = @FullDsc,[Audience] = @Audience,[ActivitySection] = @ActivitySection,[ActivityLevel] = @ActivityLevel,[MinimumRequirements] = @MinimumRequirements,[Instructions] = @Instructions,[Cost] = @Cost,[LedgerCode] = @LedgerCode,[ExamSessionStatus] = @ExamSessionStatus,[ExamBoard] = @ExamBoard,[VATCode] = @VATCode,[AdditionalInformationForm] = @AdditionalInformationForm,[OpenDate] = @OpenDate,[CloseDate] = @CloseDate,[RequestSubject] = @RequestSubject,[RequestGrade] = @RequestGrade,[RequestTimeSlot] = @RequestTimeSlot,[RequestUnavailableDates] = @RequestUnavailableDates,[RequestTeacherPermission] = @RequestTeacherPermission,[RequestPrerequisite] = @RequestPrerequisite,[PrerequisiteQuestion] = @PrerequisiteQuestion,[RequestPrerequisiteDate] = @RequestPrerequisiteDate,[ImageExists] = @ImageExists,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamSession]= @ExamSession", LocalDatabase.LocalDatabaseConnection)
        updateCmd.CommandType = CommandType.Text
        ' The insert hard-codes RecordDeleted to 0, so each newly inserted row starts as not
        ' deleted.
        Dim insertCmd As SqliteCommand = New SqliteCommand($"Insert into {TableName}([ExamSession],[ExamSessionDsc],[ExamSessionCode],[ServiceType],[StartDate],[EndDate],[FullDsc],[Audience],[ActivitySection],[ActivityLevel],[MinimumRequirements],[Instructions],[Cost],[LedgerCode],[ExamSessionStatus],[ExamBoard],[VATCode],[AdditionalInformationForm],[OpenDate],[CloseDate],[RequestSubject],[RequestGrade],[RequestTimeSlot],[RequestUnavailableDates],[RequestTeacherPermission],[RequestPrerequisite],[PrerequisiteQuestion],[RequestPrerequisiteDate],[ImageExists],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamSession,@ExamSessionDsc,@ExamSessionCode,@ServiceType,@StartDate,@EndDate,@FullDsc,@Audience,@ActivitySection,@ActivityLevel,@MinimumRequirements,@Instructions,@Cost,@LedgerCode,@ExamSessionStatus,@ExamBoard,@VATCode,@AdditionalInformationForm,@OpenDate,@CloseDate,@RequestSubject,@RequestGrade,@RequestTimeSlot,@RequestUnavailableDates,@RequestTeacherPermission,@RequestPrerequisite,@PrerequisiteQuestion,@RequestPrerequisiteDate,@ImageExists,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertCmd.CommandType = CommandType.Text

        ' Set up the reply object
        Dim rtnObj As New ServerReplyContext

        ' The outer Try catches errors the inner handlers do not, such as a Nothing list failing
        ' in For Each. Its Finally disposes all three commands on every exit, including the Return
        ' statements inside the loop.
        Try
            ' Items are processed one at a time, in list order, and this method opens no
            ' transaction. Rows written before a failing item stay written, and the items after it
            ' are skipped.
            For Each rvSyncItem In syncExamSessionModels

                ' Check Record Exists
                Dim recExists As Boolean = False
                ' On a database flagged as new, the existence query is skipped and every item goes
                ' down the insert path.
                If LocalDatabase.IsNewDatabase Then
                    recExists = False
                Else
                    ' The same command object is reused on every pass, so the previous item's
                    ' parameter must be cleared. Otherwise AddWithValue would add a second
                    ' @ExamSession parameter.
                    readCmd.Parameters.Clear()
                    readCmd.Parameters.AddWithValue("@ExamSession", rvSyncItem.ExamSession.ToString)
                    Try
                        Using reader As SqliteDataReader = Await readCmd.ExecuteReaderAsync
                            ' Any returned row marks the record as existing. When no row comes
                            ' back, recExists stays False and the item is inserted.
                            While reader.Read
                                recExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' If the existence check fails, the method returns straight away with the
                        ' failing SQL attached. The Finally block still disposes the commands.
                        rtnObj.Success = False
                        rtnObj.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        rtnObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(readCmd)
                        Return rtnObj
                    End Try
                End If

                If recExists Then
                    ' The parameter list is cleared before rebinding because updateCmd is shared
                    ' by every item that takes the update path.
                    updateCmd.Parameters.Clear()
                    Try
                        updateCmd.Parameters.AddWithValue("@ExamSession", rvSyncItem.ExamSession.ToString)
                        updateCmd.Parameters.AddWithValue("@ExamSessionDsc", rvSyncItem.ExamSessionDsc)
                        updateCmd.Parameters.AddWithValue("@ExamSessionCode", rvSyncItem.ExamSessionCode)
                        updateCmd.Parameters.AddWithValue("@ServiceType", rvSyncItem.ServiceType.ToString)
                        ' Dates are stored as text down to the minute, so seconds are dropped; for
                        ' example, 2:30:45 PM is written as "… 14:30". The insert path and the
                        ' sync stamps below use the same format.
                        updateCmd.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.StartDate))
                        updateCmd.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.EndDate))
                        updateCmd.Parameters.AddWithValue("@FullDsc", rvSyncItem.FullDsc)
                        updateCmd.Parameters.AddWithValue("@Audience", rvSyncItem.Audience)
                        ' The optional Guid columns pass through ProxyHelper.SetSQLiteNullable
                        ' with the type name "Guid", which produces the value bound for the
                        ' column. Plain fields are bound as they are.
                        updateCmd.Parameters.AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(rvSyncItem.ActivitySection, "Guid"))
                        updateCmd.Parameters.AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(rvSyncItem.ActivityLevel, "Guid"))
                        updateCmd.Parameters.AddWithValue("@MinimumRequirements", rvSyncItem.MinimumRequirements)
                        updateCmd.Parameters.AddWithValue("@Instructions", rvSyncItem.Instructions)
                        updateCmd.Parameters.AddWithValue("@Cost", rvSyncItem.Cost)
                        updateCmd.Parameters.AddWithValue("@LedgerCode", rvSyncItem.LedgerCode.ToString)
                        updateCmd.Parameters.AddWithValue("@ExamSessionStatus", rvSyncItem.ExamSessionStatus)
                        updateCmd.Parameters.AddWithValue("@ExamBoard", rvSyncItem.ExamBoard.ToString)
                        updateCmd.Parameters.AddWithValue("@VATCode", rvSyncItem.VATCode.ToString)
                        updateCmd.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(rvSyncItem.AdditionalInformationForm, "Guid"))
                        updateCmd.Parameters.AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.OpenDate))
                        updateCmd.Parameters.AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.CloseDate))
                        updateCmd.Parameters.AddWithValue("@RequestSubject", rvSyncItem.RequestSubject)
                        updateCmd.Parameters.AddWithValue("@RequestGrade", rvSyncItem.RequestGrade)
                        updateCmd.Parameters.AddWithValue("@RequestTimeSlot", rvSyncItem.RequestTimeSlot)
                        updateCmd.Parameters.AddWithValue("@RequestUnavailableDates", rvSyncItem.RequestUnavailableDates)
                        updateCmd.Parameters.AddWithValue("@RequestTeacherPermission", rvSyncItem.RequestTeacherPermission)
                        updateCmd.Parameters.AddWithValue("@RequestPrerequisite", rvSyncItem.RequestPrerequisite)
                        updateCmd.Parameters.AddWithValue("@PrerequisiteQuestion", rvSyncItem.PrerequisiteQuestion)
                        updateCmd.Parameters.AddWithValue("@RequestPrerequisiteDate", rvSyncItem.RequestPrerequisiteDate)
                        updateCmd.Parameters.AddWithValue("@ImageExists", rvSyncItem.ImageExists)
                        updateCmd.Parameters.AddWithValue("@Archive", rvSyncItem.Archive)

                        ' When RecordInSync is True, ModifiedDateTime is set to NULL and
                        ' LastSyncDateTime to now, so the row matches the server copy. When it is
                        ' False, ModifiedDateTime is set to now to mark a local change, and the
                        ' model's own LastSyncDateTime is kept.
                        If RecordInSync Then
                            updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.LastSyncDateTime))
                        End If

                        ' The affected row count is not checked. The earlier existence query is
                        ' what guarantees that the update has a row to change.
                        Await updateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' An update failure stops the whole batch and returns the failing
                        ' command's details. Rows already written for earlier items remain.
                        rtnObj.Success = False
                        rtnObj.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        rtnObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                        Return rtnObj
                    End Try
                Else
                    ' This branch mirrors the update branch field for field. Any column added to
                    ' one branch must also be added to the other and to both SQL strings.
                    Try
                        insertCmd.Parameters.Clear()
                        ' The key is bound as text, the same as in the read and delete commands,
                        ' so the existence check on a later sync can find this row.
                        insertCmd.Parameters.AddWithValue("@ExamSession", rvSyncItem.ExamSession.ToString)
                        insertCmd.Parameters.AddWithValue("@ExamSessionDsc", rvSyncItem.ExamSessionDsc)
                        insertCmd.Parameters.AddWithValue("@ExamSessionCode", rvSyncItem.ExamSessionCode)
                        insertCmd.Parameters.AddWithValue("@ServiceType", rvSyncItem.ServiceType.ToString)
                        insertCmd.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.StartDate))
                        insertCmd.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.EndDate))
                        insertCmd.Parameters.AddWithValue("@FullDsc", rvSyncItem.FullDsc)
                        insertCmd.Parameters.AddWithValue("@Audience", rvSyncItem.Audience)
                        insertCmd.Parameters.AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(rvSyncItem.ActivitySection, "Guid"))
                        insertCmd.Parameters.AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(rvSyncItem.ActivityLevel, "Guid"))
                        insertCmd.Parameters.AddWithValue("@MinimumRequirements", rvSyncItem.MinimumRequirements)
                        insertCmd.Parameters.AddWithValue("@Instructions", rvSyncItem.Instructions)
                        insertCmd.Parameters.AddWithValue("@Cost", rvSyncItem.Cost)
                        insertCmd.Parameters.AddWithValue("@LedgerCode", rvSyncItem.LedgerCode.ToString)
                        insertCmd.Parameters.AddWithValue("@ExamSessionStatus", rvSyncItem.ExamSessionStatus)
                        insertCmd.Parameters.AddWithValue("@ExamBoard", rvSyncItem.ExamBoard.ToString)
                        insertCmd.Parameters.AddWithValue("@VATCode", rvSyncItem.VATCode.ToString)
                        insertCmd.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(rvSyncItem.AdditionalInformationForm, "Guid"))
                        insertCmd.Parameters.AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.OpenDate))
                        insertCmd.Parameters.AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.CloseDate))
                        insertCmd.Parameters.AddWithValue("@RequestSubject", rvSyncItem.RequestSubject)
                        insertCmd.Parameters.AddWithValue("@RequestGrade", rvSyncItem.RequestGrade)
                        insertCmd.Parameters.AddWithValue("@RequestTimeSlot", rvSyncItem.RequestTimeSlot)
                        insertCmd.Parameters.AddWithValue("@RequestUnavailableDates", rvSyncItem.RequestUnavailableDates)
                        insertCmd.Parameters.AddWithValue("@RequestTeacherPermission", rvSyncItem.RequestTeacherPermission)
                        insertCmd.Parameters.AddWithValue("@RequestPrerequisite", rvSyncItem.RequestPrerequisite)
                        insertCmd.Parameters.AddWithValue("@PrerequisiteQuestion", rvSyncItem.PrerequisiteQuestion)
                        insertCmd.Parameters.AddWithValue("@RequestPrerequisiteDate", rvSyncItem.RequestPrerequisiteDate)
                        insertCmd.Parameters.AddWithValue("@ImageExists", rvSyncItem.ImageExists)
                        insertCmd.Parameters.AddWithValue("@Archive", rvSyncItem.Archive)

                        ' The insert stamps the sync columns by the same RecordInSync rule as the
                        ' update. A row inserted while out of sync therefore carries a
                        ' ModifiedDateTime of now.
                        If RecordInSync Then
                            insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", rvSyncItem.LastSyncDateTime))
                        End If

                        ' A failure here, for example a constraint violation, is caught just below
                        ' and ends the loop.
                        Await insertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' An insert failure leaves the loop with Exit For rather than Return.
                        ' Control still reaches the final Return after the Finally block, so the
                        ' caller gets the same failed reply.
                        rtnObj.Success = False
                        rtnObj.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        rtnObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                        Exit For
                    End Try

                End If

            Next
        Catch ex As Exception
            ' Errors that reach this handler are reported with the connection string rather than a
            ' command dump, since no single command is known to have failed.
            rtnObj.Success = False
            rtnObj.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            rtnObj.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposal happens here rather than in Using blocks because the three commands are
            ' shared across all iterations of the loop.
            readCmd.Dispose()
            updateCmd.Dispose()
            insertCmd.Dispose()
        End Try

        ' If every item was written, the reply comes back with neither Success nor ErrorContext
        ' set by this method.
        Return rtnObj
    End Function

    ' Call this Function with a ID and it will delete it from the table, or flag it as deleted when the record is not in sync
    Public Async Function DeleteExamSessionToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamSession As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' The same table validation as the list method runs first, so an invalid table returns its
        ' reply before any command is built.
        Dim rvObject As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not rvObject.Success Then Return rvObject.ToServerReplyContext
        Dim TableName As String = "tblExamSession"
        If UseMasterDatabase Then TableName &= "Master"
        Dim rtnObj As New ServerReplyContext
        ' In sync, the row is removed outright. Out of sync, it is kept and flagged, so the local
        ' deletion stays recorded in the table.
        If RecordInSync Then
            ' A key that matches no row deletes nothing and is not treated as an error.
            Using deleteCmd As New SqliteCommand("Delete from " & TableName & " where [ExamSession] = @ExamSession", LocalDatabase.LocalDatabaseConnection)
                ' Assign command Type
                deleteCmd.CommandType = CommandType.Text
                Try
                    ' The Guid is bound in its string form to match how keys were written by the
                    ' insert command.
                    deleteCmd.Parameters.AddWithValue("@ExamSession", ExamSession.ToString)
                    Await deleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtnObj.Success = False
                    rtnObj.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rtnObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                End Try
            End Using
        Else
            ' This soft delete sets RecordDeleted = 1 and changes no other column, so
            ' ModifiedDateTime and LastSyncDateTime keep their earlier values. A later insert of
            ' the same key cannot happen while the row exists, because the list method would
            ' update it instead.
            Using deleteCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamSession] = @ExamSession", LocalDatabase.LocalDatabaseConnection)
                ' Assign command Type
                deleteCmd.CommandType = CommandType.Text
                Try
                    deleteCmd.Parameters.AddWithValue("@ExamSession", ExamSession.ToString)
                    Await deleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ' A failure is recorded with the command's details instead of being thrown, so
                    ' the caller must check the reply.
                    rtnObj.Success = False
                    rtnObj.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rtnObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                End Try
            End Using
        End If

        ' On success, the reply comes back with neither Success nor ErrorContext set by this
        ' method; after a failure it carries the error details.
        Return rtnObj

    End Function

#End Region

End Class
