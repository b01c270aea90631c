' Gives audition records two data paths. Remote calls build a query string and pass it, with an
' endpoint name, to generic helpers inherited from TortenixBaseProxy. Local calls use a SQLite
' table named tblAudition, or tblAuditionMaster when UseMasterDatabase is set. ValidateLocalTable
' creates or rebuilds that table, and the local reads and writes assume it exists. Sync-down data
' comes from GetAuditionToSyncAsync, then UpdateAuditionListToSyncAsync upserts rows and the
' delete methods remove or flag them. The local lookup methods all funnel into
' AuditionLookupAsync, which hides rows flagged RecordDeleted and maps each row through
' ReadLookup.
Imports Microsoft.Data.Sqlite
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    ''' <summary>
    ''' Sets nothing, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep whatever
    ''' values TortenixBaseProxy gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload without a key,
    ''' so the two overloads behave differently when a caller omits that argument.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets only the two flags and leaves APIKey as the base class has it; UseMaster selects the
    ''' Master-suffixed local table for every method here that builds a table name.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Populate"

#Region "Validate Local Table"
    ''' <summary>
    ''' Makes sure the local audition table exists at version TableVersionNo. ReplyObject is True
    ''' when the table was already present at that version and False when it was just created or
    ''' rebuilt. On any failure, Success is False and ErrorContext carries the cause. Example: if
    ''' the stored version reads 0 and the table is present, 0 &lt;&gt; 1, so the table is dropped
    ''' and recreated and ReplyObject is False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' Schema version this code expects; raising it makes the next call drop and recreate the
        ' table, discarding its local rows.
        Dim TableVersionNo As Integer = 1
        'Get the table name.  
        Dim LocalTN As String = "tblAudition"
        ' Master mode works on its own table, so each of the two tables is validated only by a
        ' call made with the matching flag.
        If UseMasterDatabase = True Then
            LocalTN = LocalTN & "Master"
        End If

        'Set up response.
        Dim Result As New ServerObjectReplyContext(Of Boolean)
        ' Start from the already-valid answer; only the rebuild branch below switches it to False.
        Result.ReplyObject = True

        ' One connection serves the version check, the existence check, the drop and every create
        ' statement.
        Using conn As New DatabaseConnection
            'Firstly, check local version of the table.
            Dim TableVNOServerReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTN, conn.Connection)

            'Check whether the reply was successfull.  If so then we can proceed.
            If Not TableVNOServerReply.Success Then
                'Something has gone wrong.  Unable to continue.
                Result = TableVNOServerReply.AsServerObjectReplyContext(Of Boolean)(False)
                ' The version reply's error is carried over into a Boolean reply whose value is
                ' False.
                Return Result
            End If

            'Check if table exists.  Create table if it does not exist.
            Dim TableExistsServerReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTN, conn.Connection)
            If Not TableExistsServerReply.Success Then
                'Something has gone wrong.  Unable to continue.
                Result = TableExistsServerReply
                ' The existence reply already has the right type, so it is returned as is, error
                ' included.
                Return Result
            End If
            Dim TableExists As Boolean = TableExistsServerReply.ReplyObject

            'Now, if table version no differs from saved version no OR if the table does not exist, proceed.
            If (TableVNOServerReply.ReplyObject <> TableVersionNo) OrElse (Not TableExists) Then
                'If current table exists but is not the same version as the local then drop the current table.
                If TableExists Then
                    ' Dropping discards the old schema and all its rows, so the create statements
                    ' below start from a table that does not exist.
                    Dim DropTableReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {LocalTN}", conn.Connection)
                    ' If the drop fails nothing is created, and the drop's error is returned with
                    ' Success False.
                    If Not DropTableReply.Success Then
                        Result.Success = False
                        Result.ErrorContext = DropTableReply.ErrorContext
                        Return Result
                    End If
                End If
                'Now, the table will not exist (either it didn't exist in the first place or it was dropped).  Therefore we need to create it.
                For Each SQL As String In AuditionModel.GetCreateSQLite(UseMasterDatabase)
                    ' GetCreateSQLite can yield several statements, which run one at a time in the
                    ' order given; the first failure stops the loop and returns its error.
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, conn.Connection)
                    If Not CreateReply.Success Then
                        Result.Success = False
                        Result.ErrorContext = CreateReply.ErrorContext
                        Return Result
                    End If
                Next
                ' False reports that the table was just built from the create statements rather
                ' than found in place.
                Result.ReplyObject = False
            End If
            'Return server reply.
        End Using
        ' Reached only when every step succeeded; ReplyObject holds True or False as set above.
        Return Result

    End Function
#End Region

#Region "Read Lookup"
    ''' <summary>
    ''' Turns the current row of an open reader into a lookup model. Guid keys are stored as text
    ''' and parsed with Guid.Parse, so those columns must hold valid Guid strings; a NULL or
    ''' malformed value throws. Nullable Guid and DateTime columns go through ReadSQLiteNullable
    ''' with a type name instead. The other columns are assigned from the reader's Object values by
    ''' late-bound conversion to the model's property types. Each column is read by name, so the
    ''' names must match the table.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKAuditionModel
        Return New LKAuditionModel With {.Audition = Guid.Parse(sdr("Audition")),
.AuditionDsc = sdr("AuditionDsc"),
.AuditionCode = sdr("AuditionCode"),
.ServiceType = Guid.Parse(sdr("ServiceType")),
.StartDate = sdr("StartDate"),
.EndDate = sdr("EndDate"),
.AcademicYear = Guid.Parse(sdr("AcademicYear")),
.FullDsc = sdr("FullDsc"),
.Audience = sdr("Audience"),
.ActivitySection = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivitySection"), "Guid"),
.ActivityLevel = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityLevel"), "Guid"),
.MinimumRequirements = sdr("MinimumRequirements"),
.Instructions = sdr("Instructions"),
.AgeFrom = sdr("AgeFrom"),
.AgeTo = sdr("AgeTo"),
.Cost = sdr("Cost"),
.LedgerCode = Guid.Parse(sdr("LedgerCode")),
.AuditionStatus = sdr("AuditionStatus"),
.VATCode = Guid.Parse(sdr("VATCode")),
.AdditionalInformationForm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid"),
.EvidenceRequired = sdr("EvidenceRequired"),
.EvidenceDsc = sdr("EvidenceDsc"),
.RequestExperience = sdr("RequestExperience"),
.RequestReason = sdr("RequestReason"),
.OpenDate = sdr("OpenDate"),
.CloseDate = sdr("CloseDate"),
.CourseStartDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("CourseStartDate"), "DateTime"),
.AuditionResultForm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AuditionResultForm"), "Guid"),
.ImageExists = sdr("ImageExists"),
.Tags = sdr("Tags"),
.Archive = sdr("Archive")}
    End Function
