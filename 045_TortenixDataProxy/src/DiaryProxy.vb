' Keeps a local SQLite copy of diary records in step with a remote service, and answers lookups
' from that copy. Each sync and lookup method first calls ValidateLocalTable. That call creates or
' rebuilds tblDiary, or tblDiaryMaster when the master flag is set, whenever its recorded version
' is not 7. It then records the table name in LocalDatabase.ValidatedObjectList so later calls
' skip the check. Server methods build query strings and hand them to the base class's GetAsync,
' GetListAsync, UpdateAsync and UpdateListAsync. Sync methods write server rows into the local
' table with timestamps that mark each row as in sync or locally changed. Deletes either remove
' rows or flag RecordDeleted, and lookups read only rows that are not flagged.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Diary access layer over TortenixBaseProxy, which supplies LocalDatabase, the HTTP helpers,
''' error-context builders and the SQLite nullable converters used throughout.
''' </summary>
Public Class DiaryProxy
    Inherits TortenixBaseProxy


#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The parameterless base constructor still runs implicitly before the key is stored, so base
    ''' set-up happens either way.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region

#Region "Local Database Handling"
    ''' <summary>
    ''' Ensures the local diary table exists with the current schema. Success reports whether the
    ''' check or rebuild worked. ReplyObject is True when the table was already valid, and False
    ''' when this call created or rebuilt it. After the first successful call per table name, later
    ''' calls return True at once.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' Starts as True so the cached path and the up-to-date path both report an existing table
        ' without further assignments.
        Dim ReturnObject As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The schema version stored in tblSyncTables. Raising it makes every client drop and
        ' recreate the table on its next validation, so all local diary rows are discarded and
        ' must be fetched again.
        Const CurrentVersionNo As Integer = 7
        Dim TableName As String = "tblDiary"
        ' The master variant uses the same schema under a separate table name, so both copies are
        ' validated and versioned independently.
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        ' The in-memory list acts as a per-session cache, so the version query, existence check
        ' and possible rebuild happen at most once per table name.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            ' A value of -1 means the table has no row in tblSyncTables yet, which decides between
            ' the insert and update branches further down.
            Dim LocalVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If LocalVersionNo.Success = False Then
                ' Converts the failed version reply into the Boolean reply type, with False as the
                ' payload, so the caller sees the original error.
                ReturnObject = LocalVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return ReturnObject
            End If
            Dim TableExists = LocalDatabase.TableExists(TableName)
            If TableExists.Success = False Then Return TableExists
            ' A rebuild happens when the table is missing or its stored version differs. For
            ' example, stored version 6 with the table present leads to a drop, a create, indexes,
            ' and the version row updated to 7. A missing table is simply created.
            If LocalVersionNo.ReplyObject <> CurrentVersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject = True Then
                    ' The old table and all its rows are dropped before recreation. There is no
                    ' migration of existing data.
                    Dim LEX = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If LEX.Success = False Then
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = LEX.ErrorContext
                        Return ReturnObject
                    End If
                End If
                Dim MySQL As New System.Text.StringBuilder
                ' The column types use SQL Server style names. SQLite accepts them and assigns
                ' storage affinity from the name, so Guid columns are text and flags are numeric.
                MySQL.AppendLine("CREATE TABLE " & TableName & "(")
                ' DiaryID is text holding Guid.ToString output. The sync and lookup methods
                ' compare it against the same string form.
                MySQL.AppendLine("  [DiaryID] [text]  Not NULL Primary Key, ")
                MySQL.AppendLine("  [Owner] [text]  Not NULL, ")
                MySQL.AppendLine("  [Subject] [nvarchar]  Not NULL, ")
                MySQL.AppendLine("  [Location] [nvarchar]  Not NULL, ")
                MySQL.AppendLine("  [SubLocation] [nvarchar]  Not NULL, ")
                MySQL.AppendLine("  [Description] [nvarchar]  Not NULL, ")
                MySQL.AppendLine("  [ContactCategory] [int]  Not NULL, ")
                MySQL.AppendLine("  [ActivityPlanYear] [text]  NULL, ")
                MySQL.AppendLine("  [SessionNo] [int]  Not NULL, ")
                MySQL.AppendLine("  [ParentSessionNo] [int]  Not NULL, ")
                MySQL.AppendLine("  [Duration] [int]  Not NULL, ")
                ' Nullable columns here match the fields that ReadLookup reads through
                ' ReadSQLiteNullable and that the sync writer sets through SetSQLiteNullable.
                MySQL.AppendLine("  [StartDateTime] [datetime]  NULL, ")
                MySQL.AppendLine("  [VenueRoom] [text]  NULL, ")
                MySQL.AppendLine("  [TaskResult] [text]  NULL, ")
                MySQL.AppendLine("  [AllDayEvent] [bit]  Not NULL, ")
                MySQL.AppendLine("  [Reminder] [bit]  Not NULL, ")
                MySQL.AppendLine("  [ReminderMinutesBeforeStart] [int]  Not NULL, ")
                MySQL.AppendLine("  [PayClaimProcessed] [datetime]  NULL, ")
                MySQL.AppendLine("  [RegisterKey] [text]  NULL, ")
                ' RecordDeleted is the soft-delete flag. The insert path writes 0,
                ' DeleteDiary*ToSyncAsync sets 1 when the record is not yet in sync, and every
                ' lookup filters on 0.
                MySQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' ModifiedDateTime and LastSyncDateTime are maintained only by
                ' UpdateDiaryListToSyncAsync. A null ModifiedDateTime marks a row written as in
                ' sync with the server.
                MySQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                MySQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CEX = LocalDatabase.ExecuteLocalSQL(MySQL.ToString)
                If CEX.Success = False Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CEX.ErrorContext
                    Return ReturnObject
                End If
                MySQL = New System.Text.StringBuilder
                ' Five indexes are built, one for each column that a DiaryLookupBy* method filters
                ' on. The Owner index also serves the default sort.
                MySQL.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanYear On " & TableName & " (ActivityPlanYear)")
                CEX = LocalDatabase.ExecuteLocalSQL(MySQL.ToString)
                If CEX.Success = False Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CEX.ErrorContext
                    Return ReturnObject
                End If
                MySQL = New System.Text.StringBuilder
                MySQL.AppendLine("CREATE INDEX " & TableName & "_Owner On " & TableName & " (Owner)")
                CEX = LocalDatabase.ExecuteLocalSQL(MySQL.ToString)
                If CEX.Success = False Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CEX.ErrorContext
                    Return ReturnObject
                End If
                MySQL = New System.Text.StringBuilder
                MySQL.AppendLine("CREATE INDEX " & TableName & "_RegisterKey On " & TableName & " (RegisterKey)")
                CEX = LocalDatabase.ExecuteLocalSQL(MySQL.ToString)
                If CEX.Success = False Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CEX.ErrorContext
                    Return ReturnObject
                End If
                MySQL = New System.Text.StringBuilder
                MySQL.AppendLine("CREATE INDEX " & TableName & "_TaskResult On " & TableName & " (TaskResult)")
                CEX = LocalDatabase.ExecuteLocalSQL(MySQL.ToString)
                If CEX.Success = False Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CEX.ErrorContext
                    Return ReturnObject
                End If
                MySQL = New System.Text.StringBuilder
                MySQL.AppendLine("CREATE INDEX " & TableName & "_VenueRoom On " & TableName & " (VenueRoom)")
                CEX = LocalDatabase.ExecuteLocalSQL(MySQL.ToString)
                If CEX.Success = False Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CEX.ErrorContext
                    Return ReturnObject
                End If
                ' A first-time table gets a new tblSyncTables row. An existing row has its version
                ' overwritten, so the next validation sees 7 and leaves the table alone.
                If LocalVersionNo.ReplyObject = -1 Then
                    CEX = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CurrentVersionNo & ")")
                    If CEX.Success = False Then
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = CEX.ErrorContext
                        Return ReturnObject
                    End If
                Else
                    CEX = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersionNo & " where TableName = '" & TableName & "'")
                    If CEX.Success = False Then
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = CEX.ErrorContext
                        Return ReturnObject
                    End If
                End If
                ' Signals to the caller that the table is freshly created and empty.
                ' GetDiaryToSyncAsync passes this value on to GetToSyncAsync.
                ReturnObject.ReplyObject = False
            End If
            ' Reached only when every step above succeeded, because each failure returns early. A
            ' failed validation is therefore retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If

        Return ReturnObject
    End Function

    ''' <summary>
    ''' Maps one row of the lookup query into an LKDiaryModel by column name. Text Guid columns are
    ''' parsed back into Guid values, and nullable columns go through ReadSQLiteNullable with a type
    ''' name. RecordDeleted, ModifiedDateTime and LastSyncDateTime are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDiaryModel
        Dim LKModel As New LKDiaryModel
        ' Guid.Parse throws if the stored text is not a Guid. Callers run this inside their Try
        ' blocks, so the exception becomes an error reply.
        LKModel.DiaryID = Guid.Parse(sdr.Item("DiaryID"))
        LKModel.Owner = Guid.Parse(sdr.Item("Owner"))
        LKModel.Subject = sdr.Item("Subject")
        LKModel.Location = sdr.Item("Location")
        LKModel.SubLocation = sdr.Item("SubLocation")
        LKModel.Description = sdr.Item("Description")
        ' Integer and bit columns are assigned straight from the reader object and rely on
        ' implicit conversion to the model's property types.
        LKModel.ContactCategory = sdr.Item("ContactCategory")
        LKModel.ActivityPlanYear = ReadSQLiteNullable(Of Guid)(sdr.Item("ActivityPlanYear"), "Guid")
        LKModel.SessionNo = sdr.Item("SessionNo")
        LKModel.ParentSessionNo = sdr.Item("ParentSessionNo")
        LKModel.Duration = sdr.Item("Duration")
        LKModel.StartDateTime = ReadSQLiteNullable(Of DateTime)(sdr.Item("StartDateTime"), "DateTime")
        LKModel.VenueRoom = ReadSQLiteNullable(Of Guid)(sdr.Item("VenueRoom"), "Guid")
        LKModel.TaskResult = ReadSQLiteNullable(Of Guid)(sdr.Item("TaskResult"), "Guid")
        LKModel.AllDayEvent = sdr.Item("AllDayEvent")
        LKModel.Reminder = sdr.Item("Reminder")
        LKModel.ReminderMinutesBeforeStart = sdr.Item("ReminderMinutesBeforeStart")
        LKModel.PayClaimProcessed = ReadSQLiteNullable(Of DateTime)(sdr.Item("PayClaimProcessed"), "DateTime")
        LKModel.RegisterKey = ReadSQLiteNullable(Of Guid)(sdr.Item("RegisterKey"), "Guid")
        Return LKModel
    End Function

    ''' <summary>
    ''' Returns only the base select. Callers append their own where clause, the RecordDeleted
    ''' filter and any sort order.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblDiary"
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        ' Select * lets ReadLookup pick columns by name, so the column order in the table does not
        ' matter to it.
        Return "Select * from " & TableName & ""
    End Function

#End Region
#Region "Server Handling"
    ''' <summary>
    ''' Pages the server's diary list. For example, IncludeArchive True, Offset 0 and Take 50
    ''' produce the query string IncludeArchive=True&amp;Offset=0&amp;Take=50.
    ''' </summary>
    Public Async Function GetDiaryListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of DiaryModel)("Diary/GetDiaryListAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The single-record fetch uses the bare Diary route with DiaryID as a query argument, unlike
    ''' the list calls, which name the action in the route.
    ''' </summary>
    Public Async Function GetDiaryAsync(DiaryID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DiaryModel))
        Dim args As String = String.Format("DiaryID={0}", DiaryID)
        Return Await GetAsync(Of DiaryModel)("Diary", args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side counterpart of DiaryLookupByActivityPlanYearAsync. The Guid is formatted into
    ''' the query string in its default hyphenated form.
    ''' </summary>
    Public Async Function GetDiaryByActivityPlanYearAsync(ActivityPlanYear As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim args As String = String.Format("ActivityPlanYear={0}", ActivityPlanYear)
        Return Await GetListAsync(Of DiaryModel)("Diary/GetDiaryByActivityPlanYearAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches all server diaries for one owner Guid through the GetDiaryByOwnerAsync action.
    ''' </summary>
    Public Async Function GetDiaryByOwnerAsync(Owner As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim args As String = String.Format("Owner={0}", Owner)
        Return Await GetListAsync(Of DiaryModel)("Diary/GetDiaryByOwnerAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches all server diaries for one register key through the GetDiaryByRegisterKeyAsync
    ''' action.
    ''' </summary>
    Public Async Function GetDiaryByRegisterKeyAsync(RegisterKey As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim args As String = String.Format("RegisterKey={0}", RegisterKey)
        Return Await GetListAsync(Of DiaryModel)("Diary/GetDiaryByRegisterKeyAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches all server diaries for one task result through the GetDiaryByTaskResultAsync action.
    ''' </summary>
    Public Async Function GetDiaryByTaskResultAsync(TaskResult As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim args As String = String.Format("TaskResult={0}", TaskResult)
        Return Await GetListAsync(Of DiaryModel)("Diary/GetDiaryByTaskResultAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches all server diaries for one venue room through the GetDiaryByVenueRoomAsync action.
    ''' </summary>
    Public Async Function GetDiaryByVenueRoomAsync(VenueRoom As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim args As String = String.Format("VenueRoom={0}", VenueRoom)
        Return Await GetListAsync(Of DiaryModel)("Diary/GetDiaryByVenueRoomAsync", args, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends one model to the server. Change tracking is cleared only after a successful reply, so
    ''' a failed update leaves the model still marked as changed for another attempt.
    ''' </summary>
    Public Async Function UpdateDiaryAsync(DiaryModel As DiaryModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim CMD As ServerReplyContext = Await UpdateAsync("Diary", DiaryModel, UseMaster).ConfigureAwait(False)
        If CMD.Success = True Then DiaryModel.AcceptAllChanges()
        Return CMD
    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted. An empty input list skips the
    ''' server call and returns a fresh default ServerReplyContext.
    ''' </summary>
    Public Async Function UpdateDiaryListAsync(DiaryModels As List(Of DiaryModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If DiaryModels.Count > 0 Then
            ' Unchanged models are filtered out. If none changed, UpdateListAsync is still called,
            ' with an empty list.
            Dim FilteredList = (From m As DiaryModel In DiaryModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim CMD = Await UpdateListAsync("Diary", FilteredList, UseMaster).ConfigureAwait(False)
            If CMD.Success = True Then
                ' Only the models that were actually sent have their change flags cleared. Models
                ' filtered out were unchanged anyway.
                For Each U As DiaryModel In FilteredList
                    U.AcceptAllChanges()
                Next
            End If
            Return CMD
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Validates the local table before asking the base class for server rows changed since
    ''' LastSyncDateTime, paged by Offset and Take.
    ''' </summary>
    Public Async Function GetDiaryToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDiaryModel))
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = True Then
            ' The validation's ReplyObject says whether the local table already existed (True) or
            ' was just created (False). That value is passed straight to GetToSyncAsync.
            Return Await GetToSyncAsync(Of syncDiaryModel)("Diary", TableValidation.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim Model As New ServerLKModelListReplyContext(Of syncDiaryModel)
            ' A validation failure is converted into the list reply type so callers always receive
            ' the same reply shape.
            Model.SetError(TableValidation.ErrorContext)
            Return Model
        End If
    End Function

    ''' <summary>
    ''' Wraps a single model in a one-item list so single and bulk writes share one code path.
    ''' </summary>
    Public Async Function UpdateDiaryToSyncAsync(RecordInSync As Boolean, syncDiaryModel As syncDiaryModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateDiaryListToSyncAsync(RecordInSync, New List(Of syncDiaryModel) From {syncDiaryModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts server rows into the local table one by one. For each item, a check query picks
    ''' update or insert. The three commands are built once and reused with cleared parameters.
    ''' RecordInSync decides whether the written row counts as matching the server or as a pending
    ''' local change.
    ''' </summary>
    Public Async Function UpdateDiaryListToSyncAsync(RecordInSync As Boolean, syncDiaryModels As List(Of syncDiaryModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReturnValue As New ServerReplyContext
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = True Then
            Dim TableName = "tblDiary"
            If UseMasterDatabase = True Then TableName = TableName & "Master"
            ' Existence check by DiaryID. Any returned row routes the item to the update command.
            Dim sqlCheckCMD As New SqliteCommand("Select [DiaryID] from " & TableName & " where DiaryID = @DiaryID", LocalDatabase.LocalDatabaseConnection)
            sqlCheckCMD.CommandType = CommandType.Text
            ' The update rewrites every data column, including DiaryID with its own value, but
            ' leaves RecordDeleted unchanged. A row already flagged as deleted therefore stays
            ' flagged.
            Dim sqlUpdateCMD As New SqliteCommand("Update " & TableName & " Set " &
                            "[DiaryID] = @DiaryID," &
                            "[Owner] = @Owner," &
                            "[Subject] = @Subject," &
                            "[Location] = @Location," &
                            "[SubLocation] = @SubLocation," &
                            "[Description] = @Description," &
                            "[ContactCategory] = @ContactCategory," &
                            "[ActivityPlanYear] = @ActivityPlanYear," &
                            "[SessionNo] = @SessionNo," &
                            "[ParentSessionNo] = @ParentSessionNo," &
                            "[Duration] = @Duration," &
                            "[StartDateTime] = @StartDateTime," &
                            "[VenueRoom] = @VenueRoom," &
                            "[TaskResult] = @TaskResult," &
                            "[AllDayEvent] = @AllDayEvent," &
                            "[Reminder] = @Reminder," &
                            "[ReminderMinutesBeforeStart] = @ReminderMinutesBeforeStart," &
                            "[PayClaimProcessed] = @PayClaimProcessed," &
                            "[RegisterKey] = @RegisterKey," &
                            "[ModifiedDateTime] = @ModifiedDateTime, " &
                            "[LastSyncDateTime] = @LastSyncDateTime " &
                            "Where  [DiaryID]= @DiaryID", LocalDatabase.LocalDatabaseConnection)
            sqlUpdateCMD.CommandType = CommandType.Text
            ' The insert always writes RecordDeleted as 0, so newly arrived rows are visible to
            ' lookups at once.
            Dim sqlInsertCMD As New SqliteCommand("Insert into " & TableName & "(" &
                            "[DiaryID]," &
                            "[Owner]," &
                            "[Subject]," &
                            "[Location]," &
                            "[SubLocation]," &
                            "[Description]," &
                            "[ContactCategory]," &
                            "[ActivityPlanYear]," &
                            "[SessionNo]," &
                            "[ParentSessionNo]," &
                            "[Duration]," &
                            "[StartDateTime]," &
                            "[VenueRoom]," &
                            "[TaskResult]," &
                            "[AllDayEvent]," &
                            "[Reminder]," &
                            "[ReminderMinutesBeforeStart]," &
                            "[PayClaimProcessed]," &
                            "[RegisterKey]," &
                            "[ModifiedDateTime]," &
                            "[LastSyncDateTime]," &
                            "[RecordDeleted]) " &
                            "values (" &
                            "@DiaryID," &
                            "@Owner," &
                            "@Subject," &
                            "@Location," &
                            "@SubLocation," &
                            "@Description," &
                            "@ContactCategory," &
                            "@ActivityPlanYear," &
                            "@SessionNo," &
                            "@ParentSessionNo," &
                            "@Duration," &
                            "@StartDateTime," &
                            "@VenueRoom," &
                            "@TaskResult," &
                            "@AllDayEvent," &
                            "@Reminder," &
                            "@ReminderMinutesBeforeStart," &
                            "@PayClaimProcessed," &
                            "@RegisterKey," &
                            "@ModifiedDateTime," &
                            "@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            sqlInsertCMD.CommandType = CommandType.Text
            ReturnValue = New ServerReplyContext
            Try
                ' Items are written one after another with no surrounding transaction here. Rows
                ' written before a failure stay in the table.
                For Each syncItem As syncDiaryModel In syncDiaryModels
                    Dim blnOKToInsert As Boolean = False
                    ' On a database flagged as new, the existence query is skipped and every item
                    ' takes the insert path.
                    If LocalDatabase.IsNewDatabase = True Then
                        blnOKToInsert = False
                    Else
                        sqlCheckCMD.Parameters.Clear()
                        sqlCheckCMD.Parameters.AddWithValue("@DiaryID", syncItem.DiaryID.ToString)

                        Try
                            ' The loop body only sets the flag, so a single matching row is enough
                            ' to choose the update path.
                            Using sdr As SqliteDataReader = Await sqlCheckCMD.ExecuteReaderAsync
                                While sdr.Read
                                    blnOKToInsert = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed existence check returns at once. The Finally block below
                            ' still disposes all three commands.
                            ReturnValue.Success = False
                            ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCheckCMD)
                            Return ReturnValue
                        End Try
                    End If
                    If blnOKToInsert = True Then
                        sqlUpdateCMD.Parameters.Clear()
                        Try
                            sqlUpdateCMD.Parameters.AddWithValue("@DiaryID", syncItem.DiaryID.ToString)
                            sqlUpdateCMD.Parameters.AddWithValue("@Owner", syncItem.Owner.ToString)
                            sqlUpdateCMD.Parameters.AddWithValue("@Subject", syncItem.Subject)
                            sqlUpdateCMD.Parameters.AddWithValue("@Location", syncItem.Location)
                            sqlUpdateCMD.Parameters.AddWithValue("@SubLocation", syncItem.SubLocation)
                            sqlUpdateCMD.Parameters.AddWithValue("@Description", syncItem.Description)
                            sqlUpdateCMD.Parameters.AddWithValue("@ContactCategory", syncItem.ContactCategory)
                            sqlUpdateCMD.Parameters.AddWithValue("@ActivityPlanYear", SetSQLiteNullable(syncItem.ActivityPlanYear, "Guid"))
                            sqlUpdateCMD.Parameters.AddWithValue("@SessionNo", syncItem.SessionNo)
                            sqlUpdateCMD.Parameters.AddWithValue("@ParentSessionNo", syncItem.ParentSessionNo)
                            sqlUpdateCMD.Parameters.AddWithValue("@Duration", syncItem.Duration)
                            sqlUpdateCMD.Parameters.AddWithValue("@StartDateTime", SetSQLiteNullable(syncItem.StartDateTime, "DateTime"))
                            sqlUpdateCMD.Parameters.AddWithValue("@VenueRoom", SetSQLiteNullable(syncItem.VenueRoom, "Guid"))
                            sqlUpdateCMD.Parameters.AddWithValue("@TaskResult", SetSQLiteNullable(syncItem.TaskResult, "Guid"))
                            sqlUpdateCMD.Parameters.AddWithValue("@AllDayEvent", syncItem.AllDayEvent)
                            sqlUpdateCMD.Parameters.AddWithValue("@Reminder", syncItem.Reminder)
                            sqlUpdateCMD.Parameters.AddWithValue("@ReminderMinutesBeforeStart", syncItem.ReminderMinutesBeforeStart)
                            sqlUpdateCMD.Parameters.AddWithValue("@PayClaimProcessed", SetSQLiteNullable(syncItem.PayClaimProcessed, "DateTime"))
                            sqlUpdateCMD.Parameters.AddWithValue("@RegisterKey", SetSQLiteNullable(syncItem.RegisterKey, "Guid"))
                            ' When RecordInSync is True, ModifiedDateTime is cleared and
                            ' LastSyncDateTime becomes now. When it is False, ModifiedDateTime
                            ' becomes now and LastSyncDateTime keeps the item's own value, which
                            ' marks a local change awaiting upload.
                            If RecordInSync = True Then
                                sqlUpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                ' Timestamps are stored as text at minute precision. A time of
                                ' 14:05:59 is written as 14:05, after the date part.
                                sqlUpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            Else
                                sqlUpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                                sqlUpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncItem.LastSyncDateTime))
                            End If
                            Await sqlUpdateCMD.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' An update failure returns immediately and records the command text,
                            ' with its parameters, for diagnosis.
                            ReturnValue.Success = False
                            ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlUpdateCMD)
                            Return ReturnValue
                        End Try
                    Else
                        Try
                            sqlInsertCMD.Parameters.Clear()
                            sqlInsertCMD.Parameters.AddWithValue("@DiaryID", syncItem.DiaryID.ToString)
                            sqlInsertCMD.Parameters.AddWithValue("@Owner", syncItem.Owner.ToString)
                            sqlInsertCMD.Parameters.AddWithValue("@Subject", syncItem.Subject)
                            sqlInsertCMD.Parameters.AddWithValue("@Location", syncItem.Location)
                            sqlInsertCMD.Parameters.AddWithValue("@SubLocation", syncItem.SubLocation)
                            sqlInsertCMD.Parameters.AddWithValue("@Description", syncItem.Description)
                            sqlInsertCMD.Parameters.AddWithValue("@ContactCategory", syncItem.ContactCategory)
                            sqlInsertCMD.Parameters.AddWithValue("@ActivityPlanYear", SetSQLiteNullable(syncItem.ActivityPlanYear, "Guid"))
                            sqlInsertCMD.Parameters.AddWithValue("@SessionNo", syncItem.SessionNo)
                            sqlInsertCMD.Parameters.AddWithValue("@ParentSessionNo", syncItem.ParentSessionNo)
                            sqlInsertCMD.Parameters.AddWithValue("@Duration", syncItem.Duration)
                            sqlInsertCMD.Parameters.AddWithValue("@StartDateTime", SetSQLiteNullable(syncItem.StartDateTime, "DateTime"))
                            sqlInsertCMD.Parameters.AddWithValue("@VenueRoom", SetSQLiteNullable(syncItem.VenueRoom, "Guid"))
                            sqlInsertCMD.Parameters.AddWithValue("@TaskResult", SetSQLiteNullable(syncItem.TaskResult, "Guid"))
                            sqlInsertCMD.Parameters.AddWithValue("@AllDayEvent", syncItem.AllDayEvent)
                            sqlInsertCMD.Parameters.AddWithValue("@Reminder", syncItem.Reminder)
                            sqlInsertCMD.Parameters.AddWithValue("@ReminderMinutesBeforeStart", syncItem.ReminderMinutesBeforeStart)
                            sqlInsertCMD.Parameters.AddWithValue("@PayClaimProcessed", SetSQLiteNullable(syncItem.PayClaimProcessed, "DateTime"))
                            sqlInsertCMD.Parameters.AddWithValue("@RegisterKey", SetSQLiteNullable(syncItem.RegisterKey, "Guid"))
                            ' Uses the same in-sync versus locally-changed timestamp rule as the
                            ' update branch.
                            If RecordInSync = True Then
                                sqlInsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                sqlInsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            Else
                                sqlInsertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                                sqlInsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncItem.LastSyncDateTime))
                            End If
                            Await sqlInsertCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' An insert failure leaves the loop with Exit For. The method then
                            ' continues past the Finally block and returns this error reply.
                            ReturnValue.Success = False
                            ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlInsertCMD)
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' Errors outside the per-item handlers carry the connection string instead of a
                ' command dump.
                ReturnValue.Success = False
                ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReturnValue.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Runs on every exit path, including the early Returns inside the Try, so the
                ' three commands are always disposed.
                sqlCheckCMD.Dispose()
                sqlUpdateCMD.Dispose()
                sqlInsertCMD.Dispose()
            End Try
        Else
            Return TableValidation.ToServerReplyContext()
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Removes one diary locally. An in-sync record is deleted outright. Otherwise it is only
    ''' flagged with RecordDeleted = 1, so the row stays in the table while lookups hide it. An ID
    ''' that matches no row changes nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteDiaryToSyncAsync(RecordInSync As Boolean, DiaryID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReturnValue As New ServerReplyContext
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = True Then
            Dim TableName = "tblDiary"
            If UseMasterDatabase = True Then TableName = TableName & "Master"
            ReturnValue = New ServerReplyContext

            If RecordInSync = True Then
                Using sqlCMD As New SqliteCommand("Delete from " & TableName & " where [DiaryID] = @DiaryID", LocalDatabase.LocalDatabaseConnection)
                    sqlCMD.CommandType = CommandType.Text
                    Try
                        ' The ID is bound as text in the same Guid.ToString form that the sync
                        ' writer stores.
                        sqlCMD.Parameters.AddWithValue("@DiaryID", DiaryID.ToString)
                        Await sqlCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnValue.Success = False
                        ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCMD)
                    End Try
                End Using
            Else
                ' The soft-delete branch keeps every other column as it is. Only the flag changes.
                Using sqlCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DiaryID] = @DiaryID", LocalDatabase.LocalDatabaseConnection)
                    sqlCMD.CommandType = CommandType.Text
                    Try
                        sqlCMD.Parameters.AddWithValue("@DiaryID", DiaryID.ToString)
                        Await sqlCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnValue.Success = False
                        ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCMD)
                    End Try
                End Using
            End If
        Else
            Return TableValidation.ToServerReplyContext()
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Bulk version of DeleteDiaryToSyncAsync. All IDs go into a single In list, so one statement
    ''' hard-deletes or flags the whole set.
    ''' </summary>
    Public Async Function DeleteDiaryListToSyncAsync(RecordInSync As Boolean, syncDiaryIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReturnValue As New ServerReplyContext
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = True Then
            Dim TableName = "tblDiary"
            If UseMasterDatabase = True Then TableName = TableName & "Master"


            ' Builds a comma-separated list of quoted Guid strings. For example, two IDs become
            ' 'id1','id2'. An empty input list leaves the text empty, which produces In ().
            Dim sqlIDList As String = ""
            For Each Guid As Guid In syncDiaryIDGuids
                If sqlIDList <> "" Then sqlIDList = sqlIDList & ","
                sqlIDList = sqlIDList & "'" & Guid.ToString & "'"
            Next
            ReturnValue = New ServerReplyContext

            If RecordInSync = True Then
                ' This command has no bound parameters. The IDs are part of the SQL text built
                ' above.
                Using sqlCMD As New SqliteCommand("Delete from " & TableName & " where [DiaryID] In (" & sqlIDList & ")", LocalDatabase.LocalDatabaseConnection)
                    sqlCMD.CommandType = CommandType.Text
                    Try
                        Await sqlCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnValue.Success = False
                        ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCMD)
                    End Try
                End Using
            Else
                ' Flags every listed row as deleted in one statement. Listed IDs with no row are
                ' ignored.
                Using sqlCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DiaryID] In (" & sqlIDList & ")", LocalDatabase.LocalDatabaseConnection)
                    sqlCMD.CommandType = CommandType.Text
                    Try
                        Await sqlCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnValue.Success = False
                        ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCMD)
                    End Try
                End Using
            End If
        Else
            Return TableValidation.ToServerReplyContext()
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns the non-deleted local diaries, optionally narrowed by a caller-supplied SQL
    ''' condition and sorted by GetLookupListSortOrder or, if that is empty, by Owner.
    ''' </summary>
    Public Async Function DiaryLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim LKReply As New ServerLKModelListReplyContext(Of LKDiaryModel)()
        Dim lkTableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim LKTableName = "tblDiary"
        If UseMasterDatabase = True Then LKTableName = LKTableName & "Master"
        If lkTableValidation.Success = True Then
            Dim LKsql As String = ""
            Dim tblSortOrder As String = GetLookupListSortOrder()
            ' An empty sort-order string falls back to ordering by the Owner column, qualified
            ' with the current table name.
            If tblSortOrder = "" Then tblSortOrder = "order by " & LKTableName & ".Owner"

            LKsql = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                LKsql = LKsql & " where " & LKTableName & ".RecordDeleted = 0 " & tblSortOrder
            Else
                ' The predicate is raw SQL placed inside parentheses, so an Or inside it cannot
                ' bypass the deleted filter. For example, Subject = 'A' or Duration > 60 becomes
                ' where (Subject = 'A' or Duration > 60) and tblDiary.RecordDeleted = 0 order by
                ' tblDiary.Owner.
                LKsql = LKsql & " where (" & Predicate & ") and " & LKTableName & ".RecordDeleted = 0 " & tblSortOrder
            End If
            Using lkCMD As New SqliteCommand(LKsql, LocalDatabase.LocalDatabaseConnection)
                Try
                    lkCMD.CommandType = CommandType.Text
                    Using lkSDR As SqliteDataReader = Await lkCMD.ExecuteReaderAsync
                        While lkSDR.Read
                            ' Any conversion failure in ReadLookup is caught below and ends the
                            ' call with the command text attached.
                            LKReply.ModelList.Add(ReadLookup(lkSDR))
                        End While
                    End Using
                Catch ex As Exception
                    LKReply.Success = False
                    LKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    LKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lkCMD)
                    Return LKReply
                End Try
            End Using
        Else
            LKReply.Success = False
            LKReply.ErrorContext = lkTableValidation.ErrorContext
            Return LKReply
        End If
        Return LKReply
    End Function


    ''' <summary>
    ''' Reads one non-deleted diary by ID. No sort is applied. If no row matches, this method never
    ''' assigns Model.
    ''' </summary>
    Public Async Function DiaryLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDiaryModel))
        Dim LKReply As New ServerLKModelReplyContext(Of LKDiaryModel)()
        Dim lkTableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim LKTableName = "tblDiary"
        If UseMasterDatabase = True Then LKTableName = LKTableName & "Master"
        If lkTableValidation.Success = True Then
            ' The {0} placeholder sits inside quotes and is filled with the Guid's string form,
            ' which matches the stored DiaryID text.
            Dim LKsql As String = LookupSQL(UseMasterDatabase) & " where DiaryID = '{0}' and " & LKTableName & ".RecordDeleted=0 "
            Using lkCMD As New SqliteCommand(String.Format(LKsql, ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    lkCMD.CommandType = CommandType.Text
                    Using lkSDR As SqliteDataReader = Await lkCMD.ExecuteReaderAsync
                        While lkSDR.Read
                            ' Each row read replaces Model, so if more than one row matched, the
                            ' last one read would be returned.
                            LKReply.Model = ReadLookup(lkSDR)
                        End While
                    End Using
                Catch ex As Exception
                    LKReply.Success = False
                    LKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    LKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lkCMD)
                    Return LKReply
                End Try
            End Using
        Else
            ' A validation failure returns a new reply object carrying the validation error rather
            ' than the one built above.
            Return New ServerLKModelReplyContext(Of LKDiaryModel) With {.Success = False, .ErrorContext = lkTableValidation.ErrorContext}
        End If
        Return LKReply
    End Function

    ''' <summary>
    ''' Local lookup by ActivityPlanYear. It uses the ActivityPlanYear index and returns non-deleted
    ''' rows in the standard lookup order.
    ''' </summary>
    Public Async Function DiaryLookupByActivityPlanYearAsync(ActivityPlanYear As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDiaryModel))
        Dim LKReply As New ServerModelListReplyContext(Of LKDiaryModel)
        Dim lkTableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim LKTableName = "tblDiary"
        If UseMasterDatabase = True Then LKTableName = LKTableName & "Master"
        If lkTableValidation.Success = True Then
            Dim LKsql As String = ""
            Dim tblSortOrder As String = GetLookupListSortOrder()
            If tblSortOrder = "" Then tblSortOrder = "order by " & LKTableName & ".Owner"
            LKsql = LookupSQL(UseMasterDatabase)
            ' String.Format writes the Guid in the same hyphenated form that SetSQLiteNullable
            ' stores, so the quoted comparison matches the text column.
            LKsql = LKsql & " where " & LKTableName & ".ActivityPlanYear = '{0}' and " & LKTableName & ".RecordDeleted=0 " & tblSortOrder
            Using lkCMD As New SqliteCommand(String.Format(LKsql, ActivityPlanYear), LocalDatabase.LocalDatabaseConnection)
                Try
                    lkCMD.CommandType = CommandType.Text
                    Using lkSDR As SqliteDataReader = Await lkCMD.ExecuteReaderAsync
                        While lkSDR.Read
                            LKReply.ModelList.Add(ReadLookup(lkSDR))
                        End While
                    End Using
                Catch ex As Exception
                    LKReply.Success = False
                    LKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    LKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lkCMD)
                    Return LKReply
                End Try
            End Using
        Else
            LKReply.Success = False
            LKReply.ErrorContext = lkTableValidation.ErrorContext
            Return LKReply
        End If
        Return LKReply
    End Function

    ''' <summary>
    ''' Local lookup by Owner. The filter column and the default sort column are the same, so the
    ''' Owner index serves both.
    ''' </summary>
    Public Async Function DiaryLookupByOwnerAsync(Owner As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDiaryModel))
        Dim LKReply As New ServerModelListReplyContext(Of LKDiaryModel)
        Dim lkTableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim LKTableName = "tblDiary"
        If UseMasterDatabase = True Then LKTableName = LKTableName & "Master"
        If lkTableValidation.Success = True Then
            Dim LKsql As String = ""
            Dim tblSortOrder As String = GetLookupListSortOrder()
            If tblSortOrder = "" Then tblSortOrder = "order by " & LKTableName & ".Owner"
            LKsql = LookupSQL(UseMasterDatabase)
            LKsql = LKsql & " where " & LKTableName & ".Owner = '{0}' and " & LKTableName & ".RecordDeleted=0 " & tblSortOrder
            Using lkCMD As New SqliteCommand(String.Format(LKsql, Owner), LocalDatabase.LocalDatabaseConnection)
                Try
                    lkCMD.CommandType = CommandType.Text
                    Using lkSDR As SqliteDataReader = Await lkCMD.ExecuteReaderAsync
                        While lkSDR.Read
                            LKReply.ModelList.Add(ReadLookup(lkSDR))
                        End While
                    End Using
                Catch ex As Exception
                    LKReply.Success = False
                    LKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    LKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lkCMD)
                    Return LKReply
                End Try
            End Using
        Else
            LKReply.Success = False
            LKReply.ErrorContext = lkTableValidation.ErrorContext
            Return LKReply
        End If
        Return LKReply
    End Function

    ''' <summary>
    ''' Local lookup by RegisterKey. Rows whose RegisterKey is null never match.
    ''' </summary>
    Public Async Function DiaryLookupByRegisterKeyAsync(RegisterKey As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDiaryModel))
        Dim LKReply As New ServerModelListReplyContext(Of LKDiaryModel)
        Dim lkTableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim LKTableName = "tblDiary"
        If UseMasterDatabase = True Then LKTableName = LKTableName & "Master"
        If lkTableValidation.Success = True Then
            Dim LKsql As String = ""
            Dim tblSortOrder As String = GetLookupListSortOrder()
            If tblSortOrder = "" Then tblSortOrder = "order by " & LKTableName & ".Owner"
            LKsql = LookupSQL(UseMasterDatabase)
            LKsql = LKsql & " where " & LKTableName & ".RegisterKey = '{0}' and " & LKTableName & ".RecordDeleted=0 " & tblSortOrder
            Using lkCMD As New SqliteCommand(String.Format(LKsql, RegisterKey), LocalDatabase.LocalDatabaseConnection)
                Try
                    lkCMD.CommandType = CommandType.Text
                    Using lkSDR As SqliteDataReader = Await lkCMD.ExecuteReaderAsync
                        While lkSDR.Read
                            LKReply.ModelList.Add(ReadLookup(lkSDR))
                        End While
                    End Using
                Catch ex As Exception
                    LKReply.Success = False
                    LKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    LKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lkCMD)
                    Return LKReply
                End Try
            End Using
        Else
            LKReply.Success = False
            LKReply.ErrorContext = lkTableValidation.ErrorContext
            Return LKReply
        End If
        Return LKReply
    End Function

    ''' <summary>
    ''' Local lookup by TaskResult. Rows whose TaskResult is null never match.
    ''' </summary>
    Public Async Function DiaryLookupByTaskResultAsync(TaskResult As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDiaryModel))
        Dim LKReply As New ServerModelListReplyContext(Of LKDiaryModel)
        Dim lkTableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim LKTableName = "tblDiary"
        If UseMasterDatabase = True Then LKTableName = LKTableName & "Master"
        If lkTableValidation.Success = True Then
            Dim LKsql As String = ""
            Dim tblSortOrder As String = GetLookupListSortOrder()
            If tblSortOrder = "" Then tblSortOrder = "order by " & LKTableName & ".Owner"
            LKsql = LookupSQL(UseMasterDatabase)
            LKsql = LKsql & " where " & LKTableName & ".TaskResult = '{0}' and " & LKTableName & ".RecordDeleted=0 " & tblSortOrder
            Using lkCMD As New SqliteCommand(String.Format(LKsql, TaskResult), LocalDatabase.LocalDatabaseConnection)
                Try
                    lkCMD.CommandType = CommandType.Text
                    Using lkSDR As SqliteDataReader = Await lkCMD.ExecuteReaderAsync
                        While lkSDR.Read
                            LKReply.ModelList.Add(ReadLookup(lkSDR))
                        End While
                    End Using
                Catch ex As Exception
                    LKReply.Success = False
                    LKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    LKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lkCMD)
                    Return LKReply
                End Try
            End Using
        Else
            LKReply.Success = False
            LKReply.ErrorContext = lkTableValidation.ErrorContext
            Return LKReply
        End If
        Return LKReply
    End Function

    ''' <summary>
    ''' Local lookup by VenueRoom. Like the other DiaryLookupBy* methods, it returns an empty list
    ''' rather than an error when nothing matches.
    ''' </summary>
    Public Async Function DiaryLookupByVenueRoomAsync(VenueRoom As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDiaryModel))
        Dim LKReply As New ServerModelListReplyContext(Of LKDiaryModel)
        Dim lkTableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim LKTableName = "tblDiary"
        If UseMasterDatabase = True Then LKTableName = LKTableName & "Master"
        If lkTableValidation.Success = True Then
            Dim LKsql As String = ""
            Dim tblSortOrder As String = GetLookupListSortOrder()
            If tblSortOrder = "" Then tblSortOrder = "order by " & LKTableName & ".Owner"
            LKsql = LookupSQL(UseMasterDatabase)
            LKsql = LKsql & " where " & LKTableName & ".VenueRoom = '{0}' and " & LKTableName & ".RecordDeleted=0 " & tblSortOrder
            Using lkCMD As New SqliteCommand(String.Format(LKsql, VenueRoom), LocalDatabase.LocalDatabaseConnection)
                Try
                    lkCMD.CommandType = CommandType.Text
                    Using lkSDR As SqliteDataReader = Await lkCMD.ExecuteReaderAsync
                        While lkSDR.Read
                            LKReply.ModelList.Add(ReadLookup(lkSDR))
                        End While
                    End Using
                Catch ex As Exception
                    LKReply.Success = False
                    LKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    LKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lkCMD)
                    Return LKReply
                End Try
            End Using
        Else
            LKReply.Success = False
            LKReply.ErrorContext = lkTableValidation.ErrorContext
            Return LKReply
        End If
        Return LKReply
    End Function


#End Region

End Class
