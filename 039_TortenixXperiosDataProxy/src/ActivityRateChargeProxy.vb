' Keeps activity rate charge records in a local SQLite table and reaches a remote service for the
' same records. ValidateLocalTable checks the table's stored version and existence and rebuilds it
' when needed. The sync methods then upsert or delete rows in one transaction per call, and the
' lookup methods read the rows back through LookupSQL and ReadLookup, skipping soft-deleted rows.
' Every local method chooses its table from UseMasterDatabase, adding a "Master" suffix, so that
' flag must be set through a constructor before any call. The remaining methods build query
' strings and hand off to base-class helpers for the remote service.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityRateChargeProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Sets no properties, so UseMasterDatabase, APIKey and UseUnauthorisedAPIService keep whatever
    ''' the base class gives them.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the UseMaster-only
    ''' constructor, so the two overloads behave differently when that argument is left out.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Leaves APIKey unset. It suits callers that only need the local table or an authorised
    ''' service.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Local Database access"
    ''' <summary>
    ''' ReplyObject True means the table was already present at the expected version and was left as
    ''' is. False means it was just created empty, so any local rows are gone and a full resync is
    ''' needed. On a failed step Success is False and ErrorContext holds the cause. For example, a
    ''' stored version of 0 on an existing table leads to a drop, a recreate and a reply of False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim toreturn As New ServerObjectReplyContext(Of Boolean)
        toreturn.ReplyObject = True

        Dim TableName = "tblActivityRateCharge"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using conn As New DatabaseConnection
            ' Raise this when the create script changes so that existing local tables are dropped
            ' and rebuilt on their next validation.
            Dim ExpectedVersion As Integer = 1
            Dim Versionrc = LocalDatabase.GetLocalObjectVersionNo(TableName, conn.Connection)
            If Not (Versionrc.Success) Then
                ' The version lookup's reply has a different payload type, so it is converted to a
                ' Boolean reply carrying False before it is returned.
                Return Versionrc.AsServerObjectReplyContext(False)
            End If
            Dim Existsrc = LocalDatabase.TableExists(TableName, conn.Connection)
            If Not (Existsrc.Success) Then
                Return Existsrc
            End If

            ' Rebuilds when the stored version differs from ExpectedVersion or when the table is
            ' missing. Either condition alone is enough.
            If Not Versionrc.ReplyObject = ExpectedVersion OrElse Not Existsrc.ReplyObject Then
                ' The drop runs only when the table exists, so a missing table goes straight to
                ' creation.
                If Existsrc.ReplyObject Then
                    Dim rc = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", conn.Connection)
                    If Not (rc.Success) Then
                        toreturn.Success = False
                        toreturn.ErrorContext = rc.ErrorContext
                        Return toreturn
                    End If
                End If
                ' The create script can hold several statements and they run in order. The first
                ' failure stops the loop, and nothing undoes statements that already ran.
                For Each str As String In ActivityRateChargeModel.GetCreateSQLite(Me.UseMasterDatabase)
                    Dim createRc = LocalDatabase.ExecuteLocalSQL(str, conn.Connection)
                    If Not (createRc.Success) Then
                        toreturn.Success = False
                        toreturn.ErrorContext = createRc.ErrorContext
                        Return toreturn
                    End If
                Next
                ' Tells the caller that the table is new and empty.
                toreturn.ReplyObject = False
            End If
        End Using

        Return toreturn

    End Function


    ''' <summary>
    ''' Maps one row by column name. The three ID columns are stored as text and parsed with
    ''' Guid.Parse, which throws on text that is not a GUID. The other columns are converted
    ''' straight from the reader's Object values, so each column is expected to hold a value.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivityRateChargeModel
        Return New LKActivityRateChargeModel With
        {.ActivityRateCharge = Guid.Parse(sdr("ActivityRateCharge")),
         .ActivityRate = Guid.Parse(sdr("ActivityRate")),
         .AcademicYear = Guid.Parse(sdr("AcademicYear")),
         .Charge = sdr("Charge"),
         .BreakStartCharge = sdr("BreakStartCharge"),
         .DepositCharge = sdr("DepositCharge"),
         .DeliveryCharge = sdr("DeliveryCharge"),
         .Band1UpperLimit = sdr("Band1UpperLimit"),
         .Band2UpperLimit = sdr("Band2UpperLimit"),
         .Band3UpperLimit = sdr("Band3UpperLimit"),
         .Band2Charge = sdr("Band2Charge"),
         .Band3Charge = sdr("Band3Charge"),
         .Band4Charge = sdr("Band4Charge")}
    End Function

    ''' <summary>
    ''' Returns the bare SELECT with no WHERE or ORDER BY. ActivityRateChargeLookupAsync appends
    ''' both, so anything added here has to fit in front of a " where ..." suffix.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName = "tblActivityRateCharge"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Return "Select * from " & TableName & ""

    End Function

#End Region

#Region "SQL Server Access"

    ''' <summary>
    ''' Passes the entity name "ActivityRateCharge" to the base sync fetch. Offset and Take page
    ''' through rows changed since LastSyncDateTime.
    ''' </summary>
    Public Async Function GetActivityRateChargeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivityRateChargeModel))
        Return Await GetToSyncAsync(Of ActivityRateChargeModel)("ActivityRateCharge", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that single and batch upserts share the same
    ''' transaction and timestamp logic.
    ''' </summary>
    Public Async Function UpdateActivityRateChargeToSyncAsync(RecordInSync As Boolean, ActivityRateChargeModel As ActivityRateChargeModel) As Task(Of ServerReplyContext)

        Return Await UpdateActivityRateChargeListToSyncAsync(RecordInSync, New List(Of ActivityRateChargeModel) From {ActivityRateChargeModel})
    End Function

    ''' <summary>
    ''' For each model it checks whether the row exists by ID, then updates or inserts it, all
    ''' inside one transaction. On the first failing command it returns at once without committing.
    ''' Disposing the uncommitted SqliteTransaction rolls back every write made earlier in the call,
    ''' so a batch either lands whole or not at all.
    ''' </summary>
    Public Async Function UpdateActivityRateChargeListToSyncAsync(RecordInSync As Boolean, ActivityRateChargeModels As List(Of ActivityRateChargeModel)) As Task(Of ServerReplyContext)

        Dim toreturn As New ServerReplyContext

        Dim TableName = "tblActivityRateCharge"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using conn As New DatabaseConnection

            Using tran = conn.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for each model. Their
                    ' parameters are cleared on each pass so that values from the previous model
                    ' are not carried over.
                    Using cmd_Exists As New SqliteCommand("Select [ActivityRateCharge] from " & TableName & " where ActivityRateCharge = @ActivityRateCharge", conn.Connection, tran)
                        cmd_Exists.CommandType = CommandType.Text

                        Using cmd_Update As New SqliteCommand("Update " & TableName & " Set [ActivityRateCharge] = @ActivityRateCharge,[ActivityRate] = @ActivityRate,[AcademicYear] = @AcademicYear,[Charge] = @Charge,[BreakStartCharge] = @BreakStartCharge,[DepositCharge] = @DepositCharge,[DeliveryCharge] = @DeliveryCharge,[Band1UpperLimit] = @Band1UpperLimit,[Band2UpperLimit] = @Band2UpperLimit,[Band3UpperLimit] = @Band3UpperLimit,[Band2Charge] = @Band2Charge,[Band3Charge] = @Band3Charge,[Band4Charge] = @Band4Charge,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityRateCharge]= @ActivityRateCharge", conn.Connection, tran)
                            cmd_Update.CommandType = CommandType.Text

                            Using cmd_Insert As New SqliteCommand("Insert into " & TableName & "([ActivityRateCharge],[ActivityRate],[AcademicYear],[Charge],[BreakStartCharge],[DepositCharge],[DeliveryCharge],[Band1UpperLimit],[Band2UpperLimit],[Band3UpperLimit],[Band2Charge],[Band3Charge],[Band4Charge],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityRateCharge,@ActivityRate,@AcademicYear,@Charge,@BreakStartCharge,@DepositCharge,@DeliveryCharge,@Band1UpperLimit,@Band2UpperLimit,@Band3UpperLimit,@Band2Charge,@Band3Charge,@Band4Charge,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, tran)
                                cmd_Insert.CommandType = CommandType.Text

                                ' An empty list skips the loop, commits an empty transaction and
                                ' returns the default reply.
                                For Each mdl In ActivityRateChargeModels

                                    Dim Exits As Boolean = False
                                    cmd_Exists.Parameters.Clear()
                                    ' IDs are stored as GUID text, so every Guid is bound through
                                    ' ToString to match the stored form.
                                    cmd_Exists.Parameters.AddWithValue("@ActivityRateCharge", mdl.ActivityRateCharge.ToString)
                                    Try
                                        Using sdr = Await cmd_Exists.ExecuteReaderAsync
                                            ' Any returned row counts as existing. The row's
                                            ' contents are not read.
                                            Do While sdr.Read
                                                Exits = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        toreturn.Success = False
                                        toreturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        toreturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Exists)
                                        ' Returns before the commit, so the rollback on dispose
                                        ' discards this call's earlier writes as well.
                                        Return toreturn
                                    End Try
                                    ' Existing rows are updated in place. New rows are inserted
                                    ' with RecordDeleted fixed at 0 in the SQL text.
                                    If Exits Then
                                        cmd_Update.Parameters.Clear()
                                        Try
                                            cmd_Update.Parameters.AddWithValue("@ActivityRateCharge", mdl.ActivityRateCharge.ToString)
                                            cmd_Update.Parameters.AddWithValue("@ActivityRate", mdl.ActivityRate.ToString)
                                            cmd_Update.Parameters.AddWithValue("@AcademicYear", mdl.AcademicYear.ToString)
                                            cmd_Update.Parameters.AddWithValue("@Charge", mdl.Charge)
                                            cmd_Update.Parameters.AddWithValue("@BreakStartCharge", mdl.BreakStartCharge)
                                            cmd_Update.Parameters.AddWithValue("@DepositCharge", mdl.DepositCharge)
                                            cmd_Update.Parameters.AddWithValue("@DeliveryCharge", mdl.DeliveryCharge)
                                            cmd_Update.Parameters.AddWithValue("@Band1UpperLimit", mdl.Band1UpperLimit)
                                            cmd_Update.Parameters.AddWithValue("@Band2UpperLimit", mdl.Band2UpperLimit)
                                            cmd_Update.Parameters.AddWithValue("@Band3UpperLimit", mdl.Band3UpperLimit)
                                            cmd_Update.Parameters.AddWithValue("@Band2Charge", mdl.Band2Charge)
                                            cmd_Update.Parameters.AddWithValue("@Band3Charge", mdl.Band3Charge)
                                            cmd_Update.Parameters.AddWithValue("@Band4Charge", mdl.Band4Charge)

                                            ' When RecordInSync is True, ModifiedDateTime is
                                            ' cleared and LastSyncDateTime is set to now, marking
                                            ' the row as matching the server. When it is False,
                                            ' ModifiedDateTime is set to now to mark a pending
                                            ' local change, and the model's own LastSyncDateTime
                                            ' is kept. Times are written as local-time text in
                                            ' yyyy-MM-dd HH:mm:ss.fff form.
                                            If RecordInSync Then
                                                cmd_Update.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                cmd_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                cmd_Update.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                cmd_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.LastSyncDateTime))
                                            End If

                                            Await cmd_Update.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            toreturn.Success = False
                                            toreturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            toreturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Update)
                                            Return toreturn
                                        End Try
                                    Else
                                        Try
                                            cmd_Insert.Parameters.Clear()
                                            cmd_Insert.Parameters.AddWithValue("@ActivityRateCharge", mdl.ActivityRateCharge.ToString)
                                            cmd_Insert.Parameters.AddWithValue("@ActivityRate", mdl.ActivityRate.ToString)
                                            cmd_Insert.Parameters.AddWithValue("@AcademicYear", mdl.AcademicYear.ToString)
                                            cmd_Insert.Parameters.AddWithValue("@Charge", mdl.Charge)
                                            cmd_Insert.Parameters.AddWithValue("@BreakStartCharge", mdl.BreakStartCharge)
                                            cmd_Insert.Parameters.AddWithValue("@DepositCharge", mdl.DepositCharge)
                                            cmd_Insert.Parameters.AddWithValue("@DeliveryCharge", mdl.DeliveryCharge)
                                            cmd_Insert.Parameters.AddWithValue("@Band1UpperLimit", mdl.Band1UpperLimit)
                                            cmd_Insert.Parameters.AddWithValue("@Band2UpperLimit", mdl.Band2UpperLimit)
                                            cmd_Insert.Parameters.AddWithValue("@Band3UpperLimit", mdl.Band3UpperLimit)
                                            cmd_Insert.Parameters.AddWithValue("@Band2Charge", mdl.Band2Charge)
                                            cmd_Insert.Parameters.AddWithValue("@Band3Charge", mdl.Band3Charge)
                                            cmd_Insert.Parameters.AddWithValue("@Band4Charge", mdl.Band4Charge)

                                            ' The same timestamp rules apply as in the update
                                            ' branch, so inserted and updated rows are marked
                                            ' alike.
                                            If RecordInSync Then
                                                cmd_Insert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                cmd_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                cmd_Insert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                cmd_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.LastSyncDateTime))
                                            End If

                                            Await cmd_Insert.ExecuteNonQueryAsync

                                        Catch ex As Exception
                                            toreturn.Success = False
                                            toreturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            toreturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Insert)
                                            Return toreturn
                                        End Try
                                    End If
                                Next
                            End Using
                        End Using
                    End Using
                    ' Reached only after every model has been written without error.
                    tran.Commit()
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as creating a
                    ' command or committing. It records the connection string in place of a
                    ' command dump.
                    toreturn.Success = False
                    toreturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    toreturn.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                End Try
            End Using
        End Using

        Return toreturn
    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is removed outright. Otherwise RecordDeleted is set to 1,
    ''' which keeps the row so the deletion can be sent later, while the lookups hide it. A missing
    ''' ID changes nothing and still counts as success.
    ''' </summary>
    Public Async Function DeleteActivityRateChargeToSyncAsync(RecordInSync As Boolean, ActivityRateCharge As Guid) As Task(Of ServerReplyContext)

        Dim toreturn As New ServerReplyContext

        Dim TableName = "tblActivityRateCharge"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using conn As New DatabaseConnection
            Using tran = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [ActivityRateCharge] = @ActivityRateCharge", conn.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@ActivityRateCharge", ActivityRateCharge.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            toreturn.Success = False
                            toreturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            toreturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityRateCharge] = @ActivityRateCharge", conn.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@ActivityRateCharge", ActivityRateCharge.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            toreturn.Success = False
                            toreturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            toreturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' Runs whether or not the command failed. The failure is reported only through
                ' Success and ErrorContext on the reply.
                tran.Commit()
            End Using
        End Using

        Return toreturn
    End Function

    ''' <summary>
    ''' Works like the single delete but applies to every ID in the list with one statement, using
    ''' an IN clause.
    ''' </summary>
    Public Async Function DeleteActivityRateChargeListToSyncAsync(RecordInSync As Boolean, syncActivityRateChargeGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim toreturn As New ServerReplyContext

        Dim TableName = "tblActivityRateCharge"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' ExcludeIDs collects the IDs to act on as a quoted, comma-separated list. For example,
        ' two GUIDs a and b give 'a','b'. An empty list gives "In ()", which SQLite treats as
        ' matching no rows.
        Dim ExcludeIDs As String = ""
        For Each id In syncActivityRateChargeGuids
            If ExcludeIDs <> "" Then ExcludeIDs &= ","
            ExcludeIDs &= "'" & id.ToString & "'"
        Next

        Using conn As New DatabaseConnection
            Using tran = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The IDs are placed directly in the SQL text, so no parameters are bound on
                    ' this command.
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [ActivityRateCharge] In (" & ExcludeIDs & ")", conn.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            toreturn.Success = False
                            toreturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            toreturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityRateCharge] In (" & ExcludeIDs & ")", conn.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            toreturn.Success = False
                            toreturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            toreturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' Commits even after a failed command, as the single-row delete does. Success on
                ' the reply carries the outcome.
                tran.Commit()
            End Using
        End Using

        Return toreturn
    End Function

    ''' <summary>
    ''' Builds the SQL from LookupSQL plus a WHERE clause that always excludes soft-deleted rows,
    ''' then maps each row with ReadLookup. Predicate is raw SQL that must name columns with the
    ''' same table prefix. On failure ModelList is left unset and the command text goes into
    ''' ErrorContext.
    ''' </summary>
    Public Async Function ActivityRateChargeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivityRateChargeModel))
        Dim toreturn As New ServerLKModelListReplyContext(Of LKActivityRateChargeModel)

        Dim modellist As New List(Of LKActivityRateChargeModel)

        Dim TableName = "tblActivityRateCharge"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim SQL = ""
        ' A non-empty sort order from the base class replaces the default ordering by
        ' ActivityRate.
        Dim ListSortOrder = GetLookupListSortOrder()
        If ListSortOrder = "" Then
            ListSortOrder = "order by " & TableName & ".ActivityRate"
        End If

        SQL = LookupSQL()
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & ListSortOrder
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot slip past the
            ' deletion filter. For example, "A or B" becomes "where (A or B) and
            ' tblActivityRateCharge.RecordDeleted = 0 order by ...".
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & ListSortOrder
        End If

        Using conn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, conn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            modellist.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' Assigned only after all rows are read, so a failure partway through leaves
                    ' ModelList unset.
                    toreturn.ModelList = modellist
                Catch ex As Exception
                    toreturn.Success = False
                    toreturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    toreturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return toreturn
    End Function

    ''' <summary>
    ''' Returns the first matching row, or Nothing in Model when no live row has the ID. Errors from
    ''' the list lookup are copied onto this reply.
    ''' </summary>
    Public Async Function ActivityRateChargeLookupItemAsync(ActivityRateCharge As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivityRateChargeModel))
        Dim toreturn As New ServerLKModelReplyContext(Of LKActivityRateChargeModel)

        ' Picks the same table name as LookupSQL so that the qualified column in the predicate
        ' matches the table in the FROM clause.
        Dim TableName = If(UseMasterDatabase, "tblActivityRateChargeMaster", "tblActivityRateCharge")

        ' The Guid is formatted with its default ToString, which matches the text written by the
        ' sync methods.
        Dim lkmdls = Await ActivityRateChargeLookupAsync(String.Format(TableName & ".ActivityRateCharge = '{0}'", ActivityRateCharge))
        If lkmdls.Success Then
            toreturn.Model = lkmdls.ModelList.FirstOrDefault
        Else
            toreturn.SetError(lkmdls.ErrorContext, "")
        End If

        Return toreturn
    End Function

    Public Async Function ActivityRateChargeLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityRateChargeModel))

        Dim TableName = If(UseMasterDatabase, "tblActivityRateChargeMaster", "tblActivityRateCharge")

        ' Filters the lookup by academic year. Results keep the lookup's sort order and its
        ' deletion filter.
        Return Await ActivityRateChargeLookupAsync(String.Format("{0}.AcademicYear = '{1}'", TableName, AcademicYear))

    End Function
    Public Async Function ActivityRateChargeLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityRateChargeModel))

        Dim TableName = If(UseMasterDatabase, "tblActivityRateChargeMaster", "tblActivityRateCharge")

        ' Filters the lookup by activity rate.
        Return Await ActivityRateChargeLookupAsync(String.Format("{0}.ActivityRate = '{1}'", TableName, ActivityRate))

    End Function
    Public Async Function ActivityRateChargeLookupByActivityRateAcademicYearAsync(ActivityRate As Guid, AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityRateChargeModel))

        Dim TableName = If(UseMasterDatabase, "tblActivityRateChargeMaster", "tblActivityRateCharge")

        ' Combines both filters with And. The lookup wraps the result in parentheses before adding
        ' the deletion filter.
        Return Await ActivityRateChargeLookupAsync(String.Format(TableName & ".ActivityRate = '{0}' And " & TableName & ".AcademicYear = '{1}'", ActivityRate, AcademicYear))

    End Function

    ''' <summary>
    ''' Builds the query string from the paging arguments. For example, the defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' </summary>
    Public Async Function GetActivityRateChargeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))

        Dim Params = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetModelListAsync(Of ActivityRateChargeModel)("ActivityRateCharge/GetActivityRateChargeModelList", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityRateChargeModelAsync(ActivityRateCharge As Guid) As Task(Of ServerModelReplyContext(Of ActivityRateChargeModel))

        ' Sends the ID as a single query parameter to the base single-model fetch.
        Dim Params = String.Format("ActivityRateCharge={0}", ActivityRateCharge)

        Return Await GetModelAsync(Of ActivityRateChargeModel)("ActivityRateCharge", Params).ConfigureAwait(False)

    End Function

    Public Async Function GetActivityRateChargeModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))
        Dim Params = String.Format("AcademicYear={0}", AcademicYear)
        ' Remote counterpart of the local lookup by academic year.
        Return Await GetModelListAsync(Of ActivityRateChargeModel)("ActivityRateCharge/GetActivityRateChargeModelListByAcademicYear", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityRateChargeModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))
        Dim Params = String.Format("ActivityRate={0}", ActivityRate)
        ' Remote counterpart of the local lookup by activity rate.
        Return Await GetModelListAsync(Of ActivityRateChargeModel)("ActivityRateCharge/GetActivityRateChargeModelListByActivityRate", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityRateChargeModelListByActivityRateAcademicYearAsync(ActivityRate As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))

        Dim Params = String.Format("ActivityRate={0}&AcademicYear={1}", ActivityRate, AcademicYear)

        ' Remote list filtered by both the activity rate and the academic year.
        Return Await GetModelListAsync(Of ActivityRateChargeModel)("ActivityRateCharge/GetActivityRateChargeModelListByActivityRateAcademicYear", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Clears the model's change tracking only after a successful save, so a failed save leaves it
    ''' marked as changed for a retry.
    ''' </summary>
    Public Async Function UpdateActivityRateChargeModelAsync(ActivityRateChargeModel As ActivityRateChargeModel) As Task(Of ServerReplyContext)

        Dim toreturn As ServerReplyContext = Await UpdateModelAsync(Of ActivityRateChargeModel)("ActivityRateCharge", ActivityRateChargeModel).ConfigureAwait(False)
        If toreturn.Success Then
            ActivityRateChargeModel.AcceptAllChanges()
        End If
        Return toreturn
    End Function

    Public Async Function UpdateActivityRateChargeModelListAsync(ActivityRateChargeModels As List(Of ActivityRateChargeModel)) As Task(Of ServerReplyContext)
        If ActivityRateChargeModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, yet on success every model in the
            ' list has its changes accepted. The Count check looks at the whole list, so a list
            ' with no changed models still makes the call with an empty subset.
            Dim rc = Await UpdateModelListAsync(Of ActivityRateChargeModel)("ActivityRateCharge", ActivityRateChargeModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList).ConfigureAwait(False)
            If rc.Success Then
                For Each mdl In ActivityRateChargeModels
                    mdl.AcceptAllChanges()
                Next
            End If
            Return rc
        Else
            ' An empty list makes no remote call and returns a default reply.
            Return New ServerReplyContext
        End If
    End Function


#End Region

End Class
