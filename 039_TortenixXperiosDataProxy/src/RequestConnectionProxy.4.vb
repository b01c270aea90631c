' Writes a batch of request connection records into a local SQLite table as an upsert, using
' either the plain table or the Master table depending on UseMasterDatabase. Inside one
' transaction it prepares three reusable commands: an existence check, an update and an insert.
' For each model it runs the check, then sends the record to the update or the insert command with
' freshly cleared parameters. The RecordInSync flag decides whether each row is stamped as just
' synchronised or as locally modified. Any failure returns at once with error details in the
' returned ServerReplyContext and skips the commit, so the batch is stored all together or not at
' all.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class RequestConnectionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Every path returns the same ServerReplyContext object. On failure its Success is False, and
    ''' ErrorContext describes the exception and the command or connection involved. On the normal
    ''' path it comes back after the commit, and nothing in this method has written to it. An empty
    ''' list runs no commands, commits an empty transaction and returns the untouched context.
    ''' </summary>
    Public Async Function UpdateRequestConnectionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal RequestConnectionModels As List(Of RequestConnectionModel)) As Task(Of ServerReplyContext)

        Dim cmdCheck As SqliteCommand
        Dim cmdUpdate As SqliteCommand
        Dim cmdInsert As SqliteCommand
        Dim Context As New ServerReplyContext
        ' This is reused per record as the flag saying whether the check reader found the row. It
        ' is not the method's result.
        Dim Success As Boolean
        Dim TableName As String = "tblRequestConnection"

        ' Only the table name is built into the SQL text, and every value travels as a parameter.
        ' With UseMasterDatabase set, the target becomes tblRequestConnectionMaster for all three
        ' statements.
        If UseMasterDatabase Then TableName &= "Master"

        ' The wrapper's Connection property supplies the SqliteConnection that the transaction and
        ' all three commands share. It must already be open, because a transaction is started on
        ' it straight away.
        Using Connection As New DatabaseConnection

            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so locks
            ' are taken only at the first read or write. If this Using block is left without
            ' Commit, disposing the transaction rolls back everything written in it.
            Using dbTrans As SqliteTransaction = Connection.Connection.BeginTransaction(True)

                ' This outer handler only sees failures the per-record handlers do not catch, such
                ' as an error while constructing the commands.
                Try

                    ' prepare our command object
                    cmdCheck = New SqliteCommand($"Select [RequestConnectionID] from {TableName} where RequestConnectionID = @RequestConnectionID", Connection.Connection, dbTrans)
                    ' Only the key column is selected, because the reader is used just to learn
                    ' whether any row comes back.
                    cmdCheck.CommandType = CommandType.Text

                    ' prepare our command object
                    cmdUpdate = New SqliteCommand($"Update {TableName} Set [RequestConnectionID] = @RequestConnectionID,[RequestConnectionStatus] = @RequestConnectionStatus,[PupilID] = @PupilID,[ContactID] = @ContactID,[SchoolID] = @SchoolID,[TeacherID] = @TeacherID,[DietaryNeeds] = @DietaryNeeds,[SpecialAccess] = @SpecialAccess,[MedicalNotes] = @MedicalNotes,[FirstName] = @FirstName,[LastName] = @LastName,[Email] = @Email,[SEND] = @SEND,[LookedAfterChild] = @LookedAfterChild,[SchoolYearOffset] = @SchoolYearOffset,[BeenInCare] = @BeenInCare,[TimeInCare] = @TimeInCare,[YoungCarer] = @YoungCarer,[EthnicGroup] = @EthnicGroup,[DOB] = @DOB,[NationalityCode] = @NationalityCode,[Gender] = @Gender,[Pronouns] = @Pronouns,[GenderSelfIdentify] = @GenderSelfIdentify,[EthnicitySelfIdentify] = @EthnicitySelfIdentify,[RelationshipType] = @RelationshipType,[RequestDateTime] = @RequestDateTime,[HireRequired] = @HireRequired,[ResourceGroup] = @ResourceGroup,[ResourceType] = @ResourceType,[ActivityPlan] = @ActivityPlan,[HireRemission] = @HireRemission,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [RequestConnectionID]= @RequestConnectionID", Connection.Connection, dbTrans)

                    ' Every column is rewritten from the model. RecordDeleted is not in the column
                    ' list, so an existing row keeps its current deleted flag.
                    cmdUpdate.CommandType = CommandType.Text

                    ' prepare our command object
                    cmdInsert = New SqliteCommand($"Insert into {TableName}([RequestConnectionID],[RequestConnectionStatus],[PupilID],[ContactID],[SchoolID],[TeacherID],[DietaryNeeds],[SpecialAccess],[MedicalNotes],[FirstName],[LastName],[Email],[SEND],[LookedAfterChild],[SchoolYearOffset],[BeenInCare],[TimeInCare],[YoungCarer],[EthnicGroup],[DOB],[NationalityCode],[Gender],[Pronouns],[GenderSelfIdentify],[EthnicitySelfIdentify],[RelationshipType],[RequestDateTime],[HireRequired],[ResourceGroup],[ResourceType],[ActivityPlan],[HireRemission],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@RequestConnectionID,@RequestConnectionStatus,@PupilID,@ContactID,@SchoolID,@TeacherID,@DietaryNeeds,@SpecialAccess,@MedicalNotes,@FirstName,@LastName,@Email,@SEND,@LookedAfterChild,@SchoolYearOffset,@BeenInCare,@TimeInCare,@YoungCarer,@EthnicGroup,@DOB,@NationalityCode,@Gender,@Pronouns,@GenderSelfIdentify,@EthnicitySelfIdentify,@RelationshipType,@RequestDateTime,@HireRequired,@ResourceGroup,@ResourceType,@ActivityPlan,@HireRemission,@ModifiedDateTime,@LastSyncDateTime,0)", Connection.Connection, dbTrans)

                    ' RecordDeleted is written as the literal 0, so every inserted row starts out
                    ' not deleted.
                    cmdInsert.CommandType = CommandType.Text

                    ' The three commands are built once and reused for every record. Records run
                    ' in list order, and all of them share the transaction. If an ID appears
                    ' twice, the first occurrence is inserted and the later one sees that row
                    ' through the same transaction, so it takes the update path and its values
                    ' win.
                    For Each listrequestconnectionModel As RequestConnectionModel In RequestConnectionModels

                        ' Reset so a row found for the previous record cannot send this record
                        ' down the update path.
                        Success = False

                        ' The reused command would otherwise keep adding parameters across
                        ' iterations, so each record must start from an empty collection.
                        cmdCheck.Parameters.Clear()

                        ' Assign values to Parameters
                        cmdCheck.Parameters.AddWithValue("@RequestConnectionID", listrequestconnectionModel.RequestConnectionID.ToString)

                        ' A failure here is reported with the check command's details rather than
                        ' falling through to the outer handler.
                        Try

                            ' Any returned row sets the flag. If several rows matched, the result
                            ' would still just be True.
                            Using sdr As SqliteDataReader = Await cmdCheck.ExecuteReaderAsync

                                Do While sdr.Read

                                    Success = True

                                Loop

                            End Using

                        Catch ex As Exception

                            ' A failed check abandons the whole batch. Returning here skips
                            ' Commit, and disposing the transaction also rolls back rows already
                            ' written for earlier records in the list.
                            Context.Success = False
                            Context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ' ProxyHelper's rendering of the failing command is attached, so the
                            ' statement that failed is kept alongside the exception.
                            Context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheck)
                            Return Context

                        End Try

                        ' Update when the check found the key and insert otherwise. Both branches
                        ' bind the same parameter names that their SQL text expects.
                        If Success Then
                            ' The record already exists, we will need to update

                            cmdUpdate.Parameters.Clear()

                            ' The key is bound as its string form, which is the same form the
                            ' insert writes and the check looks up. This keeps all three
                            ' statements matching on one representation.
                            Try

                                'Assign Parameters
                                cmdUpdate.Parameters.AddWithValue("@RequestConnectionID", listrequestconnectionModel.RequestConnectionID.ToString)


                                cmdUpdate.Parameters.AddWithValue("@RequestConnectionStatus", listrequestconnectionModel.RequestConnectionStatus)

                                ' Optional keys and lookup values go through
                                ' CoreFunctions.SetSQLiteNullable with a type tag. Free text and
                                ' flag fields are bound directly from the model.
                                cmdUpdate.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.PupilID, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@ContactID", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.ContactID, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.SchoolID, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.TeacherID, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@DietaryNeeds", listrequestconnectionModel.DietaryNeeds)

                                cmdUpdate.Parameters.AddWithValue("@SpecialAccess", listrequestconnectionModel.SpecialAccess)

                                cmdUpdate.Parameters.AddWithValue("@MedicalNotes", listrequestconnectionModel.MedicalNotes)

                                cmdUpdate.Parameters.AddWithValue("@FirstName", listrequestconnectionModel.FirstName)

                                cmdUpdate.Parameters.AddWithValue("@LastName", listrequestconnectionModel.LastName)

                                cmdUpdate.Parameters.AddWithValue("@Email", listrequestconnectionModel.Email)

                                cmdUpdate.Parameters.AddWithValue("@SEND", listrequestconnectionModel.SEND)

                                cmdUpdate.Parameters.AddWithValue("@LookedAfterChild", listrequestconnectionModel.LookedAfterChild)

                                cmdUpdate.Parameters.AddWithValue("@SchoolYearOffset", listrequestconnectionModel.SchoolYearOffset)

                                cmdUpdate.Parameters.AddWithValue("@BeenInCare", listrequestconnectionModel.BeenInCare)

                                cmdUpdate.Parameters.AddWithValue("@TimeInCare", listrequestconnectionModel.TimeInCare)

                                cmdUpdate.Parameters.AddWithValue("@YoungCarer", listrequestconnectionModel.YoungCarer)

                                cmdUpdate.Parameters.AddWithValue("@EthnicGroup", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.EthnicGroup, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@DOB", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.DOB, "DateTime"))

                                cmdUpdate.Parameters.AddWithValue("@NationalityCode", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.NationalityCode, "String"))

                                cmdUpdate.Parameters.AddWithValue("@Gender", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.Gender, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@Pronouns", listrequestconnectionModel.Pronouns)

                                cmdUpdate.Parameters.AddWithValue("@GenderSelfIdentify", listrequestconnectionModel.GenderSelfIdentify)

                                cmdUpdate.Parameters.AddWithValue("@EthnicitySelfIdentify", listrequestconnectionModel.EthnicitySelfIdentify)

                                cmdUpdate.Parameters.AddWithValue("@RelationshipType", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.RelationshipType, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@RequestDateTime", listrequestconnectionModel.RequestDateTime)

                                cmdUpdate.Parameters.AddWithValue("@HireRequired", listrequestconnectionModel.HireRequired)

                                cmdUpdate.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.ResourceGroup, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@ResourceType", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.ResourceType, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.ActivityPlan, "Guid"))

                                cmdUpdate.Parameters.AddWithValue("@HireRemission", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.HireRemission, "Guid"))

                                ' When the data has just come from the server, the row is marked
                                ' clean: ModifiedDateTime is set to null and LastSyncDateTime to
                                ' now. Otherwise ModifiedDateTime is set to now and the model's
                                ' last sync time is kept. Times are local and stored as text; for
                                ' example, 14:05:09 plus 7 ms renders its time part as
                                ' 14:05:09.007.
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{listrequestconnectionModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' The affected-row count is not checked, since the existence check
                                ' has already found the row within this transaction.
                                Await cmdUpdate.ExecuteNonQueryAsync()

                            Catch ex As Exception

                                ' An update failure rolls back the whole batch in the same way,
                                ' with the update statement attached instead of the check.
                                Context.Success = False
                                Context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                Context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return Context

                            End Try

                        Else
                            ' The record does not currently exist, we need to add it now

                            Try

                                ' The parameters are cleared before binding, just as for the other
                                ' two commands, because this command is reused for every record
                                ' that takes the insert path.
                                cmdInsert.Parameters.Clear()

                                'Assign Parameters
                                cmdInsert.Parameters.AddWithValue("@RequestConnectionID", listrequestconnectionModel.RequestConnectionID.ToString)


                                ' The parameters mirror the update branch, so a record gets the
                                ' same column values whichever path it takes.
                                cmdInsert.Parameters.AddWithValue("@RequestConnectionStatus", listrequestconnectionModel.RequestConnectionStatus)

                                cmdInsert.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.PupilID, "Guid"))

                                cmdInsert.Parameters.AddWithValue("@ContactID", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.ContactID, "Guid"))

                                cmdInsert.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.SchoolID, "Guid"))

                                cmdInsert.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.TeacherID, "Guid"))

                                cmdInsert.Parameters.AddWithValue("@DietaryNeeds", listrequestconnectionModel.DietaryNeeds)

                                cmdInsert.Parameters.AddWithValue("@SpecialAccess", listrequestconnectionModel.SpecialAccess)

                                cmdInsert.Parameters.AddWithValue("@MedicalNotes", listrequestconnectionModel.MedicalNotes)

                                cmdInsert.Parameters.AddWithValue("@FirstName", listrequestconnectionModel.FirstName)

                                cmdInsert.Parameters.AddWithValue("@LastName", listrequestconnectionModel.LastName)

                                cmdInsert.Parameters.AddWithValue("@Email", listrequestconnectionModel.Email)

                                cmdInsert.Parameters.AddWithValue("@SEND", listrequestconnectionModel.SEND)

                                cmdInsert.Parameters.AddWithValue("@LookedAfterChild", listrequestconnectionModel.LookedAfterChild)

                                cmdInsert.Parameters.AddWithValue("@SchoolYearOffset", listrequestconnectionModel.SchoolYearOffset)

                                cmdInsert.Parameters.AddWithValue("@BeenInCare", listrequestconnectionModel.BeenInCare)

                                cmdInsert.Parameters.AddWithValue("@TimeInCare", listrequestconnectionModel.TimeInCare)

                                cmdInsert.Parameters.AddWithValue("@YoungCarer", listrequestconnectionModel.YoungCarer)

                                cmdInsert.Parameters.AddWithValue("@EthnicGroup", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.EthnicGroup, "Guid"))

                                cmdInsert.Parameters.AddWithValue("@DOB", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.DOB, "DateTime"))

                                cmdInsert.Parameters.AddWithValue("@NationalityCode", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.NationalityCode, "String"))

                                cmdInsert.Parameters.AddWithValue("@Gender", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.Gender, "Guid"))

                                cmdInsert.Parameters.AddWithValue("@Pronouns", listrequestconnectionModel.Pronouns)

                                cmdInsert.Parameters.AddWithValue("@GenderSelfIdentify", listrequestconnectionModel.GenderSelfIdentify)

                                cmdInsert.Parameters.AddWithValue("@EthnicitySelfIdentify", listrequestconnectionModel.EthnicitySelfIdentify)

                                cmdInsert.Parameters.AddWithValue("@RelationshipType", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.RelationshipType, "Guid"))

                                ' The request time is converted with ToLocalTime and stored as
                                ' millisecond text in the same pattern as the sync stamps. A value
                                ' whose Kind is Unspecified is treated by ToLocalTime as UTC and
                                ' shifted by the local offset.
                                cmdInsert.Parameters.AddWithValue("@RequestDateTime", $"{listrequestconnectionModel.RequestDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")

                                cmdInsert.Parameters.AddWithValue("@HireRequired", listrequestconnectionModel.HireRequired)

                                cmdInsert.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.ResourceGroup, "Guid"))

                                cmdInsert.Parameters.AddWithValue("@ResourceType", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.ResourceType, "Guid"))

                                cmdInsert.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.ActivityPlan, "Guid"))

                                cmdInsert.Parameters.AddWithValue("@HireRemission", CoreFunctions.SetSQLiteNullable(listrequestconnectionModel.HireRemission, "Guid"))

                                ' The stamping rule is the same as in the update branch, so
                                ' inserted and updated rows end up in an identical sync state.
                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{listrequestconnectionModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' Executed inside the shared transaction, so the new row is
                                ' visible to the check for any later record with the same key.
                                Await cmdInsert.ExecuteNonQueryAsync()

                            Catch ex As Exception

                                ' An insert failure also discards every earlier record in the
                                ' batch, with the insert statement attached for diagnosis.
                                Context.Success = False
                                Context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                Context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                Return Context

                            End Try

                        End If

                    Next

                Catch ex As Exception

                    ' No single command is to blame here, so the connection string is attached
                    ' instead of a command rendering.
                    Context.Success = False
                    Context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Context.ErrorContext.AdditionalInformation = $"Connection String : {Connection.Connection.ConnectionString}"
                    Return Context

                End Try

                ' This is reached only when every record succeeded, and it makes the whole batch
                ' visible at once. Commit sits outside the Try, so an exception from it propagates
                ' to the caller instead of being reported in Context.
                dbTrans.Commit()

            End Using

        End Using

        ' The context is returned as the loop left it, with no field changed on this path.
        Return Context

    End Function

End Class
