' Keeps a local SQLite table of activity plan years in step with a remote API and answers lookups
' from it. Calls that fetch or save full models go to the server through the base class's generic
' GetModelListAsync, GetModelAsync, UpdateModelAsync, UpdateModelListAsync and GetToSyncAsync
' helpers, with a route name and a query string. The local side checks that the table exists at
' schema version 3, upserts or deletes rows during sync, and reads rows back through LookupSQL and
' ReadLookup. Every local method picks between "tblActivityPlanYear" and
' "tblActivityPlanYearMaster" from UseMasterDatabase, so that flag must be set before any call and
' must match between the sync writes and the later lookups. Lookups and GetCurrentActivityPlanYear
' skip rows whose RecordDeleted flag is 1, which is how the soft delete in the delete methods
' hides rows until a hard delete removes them.
Imports Tortenix.Xperios.Core
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models

Public Class ActivityPlanYearProxy
Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base
    ''' constructor sets, so callers must set them before calling any table-dependent method.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the Boolean-only overload below
    ''' defaults it to False, so the overload chosen changes which API service is used when the
    ''' argument is left out.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        ' The properties are set after MyBase.New so that these values override any defaults the
        ' base constructor assigns.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Does not set APIKey, so any key comes from the base class's own default.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub


    ''' <summary>
    ''' Makes sure the local table exists at the expected schema version and rebuilds it if not.
    ''' ReplyObject stays True when the table was already current and becomes False when it was
    ''' dropped or created in this call. Example: with UseMasterDatabase set and a stored version of
    ''' 2, "tblActivityPlanYearMaster" is dropped, the create statements run, and the reply carries
    ''' False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim vStart As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        Dim vTableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then vTableName += "Master"

        Using vDB As New DatabaseConnection
            ' The schema version this code expects. A stored version number that differs from this
            ' triggers a drop and rebuild, so it has to change together with the SQL from
            ' ActivityPlanYearModel.GetCreateSQLite.
            Dim vVersion As Integer = 3
            Dim vVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(vTableName, vDB.Connection)
            If Not vVersionNo.Success Then
                ' Carries the version lookup's failure over into the Boolean reply, so the caller
                ' sees that error rather than a generic one.
                vStart = vVersionNo.AsServerObjectReplyContext(False)
                Return vStart
            End If


            Dim vExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(vTableName, vDB.Connection)
            ' Both reply types are ServerObjectReplyContext(Of Boolean), so a failed existence
            ' check is handed back unchanged, error included.
            If Not vExists.Success Then Return vExists

            ' Rebuilds either when the stored version differs or when the table is missing. A
            ' missing table with a matching version number still gets created.
            If vVersionNo.ReplyObject <> vVersion OrElse Not vExists.ReplyObject Then
                ' The table is dropped only when it exists, so a plain "Drop table" cannot fail on
                ' a missing table.
                If vExists.ReplyObject Then
                    Dim vDelete As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & vTableName & "", vDB.Connection)
                    If Not vDelete.Success Then
                        vStart.Success = False
                        vStart.ErrorContext = vDelete.ErrorContext
                        Return vStart
                    End If
                End If

                ' The model supplies a list of statements, for example a create table followed by
                ' indexes. They run one at a time, and the first failure stops the rest.
                Dim vSQL As List(Of String) = ActivityPlanYearModel.GetCreateSQLite(UseMasterDatabase)

                For Each vText As String In vSQL
                    Dim vCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(vText, vDB.Connection)
                    If Not vCreate.Success Then
                        vStart.Success = False
                        vStart.ErrorContext = vCreate.ErrorContext
                        Return vStart
                    End If
                Next
                ' Signals that the table was created or rebuilt in this call.
                vStart.ReplyObject = False

            End If

        End Using

        Return vStart
    End Function


    ''' <summary>
    ''' Maps one reader row to a lookup model by column name, so the columns selected by LookupSQL
    ''' must include every name read here. The required keys go through Guid.Parse, which throws on
    ''' a null or malformed value. The optional Guid and date columns go through ReadSQLiteNullable
    ''' with a type tag, matching SetSQLiteNullable used on the write side. It is Shared and touches
    ''' no instance state, so it can read rows for either table.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKActivityPlanYearModel
        Dim vModel As New LKActivityPlanYearModel
        ' The keys are stored as text and parsed back here. The write side stores them with
        ' Guid.ToString, which is the format Guid.Parse accepts.
        vModel.ActivityPlanYear = Guid.Parse(sdr("ActivityPlanYear"))
        vModel.ActivityPlan = Guid.Parse(sdr("ActivityPlan"))
        vModel.AcademicYear = Guid.Parse(sdr("AcademicYear"))
        vModel.ActivityRate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid")
        vModel.Frequency = sdr("Frequency")
        vModel.Discount = sdr("Discount")
        vModel.DiscountType = sdr("DiscountType")
        vModel.Status = sdr("Status")
        vModel.ConfirmedDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ConfirmedDate"), "DateTime")
        vModel.Quantity = sdr("Quantity")
        vModel.Term1StartDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("Term1StartDate"), "DateTime")
        vModel.Term2StartDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("Term2StartDate"), "DateTime")
        vModel.Term3StartDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("Term3StartDate"), "DateTime")
        vModel.Term4StartDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("Term4StartDate"), "DateTime")
        vModel.Term5StartDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("Term5StartDate"), "DateTime")
        vModel.Term6StartDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("Term6StartDate"), "DateTime")
        vModel.Term1Sessions = sdr("Term1Sessions")
        vModel.Term2Sessions = sdr("Term2Sessions")
        vModel.Term3Sessions = sdr("Term3Sessions")
        vModel.Term4Sessions = sdr("Term4Sessions")
        vModel.Term5Sessions = sdr("Term5Sessions")
        vModel.Term6Sessions = sdr("Term6Sessions")
        vModel.Term1Cost = sdr("Term1Cost")
        vModel.Term2Cost = sdr("Term2Cost")
        vModel.Term3Cost = sdr("Term3Cost")
        vModel.Term4Cost = sdr("Term4Cost")
        vModel.Term5Cost = sdr("Term5Cost")
        vModel.Term6Cost = sdr("Term6Cost")
        vModel.Term1Invoiced = sdr("Term1Invoiced")
        vModel.Term2Invoiced = sdr("Term2Invoiced")
        vModel.Term3Invoiced = sdr("Term3Invoiced")
        vModel.Term4Invoiced = sdr("Term4Invoiced")
        vModel.Term5Invoiced = sdr("Term5Invoiced")
        vModel.Term6Invoiced = sdr("Term6Invoiced")
        vModel.Virtual = sdr("Virtual")
        vModel.SchoolYear = sdr("SchoolYear")
        vModel.NoOfPupils = sdr("NoOfPupils")
        Return vModel
    End Function

    ''' <summary>
    ''' Returns a bare select over the current table with no where clause.
    ''' ActivityPlanYearLookupAsync appends the filter and the order, so anything added here must
    ''' leave room for a trailing " where ...".
    ''' </summary>
    Public Function LookupSQL() As String
        Dim vTableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then vTableName += "Master"

        Return "Select * from " & vTableName & ""
    End Function

    ''' <summary>
    ''' Asks the server for the diary information of the year before the given plan year. The Guid
    ''' is formatted into the query string in its default hyphenated form.
    ''' </summary>
    Public Async Function GetPrevYearDiaryInfoAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYear_GetPrevYearDiaryInfoModel))
        Dim vArg As String = String.Format("ActivityPlanYear={0}", ActivityPlanYear)

        ' ConfigureAwait(False) lets the continuation run on any thread, so callers must not rely
        ' on returning to a UI context after this await.
        Dim vReply As ServerModelListReplyContext(Of ActivityPlanYear_GetPrevYearDiaryInfoModel) = Await GetModelListAsync(Of ActivityPlanYear_GetPrevYearDiaryInfoModel)("ActivityPlanYear/GetPrevYearDiaryInfo", vArg).ConfigureAwait(False)

        Return vReply

    End Function


    ''' <summary>
    ''' Both ids go into one query string joined by "&amp;". The server route filters on the pair.
    ''' </summary>
    Public Async Function GetActivityPlanYearModelListByActivityPlanAcademicYearAsync(ActivityPlan As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
        Dim vArg As String = String.Format("ActivityPlan={0}&AcademicYear={1}", ActivityPlan, AcademicYear)

        Dim vReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await GetModelListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearModelListByActivityPlanAcademicYear", vArg).ConfigureAwait(False)

        Return vReply

    End Function


    ''' <summary>
    ''' Sends one model to the server for saving. AcceptAllChanges runs only after a successful
    ''' reply, so a failed save leaves the model's change tracking as it was and the same model can
    ''' be sent again.
    ''' </summary>
    Public Async Function UpdateActivityPlanYearModelAsync(ActivityPlanYearModel As ActivityPlanYearModel) As Task(Of ServerReplyContext)

        Dim vUpdate As ServerReplyContext = Await UpdateModelAsync(Of ActivityPlanYearModel)("ActivityPlanYear", ActivityPlanYearModel).ConfigureAwait(False)
        If vUpdate.Success Then
            ActivityPlanYearModel.AcceptAllChanges()
        End If
        Return vUpdate

    End Function


    ''' <summary>
    ''' Sends only the changed models in a single server call and then clears their change state. An
    ''' empty input list returns a new reply without contacting the server. A non-empty list with no
    ''' changed models still makes the call, with an empty send list.
    ''' </summary>
    Public Async Function UpdateActivityPlanYearModelListAsync(ActivityPlanYearModels As List(Of ActivityPlanYearModel)) As Task(Of ServerReplyContext)

        If ActivityPlanYearModels.Count > 0 Then
            'Only update added, modified or deleted models
            Dim vPredicate As Func(Of ActivityPlanYearModel, Boolean) = Function(m) m.IsAddedOrModified Or m.IsDeleted
            ' Materialised with ToList so that the list sent and the list whose changes are
            ' accepted afterwards are the same snapshot. Models outside the predicate are neither
            ' sent nor touched.
            Dim vSendList As List(Of ActivityPlanYearModel) = ActivityPlanYearModels.Where(vPredicate).ToList

            Dim vUpdate As ServerReplyContext = Await UpdateModelListAsync(Of ActivityPlanYearModel)("ActivityPlanYear", vSendList).ConfigureAwait(False)
            If vUpdate.Success Then
                ' Only the models that were sent have their changes accepted. Unchanged models in
                ' the input list are left alone.
                For Each vModel As ActivityPlanYearModel In vSendList
                    vModel.AcceptAllChanges()
                Next
            End If
            Return vUpdate
        Else
            Return New ServerReplyContext
        End If

    End Function


    ''' <summary>
    ''' Fetches one page of records changed since LastSyncDateTime, bounded by Offset and Take and
    ''' scoped by customer, owner and split mode. All filtering is done by the base helper and the
    ''' server.
    ''' </summary>
    Public Async Function GetActivityPlanYearToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivityPlanYearModel))

        Dim vReply As ServerLKModelListReplyContext(Of ActivityPlanYearModel) = Await GetToSyncAsync(Of ActivityPlanYearModel)("ActivityPlanYear", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

        Return vReply

    End Function


    ''' <summary>
    ''' Wraps the single model in a one-item list, so it follows the same
    ''' check-then-update-or-insert path and the same transaction rules as the list version.
    ''' </summary>
    Public Async Function UpdateActivityPlanYearToSyncAsync(RecordInSync As Boolean, ActivityPlanYearModel As ActivityPlanYearModel) As Task(Of ServerReplyContext)

        Return Await UpdateActivityPlanYearListToSyncAsync(RecordInSync, New List(Of ActivityPlanYearModel) From {ActivityPlanYearModel})

    End Function


    ''' <summary>
    ''' Upserts the given models into the local table inside one SQLite transaction. For each model
    ''' it checks whether the key exists, then runs either the update or the insert. Any failure
    ''' returns before the commit. RecordInSync decides the timestamps: True clears ModifiedDateTime
    ''' and stamps LastSyncDateTime with local now, while False stamps ModifiedDateTime with local
    ''' now and keeps the model's own LastSyncDateTime. Both are written as text in the pattern
    ''' year-month-day hour:minute:second.millisecond on a 24-hour clock.
    ''' </summary>
    Public Async Function UpdateActivityPlanYearListToSyncAsync(RecordInSync As Boolean, ActivityPlanYearModels As List(Of ActivityPlanYearModel)) As Task(Of ServerReplyContext)

        Dim vResponse As New ServerReplyContext
        Dim vTableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then vTableName += "Master"


        Using vDB As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, passing True asks for a deferred transaction, so locks are
            ' taken at the first read or write rather than at once. All commands below are bound
            ' to this transaction.
            Using vTrans As SqliteTransaction = vDB.Connection.BeginTransaction(True)

                Dim vCheckCommand As SqliteCommand
                Dim vChange As Boolean
                Dim vUpdateCommand As SqliteCommand
                Dim vInsertCommand As SqliteCommand

                ' The three commands are built once and reused for every model. Each pass clears
                ' and rebinds their parameters, so values from the previous model never carry
                ' over.
                vCheckCommand = New SqliteCommand("Select [ActivityPlanYear] from " & vTableName & " where ActivityPlanYear = @ActivityPlanYear", vDB.Connection, vTrans)
                vCheckCommand.CommandType = CommandType.Text

                ' The key column appears both in the Set list and in the Where clause, bound to
                ' the same parameter, so the key itself never changes. RecordDeleted is not in the
                ' Set list, so updating a row that was soft-deleted leaves it flagged as deleted.
                vUpdateCommand = New SqliteCommand("Update " & vTableName & " Set " &
                                            "[ActivityPlanYear] = @ActivityPlanYear," &
                                            "[ActivityPlan] = @ActivityPlan," &
                                            "[AcademicYear] = @AcademicYear," &
                                            "[ActivityRate] = @ActivityRate," &
                                            "[Frequency] = @Frequency," &
                                            "[Discount] = @Discount," &
                                            "[DiscountType] = @DiscountType," &
                                            "[Status] = @Status," &
                                            "[ConfirmedDate] = @ConfirmedDate," &
                                            "[Quantity] = @Quantity," &
                                            "[Term1StartDate] = @Term1StartDate," &
                                            "[Term2StartDate] = @Term2StartDate," &
                                            "[Term3StartDate] = @Term3StartDate," &
                                            "[Term4StartDate] = @Term4StartDate," &
                                            "[Term5StartDate] = @Term5StartDate," &
                                            "[Term6StartDate] = @Term6StartDate," &
                                            "[Term1Sessions] = @Term1Sessions," &
                                            "[Term2Sessions] = @Term2Sessions," &
                                            "[Term3Sessions] = @Term3Sessions," &
                                            "[Term4Sessions] = @Term4Sessions," &
                                            "[Term5Sessions] = @Term5Sessions," &
                                            "[Term6Sessions] = @Term6Sessions," &
                                            "[Term1Cost] = @Term1Cost," &
                                            "[Term2Cost] = @Term2Cost," &
                                            "[Term3Cost] = @Term3Cost," &
                                            "[Term4Cost] = @Term4Cost," &
                                            "[Term5Cost] = @Term5Cost," &
                                            "[Term6Cost] = @Term6Cost," &
                                            "[Term1Invoiced] = @Term1Invoiced," &
                                            "[Term2Invoiced] = @Term2Invoiced," &
                                            "[Term3Invoiced] = @Term3Invoiced," &
                                            "[Term4Invoiced] = @Term4Invoiced," &
                                            "[Term5Invoiced] = @Term5Invoiced," &
                                            "[Term6Invoiced] = @Term6Invoiced," &
                                            "[Virtual] = @Virtual," &
                                            "[SchoolYear] = @SchoolYear," &
                                            "[NoOfPupils] = @NoOfPupils," &
                                            "[ModifiedDateTime] = @ModifiedDateTime, " &
                                            "[LastSyncDateTime] = @LastSyncDateTime " &
                                            "Where  [ActivityPlanYear]= @ActivityPlanYear", vDB.Connection, vTrans)
                vUpdateCommand.CommandType = CommandType.Text


                ' The final value is the literal 0 for RecordDeleted, so every newly inserted row
                ' starts visible to the lookups. The column order here must match the values order
                ' below one for one.
                vInsertCommand = New SqliteCommand("Insert into " & vTableName & "(" &
                                                "[ActivityPlanYear]," &
                                                "[ActivityPlan]," &
                                                "[AcademicYear]," &
                                                "[ActivityRate]," &
                                                "[Frequency]," &
                                                "[Discount]," &
                                                "[DiscountType]," &
                                                "[Status]," &
                                                "[ConfirmedDate]," &
                                                "[Quantity]," &
                                                "[Term1StartDate]," &
                                                "[Term2StartDate]," &
                                                "[Term3StartDate]," &
                                                "[Term4StartDate]," &
                                                "[Term5StartDate]," &
                                                "[Term6StartDate]," &
                                                "[Term1Sessions]," &
                                                "[Term2Sessions]," &
                                                "[Term3Sessions]," &
                                                "[Term4Sessions]," &
                                                "[Term5Sessions]," &
                                                "[Term6Sessions]," &
                                                "[Term1Cost]," &
                                                "[Term2Cost]," &
                                                "[Term3Cost]," &
                                                "[Term4Cost]," &
                                                "[Term5Cost]," &
                                                "[Term6Cost]," &
                                                "[Term1Invoiced]," &
                                                "[Term2Invoiced]," &
                                                "[Term3Invoiced]," &
                                                "[Term4Invoiced]," &
                                                "[Term5Invoiced]," &
                                                "[Term6Invoiced]," &
                                                "[Virtual]," &
                                                "[SchoolYear]," &
                                                "[NoOfPupils]," &
                                                "[ModifiedDateTime]," &
                                                "[LastSyncDateTime]," &
                                                "[RecordDeleted]" &
                                                ") values (" &
                                                "@ActivityPlanYear," & _
                                                "@ActivityPlan," & _
                                                "@AcademicYear," & _
                                                "@ActivityRate," & _
                                                "@Frequency," & _
                                                "@Discount," & _
                                                "@DiscountType," & _
                                                "@Status," & _
                                                "@ConfirmedDate," & _
                                                "@Quantity," & _
                                                "@Term1StartDate," & _
                                                "@Term2StartDate," & _
                                                "@Term3StartDate," & _
                                                "@Term4StartDate," & _
                                                "@Term5StartDate," & _
                                                "@Term6StartDate," & _
                                                "@Term1Sessions," & _
                                                "@Term2Sessions," & _
                                                "@Term3Sessions," & _
                                                "@Term4Sessions," & _
                                                "@Term5Sessions," & _
                                                "@Term6Sessions," & _
                                                "@Term1Cost," & _
                                                "@Term2Cost," & _
                                                "@Term3Cost," & _
                                                "@Term4Cost," & _
                                                "@Term5Cost," & _
                                                "@Term6Cost," & _
                                                "@Term1Invoiced," & _
                                                "@Term2Invoiced," & _
                                                "@Term3Invoiced," & _
                                                "@Term4Invoiced," & _
                                                "@Term5Invoiced," & _
                                                "@Term6Invoiced," & _
                                                "@Virtual," & _
                                                "@SchoolYear," & _
                                                "@NoOfPupils," & _
                                                "@ModifiedDateTime," & _
                                                "@LastSyncDateTime," & _
                                                "0" & _
                                                ")", vDB.Connection, vTrans)
                vInsertCommand.CommandType = CommandType.Text

                Try
                    For Each vModel As ActivityPlanYearModel In ActivityPlanYearModels
                        ' Reset for each model. Otherwise a hit on an earlier key would send a
                        ' later, new key down the update path, and the update would then match no
                        ' rows.
                        vChange = False

                        vCheckCommand.Parameters.Clear()
                        vCheckCommand.Parameters.AddWithValue("@ActivityPlanYear", vModel.ActivityPlanYear.ToString)

                        Try
                            ' Any returned row marks the key as present. The loop only drains the
                            ' reader, and because the reader is disposed before the update or
                            ' insert runs, the connection is free for them.
                            Using vSDR As SqliteDataReader = Await vCheckCommand.ExecuteReaderAsync
                                Do While vSDR.Read
                                    vChange = True
                                Loop
                            End Using

                        Catch ex As Exception
                            vResponse.Success = False
                            ' GetCurrentMethod is called inside an Async method, so the name it
                            ' reports may be that of the compiler-built state machine method
                            ' rather than this one.
                            vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            ' DocumentSQLiteCommand records the failing command's text and
                            ' parameters with the error, so the exact key that failed can be seen.
                            vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCheckCommand)
                            Return vResponse
                        End Try

                        If vChange Then

                            vUpdateCommand.Parameters.Clear()

                            Try
                                vUpdateCommand.Parameters.AddWithValue("@ActivityPlanYear", vModel.ActivityPlanYear.ToString)
                                vUpdateCommand.Parameters.AddWithValue("@ActivityPlan", vModel.ActivityPlan.ToString)
                                vUpdateCommand.Parameters.AddWithValue("@AcademicYear", vModel.AcademicYear.ToString)
                                ' SetSQLiteNullable turns an empty optional value into a database
                                ' null. ReadLookup reverses this with ReadSQLiteNullable using the
                                ' same "Guid" or "DateTime" tag.
                                vUpdateCommand.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(vModel.ActivityRate, "Guid"))
                                vUpdateCommand.Parameters.AddWithValue("@Frequency", vModel.Frequency)
                                vUpdateCommand.Parameters.AddWithValue("@Discount", vModel.Discount)
                                vUpdateCommand.Parameters.AddWithValue("@DiscountType", vModel.DiscountType)
                                vUpdateCommand.Parameters.AddWithValue("@Status", vModel.Status)
                                vUpdateCommand.Parameters.AddWithValue("@ConfirmedDate", CoreFunctions.SetSQLiteNullable(vModel.ConfirmedDate, "DateTime"))
                                vUpdateCommand.Parameters.AddWithValue("@Quantity", vModel.Quantity)
                                vUpdateCommand.Parameters.AddWithValue("@Term1StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term1StartDate, "DateTime"))
                                vUpdateCommand.Parameters.AddWithValue("@Term2StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term2StartDate, "DateTime"))
                                vUpdateCommand.Parameters.AddWithValue("@Term3StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term3StartDate, "DateTime"))
                                vUpdateCommand.Parameters.AddWithValue("@Term4StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term4StartDate, "DateTime"))
                                vUpdateCommand.Parameters.AddWithValue("@Term5StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term5StartDate, "DateTime"))
                                vUpdateCommand.Parameters.AddWithValue("@Term6StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term6StartDate, "DateTime"))
                                vUpdateCommand.Parameters.AddWithValue("@Term1Sessions", vModel.Term1Sessions)
                                vUpdateCommand.Parameters.AddWithValue("@Term2Sessions", vModel.Term2Sessions)
                                vUpdateCommand.Parameters.AddWithValue("@Term3Sessions", vModel.Term3Sessions)
                                vUpdateCommand.Parameters.AddWithValue("@Term4Sessions", vModel.Term4Sessions)
                                vUpdateCommand.Parameters.AddWithValue("@Term5Sessions", vModel.Term5Sessions)
                                vUpdateCommand.Parameters.AddWithValue("@Term6Sessions", vModel.Term6Sessions)
                                vUpdateCommand.Parameters.AddWithValue("@Term1Cost", vModel.Term1Cost)
                                vUpdateCommand.Parameters.AddWithValue("@Term2Cost", vModel.Term2Cost)
                                vUpdateCommand.Parameters.AddWithValue("@Term3Cost", vModel.Term3Cost)
                                vUpdateCommand.Parameters.AddWithValue("@Term4Cost", vModel.Term4Cost)
                                vUpdateCommand.Parameters.AddWithValue("@Term5Cost", vModel.Term5Cost)
                                vUpdateCommand.Parameters.AddWithValue("@Term6Cost", vModel.Term6Cost)
                                vUpdateCommand.Parameters.AddWithValue("@Term1Invoiced", vModel.Term1Invoiced)
                                vUpdateCommand.Parameters.AddWithValue("@Term2Invoiced", vModel.Term2Invoiced)
                                vUpdateCommand.Parameters.AddWithValue("@Term3Invoiced", vModel.Term3Invoiced)
                                vUpdateCommand.Parameters.AddWithValue("@Term4Invoiced", vModel.Term4Invoiced)
                                vUpdateCommand.Parameters.AddWithValue("@Term5Invoiced", vModel.Term5Invoiced)
                                vUpdateCommand.Parameters.AddWithValue("@Term6Invoiced", vModel.Term6Invoiced)
                                vUpdateCommand.Parameters.AddWithValue("@Virtual", vModel.Virtual)
                                vUpdateCommand.Parameters.AddWithValue("@SchoolYear", vModel.SchoolYear)
                                vUpdateCommand.Parameters.AddWithValue("@NoOfPupils", vModel.NoOfPupils)

                                ' True means the data came from the server and is now in step, so
                                ' there is no pending local change and the sync time is now. False
                                ' records a local edit, so ModifiedDateTime marks it for a later
                                ' upload while the last sync time is carried over from the model.
                                If RecordInSync Then
                                    vUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    vUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    vUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    vUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{vModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' The number of affected rows is not checked. The existence check
                                ' just above is what ensures that one row matches.
                                Await vUpdateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                vResponse.Success = False
                                vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                                vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vUpdateCommand)
                                Return vResponse
                            End Try

                        Else

                            Try
                                vInsertCommand.Parameters.Clear()
                                vInsertCommand.Parameters.AddWithValue("@ActivityPlanYear", vModel.ActivityPlanYear.ToString)
                                vInsertCommand.Parameters.AddWithValue("@ActivityPlan", vModel.ActivityPlan.ToString)
                                vInsertCommand.Parameters.AddWithValue("@AcademicYear", vModel.AcademicYear.ToString)
                                vInsertCommand.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(vModel.ActivityRate, "Guid"))
                                vInsertCommand.Parameters.AddWithValue("@Frequency", vModel.Frequency)
                                vInsertCommand.Parameters.AddWithValue("@Discount", vModel.Discount)
                                vInsertCommand.Parameters.AddWithValue("@DiscountType", vModel.DiscountType)
                                vInsertCommand.Parameters.AddWithValue("@Status", vModel.Status)
                                vInsertCommand.Parameters.AddWithValue("@ConfirmedDate", CoreFunctions.SetSQLiteNullable(vModel.ConfirmedDate, "DateTime"))
                                vInsertCommand.Parameters.AddWithValue("@Quantity", vModel.Quantity)
                                vInsertCommand.Parameters.AddWithValue("@Term1StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term1StartDate, "DateTime"))
                                vInsertCommand.Parameters.AddWithValue("@Term2StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term2StartDate, "DateTime"))
                                vInsertCommand.Parameters.AddWithValue("@Term3StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term3StartDate, "DateTime"))
                                vInsertCommand.Parameters.AddWithValue("@Term4StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term4StartDate, "DateTime"))
                                vInsertCommand.Parameters.AddWithValue("@Term5StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term5StartDate, "DateTime"))
                                vInsertCommand.Parameters.AddWithValue("@Term6StartDate", CoreFunctions.SetSQLiteNullable(vModel.Term6StartDate, "DateTime"))
                                vInsertCommand.Parameters.AddWithValue("@Term1Sessions", vModel.Term1Sessions)
                                vInsertCommand.Parameters.AddWithValue("@Term2Sessions", vModel.Term2Sessions)
                                vInsertCommand.Parameters.AddWithValue("@Term3Sessions", vModel.Term3Sessions)
                                vInsertCommand.Parameters.AddWithValue("@Term4Sessions", vModel.Term4Sessions)
                                vInsertCommand.Parameters.AddWithValue("@Term5Sessions", vModel.Term5Sessions)
                                vInsertCommand.Parameters.AddWithValue("@Term6Sessions", vModel.Term6Sessions)
                                vInsertCommand.Parameters.AddWithValue("@Term1Cost", vModel.Term1Cost)
                                vInsertCommand.Parameters.AddWithValue("@Term2Cost", vModel.Term2Cost)
                                vInsertCommand.Parameters.AddWithValue("@Term3Cost", vModel.Term3Cost)
                                vInsertCommand.Parameters.AddWithValue("@Term4Cost", vModel.Term4Cost)
                                vInsertCommand.Parameters.AddWithValue("@Term5Cost", vModel.Term5Cost)
                                vInsertCommand.Parameters.AddWithValue("@Term6Cost", vModel.Term6Cost)
                                vInsertCommand.Parameters.AddWithValue("@Term1Invoiced", vModel.Term1Invoiced)
                                vInsertCommand.Parameters.AddWithValue("@Term2Invoiced", vModel.Term2Invoiced)
                                vInsertCommand.Parameters.AddWithValue("@Term3Invoiced", vModel.Term3Invoiced)
                                vInsertCommand.Parameters.AddWithValue("@Term4Invoiced", vModel.Term4Invoiced)
                                vInsertCommand.Parameters.AddWithValue("@Term5Invoiced", vModel.Term5Invoiced)
                                vInsertCommand.Parameters.AddWithValue("@Term6Invoiced", vModel.Term6Invoiced)
                                vInsertCommand.Parameters.AddWithValue("@Virtual", vModel.Virtual)
                                vInsertCommand.Parameters.AddWithValue("@SchoolYear", vModel.SchoolYear)
                                vInsertCommand.Parameters.AddWithValue("@NoOfPupils", vModel.NoOfPupils)

                                If RecordInSync Then
                                    ' Same timestamp rule as the update branch, so an inserted row
                                    ' and an updated row carry the same sync state for the same
                                    ' RecordInSync value.
                                    vInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    vInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    vInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    vInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{vModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await vInsertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                vResponse.Success = False
                                vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                                vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vInsertCommand)
                                ' When an insert fails, the method returns from inside the Using
                                ' block, as the check and update failures do, so the transaction
                                ' is disposed without a commit and rows written earlier in the
                                ' same call are not kept.
                                Return vResponse
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as those raised
                    ' while iterating the list. The connection string is recorded instead of a
                    ' command, because no single command is to blame here.
                    vResponse.Success = False
                    vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    vResponse.ErrorContext.AdditionalInformation = "Connection String : " & vDB.Connection.ConnectionString
                    Return vResponse
                End Try

                ' Reached only when every model was written. All rows from this call become
                ' visible together, and an empty list commits an empty transaction and returns the
                ' new reply as it was created.
                vTrans.Commit()

            End Using
        End Using

        Return vResponse

    End Function


    ''' <summary>
    ''' Removes one row by key. With RecordInSync True the row is deleted outright. Otherwise only
    ''' its RecordDeleted flag is set to 1, which hides it from the lookups and from
    ''' GetCurrentActivityPlanYear while keeping the row in the table. A key with no matching row
    ''' changes nothing and is not reported.
    ''' </summary>
    Public Async Function DeleteActivityPlanYearToSyncAsync(RecordInSync As Boolean, ActivityPlanYear As Guid) As Task(Of ServerReplyContext)

        Dim vResponse As New ServerReplyContext
        Dim vTableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then vTableName += "Master"

        Using vDB As New DatabaseConnection
            Using vTrans As SqliteTransaction = vDB.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using vDeleteComm As New SqliteCommand("Delete from " & vTableName & " where [ActivityPlanYear] = @ActivityPlanYear", vDB.Connection, vTrans)
                        vDeleteComm.CommandType = CommandType.Text

                        Try
                            vDeleteComm.Parameters.AddWithValue("@ActivityPlanYear", ActivityPlanYear.ToString)

                            Await vDeleteComm.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ' The error is stored in the reply, and execution then continues past
                            ' the End Try to the commit below.
                            vResponse.Success = False
                            vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vDeleteComm)
                        End Try
                    End Using

                Else

                    ' The key is bound as a parameter in its hyphenated text form, the same form
                    ' the sync upsert writes, so the Where clause matches rows stored by that
                    ' method.
                    Using vComm As New SqliteCommand("Update " & vTableName & " Set RecordDeleted = 1 where [ActivityPlanYear] = @ActivityPlanYear", vDB.Connection, vTrans)
                        vComm.CommandType = CommandType.Text

                        Try
                            vComm.Parameters.AddWithValue("@ActivityPlanYear", ActivityPlanYear.ToString)

                            Await vComm.ExecuteNonQueryAsync

                        Catch ex As Exception
                            vResponse.Success = False
                            vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vComm)
                        End Try
                    End Using


                End If

                vTrans.Commit()

            End Using
        End Using

        Return vResponse

    End Function


    ''' <summary>
    ''' Same choice between hard delete and soft delete as the single-key method, applied to many
    ''' keys in one statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteActivityPlanYearListToSyncAsync(RecordInSync As Boolean, syncActivityPlanYearGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim vResponse As New ServerReplyContext
        Dim vTableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then vTableName += "Master"

        ' Builds the body of the In list by wrapping each id in single quotes and joining them
        ' with commas, so three ids give three quoted values with two commas between them.
        ' Guid.ToString yields only hex digits and hyphens, so the quoting needs no escaping. An
        ' empty list leaves the text empty and the statement reads "In ()", which SQLite accepts
        ' and which matches no rows.
        Dim vIdList As String = ""
        For Each vId As Guid In syncActivityPlanYearGuids
            If vIdList <> "" Then vIdList += ","
            vIdList += "'" & vId.ToString & "'"
        Next

        Using vDB As New DatabaseConnection
            Using vTrans As SqliteTransaction = vDB.Connection.BeginTransaction(True)

                If RecordInSync Then

                    ' Unlike the single-key version, the ids are written into the SQL text rather
                    ' than bound, so the statement length grows with the list.
                    Using vDeleteComm As New SqliteCommand("Delete from " & vTableName & " where [ActivityPlanYear] In (" + vIdList + ")", vDB.Connection, vTrans)
                        vDeleteComm.CommandType = CommandType.Text

                        Try
                            Await vDeleteComm.ExecuteNonQueryAsync

                        Catch ex As Exception
                            vResponse.Success = False
                            vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vDeleteComm)
                        End Try
                    End Using

                Else

                    Using vDeleteComm As New SqliteCommand("Update " & vTableName & " Set RecordDeleted = 1 where [ActivityPlanYear] In (" + vIdList + ")", vDB.Connection, vTrans)
                        vDeleteComm.CommandType = CommandType.Text

                        Try
                            Await vDeleteComm.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ' As in the single-key method, a failure is recorded in the reply, and
                            ' control still reaches the commit that follows.
                            vResponse.Success = False
                            vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vDeleteComm)
                        End Try
                    End Using

                End If

                vTrans.Commit()

            End Using
        End Using

        Return vResponse

    End Function


    ''' <summary>
    ''' Reads lookup models from the local table. An optional raw SQL predicate is combined with the
    ''' RecordDeleted = 0 filter and an order clause. The predicate is inserted as text, so callers
    ''' must write column names qualified with the current table name, as the LookupBy methods below
    ''' do.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanYearModel))

        Dim vResponse As New ServerLKModelListReplyContext(Of LKActivityPlanYearModel)
        Dim vModelList As New List(Of LKActivityPlanYearModel)
        Dim vSQL As String
        Dim vTableName As String = "tblActivityPlanYear"
        If UseMasterDatabase Then vTableName += "Master"

        vSQL = ""

        ' The sort order comes from the base class and is appended as is, so it must carry its own
        ' "order by". When it is empty, rows are sorted by ActivityPlan.
        Dim vOrderString As String = GetLookupListSortOrder()
        If vOrderString = "" Then vOrderString = "order by " & vTableName & ".ActivityPlan"
        vSQL = LookupSQL()

        If Predicate = "" Then
            vSQL += $" where {vTableName}.RecordDeleted = 0 " & vOrderString
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot escape the
            ' filter. With a predicate "A or B", the text reads "(A or B) and RecordDeleted = 0".
            ' Without the parentheses, AND binds tighter, and deleted rows matching A would be
            ' returned.
            vSQL += $" where ({Predicate}) and {vTableName}.RecordDeleted = 0 " & vOrderString
        End If

        Using vDB As New DatabaseConnection
            Using vComm As New SqliteCommand(vSQL, vDB.Connection)

                Try
                    vComm.CommandType = CommandType.Text
                    Using vSDR As SqliteDataReader = Await vComm.ExecuteReaderAsync
                        Do While vSDR.Read
                            vModelList.Add(ReadLookup(vSDR))
                        Loop
                    End Using
                    ' ModelList is set only after every row has been read. On failure the list is
                    ' left unset and the error fields are filled instead.
                    vResponse.ModelList = vModelList

                Catch ex As Exception
                    vResponse.Success = False
                    vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vComm)
                End Try
            End Using
        End Using

        Return vResponse

    End Function


    ''' <summary>
    ''' Looks up one row by key through the list lookup. Model is Nothing when no row matches or
    ''' when the only match is soft-deleted, and on failure the list reply's error is copied across.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupItemAsync(ActivityPlanYear As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivityPlanYearModel))

        Dim vResponse As New ServerLKModelReplyContext(Of LKActivityPlanYearModel)

        ' Computed here rather than taken from LookupSQL, because the predicate has to name the
        ' same table that ActivityPlanYearLookupAsync will select from.
        Dim vTableName As String = If(UseMasterDatabase, "tblActivityPlanYearMaster", "tblActivityPlanYear")
        Dim vReply As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await ActivityPlanYearLookupAsync($"{vTableName}.ActivityPlanYear = '{ActivityPlanYear}'")

        If vReply.Success Then
            ' FirstOrDefault takes the first row in lookup sort order, which for a unique key is
            ' the only row.
            vResponse.Model = vReply.ModelList.FirstOrDefault
        Else
            vResponse.SetError(vReply.ErrorContext, "")
        End If

        Return vResponse

    End Function


    ''' <summary>
    ''' Filters on the text form of the Guid in single quotes, which matches the hyphenated form
    ''' stored by the sync upsert.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanYearModel))

        Dim vTableName As String = If(UseMasterDatabase, "tblActivityPlanYearMaster", "tblActivityPlanYear")
        Return Await ActivityPlanYearLookupAsync($"{vTableName}.AcademicYear = '{AcademicYear}'")

    End Function


    Public Async Function ActivityPlanYearLookupByActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanYearModel))

        Dim vTableName As String = If(UseMasterDatabase, "tblActivityPlanYearMaster", "tblActivityPlanYear")
        Return Await ActivityPlanYearLookupAsync($"{vTableName}.ActivityPlan = '{ActivityPlan}'")

    End Function


    Public Async Function ActivityPlanYearLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanYearModel))

        Dim vTableName As String = If(UseMasterDatabase, "tblActivityPlanYearMaster", "tblActivityPlanYear")
        Return Await ActivityPlanYearLookupAsync($"{vTableName}.ActivityRate = '{ActivityRate}'")

    End Function


    ''' <summary>
    ''' Both conditions are joined by And inside one predicate. ActivityPlanYearLookupAsync then
    ''' wraps them in parentheses before adding the deleted filter.
    ''' </summary>
    Public Async Function ActivityPlanYearLookupByActivityPlanActivityPlanYearAsync(ActivityPlan As Guid, ActivityPlanYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanYearModel))

        Dim vTableName As String = If(UseMasterDatabase, "tblActivityPlanYearMaster", "tblActivityPlanYear")
        Return Await ActivityPlanYearLookupAsync($"{vTableName}.ActivityPlan = '{ActivityPlan}' And {vTableName}.ActivityPlanYear = '{ActivityPlanYear}'")

    End Function


    Public Async Function ActivityPlanYearLookupByActivityPlanAcademicYearAsync(ActivityPlan As Guid, AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanYearModel))

        Dim vTableName As String = If(UseMasterDatabase, "tblActivityPlanYearMaster", "tblActivityPlanYear")
        Return Await ActivityPlanYearLookupAsync($"{vTableName}.ActivityPlan = '{ActivityPlan}' And {vTableName}.AcademicYear = '{AcademicYear}'")

    End Function

    ''' <summary>
    ''' Finds the plan year for the given plan whose academic year number is the highest one not
    ''' above AcademicYearNo. Example: with plan years at academic year numbers 3, 5 and 7, passing
    ''' 6 returns the plan year at number 5. When no row qualifies, the result is Guid.Empty,
    ''' because Nothing for a Guid is its zero value.
    ''' </summary>
    Public Async Function GetCurrentActivityPlanYear(ActivityPlan As Guid, AcademicYearNo As Integer) As Task(Of ServerObjectReplyContext(Of Guid))
        Dim vResponse As New ServerObjectReplyContext(Of Guid)
        Dim vCurrentActivityPlanYear As Guid = Nothing

        Dim vSQL As String
        vSQL = ""
        Dim vTableName As String = If(UseMasterDatabase, "tblActivityPlanYearMaster", "tblActivityPlanYear")
        ' Joins to tblAcademicYear to read AcademicYearNo, and this table name does not switch
        ' with UseMasterDatabase. Sorting descending with limit 1 keeps only the nearest year at
        ' or below the given number. RecordDeleted is qualified with the plan year table so that
        ' the join cannot make the column name ambiguous.
        vSQL = "select ActivityPlanYear from " & vTableName & " inner join tblAcademicYear on tblAcademicYear.AcademicYear=" & vTableName & ".AcademicYear where ActivityPlan=@ActivityPlan and " & vTableName & ".RecordDeleted = 0 and AcademicYearNo<=@AcademicYearNo order by AcademicYearNo desc limit 1"


        Using vDB As New DatabaseConnection
            Using vComm As New SqliteCommand(vSQL, vDB.Connection)

                Try
                    vComm.CommandType = CommandType.Text
                    vComm.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString)
                    vComm.Parameters.AddWithValue("@AcademicYearNo", AcademicYearNo.ToString)
                    Using vSDR As SqliteDataReader = Await vComm.ExecuteReaderAsync
                        ' The query returns at most one row because of limit 1, so this loop runs
                        ' once at most and leaves the empty Guid in place when there are no rows.
                        Do While vSDR.Read
                            vCurrentActivityPlanYear = Guid.Parse(vSDR("ActivityPlanYear"))
                        Loop
                    End Using


                Catch ex As Exception
                    vResponse.Success = False
                    vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vComm)
                    ' Returns before ReplyObject is set, so a failed reply carries no Guid.
                    Return vResponse
                End Try
            End Using
        End Using
        vResponse.ReplyObject = vCurrentActivityPlanYear
        Return vResponse
    End Function
    ''' <summary>
    ''' Pages the server list with Offset and Take, which default to the first 10000 rows.
    ''' IncludeArchive goes into the query string as "True" or "False", the text String.Format gives
    ''' for a Boolean.
    ''' </summary>
    Public Async Function GetActivityPlanYearModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))

        Dim vArg As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Dim vReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await GetModelListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearModelList", vArg).ConfigureAwait(False)

        Return vReply

    End Function


    ''' <summary>
    ''' Uses the single-model helper with the bare "ActivityPlanYear" route. The server is expected
    ''' to return one model, not a list.
    ''' </summary>
    Public Async Function GetActivityPlanYearModelAsync(ActivityPlanYear As Guid) As Task(Of ServerModelReplyContext(Of ActivityPlanYearModel))

        Dim vArg As String = String.Format("ActivityPlanYear={0}", ActivityPlanYear)

        Dim vReply As ServerModelReplyContext(Of ActivityPlanYearModel) = Await GetModelAsync(Of ActivityPlanYearModel)("ActivityPlanYear", vArg).ConfigureAwait(False)

        Return vReply

    End Function



    ''' <summary>
    ''' Server-side counterpart of ActivityPlanYearLookupByAcademicYearAsync. It returns full models
    ''' from the API, not lookup models from the local table, so soft-deleted local rows play no
    ''' part here.
    ''' </summary>
    Public Async Function GetActivityPlanYearModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))

        Dim vArg As String = String.Format("AcademicYear={0}", AcademicYear)

        Dim vReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await GetModelListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearModelListByAcademicYear", vArg).ConfigureAwait(False)

        Return vReply

    End Function

    ''' <summary>
    ''' Returns full models for one plan from the server. The matching local lookup is
    ''' ActivityPlanYearLookupByActivityPlanAsync.
    ''' </summary>
    Public Async Function GetActivityPlanYearModelListByActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))

        Dim vArg As String = String.Format("ActivityPlan={0}", ActivityPlan)

        Dim vReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await GetModelListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearModelListByActivityPlan", vArg).ConfigureAwait(False)

        Return vReply

    End Function

    ''' <summary>
    ''' Returns full models that use the given rate, filtered by the server from the query string.
    ''' </summary>
    Public Async Function GetActivityPlanYearModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))

        Dim vArg As String = String.Format("ActivityRate={0}", ActivityRate)

        Dim vReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await GetModelListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearModelListByActivityRate", vArg).ConfigureAwait(False)

        Return vReply

    End Function


    ''' <summary>
    ''' Sends both ids joined by "&amp;". Because an ActivityPlanYear key names a single row, the
    ''' list normally holds at most one model, and it is still returned as a list for symmetry with
    ''' the other routes.
    ''' </summary>
    Public Async Function GetActivityPlanYearModelListByActivityPlanActivityPlanYearAsync(ActivityPlan As Guid, ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))

        Dim vArg As String = String.Format("ActivityPlan={0}&ActivityPlanYear={1}", ActivityPlan, ActivityPlanYear)

        Dim vReply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await GetModelListAsync(Of ActivityPlanYearModel)("ActivityPlanYear/GetActivityPlanYearModelListByActivityPlanActivityPlanYear", vArg).ConfigureAwait(False)

        Return vReply

    End Function


End Class
