' Writes a batch of teacher records into the local SQLite store, choosing per record between an
' UPDATE and an INSERT. The method first validates the target table, then builds one select, one
' update and one insert command against the shared local connection and reuses them for every
' record, clearing parameters between uses. Existence is decided by the select unless the database
' is flagged as new, in which case every record is inserted. The RecordInSync flag decides how
' ModifiedDateTime and LastSyncDateTime are stamped. Any failure fills the returned
' ServerReplyContext with error details, and the Finally block disposes all three commands.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Processes syncTeacherModels in list order and stops at the first failing statement. This
    ''' method opens no transaction of its own, so rows written before a failure are not rolled back
    ''' here. UseMasterDatabase switches both the validation and the target table.
    ''' </summary>
    Public Async Function UpdateTeacherListToSyncAsync(RecordInSync As Boolean, syncTeacherModels As List(Of syncTeacherModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim res As ServerObjectReplyContext(Of Boolean)
        ' ValidateLocalTable is given the same flag; on failure its reply is converted and
        ' returned before any command is built, so no rows are touched.
        res = ValidateLocalTable(UseMasterDatabase)
        If (res.Success = False) Then
            Return res.ToServerReplyContext
        End If
        '// Insert record code.

        Dim selTb As String = "tblTeacher"
        ' Chooses the table: tblTeacher by default, tblTeacherMaster when UseMasterDatabase is
        ' True. The name is concatenated into all three statements, so both tables must share
        ' these columns.
        If UseMasterDatabase Then selTb += "Master"
        ' The three commands are built once and reused for every record; they all run on
        ' LocalDatabase.LocalDatabaseConnection and are disposed only in the Finally block.
        Dim selectCmd As New SqliteCommand("Select [TeacherID] from " & selTb & " where TeacherID = @TeacherID", LocalDatabase.LocalDatabaseConnection)
        selectCmd.CommandType = CommandType.Text
        ' Rewrites every listed column of the matching row, TeacherID included (set to its own
        ' value). RecordDeleted is not in the SET list, so an existing row keeps its current
        ' deleted flag.
        Dim updCommand As New SqliteCommand("Update " & selTb & " Set [TeacherID] = @TeacherID,[DateStarted] = @DateStarted,[DateFinished] = @DateFinished,[PayReference] = @PayReference,[ContractBasis] = @ContractBasis,[QualifiedTeacher] = @QualifiedTeacher,[DfEENo] = @DfEENo,[TravelBase] = @TravelBase,[StdPayCode] = @StdPayCode,[BackPayCode] = @BackPayCode,[SickPayCode] = @SickPayCode,[ExpensesCode] = @ExpensesCode,[Area] = @Area,[Faculty] = @Faculty,[TeacherContract] = @TeacherContract,[LineManager] = @LineManager,[BioText] = @BioText,[VisionModerator] = @VisionModerator,[VisionAdministrator] = @VisionAdministrator,[DBSCheck] = @DBSCheck,[DBSCheckSubmit] = @DBSCheckSubmit,[DBSCheckRef] = @DBSCheckRef,[DBSFormSentToContactDate] = @DBSFormSentToContactDate,[DBSFormReturnedFromContactDate] = @DBSFormReturnedFromContactDate,[DBSCheckNotes] = @DBSCheckNotes,[BOPAExpires] = @BOPAExpires,[BOPALocalAuthority] = @BOPALocalAuthority,[NINumber] = @NINumber,[JobRole] = @JobRole,[VisionLicenceAllocated] = @VisionLicenceAllocated,[AppraiseLicenceAllocated] = @AppraiseLicenceAllocated,[Archive] = @Archive,[ArchivedDate] = @ArchivedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherID]= @TeacherID", LocalDatabase.LocalDatabaseConnection)
        updCommand.CommandType = CommandType.Text
        ' Same columns as the update plus RecordDeleted, which is hard-coded to 0 so every newly
        ' inserted row starts undeleted.
        Dim insCommand As New SqliteCommand("Insert into " & selTb & "([TeacherID],[DateStarted],[DateFinished],[PayReference],[ContractBasis],[QualifiedTeacher],[DfEENo],[TravelBase],[StdPayCode],[BackPayCode],[SickPayCode],[ExpensesCode],[Area],[Faculty],[TeacherContract],[LineManager],[BioText],[VisionModerator],[VisionAdministrator],[DBSCheck],[DBSCheckSubmit],[DBSCheckRef],[DBSFormSentToContactDate],[DBSFormReturnedFromContactDate],[DBSCheckNotes],[BOPAExpires],[BOPALocalAuthority],[NINumber],[JobRole],[VisionLicenceAllocated],[AppraiseLicenceAllocated],[Archive],[ArchivedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherID,@DateStarted,@DateFinished,@PayReference,@ContractBasis,@QualifiedTeacher,@DfEENo,@TravelBase,@StdPayCode,@BackPayCode,@SickPayCode,@ExpensesCode,@Area,@Faculty,@TeacherContract,@LineManager,@BioText,@VisionModerator,@VisionAdministrator,@DBSCheck,@DBSCheckSubmit,@DBSCheckRef,@DBSFormSentToContactDate,@DBSFormReturnedFromContactDate,@DBSCheckNotes,@BOPAExpires,@BOPALocalAuthority,@NINumber,@JobRole,@VisionLicenceAllocated,@AppraiseLicenceAllocated,@Archive,@ArchivedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insCommand.CommandType = CommandType.Text

        ' Single reply object shared by all error paths. This method only ever sets Success to
        ' False, so on a clean run it is returned in whatever state its constructor left it.
        Dim returnContext As New ServerReplyContext()

        Try
            ' An empty list skips the loop and returns returnContext unchanged; a Nothing list
            ' makes For Each throw, which the outer Catch reports.
            For Each record As syncTeacherModel In syncTeacherModels
                Dim recordExists As Boolean = False
                ' When the database is flagged as new the lookup is skipped and every record takes
                ' the insert path, saving one query per record.
                If (LocalDatabase.IsNewDatabase = True) Then
                    recordExists = False
                Else
                    ' Parameters are cleared before each lookup because the command is reused;
                    ' otherwise the previous record's @TeacherID would stay attached.
                    selectCmd.Parameters.Clear()
                    ' TeacherID is bound as its string form, matching how the update and insert
                    ' write it.
                    selectCmd.Parameters.AddWithValue("@TeacherID", record.TeacherID.ToString)
                    Try
                        Using rdr As SqliteDataReader = Await selectCmd.ExecuteReaderAsync()
                            ' Any returned row, one or several, marks the record as existing.
                            While (rdr.Read)
                                recordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed lookup ends the whole batch immediately. The Return still
                        ' passes through the outer Finally, so all three commands are disposed.
                        returnContext.Success = False
                        returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ' AdditionalInformation receives ProxyHelper's rendering of the select
                        ' command that failed, rather than the connection string used by the outer
                        ' Catch.
                        returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
                        Return returnContext
                    End Try
                End If

                If (recordExists = True) Then
                    '// It is an update
                    updCommand.Parameters.Clear()
                    ' Date fields pass through SetSQLiteNullable with the tag DateTime and the
                    ' Guid fields with the tag Guid. Text, number and flag fields are bound
                    ' directly as the record holds them.
                    Try
                        updCommand.Parameters.AddWithValue("@TeacherID", record.TeacherID.ToString)
                        updCommand.Parameters.AddWithValue("@DateStarted", ProxyHelper.SetSQLiteNullable(record.DateStarted, "DateTime"))
                        updCommand.Parameters.AddWithValue("@DateFinished", ProxyHelper.SetSQLiteNullable(record.DateFinished, "DateTime"))
                        updCommand.Parameters.AddWithValue("@PayReference", record.PayReference)
                        updCommand.Parameters.AddWithValue("@ContractBasis", record.ContractBasis)
                        updCommand.Parameters.AddWithValue("@QualifiedTeacher", record.QualifiedTeacher)
                        updCommand.Parameters.AddWithValue("@DfEENo", record.DfEENo)
                        updCommand.Parameters.AddWithValue("@TravelBase", record.TravelBase)
                        updCommand.Parameters.AddWithValue("@StdPayCode", record.StdPayCode)
                        updCommand.Parameters.AddWithValue("@BackPayCode", record.BackPayCode)
                        updCommand.Parameters.AddWithValue("@SickPayCode", record.SickPayCode)
                        updCommand.Parameters.AddWithValue("@ExpensesCode", record.ExpensesCode)
                        updCommand.Parameters.AddWithValue("@Area", ProxyHelper.SetSQLiteNullable(record.Area, "Guid"))
                        updCommand.Parameters.AddWithValue("@Faculty", ProxyHelper.SetSQLiteNullable(record.Faculty, "Guid"))
                        updCommand.Parameters.AddWithValue("@TeacherContract", ProxyHelper.SetSQLiteNullable(record.TeacherContract, "Guid"))
                        updCommand.Parameters.AddWithValue("@LineManager", ProxyHelper.SetSQLiteNullable(record.LineManager, "Guid"))
                        updCommand.Parameters.AddWithValue("@BioText", record.BioText)
                        updCommand.Parameters.AddWithValue("@VisionModerator", record.VisionModerator)
                        updCommand.Parameters.AddWithValue("@VisionAdministrator", record.VisionAdministrator)
                        updCommand.Parameters.AddWithValue("@DBSCheck", ProxyHelper.SetSQLiteNullable(record.DBSCheck, "DateTime"))
                        updCommand.Parameters.AddWithValue("@DBSCheckSubmit", ProxyHelper.SetSQLiteNullable(record.DBSCheckSubmit, "DateTime"))
                        updCommand.Parameters.AddWithValue("@DBSCheckRef", record.DBSCheckRef)
                        updCommand.Parameters.AddWithValue("@DBSFormSentToContactDate", ProxyHelper.SetSQLiteNullable(record.DBSFormSentToContactDate, "DateTime"))
                        updCommand.Parameters.AddWithValue("@DBSFormReturnedFromContactDate", ProxyHelper.SetSQLiteNullable(record.DBSFormReturnedFromContactDate, "DateTime"))
                        updCommand.Parameters.AddWithValue("@DBSCheckNotes", record.DBSCheckNotes)
                        updCommand.Parameters.AddWithValue("@BOPAExpires", ProxyHelper.SetSQLiteNullable(record.BOPAExpires, "DateTime"))
                        updCommand.Parameters.AddWithValue("@BOPALocalAuthority", ProxyHelper.SetSQLiteNullable(record.BOPALocalAuthority, "Guid"))
                        updCommand.Parameters.AddWithValue("@NINumber", record.NINumber)
                        updCommand.Parameters.AddWithValue("@JobRole", ProxyHelper.SetSQLiteNullable(record.JobRole, "Guid"))
                        updCommand.Parameters.AddWithValue("@VisionLicenceAllocated", record.VisionLicenceAllocated)
                        updCommand.Parameters.AddWithValue("@AppraiseLicenceAllocated", record.AppraiseLicenceAllocated)

                        updCommand.Parameters.AddWithValue("@Archive", record.Archive)
                        updCommand.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(record.ArchivedDate, "DateTime"))

                        ' With RecordInSync True the row is stamped as just synchronised:
                        ' ModifiedDateTime becomes NULL and LastSyncDateTime the current local
                        ' time. Otherwise it is stamped as modified now, and the record's own
                        ' LastSyncDateTime is kept.
                        If (RecordInSync = True) Then
                            updCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Timestamps are stored as text to the minute in local time, so a time
                            ' of 14:05:59 is written as 14:05 and the seconds are lost.
                            updCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            updCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            ' If record.LastSyncDateTime is Nothing, String.Format yields an empty
                            ' string, so the column receives an empty text value rather than NULL.
                            updCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", record.LastSyncDateTime))
                        End If
                        ' The affected-row count is discarded, so an UPDATE that matches no row is
                        ' not reported as an error.
                        Await updCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An update failure returns at once with the update command documented,
                        ' leaving later records unprocessed.
                        returnContext.Success = False
                        returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCommand)
                        Return returnContext
                    End Try
                Else
                    '// Its an insert command.
                    Try
                        ' Here the clear sits inside the Try, so an exception from it is reported
                        ' against insCommand rather than by the outer Catch.
                        insCommand.Parameters.Clear()
                        insCommand.Parameters.AddWithValue("@TeacherID", record.TeacherID.ToString)
                        insCommand.Parameters.AddWithValue("@DateStarted", ProxyHelper.SetSQLiteNullable(record.DateStarted, "DateTime"))
                        insCommand.Parameters.AddWithValue("@DateFinished", ProxyHelper.SetSQLiteNullable(record.DateFinished, "DateTime"))
                        insCommand.Parameters.AddWithValue("@PayReference", record.PayReference)
                        insCommand.Parameters.AddWithValue("@ContractBasis", record.ContractBasis)
                        insCommand.Parameters.AddWithValue("@QualifiedTeacher", record.QualifiedTeacher)
                        insCommand.Parameters.AddWithValue("@DfEENo", record.DfEENo)
                        insCommand.Parameters.AddWithValue("@TravelBase", record.TravelBase)
                        insCommand.Parameters.AddWithValue("@StdPayCode", record.StdPayCode)
                        insCommand.Parameters.AddWithValue("@BackPayCode", record.BackPayCode)
                        insCommand.Parameters.AddWithValue("@SickPayCode", record.SickPayCode)
                        insCommand.Parameters.AddWithValue("@ExpensesCode", record.ExpensesCode)
                        insCommand.Parameters.AddWithValue("@Area", ProxyHelper.SetSQLiteNullable(record.Area, "Guid"))
                        insCommand.Parameters.AddWithValue("@Faculty", ProxyHelper.SetSQLiteNullable(record.Faculty, "Guid"))
                        insCommand.Parameters.AddWithValue("@TeacherContract", ProxyHelper.SetSQLiteNullable(record.TeacherContract, "Guid"))
                        insCommand.Parameters.AddWithValue("@LineManager", ProxyHelper.SetSQLiteNullable(record.LineManager, "Guid"))
                        insCommand.Parameters.AddWithValue("@BioText", record.BioText)
                        insCommand.Parameters.AddWithValue("@VisionModerator", record.VisionModerator)
                        insCommand.Parameters.AddWithValue("@VisionAdministrator", record.VisionAdministrator)
                        insCommand.Parameters.AddWithValue("@DBSCheck", ProxyHelper.SetSQLiteNullable(record.DBSCheck, "DateTime"))
                        insCommand.Parameters.AddWithValue("@DBSCheckSubmit", ProxyHelper.SetSQLiteNullable(record.DBSCheckSubmit, "DateTime"))
                        insCommand.Parameters.AddWithValue("@DBSCheckRef", record.DBSCheckRef)
                        insCommand.Parameters.AddWithValue("@DBSFormSentToContactDate", ProxyHelper.SetSQLiteNullable(record.DBSFormSentToContactDate, "DateTime"))
                        insCommand.Parameters.AddWithValue("@DBSFormReturnedFromContactDate", ProxyHelper.SetSQLiteNullable(record.DBSFormReturnedFromContactDate, "DateTime"))
                        insCommand.Parameters.AddWithValue("@DBSCheckNotes", record.DBSCheckNotes)
                        insCommand.Parameters.AddWithValue("@BOPAExpires", ProxyHelper.SetSQLiteNullable(record.BOPAExpires, "DateTime"))
                        insCommand.Parameters.AddWithValue("@BOPALocalAuthority", ProxyHelper.SetSQLiteNullable(record.BOPALocalAuthority, "Guid"))
                        insCommand.Parameters.AddWithValue("@NINumber", record.NINumber)
                        insCommand.Parameters.AddWithValue("@JobRole", ProxyHelper.SetSQLiteNullable(record.JobRole, "Guid"))
                        insCommand.Parameters.AddWithValue("@VisionLicenceAllocated", record.VisionLicenceAllocated)
                        insCommand.Parameters.AddWithValue("@AppraiseLicenceAllocated", record.AppraiseLicenceAllocated)

                        insCommand.Parameters.AddWithValue("@Archive", record.Archive)
                        insCommand.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(record.ArchivedDate, "DateTime"))

                        ' Same stamping rule as the update path, so a row gets the same kind of
                        ' timestamps whether it was inserted or updated.
                        If (RecordInSync = True) Then
                            insCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))

                        Else
                            ' The record's own LastSyncDateTime is formatted to the minute.
                            insCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            insCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", record.LastSyncDateTime))
                        End If
                        Await insCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' Unlike lookup and update failures, an insert failure leaves the loop
                        ' with Exit For instead of returning. Control then runs through Finally
                        ' and reaches the final Return with the error already filled in; later
                        ' records are not processed.
                        returnContext.Success = False
                        returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insCommand)
                        Exit For
                    End Try

                End If
            Next
        Catch ex As Exception
            ' Reached only by exceptions the inner Catch blocks do not handle, such as enumerating
            ' a Nothing list or clearing updCommand's parameters; it records the connection string
            ' instead of a command.
            returnContext.Success = False
            returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            returnContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString

        Finally
            ' Disposal runs on every exit, including the early Returns inside the loop, so the
            ' reused commands never outlive the call.
            selectCmd.Dispose()
            updCommand.Dispose()
            insCommand.Dispose()
        End Try
        ' Returns the shared reply; callers must check Success and ErrorContext to learn whether
        ' every record was written.
        Return returnContext
    End Function

End Class
