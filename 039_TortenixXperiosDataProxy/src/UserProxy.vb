' Gives callers two routes to user records: remote calls through the base proxy's model helpers,
' which build query strings for named User endpoints, and a local SQLite table, tblUser, or
' tblUserMaster when UseMasterDatabase is set. ValidateLocalTable brings that table to the schema
' version fixed in its code, dropping and recreating it when the stored version differs. The sync
' methods write models fetched by GetUserToSyncAsync into the table inside one transaction per
' call, upserting or removing rows and stamping them as in sync or locally modified. The lookup
' methods compose a SQL predicate for UserLookupAsync, which joins users to contacts and maps each
' row through ReadLookup.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class UserProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base
    ''' constructor sets.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the Boolean-only
    ''' overload below, so the two overloads differ when the flag is omitted.
    ''' </summary>
    Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' APIKey is not assigned here, so it keeps the value the base constructor gave it.
    ''' </summary>
    Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Reply is True when the table already existed at the expected version and False when it had
    ''' to be created or rebuilt; Success is set to False only when a database step failed, and then
    ''' ErrorContext carries the cause.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim sCleanUp As String
        Dim oLSQLSR As ServerObjectReplyContext(Of Integer)
        Dim oITSR As ServerObjectReplyContext(Of Boolean)
        Dim oTASR As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The local table name follows UseMasterDatabase, giving tblUser or tblUserMaster; every
        ' local method in this class derives it the same way.
        sCleanUp = "tblUser"
        If Me.UseMasterDatabase Then sCleanUp = sCleanUp & "Master"

        Using oDBConn As New DatabaseConnection
            Dim iVersion As Integer
            ' The stored version is compared with this number, so when UserModel.GetCreateSQLite
            ' changes the schema this value has to change too; any mismatch drops the table and
            ' its local rows on the next call.
            iVersion = 5 'Set version in here
            ' A failed version read is converted into a Boolean reply with ReplyObject False,
            ' keeping the error context.
            oLSQLSR = LocalDatabase.GetLocalObjectVersionNo(sCleanUp, oDBConn.Connection)
            If Not oLSQLSR.Success Then
                oTASR = oLSQLSR.AsServerObjectReplyContext(False)
                Return oTASR
            End If

            ' A failed existence check is returned as it stands, since it already has the right
            ' reply type.
            oITSR = LocalDatabase.TableExists(sCleanUp, oDBConn.Connection)
            If Not oITSR.Success Then
                Return oITSR
            End If

            ' Either condition triggers a rebuild: stored version 4 with the table present leads
            ' to drop then create, while version 5 with no table leads to create only.
            If oLSQLSR.ReplyObject <> iVersion OrElse Not oITSR.ReplyObject Then
                Dim oSR As ServerReplyContext
                'Wrong Version Drop table if it exists
                If oITSR.ReplyObject Then
                    ' Dropping only when the table exists keeps the first run, where there is
                    ' nothing to drop, from failing.
                    oSR = LocalDatabase.ExecuteLocalSQL("Drop table " & sCleanUp & "", oDBConn.Connection)
                    If Not oSR.Success Then
                        oTASR.Success = False
                        oTASR.ErrorContext = oSR.ErrorContext
                        Return oTASR
                    End If

                End If

                'Rebuild table
                Dim oSQL As List(Of String)
                ' The create statements run in list order and the first failure stops the loop, so
                ' a table can be left partly built; the error context from that statement is
                ' returned.
                oSQL = UserModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sSQL As String In oSQL
                    oSR = LocalDatabase.ExecuteLocalSQL(sSQL, oDBConn.Connection)
                    If Not oSR.Success Then
                        oTASR.Success = False
                        oTASR.ErrorContext = oSR.ErrorContext
                        Return oTASR
                    End If
                Next
                ' False tells the caller the table was freshly built rather than found valid.
                oTASR.ReplyObject = False
            End If

        End Using

        Return oTASR
    End Function

    ''' <summary>
    ''' This maps one row of LookupSQL. Every column named here must appear in that select list.
    ''' Only ZendevioContactID is read as nullable, so the other columns must hold values in
    ''' every returned row.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKUserModel

        ' UserID is stored as text and parsed back into a Guid, so a malformed value throws
        ' FormatException, which UserLookupAsync catches and reports as a failed lookup.
        Return New LKUserModel With {
            .UserID = Guid.Parse(CStr(sdr("UserID"))),
            .EmailSignature = CStr(sdr("EmailSignature")),
            .LicenceAllocated = CBool(sdr("LicenceAllocated")),
            .Theme = CStr(sdr("Theme")),
            .WorkEmail = CStr(sdr("WorkEmail")),
            .Email = CStr(sdr("Email")),
            .Title = CStr(sdr("Title")),
            .FirstName = CStr(sdr("FirstName")),
            .LastName = CStr(sdr("LastName")),
            .Mobile1 = CStr(sdr("Mobile1")),
            .ZendevioContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid"), .BlockAllCommunication = CBool(sdr("BlockAllCommunication")),
            .Archive = CBool(sdr("Archive"))
        }
    End Function

    ''' <summary>
    ''' The select text names tblUser and is passed to TransformLookupSQL together with
    ''' UseMasterDatabase. Archive is qualified with its table; unqualified names such as Email or
    ''' FirstName must resolve to a single table across the join with tblContact, whose ContactID
    ''' equals UserID.
    ''' </summary>
    Public Function LookupSQL() As String
        Return TransformLookupSQL("select	UserID,
					EmailSignature,
					LicenceAllocated,
					Theme,
					WorkEmail,
					Email,
					Title,
					FirstName,
					LastName,
					Mobile1,
					ZendevioContactID,
					BlockAllCommunication,
					tblUser.Archive
					from tblUser
					inner join tblContact On tblContact.ContactID=UserID
		", Me.UseMasterDatabase)
    End Function

    ''' <summary>
    ''' A Guid formats without characters that need escaping, so it goes into the query string as it
    ''' is; UserDependantsMask is sent as its decimal number.
    ''' </summary>
    Public Async Function GetUserModelListByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        sParams = $"ZendevioContactID={ZendevioContactID}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByZendevioContactID", sParams).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Null becomes an empty string and reserved characters are percent-encoded, for example a town
    ''' "A&amp;B" is sent as "A%26B" so the ampersand cannot split the query string.
    ''' </summary>
    Public Async Function GetUserModelListByTownAsync(ByVal Town As String, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        sParams = $"Town={Uri.EscapeDataString(If(Town, String.Empty))}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByTown", sParams).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same encoding as the town lookup: null gives an empty Email parameter and characters such as
    ''' "+" or "@" are percent-encoded.
    ''' </summary>
    Public Async Function GetUserModelListByEmailAsync(ByVal Email As String, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        sParams = $"Email={Uri.EscapeDataString(If(Email, String.Empty))}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByEmail", sParams).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' WorkEmail is encoded the same way as Email, so the endpoint receives the literal text even
    ''' when it contains query-string separators.
    ''' </summary>
    Public Async Function GetUserModelListByWorkEmailAsync(ByVal WorkEmail As String, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        sParams = $"WorkEmail={Uri.EscapeDataString(If(WorkEmail, String.Empty))}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByWorkEmail", sParams).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Individual is written with Boolean.ToString, so the server receives "True" or "False"; each
    ''' of the five strings is null-guarded and encoded separately before joining with "&amp;".
    ''' </summary>
    Public Async Function GetUserModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(ByVal Individual As Boolean, ByVal ContactName As String, ByVal FirstName As String, ByVal LastName As String, ByVal Email As String, ByVal FinanceEmail As String, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        sParams = $"Individual={Individual}&ContactName={Uri.EscapeDataString(If(ContactName, String.Empty))}&FirstName={Uri.EscapeDataString(If(FirstName, String.Empty))}&LastName={Uri.EscapeDataString(If(LastName, String.Empty))}&Email={Uri.EscapeDataString(If(Email, String.Empty))}&FinanceEmail={Uri.EscapeDataString(If(FinanceEmail, String.Empty))}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", sParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful server update, so on failure the model still
    ''' reports its pending changes and can be sent again.
    ''' </summary>
    Public Async Function UpdateUserModelAsync(ByVal UserModel As UserModel) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim oSR As ServerReplyContext
        'DB Updates here
        oSR = Await UpdateModelAsync(Of UserModel)("User", UserModel).ConfigureAwait(False)
        If oSR.Success Then
            UserModel.AcceptAllChanges()
        End If

        Return oSR
    End Function
    ''' <summary>
    ''' Only added, modified or deleted models are sent, and only those have their changes accepted
    ''' on success; untouched models in the input are left as they are.
    ''' </summary>
    Public Async Function UpdateUserModelListAsync(ByVal UserModels As List(Of UserModel)) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim oSR As ServerReplyContext
        'DB Updates Here
        If UserModels.Count > 0 Then
            Dim oList As List(Of UserModel)
            ' If the input has items but none are changed, this filter yields an empty list and
            ' that empty list is still passed to UpdateModelListAsync.
            oList = UserModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            oSR = Await UpdateModelListAsync(Of UserModel)("User", oList).ConfigureAwait(False)
            If oSR.Success Then
                For Each oModel As UserModel In oList
                    oModel.AcceptAllChanges()
                Next
            End If
            Return oSR
        End If
        ' An empty input makes no server call and returns a fresh reply object.
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' All paging and filtering arguments are forwarded unchanged to the base helper under the
    ''' "User" name; Offset and Take select the window of records changed since LastSyncDateTime.
    ''' </summary>
    Public Async Function GetUserToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of UserModel))
        Return Await GetToSyncAsync(Of UserModel)("User", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
    Public Async Function UpdateUserToSyncAsync(ByVal RecordInSync As Boolean, ByVal UserModel As UserModel) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so the upsert logic and its transaction live
        ' in one place.
        Return Await UpdateUserListToSyncAsync(RecordInSync, New List(Of UserModel) From {UserModel})
    End Function
    ''' <summary>
    ''' Upserts each model into the local table within one transaction: a select by UserID decides
    ''' between update and insert, and the commit happens only after every model succeeds. An early
    ''' return skips the commit, and disposing the uncommitted transaction rolls back rows already
    ''' written in this call.
    ''' </summary>
    Public Async Function UpdateUserListToSyncAsync(ByVal RecordInSync As Boolean, ByVal UserModels As List(Of UserModel)) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim oSR As New ServerReplyContext

        Dim sCleanUp As String
        sCleanUp = "tblUser"
        If Me.UseMasterDatabase Then sCleanUp = sCleanUp & "Master"
        Dim oSelectCOmm As SqliteCommand
        Dim oUpdateCOmm As SqliteCommand
        Dim oInsertCOmm As SqliteCommand


        Using oDBConn As New DatabaseConnection
            ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' write lock is taken at the first write rather than at the start.
            Using oTrans As SqliteTransaction = oDBConn.Connection.BeginTransaction(True)
                Try

                    ' The three commands are built once and reused for every model, with their
                    ' parameter lists cleared and refilled per row.
                    oSelectCOmm = New SqliteCommand("Select [UserID] from " & sCleanUp & " where UserID = @UserID", oDBConn.Connection, oTrans)
                    oSelectCOmm.CommandType = CommandType.Text
                    oUpdateCOmm = New SqliteCommand("Update " & sCleanUp & " Set [UserID] = @UserID,[Theme] = @Theme,[EmailSignature] = @EmailSignature,[LicenceAllocated] = @LicenceAllocated,[ScheduleViewMode] = @ScheduleViewMode,[TimeslotInterval] = @TimeslotInterval,[WindowMode] = @WindowMode,[ShowScheduleAsGrid] = @ShowScheduleAsGrid,[ShowWaitingPupilsAsGrid] = @ShowWaitingPupilsAsGrid,[LastReadIssues] = @LastReadIssues,[LastReadSupportIssues] = @LastReadSupportIssues,[Notifications] = @Notifications,[AdditionalEmail1] = @AdditionalEmail1,[AdditionalEmail2] = @AdditionalEmail2,[AdditionalEmail3] = @AdditionalEmail3,[AdditionalEmail4] = @AdditionalEmail4,[DefaultSendEmail] = @DefaultSendEmail,[ReleaseNoteVersion] = @ReleaseNoteVersion,[NewLastRead] = @NewLastRead,[AutoCollapse] = @AutoCollapse,[Area] = @Area,[ApplyAreaFilter] = @ApplyAreaFilter,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [UserID]= @UserID", oDBConn.Connection, oTrans)
                    oUpdateCOmm.CommandType = CommandType.Text
                    ' New rows always get RecordDeleted 0 from the literal in this statement,
                    ' while the update statement leaves RecordDeleted untouched, so a row marked
                    ' deleted stays marked after an update.
                    oInsertCOmm = New SqliteCommand("Insert into " & sCleanUp & "([UserID],[Theme],[EmailSignature],[LicenceAllocated],[ScheduleViewMode],[TimeslotInterval],[WindowMode],[ShowScheduleAsGrid],[ShowWaitingPupilsAsGrid],[LastReadIssues],[LastReadSupportIssues],[Notifications],[AdditionalEmail1],[AdditionalEmail2],[AdditionalEmail3],[AdditionalEmail4],[DefaultSendEmail],[ReleaseNoteVersion],[NewLastRead],[AutoCollapse],[Area],[ApplyAreaFilter],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@UserID,@Theme,@EmailSignature,@LicenceAllocated,@ScheduleViewMode,@TimeslotInterval,@WindowMode,@ShowScheduleAsGrid,@ShowWaitingPupilsAsGrid,@LastReadIssues,@LastReadSupportIssues,@Notifications,@AdditionalEmail1,@AdditionalEmail2,@AdditionalEmail3,@AdditionalEmail4,@DefaultSendEmail,@ReleaseNoteVersion,@NewLastRead,@AutoCollapse,@Area,@ApplyAreaFilter,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", oDBConn.Connection, oTrans)
                    oInsertCOmm.CommandType = CommandType.Text
                Catch ex As Exception
                    oSR.Success = False
                    oSR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' A failure while building the commands records the connection string as extra
                    ' detail, since no command text is available to document yet.
                    oSR.ErrorContext.AdditionalInformation = $"Connection String : {oDBConn.Connection.ConnectionString}"
                    Return oSR
                End Try

                Dim bFound As Boolean
                For Each oModel As UserModel In UserModels
                    ' bFound is reset for each model because the variable is shared across
                    ' iterations.
                    bFound = False
                    Try

                        oSelectCOmm.Parameters.Clear()
                        ' UserID is bound as Guid text, matching how the update and insert
                        ' statements store it, so the lookup compares like with like.
                        oSelectCOmm.Parameters.AddWithValue("@UserID", oModel.UserID.ToString)
                        Using sdr As SqliteDataReader = Await oSelectCOmm.ExecuteReaderAsync
                            ' Reading to the end only checks that a row exists; UserID is the key
                            ' in the update's where clause, so one match is expected.
                            While sdr.Read
                                bFound = True
                            End While
                        End Using
                    Catch ex As Exception
                        oSR.Success = False
                        oSR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        oSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oSelectCOmm)
                        Return oSR
                    End Try

                    If bFound Then
                        Try
                            oUpdateCOmm.Parameters.Clear()
                            oUpdateCOmm.Parameters.AddWithValue("@UserID", oModel.UserID.ToString)
                            oUpdateCOmm.Parameters.AddWithValue("@Theme", oModel.Theme)
                            oUpdateCOmm.Parameters.AddWithValue("@EmailSignature", oModel.EmailSignature)
                            oUpdateCOmm.Parameters.AddWithValue("@LicenceAllocated", oModel.LicenceAllocated)
                            oUpdateCOmm.Parameters.AddWithValue("@ScheduleViewMode", oModel.ScheduleViewMode)
                            oUpdateCOmm.Parameters.AddWithValue("@TimeslotInterval", oModel.TimeslotInterval)
                            oUpdateCOmm.Parameters.AddWithValue("@WindowMode", oModel.WindowMode)
                            oUpdateCOmm.Parameters.AddWithValue("@ShowScheduleAsGrid", oModel.ShowScheduleAsGrid)
                            oUpdateCOmm.Parameters.AddWithValue("@ShowWaitingPupilsAsGrid", oModel.ShowWaitingPupilsAsGrid)
                            ' SetSQLiteNullable is applied to the nullable date and Guid fields so
                            ' an empty value is written as a database null rather than a default.
                            oUpdateCOmm.Parameters.AddWithValue("@LastReadIssues", CoreFunctions.SetSQLiteNullable(oModel.LastReadIssues, "DateTime"))
                            oUpdateCOmm.Parameters.AddWithValue("@LastReadSupportIssues", CoreFunctions.SetSQLiteNullable(oModel.LastReadSupportIssues, "DateTime"))
                            oUpdateCOmm.Parameters.AddWithValue("@Notifications", oModel.Notifications)
                            oUpdateCOmm.Parameters.AddWithValue("@AdditionalEmail1", oModel.AdditionalEmail1)
                            oUpdateCOmm.Parameters.AddWithValue("@AdditionalEmail2", oModel.AdditionalEmail2)
                            oUpdateCOmm.Parameters.AddWithValue("@AdditionalEmail3", oModel.AdditionalEmail3)
                            oUpdateCOmm.Parameters.AddWithValue("@AdditionalEmail4", oModel.AdditionalEmail4)
                            oUpdateCOmm.Parameters.AddWithValue("@DefaultSendEmail", oModel.DefaultSendEmail)
                            oUpdateCOmm.Parameters.AddWithValue("@ReleaseNoteVersion", oModel.ReleaseNoteVersion)
                            oUpdateCOmm.Parameters.AddWithValue("@NewLastRead", CoreFunctions.SetSQLiteNullable(oModel.NewLastRead, "DateTime"))
                            oUpdateCOmm.Parameters.AddWithValue("@AutoCollapse", oModel.AutoCollapse)
                            oUpdateCOmm.Parameters.AddWithValue("@Area", CoreFunctions.SetSQLiteNullable(oModel.Area, "Guid"))
                            oUpdateCOmm.Parameters.AddWithValue("@ApplyAreaFilter", oModel.ApplyAreaFilter)
                            oUpdateCOmm.Parameters.AddWithValue("@Archive", oModel.Archive)

                            ' An in-sync row has ModifiedDateTime cleared and LastSyncDateTime set
                            ' to now; otherwise ModifiedDateTime is now and the model's own
                            ' LastSyncDateTime is kept, which marks the row as changed locally
                            ' since its last sync.
                            If RecordInSync Then
                                oUpdateCOmm.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                ' Timestamps are stored as local-time text in a fixed "yyyy-MM-dd
                                ' HH:mm:ss.fff" layout, so a time of 2:05:09.4 pm is written with
                                ' the time part 14:05:09.400 and string order matches time order.
                                oUpdateCOmm.Parameters.AddWithValue("@LastSyncDateTime", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                            Else
                                oUpdateCOmm.Parameters.AddWithValue("@ModifiedDateTime", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                                oUpdateCOmm.Parameters.AddWithValue("@LastSyncDateTime", oModel.LastSyncDateTime.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                            End If
                            Await oUpdateCOmm.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            oSR.Success = False
                            oSR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ' The failing command and its parameter values are documented into
                            ' AdditionalInformation to show which model caused the error.
                            oSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oUpdateCOmm)
                            Return oSR
                        End Try
                    Else
                        Try
                            oInsertCOmm.Parameters.Clear()
                            oInsertCOmm.Parameters.AddWithValue("@UserID", oModel.UserID.ToString)
                            oInsertCOmm.Parameters.AddWithValue("@Theme", oModel.Theme)
                            oInsertCOmm.Parameters.AddWithValue("@EmailSignature", oModel.EmailSignature)
                            oInsertCOmm.Parameters.AddWithValue("@LicenceAllocated", oModel.LicenceAllocated)
                            oInsertCOmm.Parameters.AddWithValue("@ScheduleViewMode", oModel.ScheduleViewMode)
                            oInsertCOmm.Parameters.AddWithValue("@TimeslotInterval", oModel.TimeslotInterval)
                            oInsertCOmm.Parameters.AddWithValue("@WindowMode", oModel.WindowMode)
                            oInsertCOmm.Parameters.AddWithValue("@ShowScheduleAsGrid", oModel.ShowScheduleAsGrid)
                            oInsertCOmm.Parameters.AddWithValue("@ShowWaitingPupilsAsGrid", oModel.ShowWaitingPupilsAsGrid)
                            oInsertCOmm.Parameters.AddWithValue("@LastReadIssues", CoreFunctions.SetSQLiteNullable(oModel.LastReadIssues, "DateTime"))
                            oInsertCOmm.Parameters.AddWithValue("@LastReadSupportIssues", CoreFunctions.SetSQLiteNullable(oModel.LastReadSupportIssues, "DateTime"))
                            oInsertCOmm.Parameters.AddWithValue("@Notifications", oModel.Notifications)
                            oInsertCOmm.Parameters.AddWithValue("@AdditionalEmail1", oModel.AdditionalEmail1)
                            oInsertCOmm.Parameters.AddWithValue("@AdditionalEmail2", oModel.AdditionalEmail2)
                            oInsertCOmm.Parameters.AddWithValue("@AdditionalEmail3", oModel.AdditionalEmail3)
                            oInsertCOmm.Parameters.AddWithValue("@AdditionalEmail4", oModel.AdditionalEmail4)
                            oInsertCOmm.Parameters.AddWithValue("@DefaultSendEmail", oModel.DefaultSendEmail)
                            oInsertCOmm.Parameters.AddWithValue("@ReleaseNoteVersion", oModel.ReleaseNoteVersion)
                            oInsertCOmm.Parameters.AddWithValue("@NewLastRead", CoreFunctions.SetSQLiteNullable(oModel.NewLastRead, "DateTime"))
                            oInsertCOmm.Parameters.AddWithValue("@AutoCollapse", oModel.AutoCollapse)
                            oInsertCOmm.Parameters.AddWithValue("@Area", CoreFunctions.SetSQLiteNullable(oModel.Area, "Guid"))
                            oInsertCOmm.Parameters.AddWithValue("@ApplyAreaFilter", oModel.ApplyAreaFilter)
                            oInsertCOmm.Parameters.AddWithValue("@Archive", oModel.Archive)

                            ' Same in-sync stamping rule as the update branch, so a row is marked
                            ' the same way whether it was inserted or updated.
                            If RecordInSync Then
                                oInsertCOmm.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                oInsertCOmm.Parameters.AddWithValue("@LastSyncDateTime", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                            Else
                                oInsertCOmm.Parameters.AddWithValue("@ModifiedDateTime", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                                oInsertCOmm.Parameters.AddWithValue("@LastSyncDateTime", oModel.LastSyncDateTime.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                            End If
                            Await oInsertCOmm.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            oSR.Success = False
                            oSR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            oSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oInsertCOmm)
                            Return oSR
                        End Try
                    End If

                Next
                ' Reached only when every model succeeded; an empty list commits an empty
                ' transaction and returns the reply untouched.
                oTrans.Commit()
            End Using
        End Using
        Return oSR

    End Function
    ''' <summary>
    ''' With RecordInSync the row is removed outright; otherwise it is kept with RecordDeleted set
    ''' to 1, which UserLookupAsync filters out. A UserID with no row affects nothing and is not
    ''' reported as an error.
    ''' </summary>
    Public Async Function DeleteUserToSyncAsync(ByVal RecordInSync As Boolean, ByVal UserID As Guid) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim oSR As New ServerReplyContext
        Dim sCleanUp As String

        sCleanUp = "tblUser"
        If Me.UseMasterDatabase Then sCleanUp = sCleanUp & "Master"
        Using oDBConn As New DatabaseConnection
            Using oTrans As SqliteTransaction = oDBConn.Connection.BeginTransaction(True)
                If RecordInSync Then

                    Using oCmd As New SqliteCommand("Delete from " & sCleanUp & " where [UserID] = @UserID", oDBConn.Connection, oTrans)
                        oCmd.CommandType = CommandType.Text
                        Try
                            oCmd.Parameters.AddWithValue("@UserID", UserID.ToString)
                            ' Any exception here is recorded in oSR but not rethrown, so execution
                            ' continues to the commit below.
                            Await oCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            oSR.Success = False
                            oSR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            oSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                        End Try
                    End Using

                Else
                    Using oCmd As New SqliteCommand("Update " & sCleanUp & " Set RecordDeleted = 1 where [UserID] = @UserID", oDBConn.Connection, oTrans)
                        oCmd.CommandType = CommandType.Text
                        Try
                            oCmd.Parameters.AddWithValue("@UserID", UserID.ToString)
                            Await oCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            oSR.Success = False
                            oSR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            oSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                        End Try
                    End Using
                End If
                ' Commit is reached whether or not the command threw; the outcome is reported only
                ' through the returned reply.
                oTrans.Commit()
            End Using
        End Using
        Return oSR
    End Function
    ''' <summary>
    ''' Deletes or soft-deletes a set of users in one statement using the same RecordInSync rule as
    ''' DeleteUserToSyncAsync, with a single commit at the end.
    ''' </summary>
    Public Async Function DeleteUserListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncUserIDGuids As List(Of Guid)) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim oSR As New ServerReplyContext
        Dim sCleanUp As String

        sCleanUp = "tblUser"
        If Me.UseMasterDatabase Then sCleanUp = sCleanUp & "Master"
        Dim sIDs As String
        sIDs = ""
        ' Builds a quoted, comma-separated list, so two ids become 'id1','id2'; Guid.ToString
        ' gives the same text form that the sync writes store as UserID.
        For Each sID As Guid In syncUserIDGuids
            If sIDs <> "" Then
                sIDs = sIDs & ","
            End If
            sIDs = sIDs & "'" & sID.ToString & "'"
        Next
        Using oDBConn As New DatabaseConnection
            Using oTrans As SqliteTransaction = oDBConn.Connection.BeginTransaction(True)
                If RecordInSync Then

                    ' The ids go into the statement text rather than parameters; each is a Guid
                    ' rendered by ToString, so it holds only hex digits and hyphens. An empty list
                    ' yields In (), which SQLite accepts and which matches no rows.
                    Using oCmd As New SqliteCommand("Delete from " & sCleanUp & " where [UserID] In (" & sIDs & ")", oDBConn.Connection, oTrans)
                        oCmd.CommandType = CommandType.Text
                        Try
                            Await oCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            oSR.Success = False
                            oSR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            oSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                        End Try
                    End Using

                Else
                    Using oCmd As New SqliteCommand("Update " & sCleanUp & " Set RecordDeleted = 1 where [UserID] In (" & sIDs & ")", oDBConn.Connection, oTrans)
                        oCmd.CommandType = CommandType.Text
                        Try
                            Await oCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            oSR.Success = False
                            oSR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            oSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                        End Try
                    End Using
                End If
                oTrans.Commit()
            End Using
        End Using
        Return oSR
    End Function

    ''' <summary>
    ''' Runs LookupSQL against the local database, keeps only rows whose RecordDeleted is 0,
    ''' optionally narrows them by Predicate, and maps each row with ReadLookup. An empty Predicate
    ''' returns every non-deleted user.
    ''' </summary>
    Public Async Function UserLookupAsync(Optional ByVal Predicate As String = "") As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As New ServerLKModelListReplyContext(Of LKUserModel)
        Dim oList As New List(Of LKUserModel)
        Dim sSQL As String
        Dim sCleanUp As String

        sCleanUp = "tblUser"
        If Me.UseMasterDatabase Then sCleanUp = sCleanUp & "Master"
        sSQL = ""
        Dim sSortOrder As String
        ' A sort order supplied by the base class takes precedence; the Theme ordering is used
        ' only when it returns an empty string.
        sSortOrder = Me.GetLookupListSortOrder
        If sSortOrder = "" Then
            sSortOrder = "order by " & sCleanUp & ".Theme"
        End If

        sSQL = Me.LookupSQL
        If Predicate = "" Then
            ' With no predicate, for example, the text ends "where tblUser.RecordDeleted = 0 order
            ' by tblUser.Theme".
            sSQL = $"{sSQL} where {sCleanUp}.RecordDeleted = 0 {sSortOrder}"
        Else
            ' The predicate is raw SQL wrapped in parentheses, so an Or inside it cannot get
            ' past the RecordDeleted filter. User-table column names in it must carry the same
            ' table prefix as sCleanUp; contact columns from tblContact carry none.
            sSQL = $"{sSQL} where ({Predicate}) and {sCleanUp}.RecordDeleted = 0 {sSortOrder}"
        End If
        Using oDBConn As New DatabaseConnection
            Using oComm As New SqliteCommand(sSQL, oDBConn.Connection)
                Try
                    oComm.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await oComm.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row must satisfy the column rules stated on ReadLookup; a
                            ' conversion error ends the read and is reported through the catch
                            ' below.
                            oList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row has been read, so a failure part
                    ' way through never returns a partial list.
                    oSR.ModelList = oList
                Catch ex As Exception
                    oSR.Success = False
                    oSR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    oSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oComm)
                End Try
            End Using
        End Using
        Return oSR
    End Function

    ''' <summary>
    ''' Returns the first matching user, or Nothing in Model when the id has no non-deleted row; a
    ''' failed lookup copies its error context into the single-item reply instead.
    ''' </summary>
    Public Async Function UserLookupItemAsync(ByVal UserID As Guid) As System.Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKUserModel))
        Dim oLSR As New ServerLKModelReplyContext(Of LKUserModel)
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' The Guid is written into the predicate inside single quotes so it is compared with the
        ' stored text form of UserID.
        oSR = Await UserLookupAsync(String.Format(sCleanUp & ".UserID = '{0}'", UserID))
        If oSR.Success Then
            oLSR.Model = oSR.ModelList.FirstOrDefault
        Else
            oLSR.SetError(oSR.ErrorContext, "")
        End If
        Return oLSR
    End Function

    Public Async Function UserLookupByAreaAsync(ByVal Area As Guid) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' Area is prefixed with the user table name chosen by UseMasterDatabase, so the column is
        ' taken from the user table whichever table is in use.
        oSR = Await UserLookupAsync($"{sCleanUp}.Area = '{Area}'")
        Return oSR
    End Function

    Public Async Function UserLookupByUserIDAsync(ByVal UserID As Guid) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' Unlike UserLookupItemAsync this returns the full list, which is empty when no row
        ' matches.
        oSR = Await UserLookupAsync($"{sCleanUp}.UserID = '{UserID}'")
        Return oSR
    End Function

    Public Async Function UserLookupByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' Single quotes in the name are doubled before it is placed inside a SQL string literal,
        ' so O'Brien becomes 'O''Brien' and the literal ends where intended.
        oSR = Await UserLookupAsync($"ContactName = '{Replace(ContactName, "'", "''")}' And ContactID = '{ContactID}'")
        Return oSR
    End Function

    Public Async Function UserLookupByLastNameContactIDAsync(ByVal LastName As String, ByVal ContactID As Guid) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' Same quote doubling as the contact-name lookup; ContactID is a Guid rendered as quoted
        ' text.
        oSR = Await UserLookupAsync($"LastName = '{Replace(LastName, "'", "''")}' And ContactID = '{ContactID}'")
        Return oSR
    End Function

    Public Async Function UserLookupByPostCodeAsync(ByVal PostCode As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' PostCode is not among the columns ReadLookup maps, so it only filters; its name is
        ' resolved against the joined tables.
        oSR = Await UserLookupAsync($"PostCode = '{Replace(PostCode, "'", "''")}'")
        Return oSR
    End Function

    Public Async Function UserLookupByZendevioContactIDAsync(ByVal ZendevioContactID As Guid) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' A ZendevioContactID Guid is compared as text in the same way.
        oSR = Await UserLookupAsync($"ZendevioContactID = '{ZendevioContactID}'")
        Return oSR
    End Function

    Public Async Function UserLookupByTownAsync(ByVal Town As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' Town is matched exactly after quote doubling; it is not among the mapped lookup columns.
        oSR = Await UserLookupAsync($"Town = '{Replace(Town, "'", "''")}'")
        Return oSR
    End Function

    Public Async Function UserLookupByEmailAsync(ByVal Email As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' Email is matched exactly after quote doubling; SQLite's = compares text case-sensitively
        ' unless the column declares another collation.
        oSR = Await UserLookupAsync($"Email = '{Replace(Email, "'", "''")}'")
        Return oSR
    End Function

    Public Async Function UserLookupByWorkEmailAsync(ByVal WorkEmail As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' Same exact text match as the Email lookup, applied to WorkEmail.
        oSR = Await UserLookupAsync($"WorkEmail = '{Replace(WorkEmail, "'", "''")}'")
        Return oSR
    End Function

    Public Async Function UserLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(ByVal Individual As Boolean, ByVal ContactName As String, ByVal FirstName As String, ByVal LastName As String, ByVal Email As String, ByVal FinanceEmail As String) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKUserModel))
        Dim oSR As ServerLKModelListReplyContext(Of LKUserModel)
        Dim sCleanUp As String = If(Me.UseMasterDatabase, "tblUserMaster", "tblUser")
        ' Individual is stored as 0 or 1, so it is compared as a number.
        oSR = Await UserLookupAsync($"Individual = {If(Individual, 1, 0)} And ContactName = '{Replace(ContactName, "'", "''")}' And FirstName = '{Replace(FirstName, "'", "''")}' And LastName = '{Replace(LastName, "'", "''")}' And Email = '{Replace(Email, "'", "''")}' And FinanceEmail = '{Replace(FinanceEmail, "'", "''")}'")
        Return oSR
    End Function

    ''' <summary>
    ''' Defaults page from the first record with up to 10000 items; IncludeArchive is sent as "True"
    ''' or "False".
    ''' </summary>
    Public Async Function GetUserModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        sParams = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelList", sParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Calls the base single-model helper with the plain "User" name, unlike the list lookups that
    ''' each name their own endpoint.
    ''' </summary>
    Public Async Function GetUserModelAsync(ByVal UserID As Guid, ByVal UserDependantsMask As Integer, ByVal IncludeContact As Boolean) As System.Threading.Tasks.Task(Of ServerModelReplyContext(Of UserModel))
        Dim sParams As String
        sParams = $"UserID={UserID}&UserDependantsMask={UserDependantsMask}&IncludeContact={IncludeContact}"
        Return Await GetModelAsync(Of UserModel)("User", sParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Area and the mask are Guid and integer text, so no escaping is needed.
    ''' </summary>
    Public Async Function GetUserModelListByAreaAsync(ByVal Area As Guid, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        sParams = $"Area={Area}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByArea", sParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list rather than a single model, so an unknown UserID yields an empty list and not
    ''' an error.
    ''' </summary>
    Public Async Function GetUserModelListByUserIDAsync(ByVal UserID As Guid, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        sParams = $"UserID={UserID}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByUserID", sParams).ConfigureAwait(False)
    End Function

    Public Async Function GetUserModelListByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        ' ContactName is null-guarded and percent-encoded, while ContactID is a Guid and is sent
        ' as it is.
        sParams = $"ContactName={Uri.EscapeDataString(If(ContactName, String.Empty))}&ContactID={ContactID}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByContactNameContactID", sParams).ConfigureAwait(False)
    End Function

    Public Async Function GetUserModelListByLastNameContactIDAsync(ByVal LastName As String, ByVal ContactID As Guid, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        ' LastName is null-guarded and percent-encoded in the same way as ContactName above.
        sParams = $"LastName={Uri.EscapeDataString(If(LastName, String.Empty))}&ContactID={ContactID}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByLastNameContactID", sParams).ConfigureAwait(False)
    End Function

    Public Async Function GetUserModelListByPostCodeAsync(ByVal PostCode As String, ByVal UserDependantsMask As Integer) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of UserModel))
        Dim sParams As String
        ' A post code with a space, such as "AB1 2CD", is sent as "AB1%202CD", so the server
        ' receives the literal text with its space.
        sParams = $"PostCode={Uri.EscapeDataString(If(PostCode, String.Empty))}&UserDependantsMask={UserDependantsMask}"
        Return Await GetModelListAsync(Of UserModel)("User/GetUserModelListByPostCode", sParams).ConfigureAwait(False)
    End Function

End Class
