' Writes a batch of group records into a local SQLite table inside one transaction. Rows whose
' GroupID already exists are updated, and the rest are inserted. For each model, a select by
' GroupID chooses between a prepared update command and a prepared insert command; both share the
' transaction and are rebound for each model. The RecordInSync flag decides how the two timestamp
' columns are filled for every row in the batch. Any exception stops the batch and returns a
' ServerReplyContext carrying the error and the failing command's text. The commit runs only after
' every model has been written.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Success and failure both come back through the same ServerReplyContext, so callers must
    ''' inspect Success and ErrorContext rather than expect an exception. RecordInSync applies to
    ''' every model in GroupModels, not per model.
    ''' </summary>
    Public Async Function UpdateGroupListToSyncAsync(RecordInSync As Boolean, GroupModels As List(Of GroupModel)) As Task(Of ServerReplyContext)
        ' Only the failure paths change this object; a batch that completes returns it exactly as
        ' constructed.
        Dim result As New ServerReplyContext

        ' Resolves to tblGroup, or tblGroupMaster when UseMasterDatabase is set. The name is
        ' joined into all three command texts because SQLite cannot bind a table name as a
        ' parameter.
        Dim tblName As String = "tblGroup"
        If Me.UseMasterDatabase Then tblName &= "Master"

        Using db As New DatabaseConnection
            ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' write lock is taken at the first write rather than here. Every command below is
            ' given xn, which the provider requires while a transaction is open on the connection.
            Using xn As SqliteTransaction = db.Connection.BeginTransaction(True)
                Try
                    ' The check, update and insert commands are each built once and reused for
                    ' every model; only their parameters change per pass.
                    Dim sqlite_comm_check As New SqliteCommand("Select [GroupID] from " & tblName & " where GroupID = @GroupID", db.Connection, xn)
                    sqlite_comm_check.CommandType = CommandType.Text
                    ' The update rewrites every column from the model, including GroupID set to
                    ' the same value it matches on, and leaves RecordDeleted as it was.
                    Dim sqlite_comm_update As New SqliteCommand("Update " & tblName & " Set [GroupID] = @GroupID,[GroupDsc] = @GroupDsc,[ServiceType] = @ServiceType,[CentreID] = @CentreID,[Genre] = @Genre,[UsePart] = @UsePart,[UsePartLevel] = @UsePartLevel,[UseMemberNo] = @UseMemberNo,[ActivityRate] = @ActivityRate,[VATCode] = @VATCode,[GAEnabled] = @GAEnabled,[TeacherID] = @TeacherID,[Department] = @Department,[LedgerCode] = @LedgerCode,[ActivitySection] = @ActivitySection,[ActivityLevel] = @ActivityLevel,[AgeFrom] = @AgeFrom,[AgeTo] = @AgeTo,[FullDsc] = @FullDsc,[Audience] = @Audience,[MinimumRequirements] = @MinimumRequirements,[Instructions] = @Instructions,[ReportDiscipline] = @ReportDiscipline,[Tags] = @Tags,[EvidenceRequired] = @EvidenceRequired,[EvidenceDsc] = @EvidenceDsc,[RequestExperience] = @RequestExperience,[RequestReason] = @RequestReason,[RequestShareContactInfo] = @RequestShareContactInfo,[AdditionalInformationForm] = @AdditionalInformationForm,[Capacity] = @Capacity,[OverCapacityOption] = @OverCapacityOption,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [GroupID]= @GroupID", db.Connection, xn)
                    sqlite_comm_update.CommandType = CommandType.Text
                    ' RecordDeleted is a literal 0 in the insert text rather than a parameter, so
                    ' a newly added group always starts as not deleted.
                    Dim sqlite_comm_insert As New SqliteCommand("Insert into " & tblName & "([GroupID],[GroupDsc],[ServiceType],[CentreID],[Genre],[UsePart],[UsePartLevel],[UseMemberNo],[ActivityRate],[VATCode],[GAEnabled],[TeacherID],[Department],[LedgerCode],[ActivitySection],[ActivityLevel],[AgeFrom],[AgeTo],[FullDsc],[Audience],[MinimumRequirements],[Instructions],[ReportDiscipline],[Tags],[EvidenceRequired],[EvidenceDsc],[RequestExperience],[RequestReason],[RequestShareContactInfo],[AdditionalInformationForm],[Capacity],[OverCapacityOption],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@GroupID,@GroupDsc,@ServiceType,@CentreID,@Genre,@UsePart,@UsePartLevel,@UseMemberNo,@ActivityRate,@VATCode,@GAEnabled,@TeacherID,@Department,@LedgerCode,@ActivitySection,@ActivityLevel,@AgeFrom,@AgeTo,@FullDsc,@Audience,@MinimumRequirements,@Instructions,@ReportDiscipline,@Tags,@EvidenceRequired,@EvidenceDsc,@RequestExperience,@RequestReason,@RequestShareContactInfo,@AdditionalInformationForm,@Capacity,@OverCapacityOption,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, xn)
                    sqlite_comm_insert.CommandType = CommandType.Text
                    ' Models are handled in list order. If one GroupID appears twice, the first
                    ' pass inserts it. The second pass then sees that uncommitted row through the
                    ' same transaction and updates it, so the later model's values win. A Nothing
                    ' list throws here and lands in the outer Catch.
                    For Each model As GroupModel In GroupModels
                        'Test if record Exists
                        Dim Exists As Boolean = False
                        ' Because the command is reused, clearing first keeps each pass bound to
                        ' exactly one @GroupID instead of accumulating one per model.
                        sqlite_comm_check.Parameters.Clear()
                        ' The check, update and insert all bind GroupID through ToString, so the
                        ' lookup compares against the same text form this method stores.
                        sqlite_comm_check.Parameters.AddWithValue("@GroupID", model.GroupID.ToString)
                        Try
                            Using reader As SqliteDataReader = Await sqlite_comm_check.ExecuteReaderAsync
                                ' Any returned row marks the record as present; the column value
                                ' itself is never read.
                                While reader.Read
                                    Exists = True
                                End While
                            End Using
                        Catch ex As Exception
                            result.Success = False
                            ' The error context records the exception and the current method. The
                            ' check command is then documented so that the failing SQL and its
                            ' GroupID can be seen.
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlite_comm_check)
                            Return result
                        End Try
                        ' Exists picks the branch: a GroupID that already has a row goes to the
                        ' update, and one with no row goes to the insert.
                        If Exists = True Then
                            sqlite_comm_update.Parameters.Clear()
                            Try
                                sqlite_comm_update.Parameters.AddWithValue("@GroupID", model.GroupID.ToString)
                                sqlite_comm_update.Parameters.AddWithValue("@GroupDsc", model.GroupDsc)
                                sqlite_comm_update.Parameters.AddWithValue("@ServiceType", model.ServiceType.ToString)
                                sqlite_comm_update.Parameters.AddWithValue("@CentreID", model.CentreID.ToString)
                                ' The columns wrapped in CoreFunctions.SetSQLiteNullable with the
                                ' "Guid" type name (Genre, ActivityRate, VATCode and the others
                                ' below) differ from the text, flag and number columns, which are
                                ' bound as they stand. The insert branch wraps the same set, so
                                ' the two branches must be changed together.
                                sqlite_comm_update.Parameters.AddWithValue("@Genre", CoreFunctions.SetSQLiteNullable(model.Genre, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@UsePart", model.UsePart)
                                sqlite_comm_update.Parameters.AddWithValue("@UsePartLevel", model.UsePartLevel)
                                sqlite_comm_update.Parameters.AddWithValue("@UseMemberNo", model.UseMemberNo)
                                sqlite_comm_update.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(model.ActivityRate, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@VATCode", CoreFunctions.SetSQLiteNullable(model.VATCode, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@GAEnabled", model.GAEnabled)
                                sqlite_comm_update.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(model.TeacherID, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@Department", CoreFunctions.SetSQLiteNullable(model.Department, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@LedgerCode", CoreFunctions.SetSQLiteNullable(model.LedgerCode, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@ActivitySection", CoreFunctions.SetSQLiteNullable(model.ActivitySection, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@ActivityLevel", CoreFunctions.SetSQLiteNullable(model.ActivityLevel, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@AgeFrom", model.AgeFrom)
                                sqlite_comm_update.Parameters.AddWithValue("@AgeTo", model.AgeTo)
                                sqlite_comm_update.Parameters.AddWithValue("@FullDsc", model.FullDsc)
                                sqlite_comm_update.Parameters.AddWithValue("@Audience", model.Audience)
                                sqlite_comm_update.Parameters.AddWithValue("@MinimumRequirements", model.MinimumRequirements)
                                sqlite_comm_update.Parameters.AddWithValue("@Instructions", model.Instructions)
                                sqlite_comm_update.Parameters.AddWithValue("@ReportDiscipline", CoreFunctions.SetSQLiteNullable(model.ReportDiscipline, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@Tags", model.Tags)
                                sqlite_comm_update.Parameters.AddWithValue("@EvidenceRequired", model.EvidenceRequired)
                                sqlite_comm_update.Parameters.AddWithValue("@EvidenceDsc", model.EvidenceDsc)
                                sqlite_comm_update.Parameters.AddWithValue("@RequestExperience", model.RequestExperience)
                                sqlite_comm_update.Parameters.AddWithValue("@RequestReason", model.RequestReason)
                                sqlite_comm_update.Parameters.AddWithValue("@RequestShareContactInfo", model.RequestShareContactInfo)
                                sqlite_comm_update.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(model.AdditionalInformationForm, "Guid"))
                                sqlite_comm_update.Parameters.AddWithValue("@Capacity", model.Capacity)
                                sqlite_comm_update.Parameters.AddWithValue("@OverCapacityOption", model.OverCapacityOption)
                                sqlite_comm_update.Parameters.AddWithValue("@Archive", model.Archive)
                                ' RecordInSync decides the timestamps. True clears
                                ' ModifiedDateTime and stamps LastSyncDateTime with the local
                                ' clock. False stamps ModifiedDateTime with the local clock and
                                ' keeps the model's own LastSyncDateTime.
                                If RecordInSync Then
                                    sqlite_comm_update.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' This pattern yields fixed-width, zero-padded text of 23
                                    ' characters, from a four-digit year down to milliseconds.
                                    ' Stored values therefore sort in time order when compared as
                                    ' plain strings.
                                    sqlite_comm_update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    sqlite_comm_update.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' model.LastSyncDateTime is written with the same pattern, so
                                    ' it stays comparable with values stamped by the True branch.
                                    sqlite_comm_update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If
                                ' The affected row count is not checked; the earlier select in
                                ' this same transaction already found the GroupID.
                                Await sqlite_comm_update.ExecuteNonQueryAsync
                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ' The update command is documented with the parameters bound for
                                ' this model, so the record that failed can be identified.
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlite_comm_update)
                                Return result
                            End Try
                        Else
                            Try
                                ' Clearing here sits inside the Try, so an error while clearing is
                                ' also reported against the insert command.
                                sqlite_comm_insert.Parameters.Clear()
                                ' The insert binds the same columns in the same order as the
                                ' update branch. Any column added to one statement needs a
                                ' matching binding in both branches.
                                sqlite_comm_insert.Parameters.AddWithValue("@GroupID", model.GroupID.ToString)
                                sqlite_comm_insert.Parameters.AddWithValue("@GroupDsc", model.GroupDsc)
                                sqlite_comm_insert.Parameters.AddWithValue("@ServiceType", model.ServiceType.ToString)
                                sqlite_comm_insert.Parameters.AddWithValue("@CentreID", model.CentreID.ToString)
                                sqlite_comm_insert.Parameters.AddWithValue("@Genre", CoreFunctions.SetSQLiteNullable(model.Genre, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@UsePart", model.UsePart)
                                sqlite_comm_insert.Parameters.AddWithValue("@UsePartLevel", model.UsePartLevel)
                                sqlite_comm_insert.Parameters.AddWithValue("@UseMemberNo", model.UseMemberNo)
                                sqlite_comm_insert.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(model.ActivityRate, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@VATCode", CoreFunctions.SetSQLiteNullable(model.VATCode, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@GAEnabled", model.GAEnabled)
                                sqlite_comm_insert.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(model.TeacherID, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@Department", CoreFunctions.SetSQLiteNullable(model.Department, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@LedgerCode", CoreFunctions.SetSQLiteNullable(model.LedgerCode, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@ActivitySection", CoreFunctions.SetSQLiteNullable(model.ActivitySection, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@ActivityLevel", CoreFunctions.SetSQLiteNullable(model.ActivityLevel, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@AgeFrom", model.AgeFrom)
                                sqlite_comm_insert.Parameters.AddWithValue("@AgeTo", model.AgeTo)
                                sqlite_comm_insert.Parameters.AddWithValue("@FullDsc", model.FullDsc)
                                sqlite_comm_insert.Parameters.AddWithValue("@Audience", model.Audience)
                                sqlite_comm_insert.Parameters.AddWithValue("@MinimumRequirements", model.MinimumRequirements)
                                sqlite_comm_insert.Parameters.AddWithValue("@Instructions", model.Instructions)
                                sqlite_comm_insert.Parameters.AddWithValue("@ReportDiscipline", CoreFunctions.SetSQLiteNullable(model.ReportDiscipline, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@Tags", model.Tags)
                                sqlite_comm_insert.Parameters.AddWithValue("@EvidenceRequired", model.EvidenceRequired)
                                sqlite_comm_insert.Parameters.AddWithValue("@EvidenceDsc", model.EvidenceDsc)
                                sqlite_comm_insert.Parameters.AddWithValue("@RequestExperience", model.RequestExperience)
                                sqlite_comm_insert.Parameters.AddWithValue("@RequestReason", model.RequestReason)
                                sqlite_comm_insert.Parameters.AddWithValue("@RequestShareContactInfo", model.RequestShareContactInfo)
                                sqlite_comm_insert.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(model.AdditionalInformationForm, "Guid"))
                                sqlite_comm_insert.Parameters.AddWithValue("@Capacity", model.Capacity)
                                sqlite_comm_insert.Parameters.AddWithValue("@OverCapacityOption", model.OverCapacityOption)
                                sqlite_comm_insert.Parameters.AddWithValue("@Archive", model.Archive)
                                ' The timestamp rule here is the same as in the update branch, so
                                ' a row gets identical ModifiedDateTime and LastSyncDateTime
                                ' handling whether it was new or already present.
                                If RecordInSync Then
                                    sqlite_comm_insert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlite_comm_insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    sqlite_comm_insert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    sqlite_comm_insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If
                                ' After this succeeds, the new row is visible to later checks in
                                ' the batch but is not committed yet.
                                Await sqlite_comm_insert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlite_comm_insert)
                                ' As with the check and update failures, this return skips the
                                ' commit and rolls back the whole batch.
                                Return result
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' This catch handles failures outside the per-command blocks, such as building
                    ' the commands or iterating a Nothing list.
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ' No single command is at fault here, so the connection string is attached
                    ' instead of a documented command.
                    result.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return result
                End Try
                ' This runs only after the loop ends without an error. Every failure path returns
                ' before it, so the transaction is rolled back and no partial batch is committed.
                xn.Commit()
            End Using
        End Using

        ' This is reached only after the commit, so a result returned from here always means the
        ' whole batch was written.
        Return result
    End Function

End Class
