' Keeps a local SQLite copy of discipline-technique links in step with a remote service, and
' passes remote list, get and update calls on to helpers inherited from TortenixBaseProxy. Every
' local operation first calls ValidateLocalTable, which builds or rebuilds the table (or its
' "Master" twin) when the version in tblSyncTables is not 1, and caches the result in
' LocalDatabase.ValidatedObjectList. The sync methods write rows fetched from the server into that
' table and set ModifiedDateTime and LastSyncDateTime according to RecordInSync. The lookup
' methods read rows not marked RecordDeleted back through LookupSQL and ReadLookup. All local
' commands share LocalDatabase.LocalDatabaseConnection.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class ReportDisciplineTechniqueProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Parameterless constructor that leaves the API key to the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the API key on the base proxy before any remote call is made; the parameterless base
    ''' constructor still runs first, implicitly.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Returns ReplyObject True when the table was already valid and False when it has just been
    ''' created or rebuilt, which GetReportDisciplineTechniqueToSyncAsync forwards to the server
    ''' fetch. A failure from any step returns Success False with that step's error, and the table
    ''' is then not cached as validated. Example: an existing table at version 0 is dropped,
    ''' recreated with both indexes, and its tblSyncTables row is set to 1, giving ReplyObject
    ''' False; a later call with the same flag skips all of this through the cache.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim cmd As System.Text.StringBuilder = Nothing
        Dim rtn = New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}
        ' The master flag selects a separate physical table, so each variant is validated and
        ' cached under its own name.
        Dim TableName As String = "tblReportDisciplineTechnique"
        If UseMasterDatabase Then TableName &= "Master"
        ' The cache check means the version lookup and DDL run at most once per table name for as
        ' long as the list keeps its contents.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Schema version this code expects; any other stored number forces a drop and rebuild.
            Dim DBVersion As Integer = 1
            Dim versionRtn = LocalDatabase.GetLocalObjectVersionNo(TableName)
            Dim exists As ServerObjectReplyContext(Of Boolean) = Nothing
            If Not versionRtn.Success Then
                ' A failed version lookup stops validation before the table is checked or touched.
                Return versionRtn.asServerObjectReplyContext(Of Boolean)(False)
            Else
                exists = LocalDatabase.TableExists(TableName)
                If Not exists.Success Then Return exists
            End If
            ' Rebuilds when the version differs or the table is missing, even if the version
            ' matches. Example: version 1 with no table still creates the table.
            If versionRtn.ReplyObject <> DBVersion OrElse Not exists.ReplyObject Then
                ' Drops only an existing table, so an outdated table loses all of its local rows
                ' here.
                If exists.ReplyObject Then
                    Dim localReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not localReply.Success Then
                        rtn.Success = False
                        rtn.ErrorContext = localReply.ErrorContext
                        Return rtn
                    End If
                End If

                cmd = New System.Text.StringBuilder
                cmd.AppendLine("CREATE TABLE " & TableName & "(")
                ' Guid keys are stored as text, which is why ReadLookup parses them back with
                ' Guid.Parse and the write methods bind Guid.ToString values.
                cmd.AppendLine("  [ReportDisciplineTechnique] [text]  Not NULL Primary Key, ")
                cmd.AppendLine("  [ReportDiscipline] [text]  Not NULL, ")
                cmd.AppendLine("  [ReportTechnique] [text]  Not NULL, ")
                cmd.AppendLine("  [Position] [smallint]  Not NULL, ")
                cmd.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' RecordDeleted is the soft-delete flag that every lookup filters on and that the
                ' non-in-sync delete methods set to 1.
                cmd.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                cmd.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                cmd.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createReply = LocalDatabase.ExecuteLocalSQL(cmd.ToString)
                If Not createReply.Success Then
                    rtn.Success = False
                    rtn.ErrorContext = createReply.ErrorContext
                    Return rtn
                End If

                cmd = New System.Text.StringBuilder
                ' Index on the discipline key, which backs
                ' ReportDisciplineTechniqueLookupByReportDisciplineAsync.
                cmd.AppendLine("CREATE INDEX " & TableName & "_ReportDiscipline On " & TableName & " (ReportDiscipline)")
                createReply = LocalDatabase.ExecuteLocalSQL(cmd.ToString)
                If Not createReply.Success Then
                    rtn.Success = False
                    rtn.ErrorContext = createReply.ErrorContext
                    Return rtn
                End If
                cmd = New System.Text.StringBuilder
                ' Index on the technique key, which backs
                ' ReportDisciplineTechniqueLookupByReportTechniqueAsync.
                cmd.AppendLine("CREATE INDEX " & TableName & "_ReportTechnique On " & TableName & " (ReportTechnique)")
                createReply = LocalDatabase.ExecuteLocalSQL(cmd.ToString)
                If Not createReply.Success Then
                    rtn.Success = False
                    rtn.ErrorContext = createReply.ErrorContext
                    Return rtn
                End If

                ' A version of -1 is treated as having no tblSyncTables row, so a row is inserted;
                ' any other value updates the existing row to version 1.
                If versionRtn.ReplyObject = -1 Then
                    createReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                    If Not createReply.Success Then
                        rtn.Success = False
                        rtn.ErrorContext = createReply.ErrorContext
                        Return rtn
                    End If
                Else
                    createReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                    If Not createReply.Success Then
                        rtn.Success = False
                        rtn.ErrorContext = createReply.ErrorContext
                        Return rtn
                    End If
                End If
                ' Tells callers that the table is now empty and freshly built rather than carried
                ' over.
                rtn.ReplyObject = False
            End If
            ' Marks the name as validated, both when it was already current and after a successful
            ' rebuild.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Maps one reader row to the lookup model and reads only the key, foreign keys, Position and
    ''' Archive. Guid.Parse throws if a stored key is not valid GUID text, and CInt/CBool throw on
    ''' NULL, although the schema declares these columns NOT NULL.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKReportDisciplineTechniqueModel
        Dim rtn As New LKReportDisciplineTechniqueModel With {
            .ReportDisciplineTechnique = Guid.Parse(CStr(sdr("ReportDisciplineTechnique"))),
            .ReportDiscipline = Guid.Parse(CStr(sdr("ReportDiscipline"))),
            .ReportTechnique = Guid.Parse(CStr(sdr("ReportTechnique"))),
            .Position = CInt(sdr("Position")),
            .Archive = CBool(sdr("Archive"))}
        Return rtn
    End Function
    ''' <summary>
    ''' Returns an unfiltered select over the chosen table with no WHERE clause; every caller
    ''' appends its own filter and sort, so this must stay a bare SELECT.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim SQL As String
        Dim TableName As String = "tblReportDisciplineTechnique"

        If UseMasterDatabase Then TableName &= "Master"
        SQL = "Select * from " & TableName & ""
        Return SQL
    End Function

    ''' <summary>
    ''' Pages the remote list by passing IncludeArchive, Offset and Take as a query string whose
    ''' keys come from the parameter names. Example: False, 0, 50 gives
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetReportDisciplineTechniqueListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechniqueModel))
        Dim rtn As ServerModelListReplyContext(Of ReportDisciplineTechniqueModel)
        Dim cmd As String

        cmd = $"{NameOf(IncludeArchive)}={IncludeArchive}&{NameOf(Offset)}={Offset}&{NameOf(Take)}={Take}"
        rtn = Await GetListAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique/GetReportDisciplineTechniqueListAsync", cmd, UseMaster).ConfigureAwait(False)
        Return rtn
    End Function
    ''' <summary>
    ''' Fetches one record from the base controller route, with the Guid in its default hyphenated
    ''' form as the only query value.
    ''' </summary>
    Public Async Function GetReportDisciplineTechniqueAsync(ReportDisciplineTechnique As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ReportDisciplineTechniqueModel))
        Dim rtn As ServerModelReplyContext(Of ReportDisciplineTechniqueModel)
        Dim cmd As String

        cmd = $"{NameOf(ReportDisciplineTechnique)}={ReportDisciplineTechnique}"
        rtn = Await GetAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique", cmd, UseMaster).ConfigureAwait(False)
        Return rtn
    End Function
    ''' <summary>
    ''' Asks the server for every link that belongs to one discipline; nothing is read from or
    ''' written to the local table.
    ''' </summary>
    Public Async Function GetReportDisciplineTechniqueByReportDisciplineAsync(ReportDiscipline As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechniqueModel))
        Dim rtn As ServerModelListReplyContext(Of ReportDisciplineTechniqueModel)
        Dim cmd As String

        cmd = $"{NameOf(ReportDiscipline)}={ReportDiscipline}"
        rtn = Await GetListAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique/GetReportDisciplineTechniqueByReportDisciplineAsync", cmd, UseMaster).ConfigureAwait(False)
        Return rtn
    End Function
    ''' <summary>
    ''' Same as the discipline variant, but filters on the technique key on the server side.
    ''' </summary>
    Public Async Function GetReportDisciplineTechniqueByReportTechniqueAsync(ReportTechnique As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechniqueModel))
        Dim rtn As ServerModelListReplyContext(Of ReportDisciplineTechniqueModel)
        Dim cmd As String

        cmd = $"{NameOf(ReportTechnique)}={ReportTechnique}"
        rtn = Await GetListAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique/GetReportDisciplineTechniqueByReportTechniqueAsync", cmd, UseMaster).ConfigureAwait(False)
        Return rtn
    End Function
    ''' <summary>
    ''' Sends one model to the server and clears its change tracking only after success, so a failed
    ''' call leaves the model marked as changed and it can be sent again.
    ''' </summary>
    Public Async Function UpdateReportDisciplineTechniqueAsync(ReportDisciplineTechniqueModel As ReportDisciplineTechniqueModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtn As ServerReplyContext
        rtn = Await UpdateAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique", ReportDisciplineTechniqueModel, UseMaster).ConfigureAwait(False)
        If rtn.Success Then
            ReportDisciplineTechniqueModel.AcceptAllChanges()
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted, then accepts changes on those
    ''' models alone once the server reports success. An empty input list returns a fresh reply
    ''' context without contacting the server; a non-empty list with no changes still makes the
    ''' call, with an empty list.
    ''' </summary>
    Public Async Function UpdateReportDisciplineTechniqueListAsync(ReportDisciplineTechniqueModels As List(Of ReportDisciplineTechniqueModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtn As ServerReplyContext
        Dim ChangedModels As List(Of ReportDisciplineTechniqueModel)
        If ReportDisciplineTechniqueModels.Count > 0 Then
            ChangedModels = ReportDisciplineTechniqueModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            rtn = Await UpdateListAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique", ChangedModels, UseMaster).ConfigureAwait(False)
            If rtn.Success Then
                For Each mdl In ChangedModels
                    mdl.AcceptAllChanges()
                Next
            End If
        Else
            rtn = New ServerReplyContext
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Validates the local table first, so a table that cannot be built never leads to a server
    ''' fetch; the validation error is copied into the list reply instead.
    ''' </summary>
    Public Async Function GetReportDisciplineTechniqueToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncReportDisciplineTechniqueModel))
        Dim rtn As ServerLKModelListReplyContext(Of syncReportDisciplineTechniqueModel)
        Dim TableValidationRtn = ValidateLocalTable(UseMasterDatabase)

        If TableValidationRtn.Success Then
            ' Passes along whether the local table was already valid (True) or just rebuilt
            ' (False), together with the paging values and the last sync time.
            rtn = Await GetToSyncAsync(Of syncReportDisciplineTechniqueModel)("ReportDisciplineTechnique", TableValidationRtn.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            rtn = New ServerLKModelListReplyContext(Of syncReportDisciplineTechniqueModel)
            rtn.SetError(TableValidationRtn.ErrorContext, "")
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Single-record form that wraps the model in a one-item list and reuses the list method, so
    ''' both follow the same insert-or-update rules.
    ''' </summary>
    Public Async Function UpdateReportDisciplineTechniqueToSyncAsync(RecordInSync As Boolean, syncReportDisciplineTechniqueModel As syncReportDisciplineTechniqueModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtn As ServerReplyContext
        Dim models As List(Of syncReportDisciplineTechniqueModel)

        models = New List(Of syncReportDisciplineTechniqueModel)
        models.Add(syncReportDisciplineTechniqueModel)
        rtn = Await UpdateReportDisciplineTechniqueListToSyncAsync(RecordInSync, models, UseMasterDatabase)
        Return rtn
    End Function
    ''' <summary>
    ''' Upserts each model into the local table: an existing key is updated and a missing key is
    ''' inserted with RecordDeleted 0. With RecordInSync True, ModifiedDateTime is cleared and
    ''' LastSyncDateTime is set to now, which marks the row as matching the server. Otherwise
    ''' ModifiedDateTime is set to now and the model's own LastSyncDateTime is kept. Rows written
    ''' before a failure stay written, because no transaction wraps the loop.
    ''' </summary>
    Public Async Function UpdateReportDisciplineTechniqueListToSyncAsync(RecordInSync As Boolean, syncReportDisciplineTechniqueModels As List(Of syncReportDisciplineTechniqueModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtn As New ServerReplyContext
        Dim cmd As Microsoft.Data.Sqlite.SqliteCommand = Nothing
        Dim ins As Microsoft.Data.Sqlite.SqliteCommand = Nothing
        Dim upd As Microsoft.Data.Sqlite.SqliteCommand = Nothing
        Dim Exist As Boolean
        Dim TableName As String
        Dim TableValidationRtn = ValidateLocalTable(UseMasterDatabase)

        If TableValidationRtn.Success Then
            TableName = "tblReportDisciplineTechnique"
            If UseMasterDatabase = True Then TableName &= "Master"
            ' The three commands are built once and reused for every model, with their parameters
            ' cleared before each use.
            cmd = New SqliteCommand("Select [ReportDisciplineTechnique] from " & TableName & " where ReportDisciplineTechnique = @ReportDisciplineTechnique", LocalDatabase.LocalDatabaseConnection)
            cmd.CommandType = CommandType.Text
            ' The update leaves RecordDeleted unchanged, so a row soft-deleted locally stays
            ' hidden from lookups even after new data is written over it.
            upd = New SqliteCommand("Update " & TableName & " Set [ReportDisciplineTechnique] = @ReportDisciplineTechnique,[ReportDiscipline] = @ReportDiscipline,[ReportTechnique] = @ReportTechnique,[Position] = @Position,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportDisciplineTechnique]= @ReportDisciplineTechnique", LocalDatabase.LocalDatabaseConnection)
            upd.CommandType = CommandType.Text
            ' New rows always start as not deleted.
            ins = New SqliteCommand("Insert into " & TableName & "([ReportDisciplineTechnique],[ReportDiscipline],[ReportTechnique],[Position],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportDisciplineTechnique,@ReportDiscipline,@ReportTechnique,@Position,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            ins.CommandType = CommandType.Text
            Try
                For Each mdl In syncReportDisciplineTechniqueModels
                    Exist = False
                    ' A new database is taken to contain no rows, which skips the existence query
                    ' and sends every model to the insert path.
                    If LocalDatabase.IsNewDatabase Then
                        Exist = False
                    Else
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@ReportDisciplineTechnique", mdl.ReportDisciplineTechnique.ToString)
                        Try
                            ' Any row returned for the key counts as a match; the primary key
                            ' allows at most one.
                            Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                                While rdr.Read
                                    Exist = True
                                End While
                            End Using
                        Catch ReadLocalException As Exception
                            rtn.Success = False
                            rtn.ErrorContext = ProxyHelper.GetErrorContext(ReadLocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                            ' Returning here still runs the outer Finally, so all three commands
                            ' are disposed.
                            Return rtn
                        End Try
                    End If
                    If Exist Then
                        upd.Parameters.Clear()
                        Try
                            upd.Parameters.AddWithValue("@ReportDisciplineTechnique", mdl.ReportDisciplineTechnique.ToString)
                            upd.Parameters.AddWithValue("@ReportDiscipline", mdl.ReportDiscipline.ToString)
                            upd.Parameters.AddWithValue("@ReportTechnique", mdl.ReportTechnique.ToString)
                            upd.Parameters.AddWithValue("@Position", mdl.Position)
                            upd.Parameters.AddWithValue("@Archive", mdl.Archive)
                            If RecordInSync Then
                                upd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                ' Timestamps are stored as text to the minute. Example: a write at
                                ' 14:05:59 stores the time part as "14:05", so two writes within
                                ' the same minute cannot be told apart.
                                upd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            Else
                                upd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                                ' Keeps the model's sync time so that the row still records its
                                ' last server sync while showing a local change.
                                upd.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                            End If
                            ' Each model's write completes before the next model is checked, so
                            ' the command objects are never used concurrently.
                            Await upd.ExecuteNonQueryAsync
                        Catch UpdateLocalException As Exception
                            rtn.Success = False
                            rtn.ErrorContext = ProxyHelper.GetErrorContext(UpdateLocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(upd)
                            Return rtn
                        End Try
                    Else
                        Try
                            ins.Parameters.Clear()
                            ins.Parameters.AddWithValue("@ReportDisciplineTechnique", mdl.ReportDisciplineTechnique.ToString)
                            ins.Parameters.AddWithValue("@ReportDiscipline", mdl.ReportDiscipline.ToString)
                            ins.Parameters.AddWithValue("@ReportTechnique", mdl.ReportTechnique.ToString)
                            ins.Parameters.AddWithValue("@Position", mdl.Position)
                            ins.Parameters.AddWithValue("@Archive", mdl.Archive)
                            If RecordInSync Then
                                ins.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                ins.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            Else
                                ins.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                                ins.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                            End If
                            Await ins.ExecuteNonQueryAsync
                        Catch InsertLocalException As Exception
                            rtn.Success = False
                            rtn.ErrorContext = ProxyHelper.GetErrorContext(InsertLocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ins)
                            ' An insert failure ends the loop instead of returning, so later
                            ' models are skipped and the error is reported through the same final
                            ' Return.
                            Exit For
                        End Try
                    End If
                Next
            Catch LocalException As Exception
                rtn.Success = False
                rtn.ErrorContext = ProxyHelper.GetErrorContext(LocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' Failures outside the per-command handlers record the connection string, not a
                ' command dump.
                rtn.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                cmd.Dispose()
                upd.Dispose()
                ins.Dispose()
            End Try
        Else
            ' When validation fails, its error is converted to the plain reply type and no command
            ' is built.
            rtn = TableValidationRtn.ToServerReplyContext
        End If
        Return rtn
    End Function
    ''' <summary>
    ''' With RecordInSync True the row is physically deleted. Otherwise it is kept with
    ''' RecordDeleted = 1, which every lookup filters out. Deleting a key that does not exist
    ''' affects no rows and still reports success.
    ''' </summary>
    Public Async Function DeleteReportDisciplineTechniqueToSyncAsync(RecordInSync As Boolean, ReportDisciplineTechnique As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtn As ServerReplyContext
        Dim TableName As String
        Dim TableValidationRtn = ValidateLocalTable(UseMasterDatabase)

        If TableValidationRtn.Success Then
            TableName = "tblReportDisciplineTechnique"
            If UseMasterDatabase = True Then TableName &= "Master"
            rtn = New ServerReplyContext
            If RecordInSync Then
                ' The key is bound as a parameter in the same text form that the upsert method
                ' stores.
                Using CUTInsertCmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [ReportDisciplineTechnique] = @ReportDisciplineTechnique", LocalDatabase.LocalDatabaseConnection)
                    CUTInsertCmd.CommandType = CommandType.Text
                    Try
                        CUTInsertCmd.Parameters.AddWithValue("@ReportDisciplineTechnique", ReportDisciplineTechnique.ToString)
                        Await CUTInsertCmd.ExecuteNonQueryAsync
                    Catch DeleteLocalException As Exception
                        rtn.Success = False
                        rtn.ErrorContext = ProxyHelper.GetErrorContext(DeleteLocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CUTInsertCmd)
                    End Try
                End Using
            Else
                ' Soft delete: the row stays in the table but is excluded from all lookup queries.
                Using CUTUpdateCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportDisciplineTechnique] = @ReportDisciplineTechnique", LocalDatabase.LocalDatabaseConnection)
                    CUTUpdateCmd.CommandType = CommandType.Text
                    Try
                        CUTUpdateCmd.Parameters.AddWithValue("@ReportDisciplineTechnique", ReportDisciplineTechnique.ToString)
                        Await CUTUpdateCmd.ExecuteNonQueryAsync
                    Catch UpdateLocalException As Exception
                        rtn.Success = False
                        rtn.ErrorContext = ProxyHelper.GetErrorContext(UpdateLocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CUTUpdateCmd)
                    End Try
                End Using
            End If
        Else
            rtn = TableValidationRtn.ToServerReplyContext
        End If
        Return rtn
    End Function
    ''' <summary>
    ''' Batch form of the delete that applies one statement to all keys, using the same
    ''' physical-or-soft choice controlled by RecordInSync.
    ''' </summary>
    Public Async Function DeleteReportDisciplineTechniqueListToSyncAsync(RecordInSync As Boolean, syncReportDisciplineTechniqueGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtn As ServerReplyContext
        Dim TableName As String
        Dim GuidList As String
        Dim TableValidationRtn = ValidateLocalTable(UseMasterDatabase)

        If TableValidationRtn.Success Then
            TableName = "tblReportDisciplineTechnique"
            If UseMasterDatabase = True Then TableName &= "Master"
            GuidList = ""
            ' Builds a quoted, comma-separated key list for an IN clause. Example: two Guids give
            ' "'<g1>','<g2>'" with no trailing comma, because the separator is added only after
            ' the first item.
            For Each g In syncReportDisciplineTechniqueGuids
                If GuidList <> "" Then GuidList &= ","
                GuidList &= "'" & g.ToString & "'"
            Next
            rtn = New ServerReplyContext
            If RecordInSync Then
                ' The keys are written into the SQL text instead of being bound, so the whole
                ' batch runs as one statement.
                Using CUTInsertCmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [ReportDisciplineTechnique] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                    CUTInsertCmd.CommandType = CommandType.Text
                    Try
                        Await CUTInsertCmd.ExecuteNonQueryAsync
                    Catch DeleteLocalException As Exception
                        rtn.Success = False
                        rtn.ErrorContext = ProxyHelper.GetErrorContext(DeleteLocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CUTInsertCmd)
                    End Try
                End Using
            Else
                ' Soft-deletes the whole batch in one update.
                Using CUTUpdateCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportDisciplineTechnique] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                    CUTUpdateCmd.CommandType = CommandType.Text
                    Try
                        Await CUTUpdateCmd.ExecuteNonQueryAsync
                    Catch UpdateLocalException As Exception
                        rtn.Success = False
                        rtn.ErrorContext = ProxyHelper.GetErrorContext(UpdateLocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CUTUpdateCmd)
                    End Try
                End Using
            End If
        Else
            rtn = TableValidationRtn.ToServerReplyContext
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Returns every live row of the chosen table as lookup models. An optional raw SQL predicate
    ''' is combined with the RecordDeleted filter, and the sort order comes from
    ''' GetLookupListSortOrder, with ReportDiscipline as the default. A validation failure returns
    ''' an empty list with Success False.
    ''' </summary>
    Public Async Function ReportDisciplineTechniqueLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineTechniqueModel))
        Dim rtn As New ServerLKModelListReplyContext(Of LKReportDisciplineTechniqueModel)
        Dim TableValidationRtn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblReportDisciplineTechnique"

        If UseMasterDatabase Then TableName &= "Master"
        If TableValidationRtn.Success Then

            Dim SQL As String = ""

            Dim SortOrder As String
            SortOrder = GetLookupListSortOrder()
            ' Default sort used when the base class gives no sort order; it is qualified with the
            ' table name to match the qualified filter column.
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".ReportDiscipline"

            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the deleted filter. Example: "Archive = 0 or Position > 3" becomes "where
                ' (Archive = 0 or Position > 3) and tblReportDisciplineTechnique.RecordDeleted = 0
                ' order by ...".
                SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            ' Rows are added in reader order, which is the sort order from the
                            ' SQL.
                            rtn.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    Return rtn
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The failing command text is attached so the error shows the exact SQL that
                    ' ran.
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rtn
                End Try
            End Using
        Else
            rtn.Success = False
            rtn.ErrorContext = TableValidationRtn.ErrorContext
            Return rtn
        End If

    End Function
    ''' <summary>
    ''' Reads one live row by key. If the key is missing or soft-deleted, Model keeps whatever the
    ''' new reply context starts with, and Success is not changed.
    ''' </summary>
    Public Async Function ReportDisciplineTechniqueLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKReportDisciplineTechniqueModel))
        Dim rtn As ServerLKModelReplyContext(Of LKReportDisciplineTechniqueModel)
        Dim TableValidationRtn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblReportDisciplineTechnique"

        If UseMasterDatabase Then TableName &= "Master"
        If TableValidationRtn.Success Then
            rtn = New ServerLKModelReplyContext(Of LKReportDisciplineTechniqueModel)
            ' The key is placed in the SQL text as hyphenated GUID text, the same form in which
            ' keys are stored.
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ReportDisciplineTechnique = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            ' The loop keeps the last row read, and the primary key means there is
                            ' never more than one.
                            rtn.Model = ReadLookup(rdr)
                        End While
                    End Using
                    Return rtn
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rtn
                End Try
            End Using
        Else
            ' Validation errors come back in a new context instead of the one this method builds.
            Return New ServerLKModelReplyContext(Of LKReportDisciplineTechniqueModel) With {.Success = False, .ErrorContext = TableValidationRtn.ErrorContext}
        End If

    End Function
    ''' <summary>
    ''' Reads the live rows for one discipline from the local table. It returns the model-list reply
    ''' type, not the LK list type used by the general lookup.
    ''' </summary>
    Public Async Function ReportDisciplineTechniqueLookupByReportDisciplineAsync(ReportDiscipline As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKReportDisciplineTechniqueModel))
        Dim rtn As New ServerModelListReplyContext(Of LKReportDisciplineTechniqueModel)
        Dim TableValidationRtn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblReportDisciplineTechnique"

        If UseMasterDatabase Then TableName &= "Master"
        If TableValidationRtn.Success Then

            Dim SQL As String = ""
            Dim SortOrder As String
            SortOrder = GetLookupListSortOrder()
            ' This default sort names the column without the table prefix, which is enough here
            ' because only one table is queried.
            If SortOrder = "" Then SortOrder = "order by ReportDiscipline"
            SQL = LookupSQL(UseMasterDatabase)
            ' "{0}" is filled by String.Format on the next line. Guid formatting there gives the
            ' hyphenated form, which matches the stored keys. Example: a Guid key becomes "where
            ' ReportDiscipline = '<guid>' and ...".
            SQL &= " where ReportDiscipline = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SQL, ReportDiscipline), LocalDatabase.LocalDatabaseConnection)

                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            rtn.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    Return rtn
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rtn
                End Try
            End Using
        Else
            rtn.Success = False
            rtn.ErrorContext = TableValidationRtn.ErrorContext
            Return rtn
        End If

    End Function
    ''' <summary>
    ''' Technique-keyed version of the discipline lookup, reading only live rows from the local
    ''' table.
    ''' </summary>
    Public Async Function ReportDisciplineTechniqueLookupByReportTechniqueAsync(ReportTechnique As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKReportDisciplineTechniqueModel))
        Dim rtn As New ServerModelListReplyContext(Of LKReportDisciplineTechniqueModel)
        Dim TableValidationRtn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblReportDisciplineTechnique"

        If UseMasterDatabase Then TableName &= "Master"
        If TableValidationRtn.Success Then

            Dim SQL As String = ""
            Dim SortOrder As String
            SortOrder = GetLookupListSortOrder()
            ' Rows are still ordered by discipline by default, not by technique, unless the base
            ' class supplies another sort order.
            If SortOrder = "" Then SortOrder = "order by ReportDiscipline"
            SQL = LookupSQL(UseMasterDatabase)
            ' Filters on ReportTechnique, which uses the index created during table validation.
            SQL &= " where ReportTechnique = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SQL, ReportTechnique), LocalDatabase.LocalDatabaseConnection)

                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            rtn.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    Return rtn
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rtn
                End Try
            End Using
        Else
            rtn.Success = False
            rtn.ErrorContext = TableValidationRtn.ErrorContext
            Return rtn
        End If

    End Function

End Class
