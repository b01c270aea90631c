' Writes a batch of pupil sync models into the local SQLite pupil table, either tblPupil or
' tblPupilMaster. For each pupil it looks up the PupilID and then runs either an UPDATE or an
' INSERT. The three commands are built once, refilled with parameters for each pupil, and disposed
' together in the Finally block. RecordInSync decides which of the two timestamp columns receives
' the current time. The first failure stops the batch and comes back in the ServerReplyContext
' along with a description of the failing command. Rows written before that failure are not rolled
' back.
Imports Tortenix.Core
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports System.Threading.Tasks
Imports System.Data
Imports Newtonsoft.Json

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy

#Region "Sync Methods"
    ''' <summary>
    ''' Upserts every pupil in syncPupilModels and returns one shared reply context. Success is set
    ''' to False only on a failure path; otherwise the context is returned as constructed. Pass
    ''' RecordInSync = True when the rows come from the remote side, and False when they record a
    ''' local change that still has to be pushed.
    ''' </summary>
    Public Async Function UpdatePupilListToSyncAsync(RecordInSync As Boolean, syncPupilModels As List(Of Models.syncPupilModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'New and updated Pupil Details
        Dim checkTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' A failed table check returns before any command exists, so there is nothing for the
        ' Finally block to dispose.
        If checkTable.Success = False Then
            Return checkTable.ToServerReplyContext()
        End If
        ' Identifiers cannot be bound as parameters, so the table name is concatenated into all
        ' three SQL strings. It can only be tblPupil, or tblPupilMaster when UseMasterDatabase is
        ' True.
        Dim PupilTable As String = "tblPupil"

        If UseMasterDatabase Then
            PupilTable += "Master"
        End If

        ' This lookup only tests whether a row exists. Its result decides between the update path
        ' and the insert path for each pupil.
        Dim CheckCommand As New SqliteCommand("Select [PupilID] from " & PupilTable & " where PupilID = @PupilID", LocalDatabase.LocalDatabaseConnection)
        CheckCommand.CommandType = CommandType.Text

        ' The SET list also rewrites PupilID with its own value. RecordDeleted is not in the list,
        ' so an existing row keeps whatever deletion flag it already had.
        Dim UpdateCMD As New SqliteCommand("Update " & PupilTable & " Set [PupilID] = @PupilID,[PupilNo] = @PupilNo,[DietaryNeeds] = @DietaryNeeds,[MedicalNotes] = @MedicalNotes,[MedicalInformationXML] = @MedicalInformationXML,[UPID] = @UPID,[FreeSchoolMeals] = @FreeSchoolMeals,[SEN] = @SEN,[LookedAfterChild] = @LookedAfterChild,[Adult] = @Adult,[EducationEstablishment] = @EducationEstablishment,[DisabilityNote] = @DisabilityNote,[Disability1] = @Disability1,[Disability2] = @Disability2,[Disability3] = @Disability3,[Disability4] = @Disability4,[Disability5] = @Disability5,[Disability6] = @Disability6,[Disability7] = @Disability7,[Disability8] = @Disability8,[SchoolYearOffset] = @SchoolYearOffset,[BeenInCare] = @BeenInCare,[TimeInCare] = @TimeInCare,[YoungCarer] = @YoungCarer,[Contact1ID] = @Contact1ID,[Contact2ID] = @Contact2ID,[Contact1RelationshipType] = @Contact1RelationshipType,[Contact2RelationshipType] = @Contact2RelationshipType,[ContactShareInfoQuestionDate] = @ContactShareInfoQuestionDate,[Contact1ShareInfoAllowed] = @Contact1ShareInfoAllowed,[Contact2ShareInfoAllowed] = @Contact2ShareInfoAllowed,[NationalityCode] = @NationalityCode,[EthnicGroup] = @EthnicGroup,[DOB] = @DOB,[Gender] = @Gender,[Archive] = @Archive,[ArchivedDate] = @ArchivedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PupilID]= @PupilID", LocalDatabase.LocalDatabaseConnection)
        UpdateCMD.CommandType = CommandType.Text

        ' RecordDeleted is the only column given a literal, 0, so every newly inserted pupil
        ' starts out not deleted. The column list and the values list must stay in the same order
        ' when fields are added.
        Dim InsertCMD As New SqliteCommand("Insert into " & PupilTable & "([PupilID],[PupilNo],[DietaryNeeds],[MedicalNotes],[MedicalInformationXML],[UPID],[FreeSchoolMeals],[SEN],[LookedAfterChild],[Adult],[EducationEstablishment],[DisabilityNote],[Disability1],[Disability2],[Disability3],[Disability4],[Disability5],[Disability6],[Disability7],[Disability8],[SchoolYearOffset],[BeenInCare],[TimeInCare],[YoungCarer],[Contact1ID],[Contact2ID],[Contact1RelationshipType],[Contact2RelationshipType],[ContactShareInfoQuestionDate],[Contact1ShareInfoAllowed],[Contact2ShareInfoAllowed],[NationalityCode],[EthnicGroup],[DOB],[Gender],[Archive],[ArchivedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PupilID,@PupilNo,@DietaryNeeds,@MedicalNotes,@MedicalInformationXML,@UPID,@FreeSchoolMeals,@SEN,@LookedAfterChild,@Adult,@EducationEstablishment,@DisabilityNote,@Disability1,@Disability2,@Disability3,@Disability4,@Disability5,@Disability6,@Disability7,@Disability8,@SchoolYearOffset,@BeenInCare,@TimeInCare,@YoungCarer,@Contact1ID,@Contact2ID,@Contact1RelationshipType,@Contact2RelationshipType,@ContactShareInfoQuestionDate,@Contact1ShareInfoAllowed,@Contact2ShareInfoAllowed,@NationalityCode,@EthnicGroup,@DOB,@Gender,@Archive,@ArchivedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCMD.CommandType = CommandType.Text

        ' One context serves the whole batch. Once a step fails, it holds the error and no later
        ' pupils are processed.
        Dim ReturnContext As New ServerReplyContext

        Try
            ' An empty list runs no SQL, and the context is returned untouched apart from the
            ' command disposal.
            For Each Pupil In syncPupilModels
                Dim RecordExistsInLocal As Boolean = False

                ' A new database is treated as empty, so the lookup is skipped and every pupil
                ' goes down the insert path. If the list holds the same PupilID twice, both copies
                ' are therefore inserted.
                If LocalDatabase.IsNewDatabase Then
                    RecordExistsInLocal = False
                Else
                    'Check if we have this PupilID already
                    CheckCommand.Parameters.Clear()
                    ' PupilID is bound in its string form, the same way the update and insert
                    ' commands bind it, so the lookup compares like with like.
                    CheckCommand.Parameters.AddWithValue("@PupilID", Pupil.PupilID.ToString)
                    Try
                        ' The reader is read to the end. Any returned row marks the record as
                        ' existing, and the Using block closes the reader before the next command
                        ' runs on the same connection.
                        Using dtr As SqliteDataReader = Await CheckCommand.ExecuteReaderAsync()
                            While dtr.Read()
                                RecordExistsInLocal = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed lookup returns at once. The Finally block still disposes all
                        ' three commands, and pupils handled earlier stay written.
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCommand)
                        Return ReturnContext
                    End Try
                End If


                If RecordExistsInLocal Then

                    ' The commands are reused on every pass of the loop. Without this Clear,
                    ' AddWithValue would stack a second set of same-named parameters onto the
                    ' previous pupil's values. This Clear sits outside the inner Try, so if it
                    ' fails, the outer handler reports the error.
                    UpdateCMD.Parameters.Clear()
                    Try
                        ' Plain fields are bound directly from the model. Optional Guid, String
                        ' and DateTime fields go through ProxyHelper.SetSQLiteNullable, which is
                        ' given the name of the type.
                        UpdateCMD.Parameters.AddWithValue("@PupilID", Pupil.PupilID.ToString)
                        UpdateCMD.Parameters.AddWithValue("@PupilNo", Pupil.PupilNo)
                        UpdateCMD.Parameters.AddWithValue("@DietaryNeeds", Pupil.DietaryNeeds)
                        UpdateCMD.Parameters.AddWithValue("@MedicalNotes", Pupil.MedicalNotes)
                        UpdateCMD.Parameters.AddWithValue("@MedicalInformationXML", Pupil.MedicalInformationXML)
                        UpdateCMD.Parameters.AddWithValue("@UPID", Pupil.UPID)
                        UpdateCMD.Parameters.AddWithValue("@FreeSchoolMeals", Pupil.FreeSchoolMeals)
                        UpdateCMD.Parameters.AddWithValue("@SEN", Pupil.SEN)
                        UpdateCMD.Parameters.AddWithValue("@LookedAfterChild", Pupil.LookedAfterChild)
                        UpdateCMD.Parameters.AddWithValue("@Adult", Pupil.Adult)
                        UpdateCMD.Parameters.AddWithValue("@EducationEstablishment", Pupil.EducationEstablishment)
                        UpdateCMD.Parameters.AddWithValue("@DisabilityNote", Pupil.DisabilityNote)
                        ' The eight disability slots are bound the same way as each other. A
                        ' change made to one of them here must also be made on the insert path.
                        UpdateCMD.Parameters.AddWithValue("@Disability1", ProxyHelper.SetSQLiteNullable(Pupil.Disability1, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Disability2", ProxyHelper.SetSQLiteNullable(Pupil.Disability2, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Disability3", ProxyHelper.SetSQLiteNullable(Pupil.Disability3, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Disability4", ProxyHelper.SetSQLiteNullable(Pupil.Disability4, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Disability5", ProxyHelper.SetSQLiteNullable(Pupil.Disability5, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Disability6", ProxyHelper.SetSQLiteNullable(Pupil.Disability6, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Disability7", ProxyHelper.SetSQLiteNullable(Pupil.Disability7, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Disability8", ProxyHelper.SetSQLiteNullable(Pupil.Disability8, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@SchoolYearOffset", Pupil.SchoolYearOffset)
                        UpdateCMD.Parameters.AddWithValue("@BeenInCare", Pupil.BeenInCare)
                        UpdateCMD.Parameters.AddWithValue("@TimeInCare", Pupil.TimeInCare)
                        UpdateCMD.Parameters.AddWithValue("@YoungCarer", Pupil.YoungCarer)
                        UpdateCMD.Parameters.AddWithValue("@Contact1ID", ProxyHelper.SetSQLiteNullable(Pupil.Contact1ID, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Contact2ID", ProxyHelper.SetSQLiteNullable(Pupil.Contact2ID, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Contact1RelationshipType", ProxyHelper.SetSQLiteNullable(Pupil.Contact1RelationshipType, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@Contact2RelationshipType", ProxyHelper.SetSQLiteNullable(Pupil.Contact2RelationshipType, NameOf(System.Guid)))
                        ' Dates are also passed through SetSQLiteNullable, with the DateTime type
                        ' name, rather than being formatted as strings here.
                        UpdateCMD.Parameters.AddWithValue("@ContactShareInfoQuestionDate", ProxyHelper.SetSQLiteNullable(Pupil.ContactShareInfoQuestionDate, NameOf(System.DateTime)))
                        UpdateCMD.Parameters.AddWithValue("@Contact1ShareInfoAllowed", Pupil.Contact1ShareInfoAllowed)
                        UpdateCMD.Parameters.AddWithValue("@Contact2ShareInfoAllowed", Pupil.Contact2ShareInfoAllowed)
                        UpdateCMD.Parameters.AddWithValue("@NationalityCode", ProxyHelper.SetSQLiteNullable(Pupil.NationalityCode, NameOf(System.String)))
                        UpdateCMD.Parameters.AddWithValue("@EthnicGroup", ProxyHelper.SetSQLiteNullable(Pupil.EthnicGroup, NameOf(System.Guid)))
                        UpdateCMD.Parameters.AddWithValue("@DOB", ProxyHelper.SetSQLiteNullable(Pupil.DOB, NameOf(System.DateTime)))
                        UpdateCMD.Parameters.AddWithValue("@Gender", Pupil.Gender)
                        UpdateCMD.Parameters.AddWithValue("@Archive", Pupil.Archive)
                        UpdateCMD.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(Pupil.ArchivedDate, NameOf(System.DateTime)))

                        'we are syncing from remote to here, so we need to have a null modified date
                        'otherwise we may have an issue
                        If RecordInSync = True Then
                            ' For rows arriving from remote, ModifiedDateTime is cleared, so the
                            ' row is not seen as a pending local edit, and LastSyncDateTime is
                            ' stamped with the local time now.
                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' The format keeps only minutes. A time of 14:05:37, for example, is
                            ' stored as 14:05.
                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            ' For a local change, ModifiedDateTime takes the current time and
                            ' LastSyncDateTime keeps the model's own value, formatted in the same
                            ' minute-precision pattern.
                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Pupil.LastSyncDateTime))
                        End If

                        ' The affected-row count is not checked. An update that matches no row
                        ' still counts as success.
                        Await UpdateCMD.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An update failure returns immediately. AdditionalInformation records the
                        ' command and its bound parameters for diagnosis.
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
                        Return ReturnContext
                    End Try

                Else

                    Try
                        ' On this path, unlike the update path, clearing the parameters happens
                        ' inside the Try, so a failure here is reported against InsertCMD.
                        InsertCMD.Parameters.Clear()
                        ' These bindings mirror the update block field for field. The two blocks
                        ' have to be kept in step, because the insert relies on each named
                        ' parameter being present.
                        InsertCMD.Parameters.AddWithValue("@PupilID", Pupil.PupilID.ToString)
                        InsertCMD.Parameters.AddWithValue("@PupilNo", Pupil.PupilNo)
                        InsertCMD.Parameters.AddWithValue("@DietaryNeeds", Pupil.DietaryNeeds)
                        InsertCMD.Parameters.AddWithValue("@MedicalNotes", Pupil.MedicalNotes)
                        InsertCMD.Parameters.AddWithValue("@MedicalInformationXML", Pupil.MedicalInformationXML)
                        InsertCMD.Parameters.AddWithValue("@UPID", Pupil.UPID)
                        InsertCMD.Parameters.AddWithValue("@FreeSchoolMeals", Pupil.FreeSchoolMeals)
                        InsertCMD.Parameters.AddWithValue("@SEN", Pupil.SEN)
                        InsertCMD.Parameters.AddWithValue("@LookedAfterChild", Pupil.LookedAfterChild)
                        InsertCMD.Parameters.AddWithValue("@Adult", Pupil.Adult)
                        InsertCMD.Parameters.AddWithValue("@EducationEstablishment", Pupil.EducationEstablishment)
                        InsertCMD.Parameters.AddWithValue("@DisabilityNote", Pupil.DisabilityNote)
                        InsertCMD.Parameters.AddWithValue("@Disability1", ProxyHelper.SetSQLiteNullable(Pupil.Disability1, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Disability2", ProxyHelper.SetSQLiteNullable(Pupil.Disability2, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Disability3", ProxyHelper.SetSQLiteNullable(Pupil.Disability3, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Disability4", ProxyHelper.SetSQLiteNullable(Pupil.Disability4, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Disability5", ProxyHelper.SetSQLiteNullable(Pupil.Disability5, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Disability6", ProxyHelper.SetSQLiteNullable(Pupil.Disability6, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Disability7", ProxyHelper.SetSQLiteNullable(Pupil.Disability7, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Disability8", ProxyHelper.SetSQLiteNullable(Pupil.Disability8, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@SchoolYearOffset", Pupil.SchoolYearOffset)
                        InsertCMD.Parameters.AddWithValue("@BeenInCare", Pupil.BeenInCare)
                        InsertCMD.Parameters.AddWithValue("@TimeInCare", Pupil.TimeInCare)
                        InsertCMD.Parameters.AddWithValue("@YoungCarer", Pupil.YoungCarer)
                        InsertCMD.Parameters.AddWithValue("@Contact1ID", ProxyHelper.SetSQLiteNullable(Pupil.Contact1ID, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Contact2ID", ProxyHelper.SetSQLiteNullable(Pupil.Contact2ID, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Contact1RelationshipType", ProxyHelper.SetSQLiteNullable(Pupil.Contact1RelationshipType, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@Contact2RelationshipType", ProxyHelper.SetSQLiteNullable(Pupil.Contact2RelationshipType, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@ContactShareInfoQuestionDate", ProxyHelper.SetSQLiteNullable(Pupil.ContactShareInfoQuestionDate, NameOf(System.DateTime)))
                        InsertCMD.Parameters.AddWithValue("@Contact1ShareInfoAllowed", Pupil.Contact1ShareInfoAllowed)
                        InsertCMD.Parameters.AddWithValue("@Contact2ShareInfoAllowed", Pupil.Contact2ShareInfoAllowed)
                        InsertCMD.Parameters.AddWithValue("@NationalityCode", ProxyHelper.SetSQLiteNullable(Pupil.NationalityCode, NameOf(System.String)))
                        InsertCMD.Parameters.AddWithValue("@EthnicGroup", ProxyHelper.SetSQLiteNullable(Pupil.EthnicGroup, NameOf(System.Guid)))
                        InsertCMD.Parameters.AddWithValue("@DOB", ProxyHelper.SetSQLiteNullable(Pupil.DOB, NameOf(System.DateTime)))
                        InsertCMD.Parameters.AddWithValue("@Gender", Pupil.Gender)
                        InsertCMD.Parameters.AddWithValue("@Archive", Pupil.Archive)
                        InsertCMD.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(Pupil.ArchivedDate, NameOf(System.DateTime)))

                        ' This uses the same timestamp rule as the update path. Pupils from remote
                        ' get a null ModifiedDateTime and a fresh LastSyncDateTime; local changes
                        ' get the reverse.
                        If RecordInSync Then
                            InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Pupil.LastSyncDateTime))
                        End If

                        ' If PupilID has a key constraint, a duplicate in a new-database batch
                        ' would fail here and be handled by the Catch below.
                        Await InsertCMD.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An insert failure leaves the loop with Exit For rather than Return.
                        ' Control then reaches the final Return with the same error, so the caller
                        ' sees the same result as for an update failure.
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCMD)
                        Exit For
                    End Try

                End If

            Next
        Catch ex As Exception
            ' This catches failures outside the per-command handlers, such as the update-path
            ' Clear or enumerating the list. It records the connection string instead of a command
            ' description.
            ReturnContext.Success = False
            ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            ReturnContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposal runs on every exit path, including the early Returns inside the loop, so
            ' none of the three commands outlives the call.
            CheckCommand.Dispose()
            UpdateCMD.Dispose()
            InsertCMD.Dispose()
        End Try

        ' This is reached after a complete batch, after an insert failure, or after the outer
        ' handler. The context carries either its initial state or the first error.
        Return ReturnContext

    End Function

#End Region

End Class
