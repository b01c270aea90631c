' Writes a batch of pupil records into the local SQLite database, choosing for each pupil between
' updating its existing row and inserting a new one. Every write runs inside one transaction on
' one connection. The lookup, update and insert commands are built once before the loop and reused
' for every pupil, with their parameters cleared and bound again on each pass. The RecordInSync
' flag decides how the two timestamp columns are filled, so a row is marked either as just
' synchronised or as locally modified. A failure while building or running the commands stops the
' batch and is reported in the returned ServerReplyContext, and the transaction is committed only
' after the last pupil has been written.
Imports System.Net.Http
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Update the list of PupilModel objects sent to the web server in the local database
    ''' </summary>
    Public Async Function UpdatePupilListToSyncAsync(RecordInSync As Boolean, PupilModels As List(Of PupilModel)) As Task(Of ServerReplyContext)
        ' This method only ever changes the context on its failure paths, where Success becomes
        ' False and an ErrorContext is attached. A fully successful run returns it exactly as the
        ' constructor left it, so callers read success from whatever default ServerReplyContext
        ' starts with.
        Dim ServerReplyContext As New ServerReplyContext
        ' A table name cannot be bound as a SQL parameter, so it is spliced into all three command
        ' texts. With UseMasterDatabase True, every statement below targets tblPupilMaster instead
        ' of tblPupil.
        Dim TableName As String = "tblPupil"

        If UseMasterDatabase Then
            TableName += "Master"
        End If
        ' RecordExists carries the lookup result into the update-or-insert branch. It is reset to
        ' False at the top of every pass, so a row found for one pupil never carries over to the
        ' next.
        Dim RecordExists As Boolean
        ' These commands are declared outside the Using blocks and created once per call, before
        ' the loop. Only their parameter collections change between pupils.
        Dim UpdateSqliteCommand As SqliteCommand
        Dim SQLiteCheckForExistingCommand As SqliteCommand
        Dim CreateSQLiteCommand As SqliteCommand

        ' BeginTransaction needs an open connection, so the Connection exposed here must already
        ' be open when the transaction starts on the next line.
        Using DatabaseConnection As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, passing True asks for a deferred transaction. SQLite takes
            ' no lock until the first statement runs, here the first lookup, and takes the write
            ' lock at the first update or insert.
            Using SQLitetransaction As SqliteTransaction = DatabaseConnection.Connection.BeginTransaction(True)

                ' The outer Try covers command construction and the loop itself. A PupilModels of
                ' Nothing makes For Each throw a NullReferenceException, which lands in the outer
                ' Catch rather than a per-pupil one.
                Try
                    ' Each command is given SQLitetransaction explicitly. Microsoft.Data.Sqlite
                    ' rejects a command on a connection that has an active transaction unless the
                    ' command is enlisted in that transaction. Only the key column is selected
                    ' because the lookup only needs to know whether a row exists.
                    SQLiteCheckForExistingCommand = New SqliteCommand($"Select [PupilID] from {TableName} where PupilID = @PupilID", DatabaseConnection.Connection, SQLitetransaction)
                    ' Text is the only CommandType that SqliteCommand accepts, so this line
                    ' restates its default.
                    SQLiteCheckForExistingCommand.CommandType = CommandType.Text

                    ' The SET list assigns 62 columns, including PupilID itself, which is set to
                    ' the same value the WHERE clause matches. RecordDeleted is not in the list,
                    ' so an existing row keeps whatever deleted flag it already has.
                    UpdateSqliteCommand = New SqliteCommand($"Update {TableName} Set [PupilID] = @PupilID,[PupilNo] = @PupilNo,[Gender] = @Gender,[GenderSelfIdentify] = @GenderSelfIdentify,[UPID] = @UPID,[DOB] = @DOB,[Adult] = @Adult,[MatureStudent] = @MatureStudent,[SchoolYearOffset] = @SchoolYearOffset,[DietaryNeeds] = @DietaryNeeds,[MedicalNotes] = @MedicalNotes,[MedicalInformationXML] = @MedicalInformationXML,[EducationEstablishment] = @EducationEstablishment,[DisabilityNote] = @DisabilityNote,[Disability1] = @Disability1,[Disability2] = @Disability2,[Disability3] = @Disability3,[Disability4] = @Disability4,[Disability5] = @Disability5,[Disability6] = @Disability6,[Disability7] = @Disability7,[Disability8] = @Disability8,[LookedAfterChild] = @LookedAfterChild,[SEND] = @SEND,[BeenInCare] = @BeenInCare,[TimeInCare] = @TimeInCare,[YoungCarer] = @YoungCarer,[Contact1ID] = @Contact1ID,[Contact2ID] = @Contact2ID,[Contact1RelationshipType] = @Contact1RelationshipType,[Contact2RelationshipType] = @Contact2RelationshipType,[ContactShareInfoQuestionDate] = @ContactShareInfoQuestionDate,[Contact1ShareInfoAllowed] = @Contact1ShareInfoAllowed,[Contact2ShareInfoAllowed] = @Contact2ShareInfoAllowed,[Contact2IncludeInCorrespondence] = @Contact2IncludeInCorrespondence,[NationalityCode] = @NationalityCode,[EthnicGroup] = @EthnicGroup,[EthnicitySelfIdentify] = @EthnicitySelfIdentify,[Pronouns] = @Pronouns,[FSM] = @FSM,[PupilPremium] = @PupilPremium,[ConsentDate1] = @ConsentDate1,[ConsentDate2] = @ConsentDate2,[ConsentDate3] = @ConsentDate3,[ConsentDate4] = @ConsentDate4,[ConsentDate5] = @ConsentDate5,[ConsentDate6] = @ConsentDate6,[ConsentGiven1] = @ConsentGiven1,[ConsentGiven2] = @ConsentGiven2,[ConsentGiven3] = @ConsentGiven3,[ConsentGiven4] = @ConsentGiven4,[ConsentGiven5] = @ConsentGiven5,[ConsentGiven6] = @ConsentGiven6,[Archive] = @Archive,[DoctorsName] = @DoctorsName,[DoctorsSurgery] = @DoctorsSurgery,[DoctorsAddress] = @DoctorsAddress,[AssistedPurchaseDate] = @AssistedPurchaseDate,[DoctorsTelNo] = @DoctorsTelNo,[PersonalEvacuationPlan] = @PersonalEvacuationPlan,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PupilID]= @PupilID", DatabaseConnection.Connection, SQLitetransaction)
                    UpdateSqliteCommand.CommandType = CommandType.Text

                    ' The insert names 63 columns: 62 bound parameters plus RecordDeleted, which
                    ' is written as the literal 0 so every new row starts not deleted. Adding a
                    ' column means changing this text, the UPDATE text and both binding blocks
                    ' together.
                    CreateSQLiteCommand = New SqliteCommand($"Insert into {TableName}([PupilID],[PupilNo],[Gender],[GenderSelfIdentify],[UPID],[DOB],[Adult],[MatureStudent],[SchoolYearOffset],[DietaryNeeds],[MedicalNotes],[MedicalInformationXML],[EducationEstablishment],[DisabilityNote],[Disability1],[Disability2],[Disability3],[Disability4],[Disability5],[Disability6],[Disability7],[Disability8],[LookedAfterChild],[SEND],[BeenInCare],[TimeInCare],[YoungCarer],[Contact1ID],[Contact2ID],[Contact1RelationshipType],[Contact2RelationshipType],[ContactShareInfoQuestionDate],[Contact1ShareInfoAllowed],[Contact2ShareInfoAllowed],[Contact2IncludeInCorrespondence],[NationalityCode],[EthnicGroup],[EthnicitySelfIdentify],[Pronouns],[FSM],[PupilPremium],[ConsentDate1],[ConsentDate2],[ConsentDate3],[ConsentDate4],[ConsentDate5],[ConsentDate6],[ConsentGiven1],[ConsentGiven2],[ConsentGiven3],[ConsentGiven4],[ConsentGiven5],[ConsentGiven6],[Archive],[DoctorsName],[DoctorsSurgery],[DoctorsAddress],[AssistedPurchaseDate],[DoctorsTelNo],[PersonalEvacuationPlan],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PupilID,@PupilNo,@Gender,@GenderSelfIdentify,@UPID,@DOB,@Adult,@MatureStudent,@SchoolYearOffset,@DietaryNeeds,@MedicalNotes,@MedicalInformationXML,@EducationEstablishment,@DisabilityNote,@Disability1,@Disability2,@Disability3,@Disability4,@Disability5,@Disability6,@Disability7,@Disability8,@LookedAfterChild,@SEND,@BeenInCare,@TimeInCare,@YoungCarer,@Contact1ID,@Contact2ID,@Contact1RelationshipType,@Contact2RelationshipType,@ContactShareInfoQuestionDate,@Contact1ShareInfoAllowed,@Contact2ShareInfoAllowed,@Contact2IncludeInCorrespondence,@NationalityCode,@EthnicGroup,@EthnicitySelfIdentify,@Pronouns,@FSM,@PupilPremium,@ConsentDate1,@ConsentDate2,@ConsentDate3,@ConsentDate4,@ConsentDate5,@ConsentDate6,@ConsentGiven1,@ConsentGiven2,@ConsentGiven3,@ConsentGiven4,@ConsentGiven5,@ConsentGiven6,@Archive,@DoctorsName,@DoctorsSurgery,@DoctorsAddress,@AssistedPurchaseDate,@DoctorsTelNo,@PersonalEvacuationPlan,@ModifiedDateTime,@LastSyncDateTime,0)", DatabaseConnection.Connection, SQLitetransaction)
                    CreateSQLiteCommand.CommandType = CommandType.Text

                    ' Pupils are written in list order. With an empty list the loop is skipped and
                    ' an empty transaction is committed. If the same PupilID appears twice, the
                    ' first pass inserts it. The second pass's lookup runs on the same connection
                    ' and transaction, sees that uncommitted row and updates it, so the later
                    ' entry wins.
                    For Each PupilModel In PupilModels
                        RecordExists = False
                        ' The commands are reused across passes, so the previous pupil's
                        ' parameters must be removed first. Without this, AddWithValue would
                        ' append a second @PupilID beside the old one.
                        SQLiteCheckForExistingCommand.Parameters.Clear()
                        ' PupilID is bound in its ToString text form here and in both write
                        ' commands, so the lookup compares against keys in the same form this
                        ' method writes them.
                        SQLiteCheckForExistingCommand.Parameters.AddWithValue("@PupilID", PupilModel.PupilID.ToString)

                        Try
                            ' The Using closes the reader before either write command runs on the
                            ' same connection. The loop sets RecordExists on any returned row, so
                            ' zero rows means insert and one or more rows means update.
                            Using SQLiteDataReader = Await SQLiteCheckForExistingCommand.ExecuteReaderAsync
                                While SQLiteDataReader.Read
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failing lookup abandons the whole batch before anything is written
                            ' for this pupil. GetErrorContext receives the exception and the
                            ' current method's description, and DocumentSQLiteCommand receives the
                            ' lookup command, so the report refers to the statement that failed.
                            ServerReplyContext.Success = False
                            ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCheckForExistingCommand)
                            Return ServerReplyContext
                        End Try

                        ' The branch rests solely on the lookup just made inside this transaction,
                        ' so a row inserted earlier in the same batch counts as existing.
                        If RecordExists Then
                            ' Unlike the insert branch, this Clear sits outside the inner Try, so
                            ' an exception from it would reach the outer Catch and be reported
                            ' with the connection string instead of the command.
                            UpdateSqliteCommand.Parameters.Clear()
                            Try
                                ' Binding is by name, so the order of these calls need not follow
                                ' the SET list. Every name in the statement must still be bound,
                                ' or Microsoft.Data.Sqlite refuses to execute it.
                                UpdateSqliteCommand.Parameters.AddWithValue("@PupilID", PupilModel.PupilID.ToString)
                                UpdateSqliteCommand.Parameters.AddWithValue("@PupilNo", PupilModel.PupilNo)
                                ' Guid columns, DateTime columns and NationalityCode pass through
                                ' SetSQLiteNullable with a type name string beside the value.
                                ' Every other field goes to AddWithValue unchanged.
                                UpdateSqliteCommand.Parameters.AddWithValue("@Gender", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Gender, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@GenderSelfIdentify", PupilModel.GenderSelfIdentify)
                                UpdateSqliteCommand.Parameters.AddWithValue("@UPID", PupilModel.UPID)
                                UpdateSqliteCommand.Parameters.AddWithValue("@DOB", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.DOB, "DateTime"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Adult", PupilModel.Adult)
                                UpdateSqliteCommand.Parameters.AddWithValue("@MatureStudent", PupilModel.MatureStudent)
                                UpdateSqliteCommand.Parameters.AddWithValue("@SchoolYearOffset", PupilModel.SchoolYearOffset)
                                UpdateSqliteCommand.Parameters.AddWithValue("@DietaryNeeds", PupilModel.DietaryNeeds)
                                UpdateSqliteCommand.Parameters.AddWithValue("@MedicalNotes", PupilModel.MedicalNotes)
                                UpdateSqliteCommand.Parameters.AddWithValue("@MedicalInformationXML", PupilModel.MedicalInformationXML)
                                UpdateSqliteCommand.Parameters.AddWithValue("@EducationEstablishment", PupilModel.EducationEstablishment)
                                UpdateSqliteCommand.Parameters.AddWithValue("@DisabilityNote", PupilModel.DisabilityNote)
                                UpdateSqliteCommand.Parameters.AddWithValue("@Disability1", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability1, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Disability2", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability2, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Disability3", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability3, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Disability4", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability4, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Disability5", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability5, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Disability6", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability6, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Disability7", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability7, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Disability8", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability8, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@LookedAfterChild", PupilModel.LookedAfterChild)
                                UpdateSqliteCommand.Parameters.AddWithValue("@SEND", PupilModel.SEND)
                                UpdateSqliteCommand.Parameters.AddWithValue("@BeenInCare", PupilModel.BeenInCare)
                                UpdateSqliteCommand.Parameters.AddWithValue("@TimeInCare", PupilModel.TimeInCare)
                                UpdateSqliteCommand.Parameters.AddWithValue("@YoungCarer", PupilModel.YoungCarer)
                                UpdateSqliteCommand.Parameters.AddWithValue("@Contact1ID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Contact1ID, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Contact2ID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Contact2ID, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Contact1RelationshipType", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Contact1RelationshipType, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Contact2RelationshipType", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Contact2RelationshipType, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@ContactShareInfoQuestionDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ContactShareInfoQuestionDate, "DateTime"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@Contact1ShareInfoAllowed", PupilModel.Contact1ShareInfoAllowed)
                                UpdateSqliteCommand.Parameters.AddWithValue("@Contact2ShareInfoAllowed", PupilModel.Contact2ShareInfoAllowed)
                                UpdateSqliteCommand.Parameters.AddWithValue("@Contact2IncludeInCorrespondence", PupilModel.Contact2IncludeInCorrespondence)
                                ' NationalityCode is the only value sent to SetSQLiteNullable with
                                ' the "String" type name. The other text fields are bound
                                ' directly.
                                UpdateSqliteCommand.Parameters.AddWithValue("@NationalityCode", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.NationalityCode, "String"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@EthnicGroup", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.EthnicGroup, "Guid"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@EthnicitySelfIdentify", PupilModel.EthnicitySelfIdentify)
                                UpdateSqliteCommand.Parameters.AddWithValue("@Pronouns", PupilModel.Pronouns)
                                UpdateSqliteCommand.Parameters.AddWithValue("@FSM", PupilModel.FSM)
                                UpdateSqliteCommand.Parameters.AddWithValue("@PupilPremium", PupilModel.PupilPremium)
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentDate1", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate1, "DateTime"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentDate2", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate2, "DateTime"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentDate3", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate3, "DateTime"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentDate4", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate4, "DateTime"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentDate5", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate5, "DateTime"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentDate6", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate6, "DateTime"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentGiven1", PupilModel.ConsentGiven1)
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentGiven2", PupilModel.ConsentGiven2)
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentGiven3", PupilModel.ConsentGiven3)
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentGiven4", PupilModel.ConsentGiven4)
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentGiven5", PupilModel.ConsentGiven5)
                                UpdateSqliteCommand.Parameters.AddWithValue("@ConsentGiven6", PupilModel.ConsentGiven6)
                                UpdateSqliteCommand.Parameters.AddWithValue("@Archive", PupilModel.Archive)
                                UpdateSqliteCommand.Parameters.AddWithValue("@DoctorsName", PupilModel.DoctorsName)
                                UpdateSqliteCommand.Parameters.AddWithValue("@DoctorsSurgery", PupilModel.DoctorsSurgery)
                                UpdateSqliteCommand.Parameters.AddWithValue("@DoctorsAddress", PupilModel.DoctorsAddress)
                                UpdateSqliteCommand.Parameters.AddWithValue("@AssistedPurchaseDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.AssistedPurchaseDate, "DateTime"))
                                UpdateSqliteCommand.Parameters.AddWithValue("@DoctorsTelNo", PupilModel.DoctorsTelNo)
                                UpdateSqliteCommand.Parameters.AddWithValue("@PersonalEvacuationPlan", PupilModel.PersonalEvacuationPlan)

                                ' When RecordInSync is True, the row is stamped as synchronised
                                ' now and ModifiedDateTime is cleared to NULL. When it is False,
                                ' the row is stamped as modified now and keeps the model's
                                ' previous LastSyncDateTime. The custom format always gives 23
                                ' characters: a four-digit year, two-digit month, day, hour,
                                ' minute and second, and three-digit milliseconds. Because the
                                ' fields are fixed-width and run from most to least significant,
                                ' comparing these strings as text orders them by time.
                                If RecordInSync Then
                                    UpdateSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Date.Now is local time, not UTC, and is read again for every
                                    ' pupil, so the rows in one batch can carry slightly different
                                    ' stamps.
                                    UpdateSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    UpdateSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' The model's own LastSyncDateTime is rendered with the same
                                    ' format, so a row marked as locally modified keeps the point
                                    ' of its last synchronisation.
                                    UpdateSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{PupilModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' The affected-row count is discarded. The preceding lookup is the
                                ' only evidence that the WHERE clause matches a row.
                                Await UpdateSqliteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' The report attaches the update command, whose parameters are
                                ' those of the pupil that failed, because they were bound just
                                ' before execution.
                                ServerReplyContext.Success = False
                                ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSqliteCommand)
                                Return ServerReplyContext
                            End Try

                        Else

                            ' The insert branch clears and binds inside its Try, so a failure here
                            ' is reported with the insert command attached.
                            Try
                                CreateSQLiteCommand.Parameters.Clear()
                                ' This block binds the same 62 names to the same model values as
                                ' the update block. The two lists are maintained separately and
                                ' must be kept in step when a field changes.
                                CreateSQLiteCommand.Parameters.AddWithValue("@PupilID", PupilModel.PupilID.ToString)
                                CreateSQLiteCommand.Parameters.AddWithValue("@PupilNo", PupilModel.PupilNo)
                                CreateSQLiteCommand.Parameters.AddWithValue("@Gender", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Gender, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@GenderSelfIdentify", PupilModel.GenderSelfIdentify)
                                CreateSQLiteCommand.Parameters.AddWithValue("@UPID", PupilModel.UPID)
                                CreateSQLiteCommand.Parameters.AddWithValue("@DOB", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.DOB, "DateTime"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Adult", PupilModel.Adult)
                                CreateSQLiteCommand.Parameters.AddWithValue("@MatureStudent", PupilModel.MatureStudent)
                                CreateSQLiteCommand.Parameters.AddWithValue("@SchoolYearOffset", PupilModel.SchoolYearOffset)
                                CreateSQLiteCommand.Parameters.AddWithValue("@DietaryNeeds", PupilModel.DietaryNeeds)
                                CreateSQLiteCommand.Parameters.AddWithValue("@MedicalNotes", PupilModel.MedicalNotes)
                                CreateSQLiteCommand.Parameters.AddWithValue("@MedicalInformationXML", PupilModel.MedicalInformationXML)
                                CreateSQLiteCommand.Parameters.AddWithValue("@EducationEstablishment", PupilModel.EducationEstablishment)
                                CreateSQLiteCommand.Parameters.AddWithValue("@DisabilityNote", PupilModel.DisabilityNote)
                                CreateSQLiteCommand.Parameters.AddWithValue("@Disability1", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability1, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Disability2", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability2, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Disability3", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability3, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Disability4", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability4, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Disability5", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability5, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Disability6", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability6, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Disability7", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability7, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Disability8", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Disability8, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@LookedAfterChild", PupilModel.LookedAfterChild)
                                CreateSQLiteCommand.Parameters.AddWithValue("@SEND", PupilModel.SEND)
                                CreateSQLiteCommand.Parameters.AddWithValue("@BeenInCare", PupilModel.BeenInCare)
                                CreateSQLiteCommand.Parameters.AddWithValue("@TimeInCare", PupilModel.TimeInCare)
                                CreateSQLiteCommand.Parameters.AddWithValue("@YoungCarer", PupilModel.YoungCarer)
                                CreateSQLiteCommand.Parameters.AddWithValue("@Contact1ID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Contact1ID, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Contact2ID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Contact2ID, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Contact1RelationshipType", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Contact1RelationshipType, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Contact2RelationshipType", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.Contact2RelationshipType, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@ContactShareInfoQuestionDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ContactShareInfoQuestionDate, "DateTime"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@Contact1ShareInfoAllowed", PupilModel.Contact1ShareInfoAllowed)
                                CreateSQLiteCommand.Parameters.AddWithValue("@Contact2ShareInfoAllowed", PupilModel.Contact2ShareInfoAllowed)
                                CreateSQLiteCommand.Parameters.AddWithValue("@Contact2IncludeInCorrespondence", PupilModel.Contact2IncludeInCorrespondence)
                                CreateSQLiteCommand.Parameters.AddWithValue("@NationalityCode", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.NationalityCode, "String"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@EthnicGroup", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.EthnicGroup, "Guid"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@EthnicitySelfIdentify", PupilModel.EthnicitySelfIdentify)
                                CreateSQLiteCommand.Parameters.AddWithValue("@Pronouns", PupilModel.Pronouns)
                                CreateSQLiteCommand.Parameters.AddWithValue("@FSM", PupilModel.FSM)
                                CreateSQLiteCommand.Parameters.AddWithValue("@PupilPremium", PupilModel.PupilPremium)
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentDate1", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate1, "DateTime"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentDate2", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate2, "DateTime"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentDate3", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate3, "DateTime"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentDate4", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate4, "DateTime"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentDate5", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate5, "DateTime"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentDate6", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.ConsentDate6, "DateTime"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentGiven1", PupilModel.ConsentGiven1)
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentGiven2", PupilModel.ConsentGiven2)
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentGiven3", PupilModel.ConsentGiven3)
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentGiven4", PupilModel.ConsentGiven4)
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentGiven5", PupilModel.ConsentGiven5)
                                CreateSQLiteCommand.Parameters.AddWithValue("@ConsentGiven6", PupilModel.ConsentGiven6)
                                CreateSQLiteCommand.Parameters.AddWithValue("@Archive", PupilModel.Archive)
                                CreateSQLiteCommand.Parameters.AddWithValue("@DoctorsName", PupilModel.DoctorsName)
                                CreateSQLiteCommand.Parameters.AddWithValue("@DoctorsSurgery", PupilModel.DoctorsSurgery)
                                CreateSQLiteCommand.Parameters.AddWithValue("@DoctorsAddress", PupilModel.DoctorsAddress)
                                CreateSQLiteCommand.Parameters.AddWithValue("@AssistedPurchaseDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PupilModel.AssistedPurchaseDate, "DateTime"))
                                CreateSQLiteCommand.Parameters.AddWithValue("@DoctorsTelNo", PupilModel.DoctorsTelNo)
                                CreateSQLiteCommand.Parameters.AddWithValue("@PersonalEvacuationPlan", PupilModel.PersonalEvacuationPlan)

                                ' The timestamp rule mirrors the update branch, so a row's sync
                                ' state does not depend on whether it was new.
                                If RecordInSync Then
                                    CreateSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    CreateSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    CreateSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    CreateSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{PupilModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' Once this runs, the new row is visible to later lookups in this
                                ' transaction, which is how duplicate IDs further down the list
                                ' turn into updates.
                                Await CreateSQLiteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' The insert command is attached to the report, carrying the
                                ' values of the pupil whose insert failed.
                                ServerReplyContext.Success = False
                                ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CreateSQLiteCommand)
                                ' Returning before the Commit rolls back the pupils written before
                                ' this one, and later pupils are not attempted.
                                Return ServerReplyContext
                            End Try
                        End If

                    Next

                Catch ex As Exception
                    ' No single command can be blamed here, so no command text is attached. The
                    ' connection string is recorded as the additional information instead.
                    ServerReplyContext.Success = False
                    ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' This handler covers failures outside the per-pupil handlers, such as
                    ' building the commands. It returns before the Commit.
                    ServerReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & DatabaseConnection.Connection.ConnectionString
                    Return ServerReplyContext

                End Try
                ' Commit is reached only when the loop finishes. It is skipped by the early
                ' Returns above, where disposing the transaction rolls it back instead.
                SQLitetransaction.Commit()
            End Using
        End Using

        ' Commit sits outside every Try, so an exception from Commit itself is not turned into an
        ' ErrorContext. It faults the returned Task instead.
        Return ServerReplyContext

    End Function


End Class
