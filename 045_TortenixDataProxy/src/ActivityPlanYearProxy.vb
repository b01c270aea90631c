' Manages ActivityPlanYear records in two places: a remote service, reached through the base-class
' Get, Update and sync helpers, and a local SQLite table that caches rows for lookups. Every local
' operation first calls ValidateLocalTable, which creates or rebuilds the table when its stored
' version differs from the wanted one, and records the table name so later calls skip the check.
' The sync methods write server rows into the local table with an upsert and delete them hard or
' soft. The lookup methods read the table back as LKActivityPlanYearModel objects through
' LookupSQL and ReadLookup. Each method can work on a parallel table whose name ends in "Master".
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Proxy for one entity, built on TortenixBaseProxy, which supplies LocalDatabase, the remote
''' Get/Update helpers and the error helpers used throughout.
''' </summary>
Public Class ActivityPlanYearProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Default constructor; any API key must be set later through the inherited APIKey property.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Stores the given key in the inherited APIKey property; the base parameterless constructor
    ''' still runs implicitly first.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region

#Region "Local ActivityPlanYear Functions"
    ''' <summary>
    ''' Ensures the local table exists at version DesiredVersion. The reply's Success reports
    ''' whether every step worked. ReplyObject is True when the table was already usable or had been
    ''' validated earlier in this LocalDatabase's lifetime. It is False when the table was just
    ''' created or rebuilt and is therefore empty.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ReturnContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Raising this number makes the next validation drop the existing table and rebuild it
        ' with the schema below, losing the cached rows.
        Dim DesiredVersion As Integer = 2
        Dim CurrentVersion As Integer
        Dim VersionContext As ServerObjectReplyContext(Of Integer)
        Dim TableExistsContext As ServerObjectReplyContext(Of Boolean)
        Dim ExecutionContext As ServerReplyContext
        Dim TableName As String = "tblActivityPlanYear"
        ' The Master variant is a separate table with its own version row in tblSyncTables, so
        ' each name is validated on its own.
        If UseMasterDatabase Then TableName = TableName & "Master"
        ' ValidatedObjectList acts as a cache: once a table name is added at the end of a
        ' successful pass, later calls return True at once without touching the database.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' A failed version read is converted to a Boolean reply carrying False and the error,
            ' and the table is not touched.
            VersionContext = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not VersionContext.Success Then
                ReturnContext = VersionContext.asServerObjectReplyContext(Of Boolean)(False)
                Return ReturnContext
            End If
            CurrentVersion = VersionContext.ReplyObject
            ' TableExists already returns the same reply type as this method, so its failed
            ' context can be returned as it is.
            TableExistsContext = LocalDatabase.TableExists(TableName)
            If Not TableExistsContext.Success Then
                Return TableExistsContext
            End If
            ' Rebuild cases, for example: stored version 1 with the table present drops it,
            ' recreates it and updates the row to 2; version 2 with the table missing creates it
            ' and updates the row; version -1 with the table missing creates it and inserts a row.
            ' Version 2 with the table present skips all of this.
            If CurrentVersion <> DesiredVersion OrElse Not TableExistsContext.ReplyObject Then
                If TableExistsContext.ReplyObject Then
                    ' The table is dropped only when it exists, so a missing table does not make
                    ' the DROP fail.
                    ExecutionContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                    If Not ExecutionContext.Success Then
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = ExecutionContext.ErrorContext
                        Return ReturnContext
                    End If
                End If
                ' Guid keys are stored as text, so every writer and reader in this class converts
                ' Guids with ToString and parses them back with Guid.Parse. RecordDeleted holds
                ' the soft-delete flag that every lookup filters on.
                Dim sb As New System.Text.StringBuilder
                sb.AppendLine("CREATE TABLE " & TableName & "(")
                sb.AppendLine("  [ActivityPlanYear] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [ActivityPlan] [text]  Not NULL, ")
                sb.AppendLine("  [AcademicYear] [text]  Not NULL, ")
                sb.AppendLine("  [ActivityRate] [text]  NULL, ")
                sb.AppendLine("  [Frequency] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Discount] [money]  Not NULL, ")
                sb.AppendLine("  [OrderNo] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Status] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [ConfirmedDate] [datetime]  NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ExecutionContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not ExecutionContext.Success Then
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = ExecutionContext.ErrorContext
                    Return ReturnContext
                End If
                sb = New System.Text.StringBuilder
                ' Each of the four indexes below serves one lookup filter. Any failure returns at
                ' once, which can leave the table without later indexes and without an updated
                ' version row.
                sb.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
                ExecutionContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not ExecutionContext.Success Then
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = ExecutionContext.ErrorContext
                    Return ReturnContext
                End If
                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & TableName & "_ActivityPlan On " & TableName & " (ActivityPlan)")
                ExecutionContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not ExecutionContext.Success Then
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = ExecutionContext.ErrorContext
                    Return ReturnContext
                End If
                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
                ExecutionContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not ExecutionContext.Success Then
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = ExecutionContext.ErrorContext
                    Return ReturnContext
                End If
                sb = New System.Text.StringBuilder
                ' The composite index matches the query in
                ' ActivityPlanYearLookupByActivityPlanActivityPlanYearAsync.
                sb.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanActivityPlanYear On " & TableName & " (ActivityPlan,ActivityPlanYear)")
                ExecutionContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not ExecutionContext.Success Then
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = ExecutionContext.ErrorContext
                    Return ReturnContext
                End If
                ' A reported version of -1 leads to inserting a new tblSyncTables row; any other
                ' value updates the existing row to DesiredVersion.
                If CurrentVersion = -1 Then
                    ExecutionContext = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & DesiredVersion.ToString & ")")
                    If Not ExecutionContext.Success Then
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = ExecutionContext.ErrorContext
                        Return ReturnContext
                    End If
                Else
                    ExecutionContext = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & DesiredVersion.ToString & " where TableName = '" & TableName & "'")
                    If Not ExecutionContext.Success Then
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = ExecutionContext.ErrorContext
                        Return ReturnContext
                    End If
                End If
                ' Tells callers that the table is freshly created and holds no rows.
                ReturnContext.ReplyObject = False
            End If
            ' The name is cached only after every step above succeeded, because each failure path
            ' returns before reaching this line.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If

        Return ReturnContext
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. It only reads the business columns;
    ''' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not copied. Guid.Parse throws if a
    ''' key column holds text that is not a Guid, and the calling lookup's catch turns that into an
    ''' error reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKActivityPlanYearModel
        Dim LookupModel As New LKActivityPlanYearModel
        LookupModel.ActivityPlanYear = Guid.Parse(sdr("ActivityPlanYear"))
        LookupModel.ActivityPlan = Guid.Parse(sdr("ActivityPlan"))
        LookupModel.AcademicYear = Guid.Parse(sdr("AcademicYear"))
        ' ActivityRate and ConfirmedDate may be NULL, so they go through ReadSQLiteNullable rather
        ' than a direct parse or cast.
        LookupModel.ActivityRate = ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid")
        LookupModel.Frequency = sdr("Frequency")
        LookupModel.Discount = sdr("Discount")
        LookupModel.OrderNo = sdr("OrderNo")
        LookupModel.Status = sdr("Status")
        LookupModel.ConfirmedDate = ReadSQLiteNullable(Of DateTime)(sdr("ConfirmedDate"), "DateTime")

        Return LookupModel
    End Function

    ''' <summary>
    ''' Base SELECT with no WHERE clause; every lookup appends its own filter and ordering to this
    ''' string.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Return "Select * from " & TableName & ""
    End Function
