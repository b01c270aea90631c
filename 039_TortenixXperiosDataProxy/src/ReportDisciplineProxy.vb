' Keeps a local SQLite table of report discipline records and, separately, passes report
' discipline models to a remote service through the base proxy's model helpers. Each method that
' touches the local table picks "tblReportDiscipline", or the same name with a "Master" suffix
' when UseMasterDatabase is set, and opens its own DatabaseConnection. ValidateLocalTable builds
' the columns the other SQLite methods select, update and insert. The sync write methods use
' RecordInSync to choose between stamping a sync time and recording a local change or soft delete.
' Most failures are caught and returned in a reply context with the failing command attached.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Proxy for report discipline data whose UseMasterDatabase, UseUnauthorisedAPIService and APIKey
''' settings come from TortenixBaseProxy and steer both the local table choice and the service
''' calls.
''' </summary>
Public Class ReportDisciplineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every base setting at its default.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload
    ''' below, so the two overloads differ when the argument is left out.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, ByVal Optional UseMaster As Boolean = False, ByVal Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so the base value is kept.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, ByVal Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "SQLite"

#Region "SQLite - Initialise Database"

    ''' <summary>
    ''' ReplyObject stays True when the table already exists at CurrentVersion and becomes False
    ''' when the table was dropped and rebuilt or created here. On failure Success is False and the
    ''' error context of the failing step is returned.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim tableName As String = "tblReportDiscipline"

        If UseMasterDatabase Then
            tableName = $"{tableName}Master"
        End If

        Using db As New DatabaseConnection

            ' Raise this number whenever the scripts from GetCreateSQLite change, so existing
            ' local tables are seen as stale and rebuilt.
            Dim CurrentVersion As Integer = 1

            Dim versionRC = LocalDatabase.GetLocalObjectVersionNo(tableName, db.Connection)

            If versionRC.Success = False Then
                ' Converts the version reply into a Boolean reply carrying False, keeping its
                ' failure details.
                rc = versionRC.AsServerObjectReplyContext(Of Boolean)(False)
                Return rc
            End If

            Dim existsRC = LocalDatabase.TableExists(tableName, db.Connection)

            If existsRC.Success = False Then
                Return existsRC
            End If

            ' A table that exists with a stored version of 2 is dropped and recreated; a missing
            ' table is created whatever version is stored; only an existing table at version 1 is
            ' left alone.
            If versionRC.ReplyObject <> CurrentVersion OrElse existsRC.ReplyObject = False Then

                If existsRC.ReplyObject Then

                    ' Dropping discards every local row, including rows with RecordDeleted set or
                    ' a ModifiedDateTime not yet cleared by a sync.
                    Dim src = LocalDatabase.ExecuteLocalSQL($"Drop table {tableName}", db.Connection)

                    If src.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = src.ErrorContext
                        Return rc
                    End If

                End If

                ' The model may return several scripts; they run in order and no transaction wraps
                ' them, so a failing script leaves the earlier ones applied.
                Dim createScripts = ReportDisciplineModel.GetCreateSQLite(UseMasterDatabase)

                For Each createScript In createScripts
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(createScript, db.Connection)
                    If createReply.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = createReply.ErrorContext
                        Return rc
                    End If
                Next

                ' Set only when the table was created here.
                rc.ReplyObject = False

            End If

        End Using

        Return rc

    End Function

