' Saves ConsultationEventServiceType rows into a local SQLite table for syncing. It offers a batch
' insert-or-update and a single-record delete. Both methods pick the table name, adding the
' "Master" suffix when UseMasterDatabase is set. Each opens a DatabaseConnection with one
' transaction and reports failures through a ServerReplyContext instead of throwing. The
' RecordInSync flag decides whether rows are marked as already synced or as changed locally. For
' deletes, it also decides between removing the row and flagging it with RecordDeleted.
Imports System.Net.Http.Json
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeProxy
    Inherits TortenixBaseProxy

#Region " Actions using the standard API "

#Region " Insert or update, Sync only "

    ''' <summary>
    ''' Runs an upsert for each model in the list, in list order. It checks whether the key exists
    ''' with a select, then runs either the update or the insert. All writes share one transaction,
    ''' so any failure returns before Commit and none of the batch is kept. An empty list runs no
    ''' statements, commits an empty transaction and returns an untouched reply.
    ''' </summary>
    Public Async Function UpdateConsultationEventServiceTypeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ConsultationEventServiceTypeModels As List(Of ConsultationEventServiceTypeModel)) As Task(Of ServerReplyContext)
        Dim oServerReplyContext As New ServerReplyContext
        Dim sTableName = "tblConsultationEventServiceType"
        ' The table name is built by string concatenation from a constant, so with the flag set
        ' every statement targets "tblConsultationEventServiceTypeMaster".
        If UseMasterDatabase Then sTableName &= "Master"
        Using myConnection As New DatabaseConnection
            ' The True argument is the deferred flag of Microsoft.Data.Sqlite, so the database
            ' lock is taken at the first statement rather than when the transaction begins. All
            ' three commands are created once against this transaction and reused for every model.
            Using oTransaction = myConnection.Connection.BeginTransaction(True)
                ' Only the key column is read, because the result serves purely as an existence
                ' check that decides between update and insert.
                Dim oSelectSqliteCommand As SqliteCommand = New SqliteCommand("Select [ConsultationEventServiceType] from " + sTableName & " where ConsultationEventServiceType = @ConsultationEventServiceType", myConnection.Connection, oTransaction)
                oSelectSqliteCommand.CommandType = CommandType.Text
                ' The key is set to its own value, so the row keeps its identity. RecordDeleted is
                ' not in the Set list, so a row already flagged deleted keeps that flag after
                ' being updated.
                Dim oUpdateSqliteCommand As SqliteCommand = New SqliteCommand("Update " + sTableName & " Set [ConsultationEventServiceType] = @ConsultationEventServiceType,[ConsultationEvent] = @ConsultationEvent,[ServiceTypeCategory] = @ServiceTypeCategory,[ServiceType] = @ServiceType,[VenueID] = @VenueID,[ActivityID] = @ActivityID,[TeacherID] = @TeacherID,[SchoolID] = @SchoolID,[CentreID] = @CentreID,[GroupID] = @GroupID,[EventID] = @EventID,[Audition] = @Audition,[ExamSession] = @ExamSession,[Study] = @Study,[ActivityPlan] = @ActivityPlan,[Description] = @Description,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ConsultationEventServiceType]= @ConsultationEventServiceType", myConnection.Connection, oTransaction)
                oUpdateSqliteCommand.CommandType = CommandType.Text
                ' RecordDeleted is written as the literal 0, so every newly inserted row starts as
                ' not deleted.
                Dim oInsertSqliteCommand As SqliteCommand = New SqliteCommand("Insert into " + sTableName & "([ConsultationEventServiceType],[ConsultationEvent],[ServiceTypeCategory],[ServiceType],[VenueID],[ActivityID],[TeacherID],[SchoolID],[CentreID],[GroupID],[EventID],[Audition],[ExamSession],[Study],[ActivityPlan],[Description],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ConsultationEventServiceType,@ConsultationEvent,@ServiceTypeCategory,@ServiceType,@VenueID,@ActivityID,@TeacherID,@SchoolID,@CentreID,@GroupID,@EventID,@Audition,@ExamSession,@Study,@ActivityPlan,@Description,@ModifiedDateTime,@LastSyncDateTime,0)", myConnection.Connection, oTransaction)
                oInsertSqliteCommand.CommandType = CommandType.Text
                Try
                    For Each oConsultationEventServiceTypeModel In ConsultationEventServiceTypeModels
                        Dim RecordFound As Boolean = False
                        ' Parameters are cleared on each pass, since the command object is reused
                        ' and AddWithValue would otherwise add a second parameter with the same
                        ' name.
                        oSelectSqliteCommand.Parameters.Clear()
                        ' Keys are compared as the text from Guid.ToString, which is the
                        ' hyphenated 36-character form. Stored keys must use that same text for a
                        ' match to be found.
                        oSelectSqliteCommand.Parameters.AddWithValue("@ConsultationEventServiceType", oConsultationEventServiceTypeModel.ConsultationEventServiceType.ToString)
                        Try
                            Using oDataReader As SqliteDataReader = Await oSelectSqliteCommand.ExecuteReaderAsync
                                ' Every returned row is read, and one or more rows sets
                                ' RecordFound, so duplicate keys still lead to the update path.
                                While oDataReader.Read()
                                    RecordFound = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed existence check ends the whole batch at once. The Finally
                            ' block disposes the commands, and the transaction is disposed without
                            ' Commit.
                            oServerReplyContext.Success = False
                            oServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            oServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oSelectSqliteCommand)
                            Return oServerReplyContext
                        End Try
                        If RecordFound Then
                            oUpdateSqliteCommand.Parameters.Clear()
                            Try
                                oUpdateSqliteCommand.Parameters.AddWithValue("@ConsultationEventServiceType", oConsultationEventServiceTypeModel.ConsultationEventServiceType.ToString)

                                oUpdateSqliteCommand.Parameters.AddWithValue("@ConsultationEvent", oConsultationEventServiceTypeModel.ConsultationEvent.ToString)

                                ' ServiceTypeCategory goes in unchanged, while the optional
                                ' reference columns from ServiceType to ActivityPlan below all go
                                ' through SetSQLiteNullable with the "Guid" tag.
                                oUpdateSqliteCommand.Parameters.AddWithValue("@ServiceTypeCategory", oConsultationEventServiceTypeModel.ServiceTypeCategory)

                                oUpdateSqliteCommand.Parameters.AddWithValue("@ServiceType", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.ServiceType, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@VenueID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.VenueID, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@ActivityID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.ActivityID, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.TeacherID, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.SchoolID, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@CentreID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.CentreID, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@GroupID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.GroupID, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@EventID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.EventID, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@Audition", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.Audition, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@ExamSession", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.ExamSession, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@Study", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.Study, "Guid"))

                                oUpdateSqliteCommand.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.ActivityPlan, "Guid"))

                                ' Description is bound directly, without the nullable helper used
                                ' for the reference columns.
                                oUpdateSqliteCommand.Parameters.AddWithValue("@Description", oConsultationEventServiceTypeModel.Description)

                                ' With RecordInSync True, ModifiedDateTime is cleared and
                                ' LastSyncDateTime is set to now. With False, ModifiedDateTime is
                                ' set to now and the model's own LastSyncDateTime is kept. Both
                                ' are local-time text in "yyyy-MM-dd HH:mm:ss.fff", which sorts
                                ' chronologically as a string.
                                If RecordInSync Then
                                    oUpdateSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    oUpdateSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    oUpdateSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    oUpdateSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", oConsultationEventServiceTypeModel.LastSyncDateTime))
                                End If
                                ' The affected-row count is ignored. The earlier select already
                                ' showed the key exists inside the same transaction.
                                Await oUpdateSqliteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' Parameter binding and execution share this handler, so a failure
                                ' in either returns with the update command documented in
                                ' AdditionalInformation.
                                oServerReplyContext.Success = False
                                oServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                oServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oUpdateSqliteCommand)
                                Return oServerReplyContext
                            End Try
                        Else
                            Try
                                ' The insert branch binds the same parameters in the same order as
                                ' the update branch. A new column must be added to both SQL texts
                                ' and both binding lists.
                                oInsertSqliteCommand.Parameters.Clear()

                                oInsertSqliteCommand.Parameters.AddWithValue("@ConsultationEventServiceType", oConsultationEventServiceTypeModel.ConsultationEventServiceType.ToString)

                                oInsertSqliteCommand.Parameters.AddWithValue("@ConsultationEvent", oConsultationEventServiceTypeModel.ConsultationEvent.ToString)

                                oInsertSqliteCommand.Parameters.AddWithValue("@ServiceTypeCategory", oConsultationEventServiceTypeModel.ServiceTypeCategory)

                                oInsertSqliteCommand.Parameters.AddWithValue("@ServiceType", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.ServiceType, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@VenueID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.VenueID, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@ActivityID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.ActivityID, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.TeacherID, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.SchoolID, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@CentreID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.CentreID, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@GroupID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.GroupID, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@EventID", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.EventID, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@Audition", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.Audition, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@ExamSession", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.ExamSession, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@Study", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.Study, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(oConsultationEventServiceTypeModel.ActivityPlan, "Guid"))

                                oInsertSqliteCommand.Parameters.AddWithValue("@Description", oConsultationEventServiceTypeModel.Description)

                                ' The timestamp rule matches the update branch, so inserted and
                                ' updated rows carry the same sync markers for a given
                                ' RecordInSync value.
                                If RecordInSync Then
                                    oInsertSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    oInsertSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    oInsertSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    oInsertSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", oConsultationEventServiceTypeModel.LastSyncDateTime))
                                End If

                                Await oInsertSqliteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                oServerReplyContext.Success = False
                                oServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                oServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oInsertSqliteCommand)
                                ' As with a failed select or update, returning skips the commit
                                ' and discards the whole batch.
                                Return oServerReplyContext
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' This outer handler catches exceptions thrown outside the per-statement
                    ' handlers, for example while enumerating the model list. It records the
                    ' connection string rather than a command.
                    oServerReplyContext.Success = False
                    oServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    oServerReplyContext.ErrorContext.AdditionalInformation = "Connection String : " + myConnection.Connection.ConnectionString
                    Return oServerReplyContext
                Finally
                    ' Finally runs on every path, including the early returns from the inner
                    ' handlers, so the commands are released before Commit is reached or skipped.
                    oSelectSqliteCommand.Dispose()
                    oUpdateSqliteCommand.Dispose()
                    oInsertSqliteCommand.Dispose()
                End Try
                ' Reached only after the loop ends, so the whole batch is saved.
                oTransaction.Commit()
            End Using
        End Using
        ' Success is not assigned on this path, so a fully saved batch reports whatever default
        ' ServerReplyContext holds.
        Return oServerReplyContext
    End Function

