' Keeps a local SQLite copy of report discipline records in step with a server and serves lookup
' lists from that copy. ValidateLocalTable runs first in every sync and lookup method. It checks
' the table's recorded schema version and drops and recreates the table when the table is missing
' or the version differs. Server reads and writes go through the inherited GetListAsync, GetAsync,
' UpdateAsync and GetToSyncAsync helpers. The sync-write methods then insert, update or delete
' local rows, and RecordInSync decides whether a row is stamped as matching the server or as a
' pending local change. UseMaster and UseMasterDatabase switch every statement to the table name
' with "Master" appended.
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models

Public Class ReportDisciplineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Parameterless constructor that sets nothing itself, so APIKey keeps whatever the base class
    ''' gives it.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal APIKey As String)
        ' Stores the key on the inherited APIKey property.
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table already existed at the current version. It is False
    ''' when the table was just created and is empty. Success is False if the version or
    ''' existence checks, the drop or a create statement fail.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True, so a call that finds the table already in ValidatedObjectList
        ' reports True without touching the database.
        Dim SCtx = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Each method in this class derives the name the same way: "tblReportDiscipline", or
        ' "tblReportDisciplineMaster" when the master flag is set, so the local and master tables
        ' are validated and tracked separately.
        Dim tableName = "tblReportDiscipline"
        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If
        ' Once a name is in ValidatedObjectList, later calls skip the version check entirely, so
        ' each table is examined at most once while that list holds its name.
        If LocalDatabase.ValidatedObjectList.Contains(tableName) = False Then
            ' Schema version this code expects; changing it makes the next validation drop and
            ' recreate the table, losing any local rows.
            Dim VersionNo As Integer = 1
            ' The stored version is compared with VersionNo below, and the code further down
            ' treats -1 as meaning there is no tblSyncTables row for this table yet.
            Dim LocalVCtx = LocalDatabase.GetLocalObjectVersionNo(tableName)
            If LocalVCtx.Success = False Then
                ' Converts the failed version lookup into a Boolean reply carrying its error, with
                ' ReplyObject False.
                SCtx = LocalVCtx.asServerObjectReplyContext(Of Boolean)(False)
                Return SCtx
            End If
            Dim TableExistsCtx = LocalDatabase.TableExists(tableName)
            If TableExistsCtx.Success = False Then
                ' On failure the existence check's own reply is handed back unchanged.
                Return TableExistsCtx
            End If

            ' Cases: stored version 1 with the table present skips everything; stored -1 with the
            ' table present drops it, creates it and inserts a version row; stored 1 with the
            ' table missing only creates it and updates the version row.
            If LocalVCtx.ReplyObject <> VersionNo OrElse TableExistsCtx.ReplyObject = False Then
                'Drop Table
                If TableExistsCtx.ReplyObject = True Then
                    ' The drop has to come first because the CREATE TABLE below has no IF NOT
                    ' EXISTS and would fail on an existing table.
                    Dim SdrCtx = LocalDatabase.ExecuteLocalSQL($"Drop table {tableName}")
                    If SdrCtx.Success = False Then
                        SCtx.Success = False
                        SCtx.ErrorContext = SdrCtx.ErrorContext
                        Return SCtx
                    End If
                End If
                'Create
                Dim sb As New Text.StringBuilder
                ' ReportDiscipline holds the GUID as text and is the primary key. RecordDeleted is
                ' the soft-delete flag that lookups filter on. ModifiedDateTime and
                ' LastSyncDateTime are written by the sync methods below.
                sb.AppendLine($"CREATE TABLE {tableName}(")
                sb.AppendLine("  [ReportDiscipline] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [DisciplineDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                sb.AppendLine("  [IsReportable] [bit]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' A failed create returns before the version row is written, so the next call sees
                ' the old version and tries again.
                Dim CreateCtx = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If CreateCtx.Success = False Then
                    SCtx.Success = False
                    SCtx.ErrorContext = CreateCtx.ErrorContext
                    Return SCtx
                End If
                'Update Version ID
                If LocalVCtx.ReplyObject = -1 Then
                    ' No version row existed (-1), so one is inserted; the Else branch updates the
                    ' existing row instead.
                    CreateCtx = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{tableName}',{VersionNo})")
                    If CreateCtx.Success = False Then
                        SCtx.Success = False
                        SCtx.ErrorContext = CreateCtx.ErrorContext
                        Return SCtx
                    End If
                Else
                    CreateCtx = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={VersionNo} where TableName = '{tableName}'")
                    If CreateCtx.Success = False Then
                        SCtx.Success = False
                        SCtx.ErrorContext = CreateCtx.ErrorContext
                        Return SCtx
                    End If
                End If
                ' False tells callers that the table was just created and is empty;
                ' GetReportDisciplineToSyncAsync passes this value on to GetToSyncAsync.
                SCtx.ReplyObject = False
            End If
            ' The name is recorded only after every step succeeded, because each failure above
            ' returns earlier, so a failed validation is retried on the next call.
            LocalDatabase.ValidatedObjectList.Add($"{tableName}")
        End If
        Return SCtx
    End Function


#Region "Lookup Methods"
    ''' <summary>
    ''' Maps the current reader row to a lookup model. The text key is parsed back into a Guid, so a
    ''' row whose key is not a GUID string throws here. Archive and IsReportable go through CBool.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportDisciplineModel
        Return New LKReportDisciplineModel With {
            .ReportDiscipline = Guid.Parse(CStr(sdr("ReportDiscipline"))),
            .DisciplineDsc = CStr(sdr("DisciplineDsc")),
            .Archive = CBool(sdr("Archive")),
            .IsReportable = CBool(sdr("IsReportable"))
            }
    End Function
    ''' <summary>
    ''' Returns an unfiltered select; callers append their own where clause and qualify columns with
    ''' the same table name.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim tableName = "tblReportDiscipline"
        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If
        Return $"Select * from {tableName}"
    End Function

#End Region

#Region "Retrieval"
    Public Async Function GetReportDisciplineListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineModel))
        ' Booleans are interpolated as "True" or "False"; Offset and Take are passed to the server
        ' for paging.
        Dim params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ReportDisciplineModel)("ReportDiscipline/GetReportDisciplineListAsync", params, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetReportDisciplineAsync(ByVal ReportDiscipline As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ReportDisciplineModel))
        ' The Guid is interpolated in its default hyphenated form.
        Dim params As String = $"ReportDiscipline={ReportDiscipline}"
        Return Await GetAsync(Of ReportDisciplineModel)("ReportDiscipline", params, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdateReportDisciplineAsync(ByVal ReportDisciplineModel As ReportDisciplineModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rCtx = Await UpdateAsync(Of ReportDisciplineModel)("ReportDiscipline", ReportDisciplineModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful update, so a failed update leaves the
        ' model's tracked changes in place for another attempt.
        If rCtx.Success = True Then
            ReportDisciplineModel.AcceptAllChanges()
        End If
        Return rCtx
    End Function
#End Region

#Region "Synchronization"
    Public Async Function GetReportDisciplineToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncReportDisciplineModel))
        ' Validation runs first, and its ReplyObject (False when the table was just created) is
        ' forwarded to GetToSyncAsync together with the paging values.
        Dim ctx = ValidateLocalTable(UseMasterDatabase)
        If ctx.Success Then
            Return Await GetToSyncAsync(Of syncReportDisciplineModel)("ReportDiscipline", ctx.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim rp As New ServerLKModelListReplyContext(Of syncReportDisciplineModel)
            ' If validation fails, an empty list reply carrying the validation error is returned
            ' and no server call is made.
            rp.SetError(ctx.ErrorContext, "")
            Return rp
        End If
    End Function

    Public Async Function UpdateReportDisciplineToSyncAsync(ByVal RecordInSync As Boolean, syncReportDisciplineModel As syncReportDisciplineModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that one code path handles both forms.
        Return Await UpdateReportDisciplineListToSyncAsync(RecordInSync, New List(Of syncReportDisciplineModel) From {syncReportDisciplineModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table in list order. Records written before a failure stay
    ''' written, because no transaction wraps the loop.
    ''' </summary>
    Public Async Function UpdateReportDisciplineListToSyncAsync(ByVal RecordInSync As Boolean, syncReportDisciplineModels As List(Of syncReportDisciplineModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx = ValidateLocalTable(UseMasterDatabase)
        If ctx.Success = False Then Return ctx.ToServerReplyContext

        Dim tableName = "tblReportDiscipline"
        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If
        ' The three commands are built once and reused for every record, with their parameters
        ' cleared before each use, and they are disposed in the Finally block.
        Dim LocalCheckCmd As New Microsoft.Data.Sqlite.SqliteCommand($"Select [ReportDiscipline] from {tableName} where ReportDiscipline = @ReportDiscipline", LocalDatabase.LocalDatabaseConnection)
        LocalCheckCmd.CommandType = Data.CommandType.Text
        Dim LocalUpdateCmd As New Microsoft.Data.Sqlite.SqliteCommand($"Update {tableName} Set [ReportDiscipline] = @ReportDiscipline,[DisciplineDsc] = @DisciplineDsc,[Archive] = @Archive,[IsReportable] = @IsReportable,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportDiscipline]= @ReportDiscipline", LocalDatabase.LocalDatabaseConnection)
        LocalUpdateCmd.CommandType = Data.CommandType.Text
        Dim LocalInsertCmd As New Microsoft.Data.Sqlite.SqliteCommand($"Insert into {tableName}([ReportDiscipline],[DisciplineDsc],[Archive],[IsReportable],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportDiscipline,@DisciplineDsc,@Archive,@IsReportable,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        LocalInsertCmd.CommandType = Data.CommandType.Text

        Dim ServerCtx = New ServerReplyContext
        Try
            For Each syncReportDisciplineModel In syncReportDisciplineModels
                'Record Exists Locally? If Not then insert.
                Dim RecordExists = False
                ' For a new database the existence query is skipped and every record takes the
                ' insert path.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    LocalCheckCmd.Parameters.Clear()
                    LocalCheckCmd.Parameters.AddWithValue("@ReportDiscipline", syncReportDisciplineModel.ReportDiscipline.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await LocalCheckCmd.ExecuteReaderAsync
                            ' Any returned row counts as existing; the primary key allows at most
                            ' one.
                            Do While sdr.Read
                                RecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        ' A failed existence check returns at once; the Finally block still
                        ' disposes the commands.
                        ServerCtx.Success = False
                        ServerCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCheckCmd)
                        Return ServerCtx
                    End Try
                End If
                If RecordExists Then
                    ' The update does not set RecordDeleted, so a soft-deleted row keeps its flag
                    ' when its other fields are refreshed.
                    LocalUpdateCmd.Parameters.Clear()
                    Try
                        LocalUpdateCmd.Parameters.AddWithValue("@ReportDiscipline", syncReportDisciplineModel.ReportDiscipline.ToString)
                        LocalUpdateCmd.Parameters.AddWithValue("@DisciplineDsc", syncReportDisciplineModel.DisciplineDsc)
                        LocalUpdateCmd.Parameters.AddWithValue("@Archive", syncReportDisciplineModel.Archive)
                        LocalUpdateCmd.Parameters.AddWithValue("@IsReportable", syncReportDisciplineModel.IsReportable)
                        ' RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime
                        ' with now, so the row is marked as matching the server. False stamps
                        ' ModifiedDateTime with now, marking a pending local change, and keeps the
                        ' model's own LastSyncDateTime. Both use "yyyy-MM-dd HH:mm" in local time,
                        ' so seconds are dropped: 14:05:59 is stored as 14:05.
                        If RecordInSync Then
                            LocalUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            LocalUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            LocalUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            LocalUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{syncReportDisciplineModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await LocalUpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ServerCtx.Success = False
                        ServerCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalUpdateCmd)
                        Return ServerCtx
                    End Try
                Else 'Does not exist, insert
                    Try
                        LocalInsertCmd.Parameters.Clear()
                        ' Inserted rows always start with RecordDeleted = 0, which is written as a
                        ' literal in the insert statement.
                        LocalInsertCmd.Parameters.AddWithValue("@ReportDiscipline", syncReportDisciplineModel.ReportDiscipline.ToString)
                        LocalInsertCmd.Parameters.AddWithValue("@DisciplineDsc", syncReportDisciplineModel.DisciplineDsc)
                        LocalInsertCmd.Parameters.AddWithValue("@Archive", syncReportDisciplineModel.Archive)
                        LocalInsertCmd.Parameters.AddWithValue("@IsReportable", syncReportDisciplineModel.IsReportable)
                        ' The same RecordInSync stamping rule as the update branch applies here.
                        If RecordInSync Then
                            LocalInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            LocalInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            LocalInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            LocalInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{syncReportDisciplineModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await LocalInsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ServerCtx.Success = False
                        ServerCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalInsertCmd)
                        ' An insert failure leaves the loop rather than returning, so the error in
                        ' ServerCtx still reaches the caller through the final Return.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' The outer catch adds connection details instead of command text, because the failure
            ' may not belong to a single command.
            ServerCtx.Success = False
            ServerCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ServerCtx.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
        Finally
            ' Runs on every path, including the early Returns inside the loop.
            LocalCheckCmd.Dispose()
            LocalUpdateCmd.Dispose()
            LocalInsertCmd.Dispose()
        End Try
        Return ServerCtx
    End Function


    ''' <summary>
    ''' With RecordInSync True the row is physically removed. Otherwise it stays with RecordDeleted
    ''' = 1, which both lookup methods filter out. Errors are recorded in the reply rather than
    ''' thrown, and deleting an id that has no row affects nothing.
    ''' </summary>
    Public Async Function DeleteReportDisciplineToSyncAsync(ByVal RecordInSync As Boolean, ReportDiscipline As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx = ValidateLocalTable(UseMasterDatabase)
        If ctx.Success = False Then Return ctx.ToServerReplyContext

        Dim tableName = "tblReportDiscipline"
        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If
        Dim ServerCtx = New ServerReplyContext
        If RecordInSync Then
            Using LocalCmd As New Microsoft.Data.Sqlite.SqliteCommand($"Delete from {tableName} where [ReportDiscipline] = @ReportDiscipline", LocalDatabase.LocalDatabaseConnection)
                LocalCmd.CommandType = Data.CommandType.Text
                Try
                    ' The id is bound as its string form, matching how the sync methods store the
                    ' key.
                    LocalCmd.Parameters.AddWithValue("@ReportDiscipline", ReportDiscipline.ToString)
                    Await LocalCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ServerCtx.Success = False
                    ServerCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCmd)
                End Try
            End Using
        Else
            ' Soft delete: the row remains in the table but is hidden from lookups.
            Using LocalCmd As New Microsoft.Data.Sqlite.SqliteCommand($"Update {tableName} Set RecordDeleted = 1 where [ReportDiscipline] = @ReportDiscipline", LocalDatabase.LocalDatabaseConnection)
                LocalCmd.CommandType = Data.CommandType.Text
                Try
                    LocalCmd.Parameters.AddWithValue("@ReportDiscipline", ReportDiscipline.ToString)
                    Await LocalCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ServerCtx.Success = False
                    ServerCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCmd)
                End Try
            End Using
        End If
        Return ServerCtx
    End Function
    ''' <summary>
    ''' List form of the delete. It removes or soft-deletes every row whose key is in the given
    ''' list, using a single statement.
    ''' </summary>
    Public Async Function DeleteReportDisciplineListToSyncAsync(ByVal RecordInSync As Boolean, syncReportDisciplineGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx = ValidateLocalTable(UseMasterDatabase)
        If ctx.Success = False Then Return ctx.ToServerReplyContext

        Dim tableName = "tblReportDiscipline"
        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If

        ' Builds a comma-separated list of quoted GUID strings for the IN clause. For two ids it
        ' reads 'id1','id2'. An empty list gives "In ()", which SQLite accepts and which matches
        ' no rows.
        Dim GuidList = ""
        For Each g In syncReportDisciplineGuids
            ' The separator goes before every value except the first.
            If GuidList <> "" Then
                GuidList &= ","
            End If
            GuidList &= $"'{g.ToString}'"
        Next

        Dim ServerCtx = New ServerReplyContext
        If RecordInSync Then
            ' The GUID strings are written into the statement text, so the command carries no
            ' parameters.
            Using LocalCmd As New Microsoft.Data.Sqlite.SqliteCommand($"Delete from {tableName} where [ReportDiscipline] In ({GuidList})", LocalDatabase.LocalDatabaseConnection)
                LocalCmd.CommandType = Data.CommandType.Text
                Try
                    Await LocalCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ServerCtx.Success = False
                    ServerCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCmd)
                End Try
            End Using
        Else
            Using LocalCmd As New Microsoft.Data.Sqlite.SqliteCommand($"Update {tableName} Set RecordDeleted = 1 where [ReportDiscipline] In ({GuidList})", LocalDatabase.LocalDatabaseConnection)
                LocalCmd.CommandType = Data.CommandType.Text
                Try
                    Await LocalCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ServerCtx.Success = False
                    ServerCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCmd)
                End Try
            End Using
        End If
        Return ServerCtx
    End Function