#End Region

    ''' <summary>
    ''' Maps one reader row to a lookup model; the key is stored as text, so Guid.Parse throws on a
    ''' malformed value, which ReportDisciplineLookupAsync catches and reports.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKReportDisciplineModel
        Dim m As New LKReportDisciplineModel
        m.ReportDiscipline = Guid.Parse(CType(sdr("ReportDiscipline"), String))
        m.DisciplineDsc = CType(sdr("DisciplineDsc"), String)
        m.Archive = CType(sdr("Archive"), Boolean)
        Return m
    End Function

    ''' <summary>
    ''' Returns the bare select with no where or order clause, so callers must append both.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName As String = "tblReportDiscipline"

        If UseMasterDatabase Then
            TableName = $"{TableName}Master"
        End If

        Return $"Select * from {TableName}"

    End Function

    ''' <summary>
    ''' Upserts each model in one transaction: an existence check by key picks update or insert. The
    ''' three commands are built once and reused, with their parameters cleared per model. An empty
    ''' list commits an empty transaction and returns a successful reply.
    ''' </summary>
    Public Async Function UpdateReportDisciplineListToSyncAsync(RecordInSync As Boolean, ReportDisciplineModels As List(Of ReportDisciplineModel)) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext

        Dim tableName As String = "tblReportDiscipline"

        If UseMasterDatabase Then
            tableName = $"{tableName}Master"
        End If

        Using db As New DatabaseConnection

            ' A failed existence check, update or insert returns before Commit, so disposing
            ' the transaction keeps no row of the batch.
            Using tx As SqliteTransaction = db.Connection.BeginTransaction(True)

                Dim cmdIsRecordInDB As New SqliteCommand($"Select [ReportDiscipline] from {tableName} where ReportDiscipline = @ReportDiscipline", db.Connection, tx)
                cmdIsRecordInDB.CommandType = System.Data.CommandType.Text

                ' Updates leave RecordDeleted unchanged, so a soft-deleted row stays hidden from
                ' lookups after being updated.
                Dim cmdUpdate As New SqliteCommand($"Update {tableName} Set [ReportDiscipline] = @ReportDiscipline,[DisciplineDsc] = @DisciplineDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportDiscipline]= @ReportDiscipline", db.Connection, tx)
                cmdUpdate.CommandType = System.Data.CommandType.Text

                ' New rows always start with RecordDeleted = 0.
                Dim cmdInsert As New SqliteCommand($"Insert into {tableName}([ReportDiscipline],[DisciplineDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportDiscipline,@DisciplineDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, tx)
                cmdInsert.CommandType = System.Data.CommandType.Text

                Try

                    For Each model In ReportDisciplineModels

                        Dim isRecordInDB As Boolean = False

                        ' Clearing is needed because the same command is reused for every model;
                        ' without it parameters would pile up.
                        cmdIsRecordInDB.Parameters.Clear()
                        cmdIsRecordInDB.Parameters.AddWithValue("@ReportDiscipline", model.ReportDiscipline.ToString)

                        Try

                            Using sdr = Await cmdIsRecordInDB.ExecuteReaderAsync()
                                ' Any returned row means the key exists; the key is compared as
                                ' the same Guid.ToString text used for inserts.
                                While sdr.Read
                                    isRecordInDB = True
                                End While
                            End Using

                        Catch ex As Exception

                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdIsRecordInDB)

                            Return rc

                        End Try

                        If isRecordInDB Then

                            cmdUpdate.Parameters.Clear()

                            Try

                                cmdUpdate.Parameters.AddWithValue("@ReportDiscipline", model.ReportDiscipline.ToString)
                                cmdUpdate.Parameters.AddWithValue("@DisciplineDsc", model.DisciplineDsc)
                                cmdUpdate.Parameters.AddWithValue("@Archive", model.Archive)

                                ' RecordInSync True clears ModifiedDateTime and stamps
                                ' LastSyncDateTime with now, marking the row as matching the
                                ' server; False stamps ModifiedDateTime with now and keeps the
                                ' model's own LastSyncDateTime.
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' The yyyy-MM-dd HH:mm:ss.fff text sorts in time order as a
                                    ' string, down to milliseconds.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Dim i = Await cmdUpdate.ExecuteNonQueryAsync

                            Catch ex As Exception

                                rc.Success = False
                                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)

                                Return rc

                            End Try

                        Else

                            Try

                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@ReportDiscipline", model.ReportDiscipline.ToString)
                                cmdInsert.Parameters.AddWithValue("@DisciplineDsc", model.DisciplineDsc)
                                cmdInsert.Parameters.AddWithValue("@Archive", model.Archive)

                                ' Same timestamp rule as the update branch, so inserted and
                                ' updated rows carry matching state.
                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Dim i = Await cmdInsert.ExecuteNonQueryAsync

                            Catch ex As Exception

                                rc.Success = False
                                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                                Return rc

                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches errors raised outside the per-command handlers and records the
                    ' connection string instead of a command.
                    rc.Success = False
                    rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = $"Connection String : {db.Connection.ConnectionString}"
                    Return rc

                End Try

                ' Reached only when every model was written, so the batch is kept all or nothing.
                tx.Commit()

            End Using

        End Using

        Return rc

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted = 1, which
    ''' ReportDisciplineLookupAsync then filters out. A key with no row affects zero rows and is not
    ''' an error.
    ''' </summary>
    Public Async Function DeleteReportDisciplineToSyncAsync(RecordInSync As Boolean, ReportDiscipline As Guid) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext

        Dim tableName As String = "tblReportDiscipline"

        If UseMasterDatabase Then
            tableName = $"{tableName}Master"
        End If

        Using db As New DatabaseConnection

            Using tx As SqliteTransaction = db.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using cmd As New SqliteCommand($"Delete from {tableName} where [ReportDiscipline] = @ReportDiscipline", db.Connection, tx)

                        cmd.CommandType = System.Data.CommandType.Text

                        Try

                            cmd.Parameters.AddWithValue("@ReportDiscipline", ReportDiscipline.ToString)

                            Dim i = Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception

                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                        End Try

                    End Using

                Else

                    Using cmd As New SqliteCommand($"Update {tableName} Set RecordDeleted = 1 where [ReportDiscipline] = @ReportDiscipline", db.Connection, tx)

                        cmd.CommandType = System.Data.CommandType.Text

                        Try

                            cmd.Parameters.AddWithValue("@ReportDiscipline", ReportDiscipline.ToString)

                            Dim i = Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception

                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                        End Try

                    End Using

                End If

                tx.Commit()

            End Using

        End Using

        Return rc

    End Function

    ''' <summary>
    ''' Same hard or soft delete rule as the single-key version, applied to every key in the list
    ''' with one statement.
    ''' </summary>
    Public Async Function DeleteReportDisciplineListToSyncAsync(RecordInSync As Boolean, syncReportDisciplineGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext

        Dim tableName As String = "tblReportDiscipline"

        If UseMasterDatabase Then
            tableName = $"{tableName}Master"
        End If

        Dim syncGuids = ""

        ' Builds a quoted, comma-separated list for the In clause; two keys give 'key1','key2'
        ' with a comma only between items.
        For Each g In syncReportDisciplineGuids
            If syncGuids <> "" Then
                syncGuids &= ","
            End If
            ' Guid.ToString gives the same lowercase hyphenated text the upsert stores, so the
            ' string comparison matches stored keys.
            syncGuids &= $"'{g.ToString}'"
        Next

        Using db As New DatabaseConnection

            Using tx As SqliteTransaction = db.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using cmd As New SqliteCommand($"Delete from {tableName} where [ReportDiscipline] In ({syncGuids})", db.Connection, tx)

                        cmd.CommandType = System.Data.CommandType.Text

                        Try

                            Dim i = Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception

                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                        End Try

                    End Using

                Else

                    Using cmd As New SqliteCommand($"Update {tableName} Set RecordDeleted = 1 where [ReportDiscipline] In ({syncGuids})", db.Connection, tx)

                        cmd.CommandType = System.Data.CommandType.Text

                        Try

                            Dim i = Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception

                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                        End Try

                    End Using

                End If

                tx.Commit()

            End Using

        End Using

        Return rc

    End Function

    ''' <summary>
    ''' Predicate is a raw SQL fragment placed inside parentheses, so an Or within it cannot bypass
    ''' the RecordDeleted filter; for example "a or b" becomes where (a or b) and RecordDeleted = 0.
    ''' </summary>
    Public Async Function ReportDisciplineLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineModel))

        Dim rc As New ServerLKModelListReplyContext(Of LKReportDisciplineModel)
        Dim models As New List(Of LKReportDisciplineModel)
        Dim SQLSelect As String = ""

        Dim TableName As String = "tblReportDiscipline"

        If UseMasterDatabase Then
            TableName = $"{TableName}Master"
        End If

        ' A sort order from the base proxy wins; an empty one falls back to the description
        ' column.
        Dim CurrentSortOrder As String = GetLookupListSortOrder()
        If CurrentSortOrder = "" Then
            CurrentSortOrder = $"order by {TableName}.DisciplineDsc"
        End If

        SQLSelect = LookupSQL()

        If Predicate = "" Then
            SQLSelect = $"{SQLSelect} where {TableName}.RecordDeleted = 0 {CurrentSortOrder}"
        Else
            SQLSelect = $"{SQLSelect} where ({Predicate}) and {TableName}.RecordDeleted = 0 {CurrentSortOrder}"
        End If

        Using db As New DatabaseConnection
            Using cmd As New SqliteCommand(SQLSelect, db.Connection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text

                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            models.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' Set only after every row has been read; no matching rows give an empty list
                    ' with Success left unchanged.
                    rc.ModelList = models

                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using

        Return rc

    End Function

#End Region

#Region "API"


    ''' <summary>
    ''' Reuses the lookup with a key predicate qualified by the same table name, so soft-deleted
    ''' rows are excluded. A missing key yields a Nothing model with no error.
    ''' </summary>
    Public Async Function ReportDisciplineLookupItemAsync(ReportDiscipline As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportDisciplineModel))

        Dim rc As New ServerLKModelReplyContext(Of LKReportDisciplineModel)

        Dim tableName = If(UseMasterDatabase, "tblReportDisciplineMaster", "tblReportDiscipline")

        Dim rclk = Await ReportDisciplineLookupAsync($"{tableName}.ReportDiscipline = '{ReportDiscipline}'")

        If rclk.Success Then
            rc.Model = rclk.ModelList.FirstOrDefault
        Else
            rc.SetError(rclk.ErrorContext, "")
        End If

        Return rc

    End Function

    Public Async Function GetReportDisciplineModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportDisciplineModel))

        ' Paging values go into a query string; the Boolean is written as True or False.
        Dim p = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ReportDisciplineModel)("ReportDiscipline/GetReportDisciplineModelList", p).ConfigureAwait(False)

    End Function

#Region "Get ReportDiscipline Model"

    ''' <summary>
    ''' The dependants mask is passed to the service unchanged; how it is read is decided by the
    ''' service.
    ''' </summary>
    Public Async Function GetReportDisciplineModelAsync(ReportDiscipline As Guid, ReportDisciplineDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ReportDisciplineModel))

        Dim p = $"ReportDiscipline={ReportDiscipline}&ReportDisciplineDependantsMask={ReportDisciplineDependantsMask}"

        Return Await GetModelAsync(Of ReportDisciplineModel)("ReportDiscipline", p).ConfigureAwait(False)

    End Function

#End Region

#Region "Update ReportDiscipline Model"


    Public Async Function UpdateReportDisciplineModelAsync(ReportDisciplineModel As ReportDisciplineModel) As Task(Of ServerReplyContext)

        Dim rc = Await UpdateModelAsync("ReportDiscipline", ReportDisciplineModel).ConfigureAwait(False)

        If rc.Success Then
            ' Changes are accepted only after the service reports success, so a failed update
            ' leaves the model's added or modified state in place.
            ReportDisciplineModel.AcceptAllChanges()
        End If

        Return rc

    End Function

#End Region

#Region "Update ReportDiscipline Model List"

    Public Async Function UpdateReportDisciplineModelListAsync(ReportDisciplineModels As List(Of ReportDisciplineModel)) As Task(Of ServerReplyContext)

        ' An empty list makes no service call and returns a fresh reply context.
        If ReportDisciplineModels.Count > 0 Then

            ' Only added, modified or deleted models are sent; if none qualify, the service is
            ' still called with an empty list.
            Dim AddedorModifiedorDelete = From m In ReportDisciplineModels
                                          Where m.IsAddedOrModified Or m.IsDeleted

            Dim AddedOrModifiedList = AddedorModifiedorDelete.ToList

            Dim rc = Await UpdateModelListAsync("ReportDiscipline", AddedOrModifiedList).ConfigureAwait(False)

            If rc.Success Then

                ' Accepts changes only on the models that were sent, after success.
                For Each m In AddedOrModifiedList
                    m.AcceptAllChanges()
                Next

            End If

            Return rc

        Else

            Dim rc As New ServerReplyContext
            Return rc

        End If

    End Function

#End Region


    ''' <summary>
    ''' Delegates paging and filtering by sync time, customer, owner and split mode to the base
    ''' helper under the ReportDiscipline route.
    ''' </summary>
    Public Async Function GetReportDisciplineToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportDisciplineModel))

        Return Await GetToSyncAsync(Of ReportDisciplineModel)("ReportDiscipline", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Wraps the model in a one-item list so single and batch writes share the same upsert path and
    ''' transaction.
    ''' </summary>
    Public Async Function UpdateReportDisciplineToSyncAsync(RecordInSync As Boolean, ReportDisciplineModel As ReportDisciplineModel) As Task(Of ServerReplyContext)

        Return Await UpdateReportDisciplineListToSyncAsync(RecordInSync, New List(Of ReportDisciplineModel) From {ReportDisciplineModel})

    End Function

#End Region

End Class