#End Region

#Region " Public  "

    ''' <summary>
    ''' Removes one record by key. When RecordInSync is True the row is physically deleted.
    ''' Otherwise it is kept with RecordDeleted set to 1, so the deletion is still visible to a
    ''' later sync. A key that matches no row affects nothing and reports no error.
    ''' </summary>
    Public Async Function DeleteConsultationEventServiceTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal ConsultationEventServiceType As System.Guid) As Task(Of ServerReplyContext)
        Dim oServerReplyContext As New ServerReplyContext
        Dim sTableName = "tblConsultationEventServiceType"
        If UseMasterDatabase Then sTableName &= "Master"
        Using oConnection As New DatabaseConnection
            Using oTransaction = oConnection.Connection.BeginTransaction(True)
                ' Only one of the two commands is ever built, and both use the same key text
                ' format as the batch method.
                If RecordInSync Then
                    ' Deleting from the table with the "Master" suffix follows the same
                    ' UseMasterDatabase rule as the upsert.
                    Using oDeleteSqliteCommand = New SqliteCommand("Delete from " + sTableName & " where [ConsultationEventServiceType] = @ConsultationEventServiceType", oConnection.Connection, oTransaction)
                        oDeleteSqliteCommand.CommandType = CommandType.Text
                        Try
                            ' The key is bound as Guid.ToString text, matching how the batch
                            ' method writes it, so records saved there are found here.
                            oDeleteSqliteCommand.Parameters.AddWithValue("@ConsultationEventServiceType", ConsultationEventServiceType.ToString)
                            Await oDeleteSqliteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' Unlike the batch method, this handler does not return. The error is
                            ' recorded and control falls through to Commit.
                            oServerReplyContext.Success = False
                            oServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            oServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDeleteSqliteCommand)
                        End Try
                    End Using
                Else
                    ' The soft delete changes only RecordDeleted. ModifiedDateTime and
                    ' LastSyncDateTime are left as they were.
                    Using oUpdateSqliteCommand = New SqliteCommand("Update " + sTableName & " Set RecordDeleted = 1 where [ConsultationEventServiceType] = @ConsultationEventServiceType", oConnection.Connection, oTransaction)
                        oUpdateSqliteCommand.CommandType = CommandType.Text
                        Try
                            oUpdateSqliteCommand.Parameters.AddWithValue("@ConsultationEventServiceType", ConsultationEventServiceType.ToString)
                            Await oUpdateSqliteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' The failure is documented with the update command's text and
                            ' parameters, and execution then continues to Commit, as in the
                            ' hard-delete branch.
                            oServerReplyContext.Success = False
                            oServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            oServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oUpdateSqliteCommand)
                        End Try
                    End Using
                End If
                ' Commit runs whether or not the command failed. Any error reaches the caller only
                ' through the reply's Success and ErrorContext.
                oTransaction.Commit()
            End Using
        End Using


        ' On success the reply is returned with no fields changed, as in the batch method.
        Return oServerReplyContext
    End Function

#End Region

#End Region

End Class
