Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Local-cache and web API access for pupil reports. Every local query uses
''' tblReportPupil, or tblReportPupilMaster when UseMasterDatabase
''' is set, so both tables must keep the same columns.
''' </summary>
Public Class ReportPupilProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    Sub New()
    End Sub

    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Generic"

    ''' <summary>
    ''' Makes sure the local table exists at the current layout version. Returns True when
    ''' nothing had to change and False when the table was created or rebuilt.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName = "tblReportPupil"
        If Me.UseMasterDatabase Then tableName &= "Master"

        Using dbconn As New DatabaseConnection
            ' Raise this when the layout from GetCreateSQLite changes.
            Dim latestVersionNo = 1
            Dim versionNoReply = LocalDatabase.GetLocalObjectVersionNo(tableName, dbconn.Connection)
            If versionNoReply.Success = False Then Return versionNoReply.AsServerObjectReplyContext(False)
            Dim tableExistReply = LocalDatabase.TableExists(tableName, dbconn.Connection)
            If tableExistReply.Success = False Then Return tableExistReply
            If versionNoReply.ReplyObject <> latestVersionNo OrElse tableExistReply.ReplyObject = False Then
                If tableExistReply.ReplyObject Then
                    Dim dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName, dbconn.Connection)
                    If dropReply.Success = False Then
                        reply.Success = dropReply.Success
                        reply.ErrorContext = dropReply.ErrorContext
                        Return reply
                    End If
                End If

                For Each q In ReportPupilModel.GetCreateSQLite(Me.UseMasterDatabase)
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(q, dbconn.Connection)
                    If createReply.Success = False Then
                        reply.Success = createReply.Success
                        reply.ErrorContext = createReply.ErrorContext
                        Return reply
                    End If
                Next
                reply.ReplyObject = False
            End If
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Builds a lookup item from the current reader row.
    ''' </summary>
    Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportPupilModel
        Return New LKReportPupilModel With {
            .ReportPupil = Guid.Parse(sdr("ReportPupil")),
            .ReportPeriod = Guid.Parse(sdr("ReportPeriod")),
            .SourceType = CInt(sdr("SourceType")),
            .SourceID = Guid.Parse(sdr("SourceID")),
            .ReportTeacherComment = CStr(sdr("ReportTeacherComment")),
            .ReportManagerAnnotation = CStr(sdr("ReportManagerAnnotation")),
            .ReportManagerComment = CStr(sdr("ReportManagerComment")),
            .ReportAuthorisedBy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ReportAuthorisedBy"), "Guid"),
            .ReportStatus = CStr(sdr("ReportStatus")),
            .ReportTeacherID = Guid.Parse(sdr("ReportTeacherID")),
            .NotificationSent = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("NotificationSent"), "DateTime"),
            .TuitionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TuitionApplicant"), "Guid"),
            .AuditionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AuditionApplicant"), "Guid"),
            .EventDelegate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("EventDelegate"), "Guid"),
            .StudyMember = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("StudyMember"), "Guid"),
            .GroupMemberID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("GroupMemberID"), "Guid")
        }
    End Function

    Function LookupSQL() As String
        Dim tableName = "tblReportPupil"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Return "Select * from " & tableName
    End Function

#End Region

#Region "ReportPupil Specific"
    Async Function SelectByPupilOrDebtorAsync(ContactID As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupil_SelectByPupilOrDebtorModel))
        Dim urlParams = $"ContactID={ContactID}&ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPupil_SelectByPupilOrDebtorModel)("ReportPupil/SelectByPupilOrDebtor", urlParams).ConfigureAwait(False)
    End Function
    Async Function SelectByTuitionApplicantAsync(TuitionApplicant As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupil_SelectByTuitionApplicantModel))
        Dim urlParams = $"TuitionApplicant={TuitionApplicant}&ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPupil_SelectByTuitionApplicantModel)("ReportPupil/SelectByTuitionApplicant", urlParams).ConfigureAwait(False)
    End Function
    Async Function SelectByVenueAsync(VenueID As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupil_SelectByVenueModel))
        Dim urlParams = $"VenueID={VenueID}&ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPupil_SelectByVenueModel)("ReportPupil/SelectByVenue", urlParams).ConfigureAwait(False)
    End Function
    Async Function SelectReportDataByDebtorAsync(Debtor As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupil_SelectReportDataByDebtorModel))
        Dim urlParams = $"Debtor={Debtor}&ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPupil_SelectReportDataByDebtorModel)("ReportPupil/SelectReportDataByDebtor", urlParams).ConfigureAwait(False)
    End Function
    Async Function SendNotificationsAsync() As Task(Of ServerModelListReplyContext(Of ReportPupil_SendNotificationsModel))
        Return Await Me.GetModelListAsync(Of ReportPupil_SendNotificationsModel)("ReportPupil/SendNotifications", "").ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The model is marked unchanged only when the server accepts the update.
    ''' </summary>
    Async Function UpdateReportPupilModelAsync(ReportPupilModel As ReportPupilModel) As Task(Of ServerReplyContext)
        Dim reply = Await Me.UpdateModelAsync("ReportPupil", ReportPupilModel).ConfigureAwait(False)
        If reply.Success Then ReportPupilModel.AcceptAllChanges()
        Return reply
    End Function

    Async Function UpdateReportPupilModelListAsync(ReportPupilModels As List(Of ReportPupilModel)) As Task(Of ServerReplyContext)
        If ReportPupilModels.Count <= 0 Then Return New ServerReplyContext

        Dim changedModels = (From m In ReportPupilModels
                             Where m.IsAddedOrModified Or m.IsDeleted).ToList
        Dim reply = Await Me.UpdateModelListAsync("ReportPupil", changedModels).ConfigureAwait(False)
        If reply.Success Then
            For Each _model In changedModels
                _model.AcceptAllChanges()
            Next
        End If
        Return reply
    End Function

