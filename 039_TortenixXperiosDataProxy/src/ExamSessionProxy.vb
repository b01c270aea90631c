' Moves exam session records between a Web API and a local SQLite table. Remote reads and writes
' build a query string of name=value pairs and pass it, with a route under ExamSession, to the
' inherited GetModelListAsync, GetModelAsync, UpdateModelAsync, UpdateModelListAsync and
' GetToSyncAsync helpers. Local work picks tblExamSession or tblExamSessionMaster from
' UseMasterDatabase, which the constructors set, and each local query method opens its own
' DatabaseConnection. ValidateLocalTable creates the table that the sync, delete and lookup
' methods need, and rebuilds it when its stored version is not 1. The sync methods write server
' models into the table inside a transaction, and the lookups read rows that are not flagged
' deleted back through ReadLookup, with ExamSessionLookupAsync as the one query path that every
' filtered lookup shares.
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Proxy for exam sessions. Web API calls go through the base class under ExamSession routes.
''' Local SQLite reads and writes use tblExamSession, or tblExamSessionMaster when
''' UseMasterDatabase is set.
''' </summary>
Public Class ExamSessionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so UseMasterDatabase, APIKey and UseUnauthorisedAPIService keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the overload below defaults it to
    ''' False, so callers relying on the default get different API behaviour depending on whether
    ''' they pass a key.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Leaves APIKey unset; only the table choice and the API service flag are configured.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

    ''' <summary>
    ''' Returns True in ReplyObject when the table already exists at version 1 and nothing was done,
    ''' and False when it had to be created or rebuilt. A failure in any step sets Success False,
    ''' carries the error context, and stops at once.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' True is the starting answer for "no rebuild was needed"; only the rebuild branch turns
        ' it to False.
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim LocalObjectName As String
        LocalObjectName = "tblExamSession"
        If Me.UseMasterDatabase Then
            LocalObjectName = LocalObjectName & "Master"
        End If
        Using con As New DatabaseConnection
            ' 1 is the schema version this code expects; any other stored number for the table
            ' forces a drop and recreate.
            Dim ver As Integer = 1
            Dim VersionReply As ServerObjectReplyContext(Of Integer)
            ' The version is read first so that a failure here returns before the table is
            ' touched.
            VersionReply = LocalDatabase.GetLocalObjectVersionNo(LocalObjectName, con.Connection)
            If Not VersionReply.Success Then
                ' Carries the failed Integer reply over into a Boolean reply, with False as its
                ' object.
                reply = VersionReply.AsServerObjectReplyContext(False)
                Return reply
            End If

            Dim TableExistsReply As ServerObjectReplyContext(Of Boolean)
            TableExistsReply = LocalDatabase.TableExists(LocalObjectName, con.Connection)
            If Not TableExistsReply.Success Then
                ' Already typed as a Boolean reply, so it is returned as it is.
                Return TableExistsReply
            End If
            ' Two cases lead to a rebuild. Stored version 2 with the table present drops and
            ' recreates it; stored version 1 with the table missing only creates it. Version 1
            ' with the table present skips the block and keeps True.
            If VersionReply.ReplyObject <> ver OrElse Not TableExistsReply.ReplyObject Then
                ' The drop runs only when the table exists, since dropping a missing table would
                ' make the statement fail and end the method.
                If TableExistsReply.ReplyObject Then
                    Dim DropTableReply As ServerReplyContext
                    DropTableReply = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalObjectName & "", con.Connection)
                    If Not DropTableReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = DropTableReply.ErrorContext
                        Return reply
                    End If
                End If
                ' GetCreateSQLite gets UseMasterDatabase so its statements target the same table
                ' name chosen above. The statements run in list order, and the first one that
                ' fails ends the method with the rest left unrun.
                Dim sqll As List(Of String) = Models.ExamSessionModel.GetCreateSQLite(UseMasterDatabase)
                For Each s In sqll
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, con.Connection)
                    If Not CreateReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = CreateReply.ErrorContext
                        Return reply
                    End If
                Next
                ' False tells the caller the table is newly created, so any rows it held before
                ' are gone.
                reply.ReplyObject = False
            End If
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Maps the row the reader is positioned on into an LKExamSessionModel by column name, so it
    ''' must be called only after Read returns True and on a result that has every column used here,
    ''' as the Select * from LookupSQL does. Guid columns are stored as text and parsed; a NULL or
    ''' non-Guid value throws, and ExamSessionLookupAsync catches that as a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKExamSessionModel
        Dim ret As LKExamSessionModel = New LKExamSessionModel
        ret.ExamSession = Guid.Parse(sdr("ExamSession"))
        ret.ExamSessionDsc = sdr("ExamSessionDsc")
        ret.ExamSessionCode = sdr("ExamSessionCode")
        ret.ServiceType = Guid.Parse(sdr("ServiceType"))
        ' StartDate, EndDate, OpenDate and CloseDate are written by the sync methods as local-time
        ' text in yyyy-MM-dd HH:mm:ss.fff form; these assignments rely on implicit conversion from
        ' whatever the reader returns.
        ret.StartDate = sdr("StartDate")
        ret.EndDate = sdr("EndDate")
        ret.AcademicYear = Guid.Parse(sdr("AcademicYear"))
        ret.FullDsc = sdr("FullDsc")
        ret.Audience = sdr("Audience")
        ' ActivitySection, ActivityLevel and AdditionalInformationForm go through
        ' ReadSQLiteNullable because they may hold NULL; the other Guid columns use Guid.Parse and
        ' so require a value.
        ret.ActivitySection = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivitySection"), "Guid")
        ret.ActivityLevel = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityLevel"), "Guid")
        ret.MinimumRequirements = sdr("MinimumRequirements")
        ret.Instructions = sdr("Instructions")
        ret.LedgerCode = Guid.Parse(sdr("LedgerCode"))
        ret.ExamSessionStatus = sdr("ExamSessionStatus")
        ret.ExamBoard = Guid.Parse(sdr("ExamBoard"))
        ret.VATCode = Guid.Parse(sdr("VATCode"))
        ret.AdditionalInformationForm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
        ret.OpenDate = sdr("OpenDate")
        ret.CloseDate = sdr("CloseDate")
        ret.RequestSubject = sdr("RequestSubject")
        ret.RequestGrade = sdr("RequestGrade")
        ret.RequestTimeSlot = sdr("RequestTimeSlot")
        ret.RequestUnavailableDates = sdr("RequestUnavailableDates")
        ret.RequestTeacherPermission = sdr("RequestTeacherPermission")
        ret.RequestPrerequisite = sdr("RequestPrerequisite")
        ret.PrerequisiteQuestion = sdr("PrerequisiteQuestion")
        ret.RequestPrerequisiteDate = sdr("RequestPrerequisiteDate")
        ret.ImageExists = sdr("ImageExists")
        ret.Tags = sdr("Tags")
        ret.RequestTeacherText = sdr("RequestTeacherText")
        ret.CertificateOffered = sdr("CertificateOffered")
        ret.CertificateCost = sdr("CertificateCost")
        ret.Archive = sdr("Archive")
        Return ret
    End Function

    ''' <summary>
    ''' Gives only the select part with no where or order by; ExamSessionLookupAsync appends both.
    ''' Select * also returns columns such as RecordDeleted that ReadLookup ignores.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim obj As String
        obj = "tblExamSession"
        If Me.UseMasterDatabase Then
            obj = obj & "Master"
        End If
        Return "Select * from " & obj & ""
    End Function
    Public Async Function SelectOnLineAvailabilityAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of ExamSession_SelectOnLineAvailabilityModel))
        Dim reply As ServerModelListReplyContext(Of ExamSession_SelectOnLineAvailabilityModel)
        ' A Guid formats as hyphenated hex digits, so it goes into the query string without
        ' escaping.
        Dim Parameters As String = String.Format("ServiceType={0}", ServiceType)
        reply = Await GetModelListAsync(Of ExamSession_SelectOnLineAvailabilityModel)("ExamSession/SelectOnLineAvailability", Parameters).ConfigureAwait(False)
        Return reply
    End Function

    ''' <summary>
    ''' The mask is sent as a plain integer, for example
    ''' ExamSession=&lt;guid&gt;&amp;ExamSessionDependantsMask=3; which related data it selects is
    ''' decided by the server.
    ''' </summary>
    Public Async Function GetExamSessionModelListByExamSessionAsync(ExamSession As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("ExamSession={0}&ExamSessionDependantsMask={1}", ExamSession, ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByExamSession", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same pattern as the other ByX list calls: one Guid key plus the dependants mask, sent to a
    ''' route named after the key.
    ''' </summary>
    Public Async Function GetExamSessionModelListByLedgerCodeAsync(LedgerCode As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("LedgerCode={0}&ExamSessionDependantsMask={1}", LedgerCode, ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByLedgerCode", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same query shape, keyed on AdditionalInformationForm.
    ''' </summary>
    Public Async Function GetExamSessionModelListByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("AdditionalInformationForm={0}&ExamSessionDependantsMask={1}", AdditionalInformationForm, ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByAdditionalInformationForm", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same query shape, keyed on ServiceType.
    ''' </summary>
    Public Async Function GetExamSessionModelListByServiceTypeAsync(ServiceType As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("ServiceType={0}&ExamSessionDependantsMask={1}", ServiceType, ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByServiceType", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same query shape, keyed on VATCode.
    ''' </summary>
    Public Async Function GetExamSessionModelListByVATCodeAsync(VATCode As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("VATCode={0}&ExamSessionDependantsMask={1}", VATCode, ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByVATCode", Parameters).ConfigureAwait(False)
    End Function
    Public Async Function GetExamSessionModelListByExamSessionCodeAsync(ExamSessionCode As String, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        ' The code is free text, so it is escaped and a null becomes an empty string. A code of
        ' A&B is sent as A%26B, which keeps the ampersand from being read as the start of a new
        ' parameter.
        Dim Parameters As String = String.Format("ExamSessionCode={0}&ExamSessionDependantsMask={1}", Uri.EscapeDataString(If(ExamSessionCode, "")), ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByExamSessionCode", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Changes are accepted only after the server reports success, so a failed update leaves the
    ''' model marked as changed and it can be sent again.
    ''' </summary>
    Public Async Function UpdateExamSessionModelAsync(ByVal ExamSessionModel As ExamSessionModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        reply = Await UpdateModelAsync("ExamSession", ExamSessionModel).ConfigureAwait(False)
        If reply.Success Then
            ExamSessionModel.AcceptAllChanges()
        End If
        Return reply
    End Function

    ''' <summary>
    ''' An empty input returns a new ServerReplyContext without calling the server. Otherwise only
    ''' added, modified or deleted models are sent: with five models of which two are modified and
    ''' one is deleted, three are sent. A non-empty input with no changed models still makes the
    ''' call, with an empty list.
    ''' </summary>
    Public Async Function UpdateExamSessionModelListAsync(ExamSessionModels As List(Of ExamSessionModel)) As Task(Of ServerReplyContext)
        If ExamSessionModels.Count > 0 Then
            Dim Updatedlist As List(Of ExamSessionModel) = ExamSessionModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim reply As ServerReplyContext = Await UpdateModelListAsync("ExamSession", Updatedlist).ConfigureAwait(False)
            If reply.Success Then
                ' Only the models that were sent have their changes accepted; unchanged ones were
                ' already in that state.
                For Each o As ExamSessionModel In Updatedlist
                    o.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetExamSessionToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ExamSessionModel))
        ' Offset and Take page the server's result, and LastSyncDateTime, CustomerID, Owner and
        ' SyncSplitMode are passed through unchanged for the base class to turn into the request.
        Return Await GetToSyncAsync(Of ExamSessionModel)("ExamSession", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateExamSessionToSyncAsync(RecordInSync As Boolean, ExamSessionModel As ExamSessionModel) As Task(Of ServerReplyContext)
        ' Wraps the one model in a one-item list so that single and batch writes share the same
        ' transaction and upsert logic.
        Return Await UpdateExamSessionListToSyncAsync(RecordInSync, New List(Of ExamSessionModel) From {ExamSessionModel})
    End Function

    ''' <summary>
    ''' Upserts each model by its ExamSession key inside one transaction: an existence check picks
    ''' the update or the insert. RecordInSync True writes NULL to ModifiedDateTime and the current
    ''' time to LastSyncDateTime. False stamps ModifiedDateTime with the current time and keeps the
    ''' model's own LastSyncDateTime, leaving the row marked as locally changed.
    ''' </summary>
    Public Async Function UpdateExamSessionListToSyncAsync(RecordInSync As Boolean, ExamSessionModels As List(Of ExamSessionModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim TableName As String
        TableName = "tblExamSession"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using con As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' write lock is taken at the first write rather than at once.
            Using trans As SqliteTransaction = con.Connection.BeginTransaction(True)
                ' The three commands are built once with the transaction and reused for every
                ' model; only their parameters change per row.
                Dim chkCmd As SqliteCommand = New SqliteCommand("Select [ExamSession] from " & TableName & " where ExamSession = @ExamSession", con.Connection, trans)
                chkCmd.CommandType = CommandType.Text
                ' The update sets every data column plus the two timestamps but not RecordDeleted,
                ' so a row already flagged deleted keeps that flag after being updated.
                Dim updCmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [ExamSession] = @ExamSession,[ExamSessionDsc] = @ExamSessionDsc,[ExamSessionCode] = @ExamSessionCode,[ServiceType] = @ServiceType,[StartDate] = @StartDate,[EndDate] = @EndDate,[AcademicYear] = @AcademicYear,[FullDsc] = @FullDsc,[Audience] = @Audience,[ActivitySection] = @ActivitySection,[ActivityLevel] = @ActivityLevel,[MinimumRequirements] = @MinimumRequirements,[Instructions] = @Instructions,[LedgerCode] = @LedgerCode,[ExamSessionStatus] = @ExamSessionStatus,[ExamBoard] = @ExamBoard,[VATCode] = @VATCode,[AdditionalInformationForm] = @AdditionalInformationForm,[OpenDate] = @OpenDate,[CloseDate] = @CloseDate,[RequestSubject] = @RequestSubject,[RequestGrade] = @RequestGrade,[RequestTimeSlot] = @RequestTimeSlot,[RequestUnavailableDates] = @RequestUnavailableDates,[RequestTeacherPermission] = @RequestTeacherPermission,[RequestPrerequisite] = @RequestPrerequisite,[PrerequisiteQuestion] = @PrerequisiteQuestion,[RequestPrerequisiteDate] = @RequestPrerequisiteDate,[ImageExists] = @ImageExists,[Tags] = @Tags,[RequestTeacherText] = @RequestTeacherText,[CertificateOffered] = @CertificateOffered,[CertificateCost] = @CertificateCost,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamSession]= @ExamSession" & "", con.Connection, trans)
                updCmd.CommandType = CommandType.Text
                ' New rows always start with RecordDeleted 0, so they show in lookups at once.
                Dim insCmd As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([ExamSession],[ExamSessionDsc],[ExamSessionCode],[ServiceType],[StartDate],[EndDate],[AcademicYear],[FullDsc],[Audience],[ActivitySection],[ActivityLevel],[MinimumRequirements],[Instructions],[LedgerCode],[ExamSessionStatus],[ExamBoard],[VATCode],[AdditionalInformationForm],[OpenDate],[CloseDate],[RequestSubject],[RequestGrade],[RequestTimeSlot],[RequestUnavailableDates],[RequestTeacherPermission],[RequestPrerequisite],[PrerequisiteQuestion],[RequestPrerequisiteDate],[ImageExists],[Tags],[RequestTeacherText],[CertificateOffered],[CertificateCost],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamSession,@ExamSessionDsc,@ExamSessionCode,@ServiceType,@StartDate,@EndDate,@AcademicYear,@FullDsc,@Audience,@ActivitySection,@ActivityLevel,@MinimumRequirements,@Instructions,@LedgerCode,@ExamSessionStatus,@ExamBoard,@VATCode,@AdditionalInformationForm,@OpenDate,@CloseDate,@RequestSubject,@RequestGrade,@RequestTimeSlot,@RequestUnavailableDates,@RequestTeacherPermission,@RequestPrerequisite,@PrerequisiteQuestion,@RequestPrerequisiteDate,@ImageExists,@Tags,@RequestTeacherText,@CertificateOffered,@CertificateCost,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", con.Connection, trans)
                insCmd.CommandType = CommandType.Text
                Try
                    For Each om As ExamSessionModel In ExamSessionModels
                        Dim RecordExists As Boolean = False
                        ' Parameters are cleared each pass because the command is reused; adding
                        ' @ExamSession again without clearing would leave a duplicate parameter.
                        chkCmd.Parameters.Clear()
                        ' Keys are bound as Guid text, the same form ReadLookup parses and the
                        ' lookups compare against.
                        chkCmd.Parameters.AddWithValue("@ExamSession", om.ExamSession.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await chkCmd.ExecuteReaderAsync()
                                ' Any returned row counts as a match; the rows themselves are not
                                ' read.
                                While sdr.Read
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' Returning here skips the Commit below, so rows written earlier in
                            ' this batch are rolled back with it.
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(chkCmd)
                            Return reply
                        End Try
                        If RecordExists Then
                            updCmd.Parameters.Clear()
                            Try
                                updCmd.Parameters.AddWithValue("@ExamSession", om.ExamSession.ToString)
                                updCmd.Parameters.AddWithValue("@ExamSessionDsc", om.ExamSessionDsc)
                                updCmd.Parameters.AddWithValue("@ExamSessionCode", om.ExamSessionCode)
                                updCmd.Parameters.AddWithValue("@ServiceType", om.ServiceType.ToString)
                                ' Dates are converted to local time before formatting. A StartDate
                                ' of 09:30 UTC on a machine at UTC+1 is stored as 10:30:00.000; a
                                ' value whose Kind is Unspecified is treated as UTC by
                                ' ToLocalTime.
                                updCmd.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.StartDate.ToLocalTime))
                                updCmd.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.EndDate.ToLocalTime))
                                updCmd.Parameters.AddWithValue("@AcademicYear", om.AcademicYear.ToString)
                                updCmd.Parameters.AddWithValue("@FullDsc", om.FullDsc)
                                updCmd.Parameters.AddWithValue("@Audience", om.Audience)
                                ' The three nullable Guid columns go through SetSQLiteNullable,
                                ' the write-side partner of the ReadSQLiteNullable calls on the
                                ' same columns in ReadLookup.
                                updCmd.Parameters.AddWithValue("@ActivitySection", CoreFunctions.SetSQLiteNullable(om.ActivitySection, "Guid"))
                                updCmd.Parameters.AddWithValue("@ActivityLevel", CoreFunctions.SetSQLiteNullable(om.ActivityLevel, "Guid"))
                                updCmd.Parameters.AddWithValue("@MinimumRequirements", om.MinimumRequirements)
                                updCmd.Parameters.AddWithValue("@Instructions", om.Instructions)
                                updCmd.Parameters.AddWithValue("@LedgerCode", om.LedgerCode.ToString)
                                updCmd.Parameters.AddWithValue("@ExamSessionStatus", om.ExamSessionStatus)
                                updCmd.Parameters.AddWithValue("@ExamBoard", om.ExamBoard.ToString)
                                updCmd.Parameters.AddWithValue("@VATCode", om.VATCode.ToString)
                                updCmd.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(om.AdditionalInformationForm, "Guid"))
                                updCmd.Parameters.AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.OpenDate.ToLocalTime))
                                updCmd.Parameters.AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.CloseDate.ToLocalTime))
                                updCmd.Parameters.AddWithValue("@RequestSubject", om.RequestSubject)
                                updCmd.Parameters.AddWithValue("@RequestGrade", om.RequestGrade)
                                updCmd.Parameters.AddWithValue("@RequestTimeSlot", om.RequestTimeSlot)
                                updCmd.Parameters.AddWithValue("@RequestUnavailableDates", om.RequestUnavailableDates)
                                updCmd.Parameters.AddWithValue("@RequestTeacherPermission", om.RequestTeacherPermission)
                                updCmd.Parameters.AddWithValue("@RequestPrerequisite", om.RequestPrerequisite)
                                updCmd.Parameters.AddWithValue("@PrerequisiteQuestion", om.PrerequisiteQuestion)
                                ' Bound as it is, without the text formatting used for the four
                                ' date fields above.
                                updCmd.Parameters.AddWithValue("@RequestPrerequisiteDate", om.RequestPrerequisiteDate)
                                updCmd.Parameters.AddWithValue("@ImageExists", om.ImageExists)
                                updCmd.Parameters.AddWithValue("@Tags", om.Tags)
                                updCmd.Parameters.AddWithValue("@RequestTeacherText", om.RequestTeacherText)
                                updCmd.Parameters.AddWithValue("@CertificateOffered", om.CertificateOffered)
                                updCmd.Parameters.AddWithValue("@CertificateCost", om.CertificateCost)
                                updCmd.Parameters.AddWithValue("@Archive", om.Archive)
                                ' The two timestamp columns encode sync state: in sync means no
                                ' pending local modification and a fresh sync time.
                                If RecordInSync Then
                                    updCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Date.Now is already local, so it is formatted without
                                    ' conversion.
                                    updCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' The model's LastSyncDateTime is formatted without
                                    ' ToLocalTime, unlike StartDate and the other model dates.
                                    updCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.LastSyncDateTime))
                                End If
                                Await updCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                                ' DocumentSQLiteCommand records the failing command for the error
                                ' context, so the reply shows which statement and values were
                                ' involved.
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCmd)
                                Return reply
                            End Try
                        Else
                            Try
                                insCmd.Parameters.Clear()
                                ' Binds the same values as the update branch; only the statement
                                ' differs.
                                insCmd.Parameters.AddWithValue("@ExamSession", om.ExamSession.ToString)
                                insCmd.Parameters.AddWithValue("@ExamSessionDsc", om.ExamSessionDsc)
                                insCmd.Parameters.AddWithValue("@ExamSessionCode", om.ExamSessionCode)
                                insCmd.Parameters.AddWithValue("@ServiceType", om.ServiceType.ToString)
                                insCmd.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.StartDate.ToLocalTime))
                                insCmd.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.EndDate.ToLocalTime))
                                insCmd.Parameters.AddWithValue("@AcademicYear", om.AcademicYear.ToString)
                                insCmd.Parameters.AddWithValue("@FullDsc", om.FullDsc)
                                insCmd.Parameters.AddWithValue("@Audience", om.Audience)
                                insCmd.Parameters.AddWithValue("@ActivitySection", CoreFunctions.SetSQLiteNullable(om.ActivitySection, "Guid"))
                                insCmd.Parameters.AddWithValue("@ActivityLevel", CoreFunctions.SetSQLiteNullable(om.ActivityLevel, "Guid"))
                                insCmd.Parameters.AddWithValue("@MinimumRequirements", om.MinimumRequirements)
                                insCmd.Parameters.AddWithValue("@Instructions", om.Instructions)
                                insCmd.Parameters.AddWithValue("@LedgerCode", om.LedgerCode.ToString)
                                insCmd.Parameters.AddWithValue("@ExamSessionStatus", om.ExamSessionStatus)
                                insCmd.Parameters.AddWithValue("@ExamBoard", om.ExamBoard.ToString)
                                insCmd.Parameters.AddWithValue("@VATCode", om.VATCode.ToString)
                                insCmd.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(om.AdditionalInformationForm, "Guid"))
                                ' Same local-time conversion and text format as the update branch,
                                ' so inserted and updated rows store dates alike.
                                insCmd.Parameters.AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.OpenDate.ToLocalTime))
                                insCmd.Parameters.AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.CloseDate.ToLocalTime))
                                insCmd.Parameters.AddWithValue("@RequestSubject", om.RequestSubject)
                                insCmd.Parameters.AddWithValue("@RequestGrade", om.RequestGrade)
                                insCmd.Parameters.AddWithValue("@RequestTimeSlot", om.RequestTimeSlot)
                                insCmd.Parameters.AddWithValue("@RequestUnavailableDates", om.RequestUnavailableDates)
                                insCmd.Parameters.AddWithValue("@RequestTeacherPermission", om.RequestTeacherPermission)
                                insCmd.Parameters.AddWithValue("@RequestPrerequisite", om.RequestPrerequisite)
                                insCmd.Parameters.AddWithValue("@PrerequisiteQuestion", om.PrerequisiteQuestion)
                                insCmd.Parameters.AddWithValue("@RequestPrerequisiteDate", om.RequestPrerequisiteDate)
                                insCmd.Parameters.AddWithValue("@ImageExists", om.ImageExists)
                                insCmd.Parameters.AddWithValue("@Tags", om.Tags)
                                insCmd.Parameters.AddWithValue("@RequestTeacherText", om.RequestTeacherText)
                                insCmd.Parameters.AddWithValue("@CertificateOffered", om.CertificateOffered)
                                insCmd.Parameters.AddWithValue("@CertificateCost", om.CertificateCost)
                                insCmd.Parameters.AddWithValue("@Archive", om.Archive)
                                ' Same timestamp rules as the update branch, so a row's sync state
                                ' does not depend on whether it was new.
                                If RecordInSync Then
                                    insCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", om.LastSyncDateTime))
                                End If
                                Await insCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insCmd)
                                ' Stops the batch at the first failed insert. Returning skips
                                ' Commit, so the whole batch is rolled back.
                                Return reply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches errors raised outside the per-command handlers, such as while
                    ' binding the existence-check parameter, and records the connection string
                    ' instead of a command.
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    reply.ErrorContext.AdditionalInformation = "Connection String : " & con.Connection.ConnectionString
                    Return reply
                End Try
                ' Only the end of the loop reaches this line. Every failure returns before it,
                ' and disposing the uncommitted transaction rolls back the whole batch.
                trans.Commit()
            End Using
            ' Reached only after Commit; the reply was never changed, so it keeps the default
            ' state of a new ServerReplyContext.
            Return reply
        End Using
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False keeps the row and sets RecordDeleted = 1,
    ''' which hides it from every lookup because ExamSessionLookupAsync filters on RecordDeleted =
    ''' 0.
    ''' </summary>
    Public Async Function DeleteExamSessionToSyncAsync(RecordInSync As Boolean, ExamSession As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim TableName As String
        TableName = "tblExamSession"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using con As New DatabaseConnection
            Using trans As SqliteTransaction = con.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Dim delCmd As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [ExamSession] = @ExamSession", con.Connection, trans)
                    Using delCmd
                        delCmd.CommandType = CommandType.Text
                        Try
                            ' The key is bound as Guid text to match how the sync methods store
                            ' it.
                            delCmd.Parameters.AddWithValue("@ExamSession", ExamSession.ToString)
                            Await delCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                        End Try
                    End Using
                Else
                    ' Soft delete: only the flag changes, so the row's data and timestamps stay as
                    ' they were.
                    Dim delCmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamSession] = @ExamSession", con.Connection, trans)
                    Using delCmd
                        delCmd.CommandType = CommandType.Text
                        Try
                            delCmd.Parameters.AddWithValue("@ExamSession", ExamSession.ToString)
                            Await delCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
            Return reply
        End Using
    End Function

    ''' <summary>
    ''' Same hard or soft delete choice as DeleteExamSessionToSyncAsync, applied to many keys in one
    ''' statement.
    ''' </summary>
    Public Async Function DeleteExamSessionListToSyncAsync(RecordInSync As Boolean, syncExamSessionGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim TableName As String
        TableName = "tblExamSession"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim delList As String = ""
        ' Builds a quoted, comma-separated list for the IN clause: two keys give
        ' '<guid1>','<guid2>'. The comma is added before every item except the first.
        For Each g As Guid In syncExamSessionGuids
            If delList <> "" Then
                delList = delList & ","
            End If
            delList = delList & "'" & g.ToString & "'"
        Next
        Using con As New DatabaseConnection
            Using trans As SqliteTransaction = con.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The keys are inlined in the SQL text rather than bound, so no parameters are
                    ' added to this command.
                    Dim delCmd As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [ExamSession] In (" & delList & ")", con.Connection, trans)
                    Using delCmd
                        delCmd.CommandType = CommandType.Text
                        Try
                            Await delCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                        End Try
                    End Using
                Else
                    ' Flags every listed row as deleted in one statement inside the transaction.
                    Dim delCmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamSession] In (" & delList & ")", con.Connection, trans)
                    Using delCmd
                        delCmd.CommandType = CommandType.Text
                        Try
                            Await delCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
            Return reply
        End Using
    End Function

    ''' <summary>
    ''' Predicate is raw SQL placed in the where clause, and its column names must carry the same
    ''' table name chosen here, as the ByX methods below do. It is wrapped in parentheses so an OR
    ''' inside it cannot bypass the deleted-row filter: A or B becomes where (A or B) and
    ''' tblExamSession.RecordDeleted = 0.
    ''' </summary>
    Public Async Function ExamSessionLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKExamSessionModel)
        Dim LookupList As New List(Of LKExamSessionModel)
        Dim TableName As String
        TableName = "tblExamSession"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim sql As String = ""
        Dim SortOrder As String
        ' Whatever GetLookupListSortOrder returns is appended as it is, so it must be a complete
        ' order by clause; an empty result falls back to ExamSessionDsc.
        SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".ExamSessionDsc"
        End If
        sql = LookupSQL()
        If Predicate = "" Then
            ' With no predicate and the default sort this gives Select * from tblExamSession where
            ' tblExamSession.RecordDeleted = 0 order by tblExamSession.ExamSessionDsc.
            sql = sql & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            sql = sql & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using Con As New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand(sql, Con.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            ' If ReadLookup throws on any row, control jumps to the catch and the
                            ' rows read so far are not returned.
                            LookupList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    reply.ModelList = LookupList
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the first match in Model, or Nothing with a successful reply when no row that is not
    ''' flagged deleted has this key.
    ''' </summary>
    Public Async Function ExamSessionLookupItemAsync(ExamSession As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamSessionModel))
        Dim reply As New ServerLKModelReplyContext(Of LKExamSessionModel)
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' The Guid is quoted because keys are stored as text; the hyphenated form matches what the
        ' sync methods write.
        Dim lookupreply As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await ExamSessionLookupAsync(String.Format(TableName & ".ExamSession = '{0}'", ExamSession))
        If lookupreply.Success Then
            reply.Model = lookupreply.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error context into the single-item reply.
            reply.SetError(lookupreply.ErrorContext, "")
        End If
        Return reply
    End Function
    ''' <summary>
    ''' Each ByX lookup below builds a table-qualified equality predicate on one column and hands it
    ''' to ExamSessionLookupAsync, so deleted rows are filtered and the sort order applied there.
    ''' </summary>
    Public Async Function ExamSessionLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        Return Await ExamSessionLookupAsync(String.Format("{0}.AcademicYear = '{1}'", TableName, AcademicYear))
    End Function
    Public Async Function ExamSessionLookupByActivityLevelAsync(ActivityLevel As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' ActivityLevel is one of the nullable columns, so rows where it is NULL never match this
        ' equality.
        Return Await ExamSessionLookupAsync(String.Format("{0}.ActivityLevel = '{1}'", TableName, ActivityLevel))
    End Function
    Public Async Function ExamSessionLookupByActivitySectionAsync(ActivitySection As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' Rows with a NULL ActivitySection never match.
        Return Await ExamSessionLookupAsync(String.Format("{0}.ActivitySection = '{1}'", TableName, ActivitySection))
    End Function
    Public Async Function ExamSessionLookupByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' ExamBoard must parse as a Guid in ReadLookup, so every matching row has a value.
        Return Await ExamSessionLookupAsync(String.Format("{0}.ExamBoard = '{1}'", TableName, ExamBoard))
    End Function
    Public Async Function ExamSessionLookupByExamSessionAsync(ExamSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' Returns a list, unlike ExamSessionLookupItemAsync, which returns only the first match
        ' for the same key.
        Return Await ExamSessionLookupAsync(String.Format("{0}.ExamSession = '{1}'", TableName, ExamSession))
    End Function
    Public Async Function ExamSessionLookupByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' Same quoted Guid text match as the other ByX lookups.
        Return Await ExamSessionLookupAsync(String.Format("{0}.LedgerCode = '{1}'", TableName, LedgerCode))
    End Function
    Public Async Function ExamSessionLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' Rows with a NULL AdditionalInformationForm never match.
        Return Await ExamSessionLookupAsync(String.Format("{0}.AdditionalInformationForm = '{1}'", TableName, AdditionalInformationForm))
    End Function
    Public Async Function ExamSessionLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' Same pattern, filtering on ServiceType.
        Return Await ExamSessionLookupAsync(String.Format("{0}.ServiceType = '{1}'", TableName, ServiceType))
    End Function
    Public Async Function ExamSessionLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' Same pattern, filtering on VATCode.
        Return Await ExamSessionLookupAsync(String.Format("{0}.VATCode = '{1}'", TableName, VATCode))
    End Function
    Public Async Function ExamSessionLookupByExamSessionCodeAsync(ExamSessionCode As String) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))
        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblExamSessionMaster"
        Else
            TableName = "tblExamSession"
        End If
        ' The code is free text inside a SQL literal, so a null becomes empty and each single
        ' quote is doubled: O'Neil becomes 'O''Neil'.
        Return Await ExamSessionLookupAsync(String.Format(TableName & ".ExamSessionCode = '{0}'", If(ExamSessionCode, "").Replace("'", "''")))
    End Function
    ''' <summary>
    ''' Returns the number in ResultInformation. It is only read, not reserved, so two callers
    ''' who ask before either saves a code get the same value.
    ''' </summary>
    Public Async Function ExamSessionNextCodeAsync() As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Using con As New DatabaseConnection
            ' Takes the part of each hyphenated code before its first hyphen, casts it to a
            ' number, and adds 1 to the largest. Codes 1000005-A and 1000012-B give 1000013. With
            ' no hyphenated codes the max is NULL and ifnull makes it 1000000, so the answer is
            ' 1000001. Codes without a hyphen are excluded by the like filter.
            Using sqlcmd As New SqliteCommand("select ifnull(max(Cast(substr(ExamSessionCode,1,instr(ExamSessionCode,'-')-1) as decimal)),1000000)+1 from " & If(UseMasterDatabase, "tblExamSessionMaster", "tblExamSession") & " where ExamSessionCode like '%-%'", con.Connection)
                Try
                    sqlcmd.CommandType = CommandType.Text
                    Dim ret As Integer
                    ' The scalar is converted implicitly to Integer; a conversion error lands in
                    ' the catch below.
                    ret = Await sqlcmd.ExecuteScalarAsync()
                    reply.ResultInformation = ret
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    Return reply
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' An Integer Optional of Nothing is 0, so the defaults send
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000; the Boolean formats as True or False.
    ''' </summary>
    Public Async Function GetExamSessionModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = Nothing, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelList", Parameters).ConfigureAwait(False)
    End Function
    Public Async Function GetExamSessionModelAsync(ExamSession As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ExamSessionModel))

        Dim Parameters As String = String.Format("ExamSession={0}&ExamSessionDependantsMask={1}", ExamSession, ExamSessionDependantsMask)
        ' Uses the bare ExamSession route with the key and mask as parameters, returning a single
        ' model rather than a list.
        Return Await GetModelAsync(Of ExamSessionModel)("ExamSession", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same list pattern keyed on AcademicYear.
    ''' </summary>
    Public Async Function GetExamSessionModelListByAcademicYearAsync(AcademicYear As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("AcademicYear={0}&ExamSessionDependantsMask={1}", AcademicYear, ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByAcademicYear", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same list pattern keyed on ActivityLevel.
    ''' </summary>
    Public Async Function GetExamSessionModelListByActivityLevelAsync(ActivityLevel As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("ActivityLevel={0}&ExamSessionDependantsMask={1}", ActivityLevel, ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByActivityLevel", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same list pattern keyed on ActivitySection.
    ''' </summary>
    Public Async Function GetExamSessionModelListByActivitySectionAsync(ActivitySection As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("ActivitySection={0}&ExamSessionDependantsMask={1}", ActivitySection, ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByActivitySection", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same list pattern keyed on ExamBoard.
    ''' </summary>
    Public Async Function GetExamSessionModelListByExamBoardAsync(ExamBoard As Guid, ExamSessionDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim Parameters As String = String.Format("ExamBoard={0}&ExamSessionDependantsMask={1}", ExamBoard, ExamSessionDependantsMask)
        Return Await GetModelListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionModelListByExamBoard", Parameters).ConfigureAwait(False)
    End Function
End Class