#End Region

#Region "Lookup SQL"
    ''' <summary>
    ''' Returns only the Select clause, with no filter or order; AuditionLookupAsync appends its own
    ''' where and order by parts, so this text must not carry a where clause of its own.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TN = "tblAudition"
        If UseMasterDatabase = True Then

            TN = TN & "Master"
        End If
        Return "Select * from " & TN & ""
    End Function
#End Region

#End Region

#Region "Select on-line availability"
    ''' <summary>
    ''' Server-only call: the Guid is written into the query string in its default hyphenated form,
    ''' and the list comes back from the SelectOnLineAvailability endpoint.
    ''' </summary>
    Public Async Function SelectOnLineAvailabilityAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of Audition_SelectOnLineAvailabilityModel))
        'No SQLite version of this task as it populates database with future audition defaults.
        'Parameters
        Dim Params As String = $"ServiceType={ServiceType}"

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronisation context; the base helper's reply is passed back unchanged.
        Return Await GetModelListAsync(Of Audition_SelectOnLineAvailabilityModel)("Audition/SelectOnLineAvailability", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model List By AdditionalInformationForm"
    ''' <summary>
    ''' Asks the server for the audition models linked to one additional information form;
    ''' AuditionDependantsMask is forwarded as a plain integer, and what it selects is decided by
    ''' the endpoint.
    ''' </summary>
    Public Async Function GetAuditionModelListByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, AuditionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"AdditionalInformationForm={AdditionalInformationForm}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelListByAdditionalInformationForm", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model List By AuditionResultForm"
    ''' <summary>
    ''' Same pattern as the additional-information-form query, filtered by result form instead.
    ''' </summary>
    Public Async Function GetAuditionModelListByAuditionResultFormAsync(AuditionResultForm As Guid, AuditionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"AuditionResultForm={AuditionResultForm}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelListByAuditionResultForm", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model List By ServiceType"
    ''' <summary>
    ''' Filters by service type on the server; the Guid needs no escaping because its text holds
    ''' only hex digits and hyphens.
    ''' </summary>
    Public Async Function GetAuditionModelListByServiceTypeAsync(ServiceType As Guid, AuditionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"ServiceType={ServiceType}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelListByServiceType", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model List By VATCode"
    ''' <summary>
    ''' Server-side list by VAT code, built like the other By queries.
    ''' </summary>
    Public Async Function GetAuditionModelListByVATCodeAsync(VATCode As Guid, AuditionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"VATCode={VATCode}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelListByVATCode", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model List By AuditionCode"
    ''' <summary>
    ''' AuditionCode is free text, so it is escaped before it goes into the query string, and a
    ''' Nothing code is sent as an empty value. Example: a code of A&amp;B is sent as A%26B, which
    ''' stops the ampersand from starting a new parameter.
    ''' </summary>
    Public Async Function GetAuditionModelListByAuditionCodeAsync(AuditionCode As String, AuditionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"AuditionCode={Uri.EscapeDataString(If(AuditionCode, ""))}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelListByAuditionCode", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Update Audition"
    ''' <summary>
    ''' Sends one model to the Audition update endpoint. AcceptAllChanges runs only on success, so
    ''' after a failure the model keeps its tracked changes and a retry sends them again.
    ''' </summary>
    Public Async Function UpdateAuditionModelAsync(AuditionModel As AuditionModel) As Task(Of ServerReplyContext)
        Dim Result = Await UpdateModelAsync("Audition", AuditionModel).ConfigureAwait(False)

        If Result.Success Then
            AuditionModel.AcceptAllChanges()
        End If

        Return Result
    End Function
#End Region

#Region "Update Audition List"
    ''' <summary>
    ''' Sends only the models whose tracking shows a change. An empty input list returns a new
    ''' ServerReplyContext without contacting the server. A non-empty list with no changed models
    ''' still calls UpdateModelListAsync, passing it an empty list.
    ''' </summary>
    Public Async Function UpdateAuditionModelListAsync(AuditionModels As List(Of AuditionModel)) As Task(Of ServerReplyContext)

        'Create list of models to sync.
        Dim SyncModels As List(Of AuditionModel)
        If AuditionModels.Count > 0 Then

            ' Example: given three models where one is modified, one is unchanged and one is
            ' deleted, two are sent.
            SyncModels = AuditionModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()

            'Send sync models to sync.
            Dim Result = Await UpdateModelListAsync("Audition", SyncModels).ConfigureAwait(False)

            ' Only the models that were sent have their changes accepted; unchanged models are not
            ' touched, and after a failure none are.
            If Result.Success Then
                For Each Audition In SyncModels
                    Audition.AcceptAllChanges()
                Next
            End If
            Return Result
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region "Sync Down"


    ''' <summary>
    ''' Pages through server records changed since LastSyncDateTime. Offset and Take select the
    ''' page, and CustomerID, Owner and SyncSplitMode pass unchanged to GetToSyncAsync under the
    ''' entity name Audition.
    ''' </summary>
    Public Async Function GetAuditionToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AuditionModel))
        Return Await GetToSyncAsync(Of AuditionModel)("Audition", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region

#Region "Update Audition to Sync"

    ''' <summary>
    ''' Wraps the model in a one-item list so single and batch writes share the same upsert and
    ''' timestamp rules.
    ''' </summary>
    Public Async Function UpdateAuditionToSyncAsync(RecordInSync As Boolean, AuditionModel As AuditionModel) As Task(Of ServerReplyContext)
        Return Await UpdateAuditionListToSyncAsync(RecordInSync, New List(Of AuditionModel) From {AuditionModel})
    End Function

#End Region

#Region "Update Audition List to Sync"
    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. For every model, a Select on
    ''' the key decides between the update and the insert command. The three commands are built
    ''' once, and their parameters are cleared and refilled per model. RecordInSync True marks a row
    ''' as matching the server, with ModifiedDateTime NULL and LastSyncDateTime set to now. False
    ''' stamps ModifiedDateTime with now and keeps the model's LastSyncDateTime. Any failure returns
    ''' before Commit, and disposing the uncommitted transaction discards every write from the
    ''' batch.
    ''' </summary>
    Public Async Function UpdateAuditionListToSyncAsync(RecordInSync As Boolean, AuditionModels As List(Of AuditionModel)) As Task(Of ServerReplyContext)

        Dim Result As New ServerReplyContext
        Dim TN = "tblAudition"
        If UseMasterDatabase = True Then
            TN = TN & "Master"
        End If

        Using Conn As New DatabaseConnection()
            ' True requests a deferred SQLite transaction, so the database lock is taken at the
            ' first statement rather than at BEGIN.
            Using Transaction = Conn.Connection.BeginTransaction(True)
                ' Existence probe by primary key; all that matters is whether any row comes back.
                Dim Ucmd = New SqliteCommand("Select [Audition] from " & TN & " where Audition = @Audition", Conn.Connection, Transaction)
                Ucmd.CommandType = CommandType.Text

                ' The update rewrites every listed column, including the key itself, but leaves
                ' RecordDeleted alone, so a row already flagged deleted stays flagged after an
                ' update.
                Dim UpdateCommand = New SqliteCommand("Update " & TN & " Set [Audition] = @Audition,[AuditionDsc] = @AuditionDsc,[AuditionCode] = @AuditionCode,[ServiceType] = @ServiceType,[StartDate] = @StartDate,[EndDate] = @EndDate,[AcademicYear] = @AcademicYear,[FullDsc] = @FullDsc,[Audience] = @Audience,[ActivitySection] = @ActivitySection,[ActivityLevel] = @ActivityLevel,[MinimumRequirements] = @MinimumRequirements,[Instructions] = @Instructions,[AgeFrom] = @AgeFrom,[AgeTo] = @AgeTo,[Cost] = @Cost,[LedgerCode] = @LedgerCode,[AuditionStatus] = @AuditionStatus,[VATCode] = @VATCode,[AdditionalInformationForm] = @AdditionalInformationForm,[EvidenceRequired] = @EvidenceRequired,[EvidenceDsc] = @EvidenceDsc,[RequestExperience] = @RequestExperience,[RequestReason] = @RequestReason,[OpenDate] = @OpenDate,[CloseDate] = @CloseDate,[CourseStartDate] = @CourseStartDate,[AuditionResultForm] = @AuditionResultForm,[ImageExists] = @ImageExists,[Tags] = @Tags,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Audition]= @Audition", Conn.Connection, Transaction)
                UpdateCommand.CommandType = CommandType.Text
                ' Inserts write RecordDeleted as the literal 0, so a new row is visible to
                ' AuditionLookupAsync straight away.
                Dim InsertCommand = New SqliteCommand("Insert into " & TN & "([Audition],[AuditionDsc],[AuditionCode],[ServiceType],[StartDate],[EndDate],[AcademicYear],[FullDsc],[Audience],[ActivitySection],[ActivityLevel],[MinimumRequirements],[Instructions],[AgeFrom],[AgeTo],[Cost],[LedgerCode],[AuditionStatus],[VATCode],[AdditionalInformationForm],[EvidenceRequired],[EvidenceDsc],[RequestExperience],[RequestReason],[OpenDate],[CloseDate],[CourseStartDate],[AuditionResultForm],[ImageExists],[Tags],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Audition,@AuditionDsc,@AuditionCode,@ServiceType,@StartDate,@EndDate,@AcademicYear,@FullDsc,@Audience,@ActivitySection,@ActivityLevel,@MinimumRequirements,@Instructions,@AgeFrom,@AgeTo,@Cost,@LedgerCode,@AuditionStatus,@VATCode,@AdditionalInformationForm,@EvidenceRequired,@EvidenceDsc,@RequestExperience,@RequestReason,@OpenDate,@CloseDate,@CourseStartDate,@AuditionResultForm,@ImageExists,@Tags,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Conn.Connection, Transaction)
                InsertCommand.CommandType = CommandType.Text
                Try
                    For Each AuditionModel As AuditionModel In AuditionModels

                        Dim DoesRecordExist As Boolean = False

                        ' The probe command is reused for every model, so its previous parameter
                        ' must be removed before the next one is added.
                        Ucmd.Parameters.Clear()
                        Ucmd.Parameters.AddWithValue("@Audition", AuditionModel.Audition.ToString)
                        'Execute reader.
                        Try
                            Using sdr As SqliteDataReader = Await Ucmd.ExecuteReaderAsync
                                ' Reading to the end sets the flag if at least one row matched;
                                ' the loop does nothing with the values.
                                While sdr.Read()
                                    DoesRecordExist = True
                                End While
                            End Using
                        Catch ex As Exception
                            Result.Success = False
                            ' The failing probe command and its parameters are written into
                            ' AdditionalInformation for diagnosis.
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Ucmd)
                            Return Result
                        End Try
                        ' An existing key goes to the update and a missing key to the insert; the
                        ' probe and the write share the transaction, so both see the same state.
                        If DoesRecordExist Then
                            UpdateCommand.Parameters.Clear()
                            Try
                                UpdateCommand.Parameters.AddWithValue("@Audition", AuditionModel.Audition.ToString)
                                UpdateCommand.Parameters.AddWithValue("@AuditionDsc", AuditionModel.AuditionDsc)
                                UpdateCommand.Parameters.AddWithValue("@AuditionCode", AuditionModel.AuditionCode)
                                UpdateCommand.Parameters.AddWithValue("@ServiceType", AuditionModel.ServiceType.ToString)
                                ' Dates are converted with ToLocalTime and stored as zero-padded
                                ' text to the millisecond, so comparing the text gives the same
                                ' order as comparing the times.
                                UpdateCommand.Parameters.AddWithValue("@StartDate", $"{AuditionModel.StartDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                UpdateCommand.Parameters.AddWithValue("@EndDate", $"{AuditionModel.EndDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                UpdateCommand.Parameters.AddWithValue("@AcademicYear", AuditionModel.AcademicYear.ToString)
                                UpdateCommand.Parameters.AddWithValue("@FullDsc", AuditionModel.FullDsc)
                                UpdateCommand.Parameters.AddWithValue("@Audience", AuditionModel.Audience)
                                ' Optional Guid and date values go through SetSQLiteNullable with
                                ' a type name, mirroring ReadSQLiteNullable in ReadLookup.
                                UpdateCommand.Parameters.AddWithValue("@ActivitySection", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.ActivitySection, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@ActivityLevel", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.ActivityLevel, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@MinimumRequirements", AuditionModel.MinimumRequirements)
                                UpdateCommand.Parameters.AddWithValue("@Instructions", AuditionModel.Instructions)
                                UpdateCommand.Parameters.AddWithValue("@AgeFrom", AuditionModel.AgeFrom)
                                UpdateCommand.Parameters.AddWithValue("@AgeTo", AuditionModel.AgeTo)
                                UpdateCommand.Parameters.AddWithValue("@Cost", AuditionModel.Cost)
                                UpdateCommand.Parameters.AddWithValue("@LedgerCode", AuditionModel.LedgerCode.ToString)
                                UpdateCommand.Parameters.AddWithValue("@AuditionStatus", AuditionModel.AuditionStatus)
                                UpdateCommand.Parameters.AddWithValue("@VATCode", AuditionModel.VATCode.ToString)
                                UpdateCommand.Parameters.AddWithValue("@AdditionalInformationForm", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.AdditionalInformationForm, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@EvidenceRequired", AuditionModel.EvidenceRequired)
                                UpdateCommand.Parameters.AddWithValue("@EvidenceDsc", AuditionModel.EvidenceDsc)
                                UpdateCommand.Parameters.AddWithValue("@RequestExperience", AuditionModel.RequestExperience)
                                UpdateCommand.Parameters.AddWithValue("@RequestReason", AuditionModel.RequestReason)
                                UpdateCommand.Parameters.AddWithValue("@OpenDate", $"{AuditionModel.OpenDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                UpdateCommand.Parameters.AddWithValue("@CloseDate", $"{AuditionModel.CloseDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                UpdateCommand.Parameters.AddWithValue("@CourseStartDate", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.CourseStartDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@AuditionResultForm", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.AuditionResultForm, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@ImageExists", AuditionModel.ImageExists)
                                UpdateCommand.Parameters.AddWithValue("@Tags", AuditionModel.Tags)
                                UpdateCommand.Parameters.AddWithValue("@Archive", AuditionModel.Archive)
                                ' Timestamp rule: a record written as in sync clears
                                ' ModifiedDateTime and records the sync moment. Otherwise,
                                ' ModifiedDateTime marks a local change and LastSyncDateTime stays
                                ' whatever the model carried.
                                If RecordInSync Then
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' LastSyncDateTime is formatted straight from the model,
                                    ' without the ToLocalTime step used for the other dates.
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{AuditionModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                ' Awaited before moving to the next model, so commands on the
                                ' shared connection run one at a time.
                                Await UpdateCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                Result.Success = False
                                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                Return Result
                            End Try
                        Else
                            Try
                                ' Insert parameters are cleared per model in the same way as the
                                ' update's.
                                InsertCommand.Parameters.Clear()
                                InsertCommand.Parameters.AddWithValue("@Audition", AuditionModel.Audition.ToString)
                                InsertCommand.Parameters.AddWithValue("@AuditionDsc", AuditionModel.AuditionDsc)
                                InsertCommand.Parameters.AddWithValue("@AuditionCode", AuditionModel.AuditionCode)
                                InsertCommand.Parameters.AddWithValue("@ServiceType", AuditionModel.ServiceType.ToString)
                                InsertCommand.Parameters.AddWithValue("@StartDate", $"{AuditionModel.StartDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                InsertCommand.Parameters.AddWithValue("@EndDate", $"{AuditionModel.EndDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                InsertCommand.Parameters.AddWithValue("@AcademicYear", AuditionModel.AcademicYear.ToString)
                                InsertCommand.Parameters.AddWithValue("@FullDsc", AuditionModel.FullDsc)
                                InsertCommand.Parameters.AddWithValue("@Audience", AuditionModel.Audience)
                                InsertCommand.Parameters.AddWithValue("@ActivitySection", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.ActivitySection, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@ActivityLevel", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.ActivityLevel, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@MinimumRequirements", AuditionModel.MinimumRequirements)
                                InsertCommand.Parameters.AddWithValue("@Instructions", AuditionModel.Instructions)
                                InsertCommand.Parameters.AddWithValue("@AgeFrom", AuditionModel.AgeFrom)
                                InsertCommand.Parameters.AddWithValue("@AgeTo", AuditionModel.AgeTo)
                                InsertCommand.Parameters.AddWithValue("@Cost", AuditionModel.Cost)
                                InsertCommand.Parameters.AddWithValue("@LedgerCode", AuditionModel.LedgerCode.ToString)
                                InsertCommand.Parameters.AddWithValue("@AuditionStatus", AuditionModel.AuditionStatus)
                                InsertCommand.Parameters.AddWithValue("@VATCode", AuditionModel.VATCode.ToString)
                                InsertCommand.Parameters.AddWithValue("@AdditionalInformationForm", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.AdditionalInformationForm, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@EvidenceRequired", AuditionModel.EvidenceRequired)
                                InsertCommand.Parameters.AddWithValue("@EvidenceDsc", AuditionModel.EvidenceDsc)
                                InsertCommand.Parameters.AddWithValue("@RequestExperience", AuditionModel.RequestExperience)
                                InsertCommand.Parameters.AddWithValue("@RequestReason", AuditionModel.RequestReason)
                                InsertCommand.Parameters.AddWithValue("@OpenDate", $"{AuditionModel.OpenDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                InsertCommand.Parameters.AddWithValue("@CloseDate", $"{AuditionModel.CloseDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                InsertCommand.Parameters.AddWithValue("@CourseStartDate", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.CourseStartDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@AuditionResultForm", Core.CoreFunctions.SetSQLiteNullable(AuditionModel.AuditionResultForm, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@ImageExists", AuditionModel.ImageExists)
                                InsertCommand.Parameters.AddWithValue("@Tags", AuditionModel.Tags)
                                InsertCommand.Parameters.AddWithValue("@Archive", AuditionModel.Archive)
                                ' Same timestamp rule as the update branch, so a row's timestamps
                                ' follow the same rule whether it was inserted or updated.
                                If RecordInSync Then
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{AuditionModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await InsertCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                Result.Success = False
                                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                Return Result
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers; here the connection
                    ' string is recorded instead of a documented command.
                    Result.Success = False
                    Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Result.ErrorContext.AdditionalInformation = "Connection String : " & Conn.Connection.ConnectionString
                    Return Result
                End Try
                ' Reached only when every model was written; this is the single commit for the
                ' whole batch.
                Transaction.Commit()
            End Using
        End Using

        Return Result
    End Function


#End Region

#Region "Delete Audition to Sync"

    ''' <summary>
    ''' Removes one audition locally. RecordInSync True deletes the row outright. False only sets
    ''' RecordDeleted to 1, which keeps the row in the table while AuditionLookupAsync, filtering on
    ''' RecordDeleted = 0, stops returning it. A key with no matching row changes nothing and raises
    ''' no error.
    ''' </summary>
    Public Async Function DeleteAuditionToSyncAsync(RecordInSync As Boolean, Audition As Guid) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext
        Dim TN = "tblAudition"
        If UseMasterDatabase = True Then
            TN = TN & "Master"
        End If


        Using Conn As New DatabaseConnection()
            Using Transaction = Conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using DeleteCommand As New SqliteCommand("Delete from " & TN & " where [Audition] = @Audition", Conn.Connection, Transaction)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            ' The key is bound as Guid text in the same form the upsert stores, so
                            ' the comparison matches the stored value.
                            DeleteCommand.Parameters.AddWithValue("@Audition", Audition.ToString)
                            Await DeleteCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                Else

                    ' The soft delete changes only the flag; the other columns, including both
                    ' timestamps, keep their values.
                    Using DeleteCommand As New SqliteCommand("Update " & TN & " Set RecordDeleted = 1 where [Audition] = @Audition", Conn.Connection, Transaction)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            DeleteCommand.Parameters.AddWithValue("@Audition", Audition.ToString)
                            Await DeleteCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                End If
                ' Commit runs after either branch; a caught error is reported through Result
                ' rather than thrown.
                Transaction.Commit()
            End Using
        End Using
        Return Result
    End Function

#End Region

#Region "Delete Audition List to Sync"
    ''' <summary>
    ''' Batch form of DeleteAuditionToSyncAsync: the keys are joined into one quoted,
    ''' comma-separated list so a single statement covers them all, and RecordInSync makes the same
    ''' hard-versus-soft choice.
    ''' </summary>
    Public Async Function DeleteAuditionListToSyncAsync(RecordInSync As Boolean, syncAuditionGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext
        Dim TN = "tblAudition"
        If UseMasterDatabase = True Then
            TN = TN & "Master"
        End If

        'Build list of Audition
        Dim sIds As String = ""
        ' Example: two Guids g1 and g2 give 'g1','g2', with the comma added only before the
        ' second. Guid text holds no quote characters, so the quoting needs no escaping.
        For Each idstring As Guid In syncAuditionGuids
            If sIds <> "" Then
                sIds = sIds & ","
            End If
            sIds = sIds & "'" & idstring.ToString & "'"
        Next
        Using Conn As New DatabaseConnection()
            Using Transaction = Conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The id list is already part of the SQL text, so no parameters are bound
                    ' here.
                    Using DeleteCommand As New SqliteCommand("Delete from " & TN & " where [Audition] In (" & sIds & ")", Conn.Connection, Transaction)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            Await DeleteCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                Else
                    Using DeleteCommand As New SqliteCommand("Update " & TN & " Set RecordDeleted = 1 where [Audition] In (" & sIds & ")", Conn.Connection, Transaction)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            Await DeleteCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                End If
                Transaction.Commit()
            End Using
        End Using
        Return Result
    End Function
#End Region

#Region "Lookup"
#Region "Audition Lookup"
    ''' <summary>
    ''' Reads lookup models from the local table. The SQL is LookupSQL plus a where clause that
    ''' excludes rows with RecordDeleted set, plus a sort from GetLookupListSortOrder, or by
    ''' AuditionDsc when that is empty. Predicate is raw SQL, wrapped in parentheses so an OR inside
    ''' it cannot skip the RecordDeleted test. Callers qualify columns with the table name and quote
    ''' their values, as the By methods do. Any failure, including a row ReadLookup cannot parse,
    ''' discards the partial list and sets Success False.
    ''' </summary>
    Public Async Function AuditionLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        'Setup
        Dim Result As New ServerLKModelListReplyContext(Of LKAuditionModel)
        Dim LKModels As New List(Of LKAuditionModel)
        Dim TN = "tblAudition"
        If UseMasterDatabase = True Then
            ' The table name is set here separately from LookupSQL but from the same flag, so the
            ' where and order by parts name the table the Select reads.
            TN = "tblAuditionMaster"
        End If
        'Build Sql
        Dim SQL As String = ""
        Dim Sort As String = GetLookupListSortOrder()

        ' Example: with no configured sort and the master flag off, the tail becomes order by
        ' tblAudition.AuditionDsc.
        If Sort = "" Then Sort = "order by " & TN & ".AuditionDsc"
        SQL = LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & TN & ".RecordDeleted = 0 " & Sort
        Else
            ' Example: a predicate of a = 1 or b = 2 becomes where (a = 1 or b = 2) and
            ' tblAudition.RecordDeleted = 0, followed by the sort.
            SQL = SQL & " where (" & Predicate & ") and " & TN & ".RecordDeleted = 0 " & Sort
        End If
        'Return result
        Using Conn As New DatabaseConnection()
            Using Cmd As New SqliteCommand(SQL, Conn.Connection)
                Try
                    Cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Cmd.ExecuteReaderAsync()
                        While sdr.Read()
                            ' Each row is mapped as it is read; a parse error in ReadLookup jumps
                            ' straight to the catch.
                            LKModels.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Result.ModelList = LKModels
                    Return Result
                Catch ex As Exception
                    Result.Success = False
                    Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                    Return Result
                End Try
            End Using
        End Using
    End Function
#End Region

#Region "Audition Lookup Item"
    ''' <summary>
    ''' Looks up one audition by key through AuditionLookupAsync, so a soft-deleted row is not
    ''' found. Model is the first match, or Nothing when no row matches. Errors from the lookup are
    ''' passed on through SetError.
    ''' </summary>
    Public Async Function AuditionLookupItemAsync(Audition As Guid) As Task(Of ServerLKModelReplyContext(Of LKAuditionModel))
        Dim Result As New ServerLKModelReplyContext(Of LKAuditionModel)

        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        'Set Up Request
        Dim FindRecord As ServerLKModelListReplyContext(Of LKAuditionModel) = Await AuditionLookupAsync(String.Format(AuditionTN & ".Audition = '{0}'", Audition))

        'Check Reply
        If FindRecord.Success Then
            Result.Model = FindRecord.ModelList.FirstOrDefault
        Else
            Result.SetError(FindRecord.ErrorContext)
        End If

        Return Result
    End Function
#End Region

#Region "Audition Lookup by Field Values"
    ''' <summary>
    ''' Each By method builds a predicate of the form table.Column = 'value' and hands it to
    ''' AuditionLookupAsync. Guid values are quoted without escaping because their text holds no
    ''' quote.
    ''' </summary>
    Public Async Function AuditionLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        Return Await AuditionLookupAsync(String.Format("{0}.AcademicYear = '{1}'", AuditionTN, AcademicYear))
    End Function
    ''' <summary>
    ''' Rows whose ActivityLevel is NULL never satisfy the equality test, so they are not returned.
    ''' </summary>
    Public Async Function AuditionLookupByActivityLevelAsync(ActivityLevel As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        Return Await AuditionLookupAsync(String.Format("{0}.ActivityLevel = '{1}'", AuditionTN, ActivityLevel))
    End Function
    ''' <summary>
    ''' Same NULL rule as ActivityLevel: rows with no ActivitySection are left out.
    ''' </summary>
    Public Async Function AuditionLookupByActivitySectionAsync(ActivitySection As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        Return Await AuditionLookupAsync(String.Format("{0}.ActivitySection = '{1}'", AuditionTN, ActivitySection))
    End Function
    ''' <summary>
    ''' Same predicate form, keyed on LedgerCode.
    ''' </summary>
    Public Async Function AuditionLookupByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        Return Await AuditionLookupAsync(String.Format("{0}.LedgerCode = '{1}'", AuditionTN, LedgerCode))
    End Function
    ''' <summary>
    ''' Rows with a NULL AdditionalInformationForm never match the equality, so they are not
    ''' returned.
    ''' </summary>
    Public Async Function AuditionLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        Return Await AuditionLookupAsync(String.Format("{0}.AdditionalInformationForm = '{1}'", AuditionTN, AdditionalInformationForm))
    End Function
    ''' <summary>
    ''' Rows with a NULL AuditionResultForm never match the equality, so they are not returned.
    ''' </summary>
    Public Async Function AuditionLookupByAuditionResultFormAsync(AuditionResultForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        Return Await AuditionLookupAsync(String.Format("{0}.AuditionResultForm = '{1}'", AuditionTN, AuditionResultForm))
    End Function
    ''' <summary>
    ''' Local counterpart of GetAuditionModelListByServiceTypeAsync; it reads the local table
    ''' instead of calling the server.
    ''' </summary>
    Public Async Function AuditionLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        Return Await AuditionLookupAsync(String.Format("{0}.ServiceType = '{1}'", AuditionTN, ServiceType))
    End Function
    ''' <summary>
    ''' Same predicate form, keyed on VATCode.
    ''' </summary>
    Public Async Function AuditionLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        Return Await AuditionLookupAsync(String.Format("{0}.VATCode = '{1}'", AuditionTN, VATCode))
    End Function
    Public Async Function AuditionLookupByAuditionCodeAsync(AuditionCode As String) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim AuditionTN = "tblAudition"
        If UseMasterDatabase = True Then
            AuditionTN = "tblAuditionMaster"
        End If

        ' The code is user text, so each single quote is doubled before the value is quoted.
        ' Example: AB'C becomes 'AB''C', which SQLite reads back as AB'C.
        Return Await AuditionLookupAsync(String.Format(AuditionTN & ".AuditionCode = '{0}'", Replace(AuditionCode, "'", "''")))
    End Function
#End Region
#End Region

#Region "Utility"

#Region "Audition Next Code"
    ''' <summary>
    ''' Suggests the next numeric audition code from the local table. Only codes containing a hyphen
    ''' count. The text before the first hyphen is cast to a number, the largest value is taken and
    ''' one is added; 1000000 is used when no code qualifies. Example: codes 1000004-A and 1000010-B
    ''' give 1000011, and a table with no hyphenated code gives 1000001. The number is returned in
    ''' ResultInformation rather than in a typed reply.
    ''' </summary>
    Public Async Function AuditionNextCodeAsync() As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext

        'Setup Database Component
        Using Conn As New DatabaseConnection()
            Dim TN = "tblAudition"
            If UseMasterDatabase = True Then
                TN = TN & "Master"
            End If
            ' SQLite casts a non-numeric prefix to 0, so a code such as ABC-1 passes the like
            ' test. If it is the only hyphenated code, the maximum is 0 and the result is 1,
            ' because ifnull replaces only a NULL maximum.
            Using getCurrentMaxNoCommand = New SqliteCommand("select ifnull(max(Cast(substr(AuditionCode,1,instr(AuditionCode,'-')-1) as decimal)),1000000)+1 from " & TN & " where AuditionCode like '%-%'", Conn.Connection)
                'Execute reader.
                Try
                    getCurrentMaxNoCommand.CommandType = CommandType.Text
                    ' ExecuteScalarAsync returns an Object, which is converted to Integer by late
                    ' binding; a value outside the Integer range throws and is reported by the
                    ' catch below.
                    Dim result1 = Await getCurrentMaxNoCommand.ExecuteScalarAsync()
                    Dim l_retVal As Integer = result1
                    Result.ResultInformation = l_retVal
                    Return Result
                Catch ex As Exception
                    Result.Success = False
                    Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getCurrentMaxNoCommand)
                    Return Result
                End Try
            End Using
        End Using
    End Function
#End Region

#End Region

#Region "Get Audition Model List"
    ''' <summary>
    ''' Paged server list. Example: with the defaults, the query string is
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, with the Boolean written as True or False.
    ''' </summary>
    Public Async Function GetAuditionModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelList", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model"
    ''' <summary>
    ''' Single-model fetch. Unlike the list queries, it uses the bare Audition endpoint, with the
    ''' key and dependants mask as parameters.
    ''' </summary>
    Public Async Function GetAuditionModelAsync(Audition As Guid, AuditionDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"Audition={Audition}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelAsync(Of AuditionModel)("Audition", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model List By AcademicYear"
    ''' <summary>
    ''' Server list filtered by academic year, built like the other By queries.
    ''' </summary>
    Public Async Function GetAuditionModelListByAcademicYearAsync(AcademicYear As Guid, AuditionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"AcademicYear={AcademicYear}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelListByAcademicYear", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model List By ActivityLevel"
    ''' <summary>
    ''' Server list filtered by activity level; the mask is forwarded unchanged.
    ''' </summary>
    Public Async Function GetAuditionModelListByActivityLevelAsync(ActivityLevel As Guid, AuditionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"ActivityLevel={ActivityLevel}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelListByActivityLevel", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model List By ActivitySection"
    ''' <summary>
    ''' Server list filtered by activity section; the mask is forwarded unchanged.
    ''' </summary>
    Public Async Function GetAuditionModelListByActivitySectionAsync(ActivitySection As Guid, AuditionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"ActivitySection={ActivitySection}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelListByActivitySection", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Get Audition Model List By LedgerCode"
    ''' <summary>
    ''' Server list filtered by ledger code, built like the other By queries.
    ''' </summary>
    Public Async Function GetAuditionModelListByLedgerCodeAsync(LedgerCode As Guid, AuditionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        'Parameters
        Dim Params As String = $"LedgerCode={LedgerCode}&AuditionDependantsMask={AuditionDependantsMask}"

        'Return
        Return Await GetModelListAsync(Of AuditionModel)("Audition/GetAuditionModelListByLedgerCode", Params).ConfigureAwait(False)
    End Function
#End Region

End Class