#End Region


#Region "Lookup Methods"
    ''' <summary>
    ''' Builds "Select * from T where (Predicate) and T.RecordDeleted = 0 order by ...". With no
    ''' predicate and no configured order, it becomes "Select * from tblReportDiscipline where
    ''' tblReportDiscipline.RecordDeleted = 0 order by tblReportDiscipline.DisciplineDsc". The
    ''' predicate is raw SQL in parentheses, so an OR inside it cannot escape the RecordDeleted
    ''' filter.
    ''' </summary>
    Public Async Function ReportDisciplineLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineModel))
        Dim lkCtx As New ServerLKModelListReplyContext(Of LKReportDisciplineModel)
        Dim ValidateLocalCtx = ValidateLocalTable(UseMasterDatabase)
        Dim tableName = "tblReportDiscipline"
        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If
        If ValidateLocalCtx.Success Then
            Dim strSql As String = ""
            ' The configured sort order is appended verbatim, so it must be a complete "order by"
            ' clause; when empty it falls back to ordering by DisciplineDsc.
            Dim sortOrder As String = GetLookupListSortOrder()
            If sortOrder = "" Then sortOrder = $"order by {tableName}.DisciplineDsc"
            strSql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strSql = strSql & " where " & tableName & ".RecordDeleted = 0 " & sortOrder
            Else
                strSql = strSql & $" where ({Predicate}) and {tableName}.RecordDeleted = 0 {sortOrder}"
            End If
            Using sqlCmd As New SqliteCommand(strSql, LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlCmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ' Rows are added in query order, so the sort order above sets the list
                            ' order.
                            lkCtx.ModelList.Add(ReportDisciplineProxy.ReadLookup(sdr))
                        Loop
                    End Using
                    Return lkCtx
                Catch ex As Exception
                    lkCtx.Success = False
                    lkCtx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lkCtx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                    Return lkCtx
                End Try
            End Using
        End If
        ' Reached only when validation failed, because both branches inside the If return.
        lkCtx.Success = False
        lkCtx.ErrorContext = ValidateLocalCtx.ErrorContext
        Return lkCtx
    End Function

    ''' <summary>
    ''' Looks up a single non-deleted row by id. If no row matches, Model stays unset and the reply
    ''' is not marked as failed.
    ''' </summary>
    Public Async Function ReportDisciplineLookupItemAsync(ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKReportDisciplineModel))
        Dim objLocalCheckCtx = ValidateLocalTable(UseMasterDatabase)
        If objLocalCheckCtx.Success = False Then Return New ServerLKModelReplyContext(Of LKReportDisciplineModel) With {.Success = False, .ErrorContext = objLocalCheckCtx.ErrorContext}
        Dim tableName = "tblReportDiscipline"
        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If
        Dim ctx As New ServerLKModelReplyContext(Of LKReportDisciplineModel)
        ' The id is formatted with Guid.ToString, the same form the sync methods store, so the
        ' text comparison matches. Soft-deleted rows are excluded.
        Using sqlCmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ReportDiscipline = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                sqlCmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                    Do While sdr.Read
                        ' The loop keeps the last row read; the primary key means there is at most
                        ' one.
                        ctx.Model = ReportDisciplineProxy.ReadLookup(sdr)
                    Loop
                End Using
                Return ctx
            Catch ex As Exception
                ctx.Success = False
                ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                Return ctx
            End Try
        End Using
    End Function
#End Region

End Class