#End Region

#Region "LocalDatabase IO"

    Async Function GetReportPupilToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportPupilModel))
        Return Await Me.GetToSyncAsync(Of ReportPupilModel)("ReportPupil", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Async Function UpdateReportPupilToSyncAsync(RecordInSync As Boolean, ReportPupilModel As ReportPupilModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateReportPupilListToSyncAsync(RecordInSync, New List(Of ReportPupilModel) From {ReportPupilModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. RecordInSync True means
    ''' the data came from the server, so ModifiedDateTime is cleared and LastSyncDateTime is
    ''' set to now; False means a local edit, so ModifiedDateTime is set to now.
    ''' </summary>
    Async Function UpdateReportPupilListToSyncAsync(RecordInSync As Boolean, ReportPupilModels As List(Of ReportPupilModel)) As Task(Of ServerReplyContext)
        Dim _sr As New ServerReplyContext

        Dim tableName As String = "tblReportPupil"
        If Me.UseMasterDatabase Then tableName += "Master"
        Using dbconn As New DatabaseConnection
            Using dbTransaction = dbconn.Connection.BeginTransaction(True)

                Dim selectSQL As New SqliteCommand("Select [ReportPupil] from " & tableName & " where ReportPupil = @ReportPupil", dbconn.Connection, dbTransaction)
                selectSQL.CommandType = Data.CommandType.Text

                Dim updateSQL As New SqliteCommand("Update " & tableName & " Set [ReportPupil] = @ReportPupil,[ReportPeriod] = @ReportPeriod,[SourceType] = @SourceType,[SourceID] = @SourceID,[ReportTeacherComment] = @ReportTeacherComment,[ReportManagerAnnotation] = @ReportManagerAnnotation,[ReportManagerComment] = @ReportManagerComment,[ReportAuthorisedBy] = @ReportAuthorisedBy,[ReportStatus] = @ReportStatus,[ReportTeacherID] = @ReportTeacherID,[NotificationSent] = @NotificationSent,[TuitionApplicant] = @TuitionApplicant,[AuditionApplicant] = @AuditionApplicant,[EventDelegate] = @EventDelegate,[StudyMember] = @StudyMember,[GroupMemberID] = @GroupMemberID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportPupil]= @ReportPupil", dbconn.Connection, dbTransaction)
                updateSQL.CommandType = Data.CommandType.Text

                Dim insertSQL As New SqliteCommand("Insert into " & tableName & "([ReportPupil],[ReportPeriod],[SourceType],[SourceID],[ReportTeacherComment],[ReportManagerAnnotation],[ReportManagerComment],[ReportAuthorisedBy],[ReportStatus],[ReportTeacherID],[NotificationSent],[TuitionApplicant],[AuditionApplicant],[EventDelegate],[StudyMember],[GroupMemberID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportPupil,@ReportPeriod,@SourceType,@SourceID,@ReportTeacherComment,@ReportManagerAnnotation,@ReportManagerComment,@ReportAuthorisedBy,@ReportStatus,@ReportTeacherID,@NotificationSent,@TuitionApplicant,@AuditionApplicant,@EventDelegate,@StudyMember,@GroupMemberID,@ModifiedDateTime,@LastSyncDateTime,0)", dbconn.Connection, dbTransaction)
                insertSQL.CommandType = Data.CommandType.Text

                Try
                    For Each itemModel In ReportPupilModels
                        Dim recordExists As Boolean = False
                        selectSQL.Parameters.Clear()
                        selectSQL.Parameters.AddWithValue("@ReportPupil", itemModel.ReportPupil.ToString())
                        Try
                            Using sdr = Await selectSQL.ExecuteReaderAsync()
                                While sdr.Read
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            _sr.Success = False
                            _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectSQL)
                            ' Returning before the commit rolls back the rows written in this call.
                            Return _sr
                        End Try

                        Dim cmd = If(recordExists, updateSQL, insertSQL)
                        Try
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@ReportPupil", itemModel.ReportPupil.ToString())
                            cmd.Parameters.AddWithValue("@ReportPeriod", itemModel.ReportPeriod.ToString())
                            cmd.Parameters.AddWithValue("@SourceType", itemModel.SourceType)
                            cmd.Parameters.AddWithValue("@SourceID", itemModel.SourceID.ToString())
                            cmd.Parameters.AddWithValue("@ReportTeacherComment", itemModel.ReportTeacherComment)
                            cmd.Parameters.AddWithValue("@ReportManagerAnnotation", itemModel.ReportManagerAnnotation)
                            cmd.Parameters.AddWithValue("@ReportManagerComment", itemModel.ReportManagerComment)
                            cmd.Parameters.AddWithValue("@ReportAuthorisedBy", CoreFunctions.SetSQLiteNullable(itemModel.ReportAuthorisedBy, "Guid"))
                            cmd.Parameters.AddWithValue("@ReportStatus", itemModel.ReportStatus)
                            cmd.Parameters.AddWithValue("@ReportTeacherID", itemModel.ReportTeacherID.ToString())
                            cmd.Parameters.AddWithValue("@NotificationSent", CoreFunctions.SetSQLiteNullable(itemModel.NotificationSent, "DateTime"))
                            cmd.Parameters.AddWithValue("@TuitionApplicant", CoreFunctions.SetSQLiteNullable(itemModel.TuitionApplicant, "Guid"))
                            cmd.Parameters.AddWithValue("@AuditionApplicant", CoreFunctions.SetSQLiteNullable(itemModel.AuditionApplicant, "Guid"))
                            cmd.Parameters.AddWithValue("@EventDelegate", CoreFunctions.SetSQLiteNullable(itemModel.EventDelegate, "Guid"))
                            cmd.Parameters.AddWithValue("@StudyMember", CoreFunctions.SetSQLiteNullable(itemModel.StudyMember, "Guid"))
                            cmd.Parameters.AddWithValue("@GroupMemberID", CoreFunctions.SetSQLiteNullable(itemModel.GroupMemberID, "Guid"))
                            If RecordInSync Then
                                cmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                            Else
                                cmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                cmd.Parameters.AddWithValue("@LastSyncDateTime", $"{itemModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                            End If
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            _sr.Success = False
                            _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                            Return _sr
                        End Try
                    Next
                Catch ex As Exception
                    _sr.Success = False
                    _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    _sr.ErrorContext.AdditionalInformation = "Connection String : " & dbconn.Connection.ConnectionString
                    Return _sr
                End Try

                dbTransaction.Commit()
            End Using
        End Using
        Return _sr
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed from the cache. Otherwise it is only flagged
    ''' RecordDeleted = 1, so the lookups no longer return it.
    ''' </summary>
    Async Function DeleteReportPupilToSyncAsync(RecordInSync As Boolean, ReportPupil As Guid) As Task(Of ServerReplyContext)
        Return Await Me.DeleteReportPupilListToSyncAsync(RecordInSync, New List(Of Guid) From {ReportPupil})
    End Function

    Async Function DeleteReportPupilListToSyncAsync(RecordInSync As Boolean, syncReportPupilGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim _sr As New ServerReplyContext

        Dim tableName As String = "tblReportPupil"
        If Me.UseMasterDatabase Then tableName += "Master"
        ' One parameter per Guid for the IN clause (@ReportPupil0,@ReportPupil1 ...); an empty list matches nothing.
        Dim parameters As New List(Of SqliteParameter)
        For Each itemGuid In syncReportPupilGuids
            parameters.Add(New SqliteParameter("@ReportPupil" & parameters.Count, itemGuid.ToString))
        Next
        Dim sql = If(RecordInSync, "Delete from " & tableName, "Update " & tableName & " Set RecordDeleted = 1") & " where [ReportPupil] In (" & String.Join(",", parameters.Select(Function(p) p.ParameterName)) & ")"
        Using dbconn As New DatabaseConnection
            Using dbTransaction = dbconn.Connection.BeginTransaction(True)
                Using cmd As New SqliteCommand(sql, dbconn.Connection, dbTransaction)
                    cmd.CommandType = Data.CommandType.Text
                    cmd.Parameters.AddRange(parameters)
                    Try
                        Await cmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        _sr.Success = False
                        _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    End Try
                End Using
                dbTransaction.Commit()
            End Using
        End Using
        Return _sr
    End Function
#End Region

#Region "LocalDatabaseLookups"
    ''' <summary>
    ''' Reads non-deleted rows from the local table. Predicate is placed into the where clause
    ''' as raw SQL, so it must name columns with the table name in use; its values go in Parameters.
    ''' </summary>
    Async Function ReportPupilLookupAsync(Optional Predicate As String = "", Optional Parameters As IEnumerable(Of SqliteParameter) = Nothing) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKReportPupilModel)
        Dim result As New List(Of LKReportPupilModel)

        Dim tablename = "tblReportPupil"
        If Me.UseMasterDatabase Then tablename &= "Master"
        Dim orderBy = Me.GetLookupListSortOrder
        If orderBy = "" Then orderBy = "order by " & tablename & ".ReportPeriod"

        Dim SQL = Me.LookupSQL()
        If Predicate = "" Then
            SQL &= " where " & tablename & ".RecordDeleted = 0 " & orderBy
        Else
            SQL &= " where (" & Predicate & ") and " & tablename & ".RecordDeleted = 0 " & orderBy
        End If

        Using dbconn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, dbconn.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    If Parameters IsNot Nothing Then cmd.Parameters.AddRange(Parameters)
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            result.Add(ReportPupilProxy.ReadLookup(sdr))
                        End While
                    End Using
                    reply.ModelList = result
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Model is Nothing when no row matches or the only match is soft-deleted.
    ''' </summary>
    Async Function ReportPupilLookupItemAsync(ReportPupil As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportPupilModel))
        Dim reply As New ServerLKModelReplyContext(Of LKReportPupilModel)
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilMaster", "tblReportPupil")
        Dim listReply = Await Me.ReportPupilLookupAsync($"{tableName}.ReportPupil = @ReportPupil", {New SqliteParameter("@ReportPupil", ReportPupil.ToString)})
        If listReply.Success Then
            reply.Model = listReply.ModelList.FirstOrDefault
        Else
            reply.SetError(listReply.ErrorContext, "")
        End If
        Return reply
    End Function
    Async Function ReportPupilLookupByAuditionApplicantAsync(AuditionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilMaster", "tblReportPupil")
        Return Await Me.ReportPupilLookupAsync($"{tableName}.AuditionApplicant = @AuditionApplicant", {New SqliteParameter("@AuditionApplicant", AuditionApplicant.ToString)})
    End Function
    Async Function ReportPupilLookupByEventDelegateAsync(EventDelegate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilMaster", "tblReportPupil")
        Return Await Me.ReportPupilLookupAsync($"{tableName}.EventDelegate = @EventDelegate", {New SqliteParameter("@EventDelegate", EventDelegate.ToString)})
    End Function
    Async Function ReportPupilLookupByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilMaster", "tblReportPupil")
        Return Await Me.ReportPupilLookupAsync($"{tableName}.GroupMemberID = @GroupMemberID", {New SqliteParameter("@GroupMemberID", GroupMemberID.ToString)})
    End Function
    Async Function ReportPupilLookupByReportAuthorisedByAsync(ReportAuthorisedBy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilMaster", "tblReportPupil")
        Return Await Me.ReportPupilLookupAsync($"{tableName}.ReportAuthorisedBy = @ReportAuthorisedBy", {New SqliteParameter("@ReportAuthorisedBy", ReportAuthorisedBy.ToString)})
    End Function
    Async Function ReportPupilLookupByReportPeriodAsync(ReportPeriod As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilMaster", "tblReportPupil")
        Return Await Me.ReportPupilLookupAsync($"{tableName}.ReportPeriod = @ReportPeriod", {New SqliteParameter("@ReportPeriod", ReportPeriod.ToString)})
    End Function
    Async Function ReportPupilLookupByReportTeacherIDAsync(ReportTeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilMaster", "tblReportPupil")
        Return Await Me.ReportPupilLookupAsync($"{tableName}.ReportTeacherID = @ReportTeacherID", {New SqliteParameter("@ReportTeacherID", ReportTeacherID.ToString)})
    End Function
    Async Function ReportPupilLookupByStudyMemberAsync(StudyMember As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilMaster", "tblReportPupil")
        Return Await Me.ReportPupilLookupAsync($"{tableName}.StudyMember = @StudyMember", {New SqliteParameter("@StudyMember", StudyMember.ToString)})
    End Function
    Async Function ReportPupilLookupByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilMaster", "tblReportPupil")
        Return Await Me.ReportPupilLookupAsync($"{tableName}.TuitionApplicant = @TuitionApplicant", {New SqliteParameter("@TuitionApplicant", TuitionApplicant.ToString)})
    End Function

#End Region

#Region "Server Contact"

    Async Function GetReportPupilModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim urlParams = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of ReportPupilModel)("ReportPupil/GetReportPupilModelList", urlParams).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilModelAsync(ReportPupil As Guid) As Task(Of ServerModelReplyContext(Of ReportPupilModel))
        Dim urlParams = $"ReportPupil={ReportPupil}"
        Return Await Me.GetModelAsync(Of ReportPupilModel)("ReportPupil", urlParams).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilModelListByAuditionApplicantAsync(AuditionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim urlParameters = $"AuditionApplicant={AuditionApplicant}"
        Return Await Me.GetModelListAsync(Of ReportPupilModel)("ReportPupil/GetReportPupilModelListByAuditionApplicant", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilModelListByEventDelegateAsync(EventDelegate As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim urlParameters = $"EventDelegate={EventDelegate}"
        Return Await Me.GetModelListAsync(Of ReportPupilModel)("ReportPupil/GetReportPupilModelListByEventDelegate", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilModelListByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim urlParameters = $"GroupMemberID={GroupMemberID}"
        Return Await Me.GetModelListAsync(Of ReportPupilModel)("ReportPupil/GetReportPupilModelListByGroupMemberID", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilModelListByReportAuthorisedByAsync(ReportAuthorisedBy As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim urlParameters = $"ReportAuthorisedBy={ReportAuthorisedBy}"
        Return Await Me.GetModelListAsync(Of ReportPupilModel)("ReportPupil/GetReportPupilModelListByReportAuthorisedBy", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilModelListByReportPeriodAsync(ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim urlParameters = $"ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPupilModel)("ReportPupil/GetReportPupilModelListByReportPeriod", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilModelListByReportTeacherIDAsync(ReportTeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim urlParameters = $"ReportTeacherID={ReportTeacherID}"
        Return Await Me.GetModelListAsync(Of ReportPupilModel)("ReportPupil/GetReportPupilModelListByReportTeacherID", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilModelListByStudyMemberAsync(StudyMember As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim urlParameters = $"StudyMember={StudyMember}"
        Return Await Me.GetModelListAsync(Of ReportPupilModel)("ReportPupil/GetReportPupilModelListByStudyMember", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilModelListByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilModel))
        Dim urlParameters = $"TuitionApplicant={TuitionApplicant}"
        Return Await Me.GetModelListAsync(Of ReportPupilModel)("ReportPupil/GetReportPupilModelListByTuitionApplicant", urlParameters).ConfigureAwait(False)
    End Function

#End Region

End Class
