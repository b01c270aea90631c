' Writes group records into the local SQLite group table, or its Master variant, and removes them
' again. The upsert method validates the table and prepares an existence check, an update and an
' insert once on the shared local connection. It reuses them for every item in the list, choosing
' update or insert per group and stamping the modified and sync timestamps according to
' RecordInSync. The delete method either removes the row outright or sets its RecordDeleted flag.
' Both methods report command failures through a ServerReplyContext's Success and ErrorContext
' fields.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite


Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Updates the local database's group table
    ''' </summary>
    ''' <param name="RecordInSync">True if the data is coming from the cloud to the local db, False if it needs to be marked as dirty and synced.</param>
    ''' <param name="syncGroupModels">the group model's list to update with.</param>
    ''' <param name="UseMasterDatabase">True if we wish to use the master database.</param>
    ''' <returns>True if updated, otherwise False.</returns>
    Public Async Function UpdateGroupListToSyncAsync(
                        ByVal RecordInSync As Boolean,
                        ByVal syncGroupModels As List(Of syncGroupModel),
                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Validation runs before any SQL is built. When it fails, its context is converted and
        ' returned immediately, so no command is ever created or disposed on that path.
        Dim ServerContext = Me.ValidateLocalTable(UseMasterDatabase)

        'If the table was not valid.
        If Not ServerContext.Success Then
            Return ServerContext.ToServerReplyContext
        End If

        ' The table name cannot be a SQL parameter, so it is concatenated into each statement. It
        ' can only be one of two literals: "tblGroup", or "tblGroupMaster" when UseMasterDatabase
        ' is True.
        Dim TortenixTable As String = "tblGroup"

        If UseMasterDatabase Then TortenixTable += "Master"

        'SQL Command to check if the group entry already exists in the local db
        Dim CheckSql = "Select [GroupID] from " & TortenixTable & " where GroupID = @GroupID"
        ' Created once and reused for every group in the list. Its parameters are cleared and
        ' re-added on each iteration so that only the current GroupID is bound.
        Dim GroupCheckCommand As New SqliteCommand(CheckSql, LocalDatabase.LocalDatabaseConnection)
        GroupCheckCommand.CommandType = CommandType.Text

        'SQL Command to update the group if the entry already exists in the local db
        Dim UpdateSql = "Update " & TortenixTable & " Set" &
                       " [GroupID] = @GroupID," &
                       "[GroupDsc] = @GroupDsc," &
                       "[FullDsc] = @FullDsc," &
                       "[Audience] = @Audience," &
                       "[MinimumRequirements] = @MinimumRequirements," &
                       "[Instructions] = @Instructions," &
                       "[Genre] = @Genre," &
                       "[Chargeable] = @Chargeable," &
                       "[ActivityRate] = @ActivityRate," &
                       "[EnrolmentFee] = @EnrolmentFee," &
                       "[VATCode] = @VATCode," &
                       "[GAEnabled] = @GAEnabled," &
                       "[TeacherID] = @TeacherID," &
                       "[Department] = @Department," &
                       "[LedgerCode] = @LedgerCode," &
                       "[CentreID] = @CentreID," &
                       "[ServiceType] = @ServiceType," &
                       "[StartDateOption] = @StartDateOption," &
                       "[AgeFrom] = @AgeFrom," &
                       "[AgeTo] = @AgeTo," &
                       "[IncludeInCatalog] = @IncludeInCatalog," &
                       "[ActivitySection] = @ActivitySection," &
                       "[ActivityLevel] = @ActivityLevel," &
                       "[InstallmentOption] = @InstallmentOption," &
                       "[ImageExists] = @ImageExists," &
                       "[UsePart] = @UsePart," &
                       "[UseMemberNo] = @UseMemberNo," &
                       "[Archive] = @Archive," &
                       "[ModifiedDateTime] = @ModifiedDateTime," &
                       " [LastSyncDateTime] = @LastSyncDateTime" &
                       " Where  [GroupID]= @GroupID"
        ' The SET list also rewrites GroupID with the value it is matched on, so the key does not
        ' change. RecordDeleted is not part of this statement, so an existing row keeps whatever
        ' deleted flag it already had.
        Dim UpdateCommand As New SqliteCommand(UpdateSql, LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text

        'SQL Command to insert the group if the entry is new to the local db
        Dim InsertSql As String = "Insert into " & TortenixTable &
                                  "([GroupID],[GroupDsc],[FullDsc],[Audience],[MinimumRequirements],[Instructions],[Genre],[Chargeable],[ActivityRate],[EnrolmentFee],[VATCode],[GAEnabled],[TeacherID],[Department],[LedgerCode],[CentreID],[ServiceType],[StartDateOption],[AgeFrom],[AgeTo],[IncludeInCatalog],[ActivitySection],[ActivityLevel],[InstallmentOption],[ImageExists],[UsePart],[UseMemberNo],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " &
                                  "values (@GroupID,@GroupDsc,@FullDsc,@Audience,@MinimumRequirements,@Instructions,@Genre,@Chargeable,@ActivityRate,@EnrolmentFee,@VATCode,@GAEnabled,@TeacherID,@Department,@LedgerCode,@CentreID,@ServiceType,@StartDateOption,@AgeFrom,@AgeTo,@IncludeInCatalog,@ActivitySection,@ActivityLevel,@InstallmentOption,@ImageExists,@UsePart,@UseMemberNo,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
        ' Binds the same 30 parameters as the update, plus a literal 0 for RecordDeleted, so every
        ' newly inserted row starts out not flagged as deleted.
        Dim InsertCommand As New SqliteCommand(InsertSql, LocalDatabase.LocalDatabaseConnection)
        InsertCommand.CommandType = CommandType.Text

        ' A single reply is shared across the whole loop. Only the failure paths below change it,
        ' so after a full successful pass it is returned exactly as constructed.
        Dim ReplyContext = New ServerReplyContext

        'Check if we can perform a db operation
        Try
            'For Each Group to add to the database
            For Each Group In syncGroupModels

                'Check if the Group exists already. True/False
                Dim GroupExists As Boolean = False

                ' On a new database the lookup is skipped and control jumps to PerformInsert with
                ' GroupExists False, so every item is inserted. This happens even if the list
                ' repeats a GroupID, because no existence check is made.
                If LocalDatabase.IsNewDatabase Then GroupExists = False : GoTo PerformInsert 'Skip Check Query

                'Execute a check command
                GroupCheckCommand.Parameters.Clear()
                ' GroupID is bound as its ToString text, the same form used by the update, insert
                ' and delete statements. Rows therefore only match when they were written in that
                ' textual form.
                GroupCheckCommand.Parameters.AddWithValue("@GroupID", Group.GroupID.ToString)
                Try
                    ' Any returned row sets GroupExists, and zero rows leaves it False so the
                    ' group is inserted. The Using block closes the reader before the next command
                    ' runs on the same connection.
                    Using res = Await GroupCheckCommand.ExecuteReaderAsync
                        While res.Read
                            GroupExists = True
                        End While
                    End Using
                Catch ex As Exception
                    ' A failed lookup stops the whole batch at once. Groups earlier in the list
                    ' have already been written, because no transaction wraps the loop. The outer
                    ' Finally still disposes the commands when this Return runs.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(GroupCheckCommand)
                    Return ReplyContext
                End Try

' Reached both by the GoTo for new databases and by falling through after the lookup. From here,
' GroupExists alone decides between the update and insert branches.
PerformInsert:

                'Did it Exist
                If GroupExists Then
                    'Attempt to Update the existing record
                    UpdateCommand.Parameters.Clear()
                    Try
                        ' Each group gets a fresh set of parameters after the Clear above.
                        ' GroupID, CentreID and ServiceType are converted with ToString, while the
                        ' Guid-typed optional fields go through ProxyHelper.SetSQLiteNullable with
                        ' the "Guid" type name.
                        UpdateCommand.Parameters.AddWithValue("@GroupID", Group.GroupID.ToString)
                        UpdateCommand.Parameters.AddWithValue("@GroupDsc", Group.GroupDsc)
                        UpdateCommand.Parameters.AddWithValue("@FullDsc", Group.FullDsc)
                        UpdateCommand.Parameters.AddWithValue("@Audience", Group.Audience)
                        UpdateCommand.Parameters.AddWithValue("@MinimumRequirements", Group.MinimumRequirements)
                        UpdateCommand.Parameters.AddWithValue("@Instructions", Group.Instructions)
                        UpdateCommand.Parameters.AddWithValue("@Genre", ProxyHelper.SetSQLiteNullable(Group.Genre, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@Chargeable", Group.Chargeable)
                        UpdateCommand.Parameters.AddWithValue("@ActivityRate", ProxyHelper.SetSQLiteNullable(Group.ActivityRate, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@EnrolmentFee", Group.EnrolmentFee)
                        UpdateCommand.Parameters.AddWithValue("@VATCode", ProxyHelper.SetSQLiteNullable(Group.VATCode, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@GAEnabled", Group.GAEnabled)
                        UpdateCommand.Parameters.AddWithValue("@TeacherID", ProxyHelper.SetSQLiteNullable(Group.TeacherID, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@Department", ProxyHelper.SetSQLiteNullable(Group.Department, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@LedgerCode", ProxyHelper.SetSQLiteNullable(Group.LedgerCode, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@CentreID", Group.CentreID.ToString)
                        UpdateCommand.Parameters.AddWithValue("@ServiceType", Group.ServiceType.ToString)
                        UpdateCommand.Parameters.AddWithValue("@StartDateOption", Group.StartDateOption)
                        UpdateCommand.Parameters.AddWithValue("@AgeFrom", Group.AgeFrom)
                        UpdateCommand.Parameters.AddWithValue("@AgeTo", Group.AgeTo)
                        UpdateCommand.Parameters.AddWithValue("@IncludeInCatalog", Group.IncludeInCatalog)
                        UpdateCommand.Parameters.AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(Group.ActivitySection, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(Group.ActivityLevel, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@InstallmentOption", Group.InstallmentOption)
                        UpdateCommand.Parameters.AddWithValue("@ImageExists", Group.ImageExists)
                        UpdateCommand.Parameters.AddWithValue("@UsePart", Group.UsePart)
                        UpdateCommand.Parameters.AddWithValue("@UseMemberNo", Group.UseMemberNo)
                        UpdateCommand.Parameters.AddWithValue("@Archive", Group.Archive)

                        'Are we updating record from a valid sync operation or making the record dirty for future syncs
                        If RecordInSync Then
                            ' When the data arrives in sync, ModifiedDateTime is cleared and
                            ' LastSyncDateTime becomes the local time now. Otherwise
                            ' ModifiedDateTime is set to now, which marks the row as changed, and
                            ' the model's own LastSyncDateTime is kept. Both formats drop the
                            ' seconds, so a clock reading of 14:05:59 is stored as "14:05".
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Group.LastSyncDateTime))
                        End If

                        ' The number of affected rows is ignored. An update that matches nothing
                        ' raises no error here.
                        Await UpdateCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' As with the lookup, a failed update returns at once. The remaining
                        ' groups are left unprocessed and the earlier ones stay written.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        Return ReplyContext
                    End Try

                Else
                    'Attempt to Insert a new record into the table
                    Try
                        ' Unlike the update branch, the Clear sits inside the Try, so a failure
                        ' while clearing is also reported with the insert command's details.
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@GroupID", Group.GroupID.ToString)
                        InsertCommand.Parameters.AddWithValue("@GroupDsc", Group.GroupDsc)
                        InsertCommand.Parameters.AddWithValue("@FullDsc", Group.FullDsc)
                        InsertCommand.Parameters.AddWithValue("@Audience", Group.Audience)
                        InsertCommand.Parameters.AddWithValue("@MinimumRequirements", Group.MinimumRequirements)
                        InsertCommand.Parameters.AddWithValue("@Instructions", Group.Instructions)
                        InsertCommand.Parameters.AddWithValue("@Genre", ProxyHelper.SetSQLiteNullable(Group.Genre, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@Chargeable", Group.Chargeable)
                        InsertCommand.Parameters.AddWithValue("@ActivityRate", ProxyHelper.SetSQLiteNullable(Group.ActivityRate, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@EnrolmentFee", Group.EnrolmentFee)
                        InsertCommand.Parameters.AddWithValue("@VATCode", ProxyHelper.SetSQLiteNullable(Group.VATCode, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@GAEnabled", Group.GAEnabled)
                        InsertCommand.Parameters.AddWithValue("@TeacherID", ProxyHelper.SetSQLiteNullable(Group.TeacherID, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@Department", ProxyHelper.SetSQLiteNullable(Group.Department, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@LedgerCode", ProxyHelper.SetSQLiteNullable(Group.LedgerCode, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@CentreID", Group.CentreID.ToString)
                        InsertCommand.Parameters.AddWithValue("@ServiceType", Group.ServiceType.ToString)
                        InsertCommand.Parameters.AddWithValue("@StartDateOption", Group.StartDateOption)
                        InsertCommand.Parameters.AddWithValue("@AgeFrom", Group.AgeFrom)
                        InsertCommand.Parameters.AddWithValue("@AgeTo", Group.AgeTo)
                        InsertCommand.Parameters.AddWithValue("@IncludeInCatalog", Group.IncludeInCatalog)
                        InsertCommand.Parameters.AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(Group.ActivitySection, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(Group.ActivityLevel, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@InstallmentOption", Group.InstallmentOption)
                        InsertCommand.Parameters.AddWithValue("@ImageExists", Group.ImageExists)
                        InsertCommand.Parameters.AddWithValue("@UsePart", Group.UsePart)
                        InsertCommand.Parameters.AddWithValue("@UseMemberNo", Group.UseMemberNo)
                        InsertCommand.Parameters.AddWithValue("@Archive", Group.Archive)

                        'Are we inserting record from a valid sync operation or making the record dirty for future syncs
                        If RecordInSync Then
                            ' Uses the same timestamp rule as the update branch: in-sync rows get
                            ' a null ModifiedDateTime and a fresh LastSyncDateTime, while locally
                            ' made rows get ModifiedDateTime set to now.
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Group.LastSyncDateTime))
                        End If

                        Await InsertCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        ' An insert failure leaves the loop with Exit For rather than Return. The
                        ' Finally still runs, and the method reaches the final Return with Success
                        ' already False, so later groups are skipped just as on the other failure
                        ' paths.
                        Exit For
                    End Try

                End If

            Next
        Catch ex As Exception
            ' This catches errors outside the inner Try blocks. Examples are a Nothing list, where
            ' For Each throws a NullReferenceException, or a failure while binding the lookup
            ' parameter. In these cases the connection string is recorded instead of a command
            ' description.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit from the Try, including the Returns inside the loop, so all three
            ' prepared commands are always disposed once validation has passed.
            GroupCheckCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try

        ' An empty list skips the loop entirely and returns the untouched reply.
        Return ReplyContext

    End Function

    ''' <summary>
    ''' Deletes a group entry from the local database.
    ''' </summary>
    ''' <param name="RecordInSync">True if the data is coming from the cloud to the local db, False if it needs to be marked as deleted in the local database.</param>
    ''' <param name="GroupID">The groupID to purge from the database.</param>
    ''' <param name="UseMasterDatabase">True if we wish to use the master database.</param>
    ''' <returns>True if deleted, otherwise False.</returns>
    Public Async Function DeleteGroupToSyncAsync(
                            ByVal RecordInSync As Boolean,
                            ByVal GroupID As System.Guid,
                            Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' The same validation gate as the upsert. A failed check returns before any delete or flag
        ' update runs.
        Dim ServerContext = Me.ValidateLocalTable(UseMasterDatabase)

        'If the table was not valid.
        If Not ServerContext.Success Then
            Return ServerContext.ToServerReplyContext
        End If

        Dim TortenixTable As String = "tblGroup"

        ' Picks the same two table names as the upsert, so a delete acts on whichever table that
        ' method wrote to.
        If UseMasterDatabase Then TortenixTable += "Master"

        ' Only set to failure in the catch blocks below. Otherwise it is returned as constructed.
        Dim ReplyContext = New ServerReplyContext

        'Are we deleting this record as part of a sync
        If RecordInSync Then
            ' When the deletion arrives in sync, the row is removed physically and no
            ' RecordDeleted flag is left behind.
            Dim DeleteSql = "Delete from " & TortenixTable & " where [GroupID] = @GroupID"
            Using DeleteCommand As New SqliteCommand(DeleteSql, LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text
                Try
                    ' Bound as ToString text so that it matches the form the upsert stored. An ID
                    ' with no matching row affects zero rows and is not treated as an error.
                    DeleteCommand.Parameters.AddWithValue("@GroupID", GroupID.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ' Unlike the upsert, a failure here does not return early. The error is
                    ' recorded, the Using block disposes the command, and execution falls through
                    ' to the single Return below.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            'Mark the  record for deletion during the sync process
            Dim MarkDeleteSql = "Update " & TortenixTable & " Set RecordDeleted = 1 where [GroupID] = @GroupID"
            ' For a local deletion the row is kept and only RecordDeleted is set to 1. No other
            ' column, including ModifiedDateTime, is changed by this statement.
            Using MarkDeleteCommand As New SqliteCommand(MarkDeleteSql, LocalDatabase.LocalDatabaseConnection)
                MarkDeleteCommand.CommandType = CommandType.Text
                Try
                    MarkDeleteCommand.Parameters.AddWithValue("@GroupID", GroupID.ToString)
                    ' A GroupID that is absent from the table updates nothing and still leaves the
                    ' reply in its successful state.
                    Await MarkDeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ' Records the failure together with a description of the flag update command,
                    ' then falls through to the shared Return.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(MarkDeleteCommand)
                End Try
            End Using
        End If

        ' Returns either the untouched reply or the one filled in by whichever branch's catch ran.
        Return ReplyContext

    End Function

End Class