#End Region

#Region "ActivityPlanYear Functions"

    ''' <summary>
    ''' Builds a query string for the remote list call; for example, False, 0 and 50 give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetActivityPlanYearListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim Criteria As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearListAsync", Criteria, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Unlike the list calls, this passes only the entity name as the route, with the key as
    ''' "ActivityPlanYear=" followed by the Guid text.
    ''' </summary>
    Public Async Function GetActivityPlanYearAsync(ByVal ActivityPlanYear As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ActivityPlanYearModel))
        Dim Criteria As String = String.Format("ActivityPlanYear={0}", ActivityPlanYear)
        Return Await GetAsync(Of ActivityPlanYearModel)("ActivityPlanYear", Criteria, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Remote list filtered by academic year; the criteria carries the Guid in its default
    ''' hyphenated text form.
    ''' </summary>
    Public Async Function GetActivityPlanYearByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim Criteria As String = String.Format("AcademicYear={0}", AcademicYear)
        Return Await GetListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearByAcademicYearAsync", Criteria, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Remote list filtered by activity plan, built the same way as the academic-year call.
    ''' </summary>
    Public Async Function GetActivityPlanYearByActivityPlanAsync(ByVal ActivityPlan As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim Criteria As String = String.Format("ActivityPlan={0}", ActivityPlan)
        Return Await GetListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearByActivityPlanAsync", Criteria, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Remote list filtered by activity rate, built the same way as the other single-key calls.
    ''' </summary>
    Public Async Function GetActivityPlanYearByActivityRateAsync(ByVal ActivityRate As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim Criteria As String = String.Format("ActivityRate={0}", ActivityRate)
        Return Await GetListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearByActivityRateAsync", Criteria, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Remote list filtered by both keys, joined with an ampersand into one query string.
    ''' </summary>
    Public Async Function GetActivityPlanYearByActivityPlanActivityPlanYearAsync(ByVal ActivityPlan As Guid, ByVal ActivityPlanYear As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim Criteria As String = String.Format("ActivityPlan={0}&ActivityPlanYear={1}", ActivityPlan, ActivityPlanYear)
        Return Await GetListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearByActivityPlanActivityPlanYearAsync", Criteria, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the server. The model's change tracking is reset only on success, so
    ''' after a failure it still reports its pending changes.
    ''' </summary>
    Public Async Function UpdateActivityPlanYearAsync(ByVal ActivityPlanYearModel As ActivityPlanYearModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Command As ServerReplyContext = Await UpdateAsync(Of ActivityPlanYearModel)("ActivityPlanYear", ActivityPlanYearModel, UseMaster).ConfigureAwait(False)
        If Command.Success Then ActivityPlanYearModel.AcceptAllChanges()
        Return Command
    End Function

    ''' <summary>
    ''' Sends only the changed models in one remote call and resets their tracking when the call
    ''' succeeds.
    ''' </summary>
    Public Async Function UpdateActivityPlanYearListAsync(ByVal ActivityPlanYearModels As List(Of ActivityPlanYearModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ActivityPlanYearModels.Count > 0 Then
            ' Deleted models are kept along with added or modified ones, so deletions reach the
            ' server too. Unchanged models are neither sent nor reset.
            Dim AddedOrModifiedItems As List(Of ActivityPlanYearModel) = ActivityPlanYearModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim Command As ServerReplyContext = Await UpdateListAsync(Of ActivityPlanYearModel)("ActivityPlanYear", AddedOrModifiedItems, UseMaster).ConfigureAwait(False)
            If Command.Success Then
                For Each mdl In AddedOrModifiedItems
                    mdl.AcceptAllChanges()
                Next
            End If
            Return Command
        Else
            ' An empty input list returns a fresh reply without calling the server; a non-empty
            ' list with no changed items still makes the remote call with an empty list.
            Return New ServerReplyContext
        End If
    End Function

#Region "Local Synchronization"

    ''' <summary>
    ''' Validates the local table first, then asks the base helper for server rows changed since
    ''' LastSyncDateTime, one page at a time.
    ''' </summary>
    Public Async Function GetActivityPlanYearToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncActivityPlanYearModel))
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateContext.Success Then
            ' The validation flag is passed on, so the helper is told whether the local table was
            ' just created empty (False) or already existed (True).
            Return Await GetToSyncAsync(Of syncActivityPlanYearModel)("ActivityPlanYear", ValidateContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        End If
        ' On validation failure an empty list reply is returned, carrying the validation error.
        Dim ReturnContext As New ServerLKModelListReplyContext(Of syncActivityPlanYearModel)
        ReturnContext.SetError(ValidateContext.ErrorContext)
        Return ReturnContext
    End Function


    ''' <summary>
    ''' Wraps the single model in a one-item list so that single and bulk writes share the same
    ''' upsert path.
    ''' </summary>
    Public Async Function UpdateActivityPlanYearToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityPlanYearModel As syncActivityPlanYearModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ModelList As New List(Of syncActivityPlanYearModel)
        ModelList.Add(syncActivityPlanYearModel)
        Return Await UpdateActivityPlanYearListToSyncAsync(RecordInSync, ModelList, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table: it looks the key up, then runs an UPDATE if a row
    ''' is found or an INSERT if not. The three commands are built once and reused, with their
    ''' parameters cleared for each model. RecordInSync decides which timestamp marks the row as
    ''' synced or locally modified.
    ''' </summary>
    Public Async Function UpdateActivityPlanYearListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityPlanYearModels As List(Of syncActivityPlanYearModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateContext.Success Then Return ValidateContext.ToServerReplyContext

        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"

        'First check to see if record is already in table
        'if record is in the table then update it
        'if record was not in the table then insert it

        Dim checkCommand As New SqliteCommand("Select [ActivityPlanYear] from " & TableName & " where ActivityPlanYear = @ActivityPlanYear", LocalDatabase.LocalDatabaseConnection)
        checkCommand.CommandType = CommandType.Text
        ' The UPDATE rewrites every business column and both timestamps but leaves RecordDeleted
        ' as stored, so a soft-deleted row stays flagged after an update.
        Dim updateCommand As New SqliteCommand("Update " & TableName & " Set [ActivityPlanYear] = @ActivityPlanYear,[ActivityPlan] = @ActivityPlan,[AcademicYear] = @AcademicYear,[ActivityRate] = @ActivityRate,[Frequency] = @Frequency,[Discount] = @Discount,[OrderNo] = @OrderNo,[Status] = @Status,[ConfirmedDate] = @ConfirmedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityPlanYear]= @ActivityPlanYear", LocalDatabase.LocalDatabaseConnection)
        updateCommand.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted = 0, which makes them visible to the lookups.
        Dim insertCommand As New SqliteCommand("Insert into " & TableName & "([ActivityPlanYear],[ActivityPlan],[AcademicYear],[ActivityRate],[Frequency],[Discount],[OrderNo],[Status],[ConfirmedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityPlanYear,@ActivityPlan,@AcademicYear,@ActivityRate,@Frequency,@Discount,@OrderNo,@Status,@ConfirmedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertCommand.CommandType = CommandType.Text
        ' Starts in its default state; only the catch blocks below set Success to False.
        Dim ReturnContext As New ServerReplyContext
        Try
            For Each model In syncActivityPlanYearModels
                Dim recordExists As Boolean = False
                ' On a database flagged as new, the existence check is skipped and every model
                ' goes straight to INSERT.
                If LocalDatabase.IsNewDatabase Then
                    recordExists = False
                Else
                    'check for record
                    checkCommand.Parameters.Clear()
                    ' The key is bound as text to match the column, which stores Guids as strings.
                    checkCommand.Parameters.AddWithValue("@ActivityPlanYear", model.ActivityPlanYear.ToString)

                    Try
                        ' Any row returned means the key is already present.
                        Dim reader As SqliteDataReader = Await checkCommand.ExecuteReaderAsync
                        Using reader
                            While reader.Read
                                recordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed check returns at once; the Finally below still disposes all
                        ' three commands.
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(checkCommand)
                        Return ReturnContext
                    End Try
                End If

                'the record exists so update the data
                If recordExists Then
                    updateCommand.Parameters.Clear()
                    'build the update parameters
                    updateCommand.Parameters.AddWithValue("@ActivityPlanYear", model.ActivityPlanYear.ToString)
                    ' The update and insert branches bind the same parameter set and differ only
                    ' in the SQL they run.
                    updateCommand.Parameters.AddWithValue("@ActivityPlan", model.ActivityPlan.ToString)
                    updateCommand.Parameters.AddWithValue("@AcademicYear", model.AcademicYear.ToString)
                    ' SetSQLiteNullable turns an empty ActivityRate into a database NULL rather
                    ' than a Guid string.
                    updateCommand.Parameters.AddWithValue("@ActivityRate", SetSQLiteNullable(model.ActivityRate, "Guid"))
                    updateCommand.Parameters.AddWithValue("@Frequency", model.Frequency)
                    updateCommand.Parameters.AddWithValue("@Discount", model.Discount)
                    updateCommand.Parameters.AddWithValue("@OrderNo", model.OrderNo)
                    updateCommand.Parameters.AddWithValue("@Status", model.Status)
                    updateCommand.Parameters.AddWithValue("@ConfirmedDate", SetSQLiteNullable(model.ConfirmedDate, "DateTime"))
                    ' Synced rows get ModifiedDateTime NULL and LastSyncDateTime set to now. Local
                    ' edits get ModifiedDateTime set to now and keep the model's own
                    ' LastSyncDateTime. Times are stored to the minute, so 14:05:59 is written as
                    ' "14:05".
                    If RecordInSync = True Then
                        updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                    End If
                    ' An update failure records the error and command text in ReturnContext.
                    Try
                        Await updateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCommand)
                    End Try
                Else
                    ' record does not exist so insert it
                    'set parameters for the insert
                    insertCommand.Parameters.Clear()
                    ' Same bindings as the update branch, including the ToString conversions of
                    ' the Guid columns.
                    insertCommand.Parameters.AddWithValue("@ActivityPlanYear", model.ActivityPlanYear.ToString)
                    insertCommand.Parameters.AddWithValue("@ActivityPlan", model.ActivityPlan.ToString)
                    insertCommand.Parameters.AddWithValue("@AcademicYear", model.AcademicYear.ToString)
                    insertCommand.Parameters.AddWithValue("@ActivityRate", SetSQLiteNullable(model.ActivityRate, "Guid"))
                    insertCommand.Parameters.AddWithValue("@Frequency", model.Frequency)
                    insertCommand.Parameters.AddWithValue("@Discount", model.Discount)
                    insertCommand.Parameters.AddWithValue("@OrderNo", model.OrderNo)
                    insertCommand.Parameters.AddWithValue("@Status", model.Status)
                    insertCommand.Parameters.AddWithValue("@ConfirmedDate", SetSQLiteNullable(model.ConfirmedDate, "DateTime"))
                    ' Same timestamp rule as for updates: RecordInSync chooses between clearing
                    ' ModifiedDateTime and stamping it.
                    If RecordInSync = True Then
                        insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                    End If
                    Try
                        Await insertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertCommand)
                        ' An insert failure stops processing the remaining models; rows already
                        ' written stay in the table.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command handlers and attaches the connection string
            ' as diagnostic detail.
            ReturnContext.Success = False
            ReturnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReturnContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early return after a failed check.
            checkCommand.Dispose()
            updateCommand.Dispose()
            insertCommand.Dispose()
        End Try

        Return ReturnContext
    End Function


    ''' <summary>
    ''' Removes one row by key. With RecordInSync it deletes the row outright; otherwise it only
    ''' sets RecordDeleted = 1, so the row stays in the table but drops out of every lookup.
    ''' </summary>
    Public Async Function DeleteActivityPlanYearToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityPlanYear As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateContext.Success Then Return ValidateContext.ToServerReplyContext

        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim ReturnContext As New ServerReplyContext
        ' Hard delete; deleting a key that is not present affects no rows and still reports
        ' success.
        If RecordInSync Then
            Dim command As New SqliteCommand("Delete from " & TableName & " where [ActivityPlanYear] = @ActivityPlanYear", LocalDatabase.LocalDatabaseConnection)
            Using command
                command.CommandType = CommandType.Text
                Try
                    command.Parameters.AddWithValue("@ActivityPlanYear", ActivityPlanYear.ToString)
                    Await command.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                End Try
            End Using
        Else
            ' Soft delete; the row is hidden from the lookups, which all filter on RecordDeleted =
            ' 0.
            Dim command As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityPlanYear] = @ActivityPlanYear", LocalDatabase.LocalDatabaseConnection)
            Using command
                command.CommandType = CommandType.Text
                Try
                    command.Parameters.AddWithValue("@ActivityPlanYear", ActivityPlanYear.ToString)
                    Await command.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                End Try
            End Using
        End If

        Return ReturnContext
    End Function


    ''' <summary>
    ''' Bulk form of the delete, applied to every key in the list in a single statement.
    ''' </summary>
    Public Async Function DeleteActivityPlanYearListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityPlanYearGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateContext.Success Then Return ValidateContext.ToServerReplyContext

        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"

        ' Builds a quoted, comma-separated list for the IN clause; two keys give 'guid1','guid2'
        ' in their hyphenated text form.
        Dim GuidList As String = ""
        For Each syncGuid In syncActivityPlanYearGuids
            If GuidList <> "" Then GuidList = GuidList & ","
            GuidList = GuidList & "'" & syncGuid.ToString & "'"
        Next

        Dim ReturnContext As New ServerReplyContext

        If RecordInSync Then
            ' Hard-deletes every listed key in one statement; keys that are not present are
            ' ignored.
            Dim command As New SqliteCommand("Delete from " & TableName & " where [ActivityPlanYear] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Using command
                command.CommandType = CommandType.Text
                Try
                    Await command.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                End Try
            End Using
        Else
            ' Soft-deletes every listed key in one statement.
            Dim command As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityPlanYear] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Using command
                command.CommandType = CommandType.Text
                Try
                    Await command.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                End Try
            End Using
        End If

        Return ReturnContext
    End Function

#End Region
#End Region

#Region "ActivityPlanYearLookup Functions"
    ''' <summary>
    ''' Returns all rows that are not soft-deleted, optionally narrowed by Predicate, which is SQL
    ''' text placed straight into the WHERE clause. An empty Predicate means no extra filter.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanYearModel))
        Dim LookupList As New ServerLKModelListReplyContext(Of LKActivityPlanYearModel)
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"

        If ValidateContext.Success Then
            Dim sqlCommand As String = ""
            ' The sort order comes from the base class; when it is empty, rows are ordered by
            ' ActivityPlan.
            Dim orderBy As String = GetLookupListSortOrder()

            If orderBy = "" Then
                orderBy = "order by " & TableName & ".ActivityPlan"
            End If

            sqlCommand = LookupSQL(UseMasterDatabase)
            ' Without a predicate, the query is "Select * from tblActivityPlanYear where
            ' tblActivityPlanYear.RecordDeleted = 0 order by tblActivityPlanYear.ActivityPlan".
            If Predicate = "" Then
                sqlCommand = sqlCommand & " where " & TableName & ".RecordDeleted = 0 " & orderBy
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter; "Status='A' or Status='B'" becomes "where (Status='A' or
                ' Status='B') and ...RecordDeleted = 0".
                sqlCommand = sqlCommand & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & orderBy
            End If

            Dim command As New SqliteCommand(sqlCommand, LocalDatabase.LocalDatabaseConnection)
            Using command
                Try
                    command.CommandType = CommandType.Text
                    Dim reader As SqliteDataReader = Await command.ExecuteReaderAsync
                    Using reader
                        While reader.Read
                            ' Each row is mapped through the shared ReadLookup, so every lookup
                            ' returns the same field set.
                            LookupList.ModelList.Add(ReadLookup(reader))
                        End While
                    End Using

                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                    Return LookupList
                End Try
            End Using
        Else
            ' When validation fails, no query runs and the validation error is returned.
            LookupList.Success = False
            LookupList.ErrorContext = ValidateContext.ErrorContext
            Return LookupList
        End If

    End Function

    ''' <summary>
    ''' Fetches a single row that is not soft-deleted, by primary key.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKActivityPlanYearModel))
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateContext.Success Then Return New ServerLKModelReplyContext(Of LKActivityPlanYearModel) With {.Success = False, .ErrorContext = ValidateContext.ErrorContext}

        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim LookupItem As New ServerLKModelReplyContext(Of LKActivityPlanYearModel)

        ' The key is formatted as Guid text to match how rows are stored; no ORDER BY is needed
        ' for a single key.
        Dim command As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ActivityPlanYear = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

        Using command
            Try
                command.CommandType = CommandType.Text
                Dim reader As SqliteDataReader = Await command.ExecuteReaderAsync
                Using reader
                    ' Because ActivityPlanYear is the primary key, at most one row matches. If
                    ' none does, Model is left as it was when the reply was built, while the reply
                    ' still returns through the success path.
                    While reader.Read
                        LookupItem.Model = ReadLookup(reader)
                    End While
                End Using

                Return LookupItem

            Catch ex As Exception
                LookupItem.Success = False
                LookupItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                LookupItem.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                Return LookupItem
            End Try
        End Using

    End Function


    ''' <summary>
    ''' Rows for one academic year, excluding soft-deleted ones. This returns
    ''' ServerModelListReplyContext rather than the LK list type that ActivityPlanYearLookupAsync
    ''' returns.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanYearModel))
        Dim LookupList As New ServerModelListReplyContext(Of LKActivityPlanYearModel)
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"

        If ValidateContext.Success Then
            Dim sqlCommand As String = ""
            Dim orderBy As String = GetLookupListSortOrder()

            If orderBy = "" Then
                orderBy = "order by " & TableName & ".ActivityPlan"
            End If

            sqlCommand = LookupSQL(UseMasterDatabase)
            ' {0} stays in the SQL as a placeholder. String.Format fills it with the Guid's
            ' default hyphenated text, which is the same form Guid.ToString wrote when the row was
            ' stored, so the text comparison matches.
            sqlCommand = sqlCommand & " where " & TableName & ".AcademicYear = '{0}' and " & TableName & ".RecordDeleted=0 " & orderBy
            Dim command As New SqliteCommand(String.Format(sqlCommand, AcademicYear), LocalDatabase.LocalDatabaseConnection)
            Using command
                Try
                    command.CommandType = CommandType.Text
                    Dim reader As SqliteDataReader = Await command.ExecuteReaderAsync
                    Using reader
                        While reader.Read
                            LookupList.ModelList.Add(ReadLookup(reader))
                        End While
                    End Using

                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                    Return LookupList
                End Try
            End Using
        Else
            LookupList.Success = False
            LookupList.ErrorContext = ValidateContext.ErrorContext
            Return LookupList
        End If

    End Function

    ''' <summary>
    ''' Rows for one activity plan, excluding soft-deleted ones, with the same sort fallback and
    ''' error handling as the other lookups.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupByActivityPlanAsync(ByVal ActivityPlan As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanYearModel))
        Dim LookupList As New ServerModelListReplyContext(Of LKActivityPlanYearModel)
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"

        If ValidateContext.Success Then
            Dim sqlCommand As String = ""
            Dim orderBy As String = GetLookupListSortOrder()

            If orderBy = "" Then
                orderBy = "order by " & TableName & ".ActivityPlan"
            End If

            sqlCommand = LookupSQL(UseMasterDatabase)
            sqlCommand = sqlCommand & " where " & TableName & ".ActivityPlan = '{0}' and " & TableName & ".RecordDeleted=0 " & orderBy
            Dim command As New SqliteCommand(String.Format(sqlCommand, ActivityPlan), LocalDatabase.LocalDatabaseConnection)
            Using command
                Try
                    command.CommandType = CommandType.Text
                    Dim reader As SqliteDataReader = Await command.ExecuteReaderAsync
                    Using reader
                        While reader.Read
                            LookupList.ModelList.Add(ReadLookup(reader))
                        End While
                    End Using

                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                    Return LookupList
                End Try
            End Using
        Else
            LookupList.Success = False
            LookupList.ErrorContext = ValidateContext.ErrorContext
            Return LookupList
        End If

    End Function

    ''' <summary>
    ''' Rows for one activity rate. Rows whose ActivityRate is NULL never match.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupByActivityRateAsync(ByVal ActivityRate As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanYearModel))
        Dim LookupList As New ServerModelListReplyContext(Of LKActivityPlanYearModel)
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"

        If ValidateContext.Success Then
            Dim sqlCommand As String = ""
            Dim orderBy As String = GetLookupListSortOrder()

            If orderBy = "" Then
                orderBy = "order by " & TableName & ".ActivityPlan"
            End If

            sqlCommand = LookupSQL(UseMasterDatabase)
            sqlCommand = sqlCommand & " where " & TableName & ".ActivityRate = '{0}' and " & TableName & ".RecordDeleted=0 " & orderBy
            Dim command As New SqliteCommand(String.Format(sqlCommand, ActivityRate), LocalDatabase.LocalDatabaseConnection)
            Using command
                Try
                    command.CommandType = CommandType.Text
                    Dim reader As SqliteDataReader = Await command.ExecuteReaderAsync
                    Using reader
                        While reader.Read
                            LookupList.ModelList.Add(ReadLookup(reader))
                        End While
                    End Using

                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                    Return LookupList
                End Try
            End Using
        Else
            LookupList.Success = False
            LookupList.ErrorContext = ValidateContext.ErrorContext
            Return LookupList
        End If

    End Function

    ''' <summary>
    ''' Rows matching both an activity plan and a row key. Since ActivityPlanYear is the primary
    ''' key, this yields at most one row, and only when that row belongs to the given plan.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupByActivityPlanActivityPlanYearAsync(ByVal ActivityPlan As Guid, ByVal ActivityPlanYear As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanYearModel))
        Dim LookupList As New ServerModelListReplyContext(Of LKActivityPlanYearModel)
        Dim ValidateContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then TableName = TableName & "Master"

        If ValidateContext.Success Then
            Dim sqlCommand As String = ""
            Dim orderBy As String = GetLookupListSortOrder()

            If orderBy = "" Then
                orderBy = "order by " & TableName & ".ActivityPlan"
            End If

            sqlCommand = LookupSQL(UseMasterDatabase)
            ' The column names are not qualified with the table name here; the composite index
            ' created in ValidateLocalTable covers this pair.
            sqlCommand = sqlCommand & " where (ActivityPlan = '{0}'and ActivityPlanYear = '{1}') and " & TableName & ".RecordDeleted=0 " & orderBy
            Dim command As New SqliteCommand(String.Format(sqlCommand, ActivityPlan, ActivityPlanYear), LocalDatabase.LocalDatabaseConnection)
            Using command
                Try
                    command.CommandType = CommandType.Text
                    Dim reader As SqliteDataReader = Await command.ExecuteReaderAsync
                    Using reader
                        While reader.Read
                            LookupList.ModelList.Add(ReadLookup(reader))
                        End While
                    End Using

                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                    Return LookupList
                End Try
            End Using
        Else
            LookupList.Success = False
            LookupList.ErrorContext = ValidateContext.ErrorContext
            Return LookupList
        End If

    End Function

#End Region
End Class
