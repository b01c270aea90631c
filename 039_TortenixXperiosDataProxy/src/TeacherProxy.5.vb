' Writes a batch of teacher records into the local SQLite teacher table inside one transaction,
' updating rows whose TeacherID already exists and inserting the rest. Three commands are built
' once on the same connection and transaction and reused for every model: a select decides between
' update and insert, then the chosen statement is rebound and run. RecordInSync decides how the
' ModifiedDateTime and LastSyncDateTime columns are stamped. The first failure returns a
' ServerReplyContext carrying the error and the failing command, and because Commit is reached
' only after the whole list, none of the batch's writes are kept in that case.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.IO.Compression
Imports System.Linq
Imports Microsoft.Data.Sqlite
Imports System.Text.Json
Imports System.Net.Http.Headers

Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Update list of teacher records to sync completed
    ''' </summary>
    Public Async Function UpdateTeacherListToSyncAsync(RecordInSync As Boolean, TeacherModels As List(Of TeacherModel)) As Task(Of ServerReplyContext)

        ' sr is the single reply for the whole batch; this method changes it only on an error
        ' path, so on success the caller receives it exactly as constructed.
        Dim sr As New ServerReplyContext
        Dim SqliteSelect As SqliteCommand
        Dim sqliteUpdate As SqliteCommand
        Dim SQLiteInsert As SqliteCommand
        ' RecordFound is reset for each teacher before the select, so a match found for one
        ' teacher cannot push the next teacher into the update branch.
        Dim RecordFound As Boolean

        ' When UseMasterDatabase is set the name becomes tblTeacherMaster, and all three
        ' statements below use it. The table name is interpolated into the SQL text because
        ' identifiers cannot be bound as parameters.
        Dim TableName As String = "tblTeacher"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Both Using blocks dispose the connection and the transaction on every path out of the
        ' method, including each early Return from a Catch.
        Using cn As New DatabaseConnection

            ' True requests a deferred transaction. If a Return leaves this block before Commit,
            ' disposing the transaction rolls it back, so a failure on the fifth teacher also
            ' discards the four writes already made.
            Using tn As SqliteTransaction = cn.Connection.BeginTransaction(True)

                ' The select only tests whether a row exists. It is built once and rebound for
                ' each teacher, and it runs inside the transaction so that it sees rows inserted
                ' earlier in the same batch.
                SqliteSelect = New SqliteCommand($"Select [TeacherID] from {TableName} where TeacherID = @TeacherID", cn.Connection, tn)
                SqliteSelect.CommandType = CommandType.Text

                ' The update rewrites every data column but leaves RecordDeleted untouched, so an
                ' existing row keeps whatever deletion flag it already had. The insert below, by
                ' contrast, always writes 0.
                sqliteUpdate = New SqliteCommand($"Update {TableName} Set [TeacherID] = @TeacherID,[DateStarted] = @DateStarted,[DateFinished] = @DateFinished,[PayReference] = @PayReference,[DOB] = @DOB,[QualifiedTeacher] = @QualifiedTeacher,[DfEENo] = @DfEENo,[TravelBase] = @TravelBase,[Area] = @Area,[Faculty] = @Faculty,[LineManager] = @LineManager,[TeacherQualification] = @TeacherQualification,[BioText] = @BioText,[VisionModerator] = @VisionModerator,[VisionAdministrator] = @VisionAdministrator,[DBSCheck] = @DBSCheck,[DBSCheckSubmit] = @DBSCheckSubmit,[DBSCheckRef] = @DBSCheckRef,[DBSFormSentToContactDate] = @DBSFormSentToContactDate,[DBSFormReturnedFromContactDate] = @DBSFormReturnedFromContactDate,[DBSCheckNotes] = @DBSCheckNotes,[EWCRegistrationExpires] = @EWCRegistrationExpires,[EWCRegistrationCategory] = @EWCRegistrationCategory,[SafeguardingTraining] = @SafeguardingTraining,[LastObservation] = @LastObservation,[NINumber] = @NINumber,[JobRole] = @JobRole,[LastObservation1] = @LastObservation1,[SafeguardingNotes] = @SafeguardingNotes,[ObservationNotes] = @ObservationNotes,[PLIExpires] = @PLIExpires,[PLINotes] = @PLINotes,[EmergencyContactName] = @EmergencyContactName,[EmergencyContactTelNo] = @EmergencyContactTelNo,[EmergencyContactEmail] = @EmergencyContactEmail,[Preferences] = @Preferences,[FacultyManager] = @FacultyManager,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherID]= @TeacherID", cn.Connection, tn)
                sqliteUpdate.CommandType = CommandType.Text

                ' RecordDeleted is a literal 0 rather than a parameter, so every row created here
                ' starts undeleted.
                SQLiteInsert = New SqliteCommand($"Insert into {TableName}([TeacherID],[DateStarted],[DateFinished],[PayReference],[DOB],[QualifiedTeacher],[DfEENo],[TravelBase],[Area],[Faculty],[LineManager],[TeacherQualification],[BioText],[VisionModerator],[VisionAdministrator],[DBSCheck],[DBSCheckSubmit],[DBSCheckRef],[DBSFormSentToContactDate],[DBSFormReturnedFromContactDate],[DBSCheckNotes],[EWCRegistrationExpires],[EWCRegistrationCategory],[SafeguardingTraining],[LastObservation],[NINumber],[JobRole],[LastObservation1],[SafeguardingNotes],[ObservationNotes],[PLIExpires],[PLINotes],[EmergencyContactName],[EmergencyContactTelNo],[EmergencyContactEmail],[Preferences],[FacultyManager],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherID,@DateStarted,@DateFinished,@PayReference,@DOB,@QualifiedTeacher,@DfEENo,@TravelBase,@Area,@Faculty,@LineManager,@TeacherQualification,@BioText,@VisionModerator,@VisionAdministrator,@DBSCheck,@DBSCheckSubmit,@DBSCheckRef,@DBSFormSentToContactDate,@DBSFormReturnedFromContactDate,@DBSCheckNotes,@EWCRegistrationExpires,@EWCRegistrationCategory,@SafeguardingTraining,@LastObservation,@NINumber,@JobRole,@LastObservation1,@SafeguardingNotes,@ObservationNotes,@PLIExpires,@PLINotes,@EmergencyContactName,@EmergencyContactTelNo,@EmergencyContactEmail,@Preferences,@FacultyManager,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, tn)
                SQLiteInsert.CommandType = CommandType.Text

                Try

                    ' With an empty list the loop is skipped, an empty transaction is committed
                    ' and sr comes back unchanged. A Nothing list throws here and is handled by
                    ' the outer Catch.
                    For Each TeacherModel In TeacherModels
                        RecordFound = False

                        ' The commands are reused, so the previous teacher's parameters must be
                        ' cleared first, otherwise they would stay in the collection alongside the
                        ' new ones.
                        SqliteSelect.Parameters.Clear()

                        ' The ID is bound with ToString here and in both the update and the
                        ' insert, so the existence check and the write compare the same text form
                        ' of the key.
                        SqliteSelect.Parameters.AddWithValue("@TeacherID", TeacherModel.TeacherID.ToString)

                        ' Each statement has its own Try, so the reply can record which command
                        ' failed, together with its parameters.
                        Try

                            Using Dr As SqliteDataReader = Await SqliteSelect.ExecuteReaderAsync
                                ' The reader is drained completely, but any single returned row is
                                ' enough to mark the teacher as found.
                                While Dr.Read
                                    RecordFound = True
                                End While
                            End Using

                        Catch ex As Exception
                            ' On a failed select the exception is recorded with the method name
                            ' and the documented command, and the method returns at once. The
                            ' transaction is left uncommitted, so no write from this batch
                            ' survives.
                            sr.Success = False
                            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteSelect)
                            Return sr
                        End Try

                        ' Existing rows are updated and missing ones inserted, which gives the
                        ' batch upsert behaviour without relying on any SQL conflict clause.
                        If RecordFound Then
                            sqliteUpdate.Parameters.Clear()

                            Try

                                sqliteUpdate.Parameters.AddWithValue("@TeacherID", TeacherModel.TeacherID.ToString)
                                ' Date and Guid fields pass through
                                ' CoreFunctions.SetSQLiteNullable with a type tag, while text and
                                ' flag fields are bound directly. Binding is by name, so the order
                                ' of these calls does not have to follow the column order in the
                                ' SQL.
                                sqliteUpdate.Parameters.AddWithValue("@DateStarted", CoreFunctions.SetSQLiteNullable(TeacherModel.DateStarted, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@DateFinished", CoreFunctions.SetSQLiteNullable(TeacherModel.DateFinished, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@PayReference", TeacherModel.PayReference)
                                sqliteUpdate.Parameters.AddWithValue("@DOB", CoreFunctions.SetSQLiteNullable(TeacherModel.DOB, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@QualifiedTeacher", TeacherModel.QualifiedTeacher)
                                sqliteUpdate.Parameters.AddWithValue("@DfEENo", TeacherModel.DfEENo)
                                sqliteUpdate.Parameters.AddWithValue("@TravelBase", TeacherModel.TravelBase)
                                sqliteUpdate.Parameters.AddWithValue("@Area", CoreFunctions.SetSQLiteNullable(TeacherModel.Area, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@Faculty", CoreFunctions.SetSQLiteNullable(TeacherModel.Faculty, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@LineManager", CoreFunctions.SetSQLiteNullable(TeacherModel.LineManager, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@TeacherQualification", TeacherModel.TeacherQualification)
                                sqliteUpdate.Parameters.AddWithValue("@BioText", TeacherModel.BioText)
                                sqliteUpdate.Parameters.AddWithValue("@VisionModerator", TeacherModel.VisionModerator)
                                sqliteUpdate.Parameters.AddWithValue("@VisionAdministrator", TeacherModel.VisionAdministrator)
                                sqliteUpdate.Parameters.AddWithValue("@DBSCheck", CoreFunctions.SetSQLiteNullable(TeacherModel.DBSCheck, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@DBSCheckSubmit", CoreFunctions.SetSQLiteNullable(TeacherModel.DBSCheckSubmit, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@DBSCheckRef", TeacherModel.DBSCheckRef)
                                sqliteUpdate.Parameters.AddWithValue("@DBSFormSentToContactDate", CoreFunctions.SetSQLiteNullable(TeacherModel.DBSFormSentToContactDate, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@DBSFormReturnedFromContactDate", CoreFunctions.SetSQLiteNullable(TeacherModel.DBSFormReturnedFromContactDate, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@DBSCheckNotes", TeacherModel.DBSCheckNotes)
                                sqliteUpdate.Parameters.AddWithValue("@EWCRegistrationExpires", CoreFunctions.SetSQLiteNullable(TeacherModel.EWCRegistrationExpires, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@EWCRegistrationCategory", TeacherModel.EWCRegistrationCategory)
                                sqliteUpdate.Parameters.AddWithValue("@SafeguardingTraining", CoreFunctions.SetSQLiteNullable(TeacherModel.SafeguardingTraining, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@LastObservation", CoreFunctions.SetSQLiteNullable(TeacherModel.LastObservation, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@NINumber", TeacherModel.NINumber)
                                sqliteUpdate.Parameters.AddWithValue("@JobRole", CoreFunctions.SetSQLiteNullable(TeacherModel.JobRole, "Guid"))
                                sqliteUpdate.Parameters.AddWithValue("@LastObservation1", CoreFunctions.SetSQLiteNullable(TeacherModel.LastObservation1, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@SafeguardingNotes", TeacherModel.SafeguardingNotes)
                                sqliteUpdate.Parameters.AddWithValue("@ObservationNotes", TeacherModel.ObservationNotes)
                                sqliteUpdate.Parameters.AddWithValue("@PLIExpires", CoreFunctions.SetSQLiteNullable(TeacherModel.PLIExpires, "DateTime"))
                                sqliteUpdate.Parameters.AddWithValue("@PLINotes", TeacherModel.PLINotes)
                                sqliteUpdate.Parameters.AddWithValue("@EmergencyContactName", TeacherModel.EmergencyContactName)
                                sqliteUpdate.Parameters.AddWithValue("@EmergencyContactTelNo", TeacherModel.EmergencyContactTelNo)
                                sqliteUpdate.Parameters.AddWithValue("@EmergencyContactEmail", TeacherModel.EmergencyContactEmail)
                                sqliteUpdate.Parameters.AddWithValue("@Preferences", TeacherModel.Preferences)
                                sqliteUpdate.Parameters.AddWithValue("@FacultyManager", TeacherModel.FacultyManager)
                                sqliteUpdate.Parameters.AddWithValue("@Archive", TeacherModel.Archive)

                                ' RecordInSync True clears ModifiedDateTime and stamps
                                ' LastSyncDateTime with the current local time. False does the
                                ' reverse: it stamps ModifiedDateTime with the time and keeps the
                                ' model's own LastSyncDateTime. Readers can therefore tell the two
                                ' states apart by whether ModifiedDateTime is null. A call at
                                ' 14:05:09.042 binds the text "…14:05:09.042" under the yyyy-MM-dd
                                ' HH:mm:ss.fff pattern.
                                If RecordInSync Then
                                    sqliteUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqliteUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqliteUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' The model's existing LastSyncDateTime is kept, but it is
                                    ' reformatted into the same text pattern used for the freshly
                                    ' stamped times.
                                    sqliteUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{TeacherModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' The affected-row count is not checked. The preceding select is
                                ' what establishes that a matching row exists.
                                Await sqliteUpdate.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ' The update error path mirrors the select one, except that it
                                ' documents sqliteUpdate. This shows the failing teacher's bound
                                ' values alongside the SQL.
                                sr.Success = False
                                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteUpdate)
                                Return sr
                            End Try

                        Else

                            Try

                                ' The insert binds the same parameters as the update apart from
                                ' RecordDeleted. Any column added to one statement has to be added
                                ' to the other, and to both binding blocks.
                                SQLiteInsert.Parameters.Clear()
                                SQLiteInsert.Parameters.AddWithValue("@TeacherID", TeacherModel.TeacherID.ToString)
                                SQLiteInsert.Parameters.AddWithValue("@DateStarted", CoreFunctions.SetSQLiteNullable(TeacherModel.DateStarted, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@DateFinished", CoreFunctions.SetSQLiteNullable(TeacherModel.DateFinished, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@PayReference", TeacherModel.PayReference)
                                SQLiteInsert.Parameters.AddWithValue("@DOB", CoreFunctions.SetSQLiteNullable(TeacherModel.DOB, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@QualifiedTeacher", TeacherModel.QualifiedTeacher)
                                SQLiteInsert.Parameters.AddWithValue("@DfEENo", TeacherModel.DfEENo)
                                SQLiteInsert.Parameters.AddWithValue("@TravelBase", TeacherModel.TravelBase)
                                SQLiteInsert.Parameters.AddWithValue("@Area", CoreFunctions.SetSQLiteNullable(TeacherModel.Area, "Guid"))
                                SQLiteInsert.Parameters.AddWithValue("@Faculty", CoreFunctions.SetSQLiteNullable(TeacherModel.Faculty, "Guid"))
                                SQLiteInsert.Parameters.AddWithValue("@LineManager", CoreFunctions.SetSQLiteNullable(TeacherModel.LineManager, "Guid"))
                                SQLiteInsert.Parameters.AddWithValue("@TeacherQualification", TeacherModel.TeacherQualification)
                                SQLiteInsert.Parameters.AddWithValue("@BioText", TeacherModel.BioText)
                                SQLiteInsert.Parameters.AddWithValue("@VisionModerator", TeacherModel.VisionModerator)
                                SQLiteInsert.Parameters.AddWithValue("@VisionAdministrator", TeacherModel.VisionAdministrator)
                                SQLiteInsert.Parameters.AddWithValue("@DBSCheck", CoreFunctions.SetSQLiteNullable(TeacherModel.DBSCheck, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@DBSCheckSubmit", CoreFunctions.SetSQLiteNullable(TeacherModel.DBSCheckSubmit, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@DBSCheckRef", TeacherModel.DBSCheckRef)
                                SQLiteInsert.Parameters.AddWithValue("@DBSFormSentToContactDate", CoreFunctions.SetSQLiteNullable(TeacherModel.DBSFormSentToContactDate, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@DBSFormReturnedFromContactDate", CoreFunctions.SetSQLiteNullable(TeacherModel.DBSFormReturnedFromContactDate, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@DBSCheckNotes", TeacherModel.DBSCheckNotes)
                                SQLiteInsert.Parameters.AddWithValue("@EWCRegistrationExpires", CoreFunctions.SetSQLiteNullable(TeacherModel.EWCRegistrationExpires, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@EWCRegistrationCategory", TeacherModel.EWCRegistrationCategory)
                                SQLiteInsert.Parameters.AddWithValue("@SafeguardingTraining", CoreFunctions.SetSQLiteNullable(TeacherModel.SafeguardingTraining, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@LastObservation", CoreFunctions.SetSQLiteNullable(TeacherModel.LastObservation, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@NINumber", TeacherModel.NINumber)
                                SQLiteInsert.Parameters.AddWithValue("@JobRole", CoreFunctions.SetSQLiteNullable(TeacherModel.JobRole, "Guid"))
                                SQLiteInsert.Parameters.AddWithValue("@LastObservation1", CoreFunctions.SetSQLiteNullable(TeacherModel.LastObservation1, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@SafeguardingNotes", TeacherModel.SafeguardingNotes)
                                SQLiteInsert.Parameters.AddWithValue("@ObservationNotes", TeacherModel.ObservationNotes)
                                SQLiteInsert.Parameters.AddWithValue("@PLIExpires", CoreFunctions.SetSQLiteNullable(TeacherModel.PLIExpires, "DateTime"))
                                SQLiteInsert.Parameters.AddWithValue("@PLINotes", TeacherModel.PLINotes)
                                SQLiteInsert.Parameters.AddWithValue("@EmergencyContactName", TeacherModel.EmergencyContactName)
                                SQLiteInsert.Parameters.AddWithValue("@EmergencyContactTelNo", TeacherModel.EmergencyContactTelNo)
                                SQLiteInsert.Parameters.AddWithValue("@EmergencyContactEmail", TeacherModel.EmergencyContactEmail)
                                SQLiteInsert.Parameters.AddWithValue("@Preferences", TeacherModel.Preferences)
                                SQLiteInsert.Parameters.AddWithValue("@FacultyManager", TeacherModel.FacultyManager)
                                SQLiteInsert.Parameters.AddWithValue("@Archive", TeacherModel.Archive)

                                ' The timestamp rules are the same as in the update branch. The
                                ' two blocks must be kept in step, or rows written by insert and
                                ' by update would be stamped differently.
                                If RecordInSync Then
                                    SQLiteInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SQLiteInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    SQLiteInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    SQLiteInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{TeacherModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' A failure here, for example a constraint on the table, is caught
                                ' below and reported with the insert command.
                                Await SQLiteInsert.ExecuteNonQueryAsync

                            Catch ex As Exception
                                sr.Success = False
                                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteInsert)
                                Return sr
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' The outer Catch handles errors raised outside the per-statement Try blocks,
                    ' such as a Nothing list or a failure while binding the select parameter. In
                    ' that case it records the connection string instead of a command.
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = $"Connection String : {cn.Connection.ConnectionString}"
                    Return sr
                End Try

                ' This is reached only after every teacher has been written. It is the single
                ' point at which the batch's changes become durable.
                tn.Commit()

            End Using

        End Using

        ' On success, sr is returned just as it was created, since nothing in the success path
        ' assigns to it.
        Return sr

    End Function

End Class
