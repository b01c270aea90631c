' Keeps a local SQLite copy of report discipline-technique rows and passes model reads and writes
' through to the server API. ValidateLocalTable runs at the start of a data sync and drops and
' rebuilds the local table when its stored version or existence is off, replying False so the
' caller knows everything must be fetched again. The sync methods then upsert, hard-delete or
' soft-delete rows inside one transaction, stamping ModifiedDateTime and LastSyncDateTime by the
' RecordInSync flag. The lookup methods read undeleted rows through LookupSQL and ReadLookup, and
' the remaining methods hand off to the base class's HTTP helpers. UseMasterDatabase switches each
' local method to the table name with a "Master" suffix.
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class ReportDisciplineTechniqueProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key and both flags at whatever the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Used by callers that hold an API key; here the unauthorised service flag defaults to True,
    ''' unlike the other overload.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        'Note: you cannot proxy from here and important on there
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Sets no API key, so any key-based call relies on what the base class already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        'Note: This function will only be called from a master server
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub


    ''' <summary>
    ''' Reply meaning: Success False means a database step failed; ReplyObject True means the table
    ''' was already current; ReplyObject False means the table was just created or rebuilt and
    ''' empty, so the caller must pull everything from the server again.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

    'Note_Start_CustomCode_Boxes
    ' What is this? When a class is regenerated anything between a "Note_Start_CustomCode_Box" and a "Note_End_CustomCode_Box"
    ' will be kept, otherwise it will be removed when regenerated.

    ' Have something you need to add that is not automatically generated? PRE-start, PRE-close and inside all methods this
    ' is the place to put it, just make sure you wrap it.

    'Note_End_CustomCode_Box


        'Note: This function will run at the start of every data sync
        'Note this is will do the basic validation and if needed force the server to re-send everything.
        Dim RC As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' Must match the name used by GetCreateSQLite for the same UseMasterDatabase value, or the
        ' version check and the drop look at a different table than the one created.
        Dim tablename As String = "tblReportDisciplineTechnique"
        If UseMasterDatabase = True Then
            tablename &= "Master"
        End If

        'Start_CustomCode_Box_ValidateLocal_PRE
        'End_CustomCode_Box_ValidateLocal_PRE

        Using db As New DatabaseConnection
            ' Schema version this code expects; the stored version is compared against it below.
            Dim VersionNo As Integer = 1

            Dim versionResponse = LocalDatabase.GetLocalObjectVersionNo(tablename, db.Connection)

            'check to see the version number has succeeded
            If versionResponse.Success = False Then
                ' Turns the failed version reply into a Boolean reply with ReplyObject False, and
                ' stops before any table is touched.
                RC = versionResponse.AsServerObjectReplyContext(False)
                'immediate trigger going down
                Return RC
            End If

            'Check to see if we already have a table with this info
            Dim tableExistsResponse As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tablename, db.Connection)
            ' The failed existence reply is returned as is, so its ReplyObject comes back to the
            ' caller unchanged.
            If tableExistsResponse.Success = False Then
                Return tableExistsResponse
            End If


            ' Rebuild when either check fails. Example: stored version 1 and table present skips
            ' the block and returns True; stored version 0, or no table, goes on to recreate it.
            If (versionResponse.ReplyObject <> VersionNo) OrElse (tableExistsResponse.ReplyObject = False) Then
                ' The drop is only issued when the table exists, since dropping a missing table
                ' would fail and abort the rebuild.
                If tableExistsResponse.ReplyObject = True Then
                    'need to drop the table
                    Dim dropTableSQL As String = "Drop table " & tablename & ""
                    Dim dropResponse = LocalDatabase.ExecuteLocalSQL(dropTableSQL, db.Connection)
                    If dropResponse.Success = False Then
                        RC.Success = False
                        RC.ErrorContext = dropResponse.ErrorContext
                        ' A failed drop returns the prepared reply, and the create statements are not
                        ' run.
                        Return RC
                    End If
                End If

                'Need to add the table
                Dim SQL As List(Of String) = ReportDisciplineTechniqueModel.GetCreateSQLite(UseMasterDatabase)

                ' Statements run in list order on the same connection with no transaction; the
                ' first failure returns at once and the statements after it are not run.
                For Each sql_statement In SQL
                    Dim createResponse = LocalDatabase.ExecuteLocalSQL(sql_statement, db.Connection)
                    If createResponse.Success = False Then
                        RC.Success = False
                        RC.ErrorContext = createResponse.ErrorContext
                        Return RC
                    End If
                Next

                'Everything has to be refreshed meaning the server table connection needs to be clear
                RC.ReplyObject = False

            End If

        End Using
        ' Reached with ReplyObject True when no rebuild was needed, or False after a successful
        ' rebuild.
        Return RC
    End Function

    ''' <summary>
    ''' Maps one row of the lookup query to a model; the key columns are stored as GUID text, so
    ''' Guid.Parse throws on a value that is not a GUID, and the lookup caller's Try turns that into
    ''' an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportDisciplineTechniqueModel
        Return New LKReportDisciplineTechniqueModel With {
            .ReportDisciplineTechnique = Guid.Parse(sdr.Item("ReportDisciplineTechnique")),
            .ReportDiscipline = Guid.Parse(sdr.Item("ReportDiscipline")),
            .ReportTechnique = Guid.Parse(sdr.Item("ReportTechnique")),
            .Position = sdr.Item("Position"),
            .Archive = CBool(sdr.Item("Archive"))
            }
    End Function

    ''' <summary>
    ''' Gives only the SELECT with no filter or ordering; ReportDisciplineTechniqueLookupAsync
    ''' appends the where clause and the order by.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblReportDisciplineTechnique"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Return "Select * from " & TableName & ""
    End Function


    ''' <summary>
    ''' Server call only; the GUID is placed in the query string in its default hyphenated form.
    ''' </summary>
    Public Async Function SelectTechniquesLevelsByReportDisciplineAsync(ReportDiscipline As Guid) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel))

        Dim Params As String = $"ReportDiscipline={ReportDiscipline}"
        Return Await GetModelListAsync(Of ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel)("ReportDisciplineTechnique/SelectTechniquesLevelsByReportDiscipline", Params).ConfigureAwait(False)

    End Function
    ''' <summary>
    ''' Paged fetch of server rows changed since LastSyncDateTime; Offset and Take page through them
    ''' and the other arguments pass unchanged to GetToSyncAsync.
    ''' </summary>
    Public Async Function [GetReportDisciplineTechniqueToSyncAsync](LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportDisciplineTechniqueModel))

        Dim RC = Await GetToSyncAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return RC

    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so it goes through the same transaction and upsert
    ''' path as a batch.
    ''' </summary>
    Public Async Function [UpdateReportDisciplineTechniqueToSyncAsync](RecordInSync As Boolean, ReportDisciplineTechniqueModel As ReportDisciplineTechniqueModel) As Task(Of ServerReplyContext)

        Dim RC = Await UpdateReportDisciplineTechniqueListToSyncAsync(RecordInSync, New List(Of ReportDisciplineTechniqueModel) From {ReportDisciplineTechniqueModel})
        Return RC

    End Function


    ''' <summary>
    ''' Upserts each model by key: a SELECT decides whether the row exists, then UPDATE or INSERT
    ''' runs. The three commands are built once and reused for every record, and all writes share
    ''' one transaction, so any failure returns before Commit and no row of the batch is kept.
    ''' Inserted rows always start with RecordDeleted 0.
    ''' </summary>
    Public Async Function [UpdateReportDisciplineTechniqueListToSyncAsync](RecordInSync As Boolean, ReportDisciplineTechniqueModels As List(Of ReportDisciplineTechniqueModel)) As Task(Of ServerReplyContext)
        Dim RC = New ServerReplyContext
        Dim TableName As String = "tblReportDisciplineTechnique"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Using db As New DatabaseConnection
            ' In Microsoft.Data.Sqlite the True argument asks for a deferred transaction, so the
            ' write lock is taken at the first write rather than at once.
            Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
                Dim Exists As Boolean = False
                Dim cmdSelect As New SqliteCommand($"Select [ReportDisciplineTechnique] from {TableName} where ReportDisciplineTechnique = @ReportDisciplineTechnique", db.Connection, trans)
                cmdSelect.CommandType = CommandType.Text
                Dim cmdUpdate As New SqliteCommand($"Update {TableName} Set [ReportDisciplineTechnique] = @ReportDisciplineTechnique,[ReportDiscipline] = @ReportDiscipline,[ReportTechnique] = @ReportTechnique,[Position] = @Position,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportDisciplineTechnique]= @ReportDisciplineTechnique", db.Connection, trans)
                cmdUpdate.CommandType = CommandType.Text
                Dim cmdInsert As New SqliteCommand($"Insert into {TableName}([ReportDisciplineTechnique],[ReportDiscipline],[ReportTechnique],[Position],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportDisciplineTechnique,@ReportDiscipline,@ReportTechnique,@Position,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, trans)
                cmdInsert.CommandType = CommandType.Text
                Try
                    ' With an empty list the loop does nothing and the transaction commits with no
                    ' changes.
                    For Each rec In ReportDisciplineTechniqueModels
                        Exists = False
                        ' Parameters are cleared on each pass because the command object is
                        ' reused, and adding the same name twice would break the next run.
                        cmdSelect.Parameters.Clear()
                        cmdSelect.Parameters.AddWithValue("@ReportDisciplineTechnique", rec.ReportDisciplineTechnique.ToString)
                        Try
                            Using sdr = Await cmdSelect.ExecuteReaderAsync
                                ' Any row returned sets Exists; the row's content is never read.
                                While sdr.Read
                                    Exists = True
                                End While
                            End Using
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                            Return RC
                        End Try
                        ' The parameter set is the same for update and insert; only the SQL
                        ' differs, and the update also writes the key back to itself.
                        If Exists = True Then
                            'update
                            cmdUpdate.Parameters.Clear()
                            Try
                                cmdUpdate.Parameters.AddWithValue("@ReportDisciplineTechnique", rec.ReportDisciplineTechnique.ToString)
                                cmdUpdate.Parameters.AddWithValue("@ReportDiscipline", rec.ReportDiscipline.ToString)
                                cmdUpdate.Parameters.AddWithValue("@ReportTechnique", rec.ReportTechnique.ToString)
                                cmdUpdate.Parameters.AddWithValue("@Position", rec.Position)
                                cmdUpdate.Parameters.AddWithValue("@Archive", rec.Archive)
                                ' RecordInSync True marks the row as matching the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime becomes now.
                                ' False records a local change: ModifiedDateTime becomes now and
                                ' the model's own LastSyncDateTime is kept.
                                If RecordInSync = True Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are written as text in yyyy-MM-dd HH:mm:ss.fff, a
                                    ' fixed-width format, so comparing them as strings orders them
                                    ' by time.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{rec.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await cmdUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                RC.Success = False
                                RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return RC
                            End Try
                        Else
                            'insert
                            Try
                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@ReportDisciplineTechnique", rec.ReportDisciplineTechnique.ToString)
                                cmdInsert.Parameters.AddWithValue("@ReportDiscipline", rec.ReportDiscipline.ToString)
                                cmdInsert.Parameters.AddWithValue("@ReportTechnique", rec.ReportTechnique.ToString)
                                cmdInsert.Parameters.AddWithValue("@Position", rec.Position)
                                cmdInsert.Parameters.AddWithValue("@Archive", rec.Archive)
                                ' Same timestamp rule as the update branch, so a row gets the same
                                ' stamps whether it was inserted or updated.
                                If RecordInSync = True Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{rec.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await cmdInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                RC.Success = False
                                RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                Return RC
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command Try blocks, such as enumerating the
                    ' list; the connection string is attached in place of a command dump.
                    RC.Success = False
                    RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    RC.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return RC
                End Try
                ' Reached only when every record succeeded; each error path above returns first,
                ' and disposing an uncommitted SqliteTransaction rolls it back.
                trans.Commit()
            End Using
        End Using
        Return RC
    End Function


    ''' <summary>
    ''' RecordInSync True removes the row outright; False sets RecordDeleted to 1 and keeps the row,
    ''' which the lookup methods then hide through their RecordDeleted = 0 filter.
    ''' </summary>
    Public Async Function [DeleteReportDisciplineTechniqueToSyncAsync](RecordInSync As Boolean, ReportDisciplineTechnique As Guid) As Task(Of ServerReplyContext)
        Dim RC = New ServerReplyContext
        Dim TableName As String = "tblReportDisciplineTechnique"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Using db As New DatabaseConnection
            Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    Using cmdDelete As New SqliteCommand($"Delete from {TableName} where [ReportDisciplineTechnique] = @ReportDisciplineTechnique", db.Connection, trans)
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            cmdDelete.Parameters.AddWithValue("@ReportDisciplineTechnique", ReportDisciplineTechnique.ToString)
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' Unlike the upsert, the catch does not return; the method goes on to
                            ' Commit, and the reply carries Success False with the command text.
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Using cmdMarkAsDeleted As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [ReportDisciplineTechnique] = @ReportDisciplineTechnique", db.Connection, trans)
                        cmdMarkAsDeleted.CommandType = CommandType.Text
                        Try
                            cmdMarkAsDeleted.Parameters.AddWithValue("@ReportDisciplineTechnique", ReportDisciplineTechnique.ToString)
                            Await cmdMarkAsDeleted.ExecuteNonQueryAsync
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdMarkAsDeleted)
                        End Try
                    End Using
                End If

                trans.Commit()

            End Using
        End Using
        Return RC
    End Function


    ''' <summary>
    ''' Same hard or soft delete as the single-key version, but for many keys in one statement
    ''' inside one transaction.
    ''' </summary>
    Public Async Function [DeleteReportDisciplineTechniqueListToSyncAsync](RecordInSync As Boolean, syncReportDisciplineTechniqueGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim RC = New ServerReplyContext
        Dim TableName As String = "tblReportDisciplineTechnique"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim DeleteStr As String = ""
        ' Builds a quoted, comma-separated list for the IN clause. Example: two GUIDs give
        ' 'g1','g2', with each written in its hyphenated text form to match the stored key text.
        For Each erg In syncReportDisciplineTechniqueGuids
            If DeleteStr <> "" Then
                DeleteStr &= ","
            End If
            DeleteStr &= "'" & erg.ToString & "'"
        Next

        Using db As New DatabaseConnection
            Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    Using cmdDelete As New SqliteCommand($"Delete from {TableName} where [ReportDisciplineTechnique] In ({DeleteStr})", db.Connection, trans)
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' As in the single delete, an error is recorded on the reply and
                            ' Commit still runs afterwards.
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Using cmdMarkAsDeleted As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [ReportDisciplineTechnique] In ({DeleteStr})", db.Connection, trans)
                        cmdMarkAsDeleted.CommandType = CommandType.Text
                        Try
                            Await cmdMarkAsDeleted.ExecuteNonQueryAsync
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdMarkAsDeleted)
                        End Try
                    End Using
                End If

                trans.Commit()

            End Using
        End Using
        Return RC
    End Function


    ''' <summary>
    ''' Reads undeleted rows from the local table, optionally narrowed by a raw SQL predicate that
    ''' the callers build against the same table name, and returns them in the base class's sort
    ''' order or by ReportDiscipline.
    ''' </summary>
    Public Async Function [ReportDisciplineTechniqueLookupAsync](Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineTechniqueModel))

        Dim RC As New ServerLKModelListReplyContext(Of LKReportDisciplineTechniqueModel)
        Dim BM As New List(Of LKReportDisciplineTechniqueModel)

        Dim TableName As String = "tblReportDisciplineTechnique"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        'Start_CustomCode_Box_ReportDisciplineTechniqueLookupAsync_PRE
        'End_CustomCode_Box_ReportDisciplineTechniqueLookupAsync_PRE

        Dim FinalSQL As String = ""
        ' GetLookupListSortOrder comes from the base class and must return a full order by clause
        ' or an empty string; empty falls back to ordering by ReportDiscipline.
        Dim Where As String = GetLookupListSortOrder()
        If Where = "" Then
            Where = "order by " & TableName & ".ReportDiscipline"
        End If

        FinalSQL = LookupSQL()
        ' The predicate is wrapped in parentheses so an OR inside it cannot escape the deleted
        ' filter. Example: "a OR b" becomes "where (a OR b) and tbl.RecordDeleted = 0 order by
        ' ...".
        If Predicate = "" Then
            FinalSQL &= " where " & TableName & ".RecordDeleted = 0 " & Where
        Else
            FinalSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & Where
        End If

        Using db As New DatabaseConnection
            Using cmdSelect As New SqliteCommand(FinalSQL, db.Connection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    ' Every row is read into the list before the reply is set, so a parse failure
                    ' in ReadLookup discards all rows and returns only the error.
                    Using sdr = Await cmdSelect.ExecuteReaderAsync
                        While sdr.Read
                            BM.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' An empty result still returns a reply with an empty list rather than an
                    ' error.
                    RC.ModelList = BM
                    Return RC
                Catch ex As Exception
                    RC.Success = False
                    RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                    Return RC
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Looks up one row by key through the list lookup; no match gives Model Nothing, with the
    ''' reply not marked as failed.
    ''' </summary>
    Public Async Function [ReportDisciplineTechniqueLookupItemAsync](ReportDisciplineTechnique As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportDisciplineTechniqueModel))
        Dim RC As New ServerLKModelReplyContext(Of LKReportDisciplineTechniqueModel)
        ' This literal must stay equal to the table name built inside
        ' ReportDisciplineTechniqueLookupAsync, since the predicate qualifies the column with it.
        Dim TableName = If(UseMasterDatabase = True, "tblReportDisciplineTechniqueMaster", "tblReportDisciplineTechnique")
        Dim LookupList = Await ReportDisciplineTechniqueLookupAsync($"{TableName}.ReportDisciplineTechnique = '{ReportDisciplineTechnique}'")

        If LookupList.Success = True Then
            ' Keys are matched by equality, so the list is expected to hold at most one row and
            ' FirstOrDefault takes it or gives Nothing.
            RC.Model = LookupList.ModelList.FirstOrDefault
        Else
            ' On failure the list's error context is copied so callers see the original SQL error.
            RC.SetError(LookupList.ErrorContext)
        End If
        Return RC
    End Function


    ''' <summary>
    ''' Local lookup of all undeleted rows for one discipline, with the GUID quoted as text to match
    ''' the stored key.
    ''' </summary>
    Public Async Function [ReportDisciplineTechniqueLookupByReportDisciplineAsync](ReportDiscipline As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineTechniqueModel))

        Dim TableName = If(UseMasterDatabase = True, "tblReportDisciplineTechniqueMaster", "tblReportDisciplineTechnique")
        Dim Result = Await ReportDisciplineTechniqueLookupAsync($"{TableName}.ReportDiscipline = '{ReportDiscipline}'")
        Return Result

    End Function
    ''' <summary>
    ''' Same as the discipline filter but on the ReportTechnique column.
    ''' </summary>
    Public Async Function [ReportDisciplineTechniqueLookupByReportTechniqueAsync](ReportTechnique As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineTechniqueModel))

        Dim TableName = If(UseMasterDatabase = True, "tblReportDisciplineTechniqueMaster", "tblReportDisciplineTechnique")
        Dim Result = Await ReportDisciplineTechniqueLookupAsync($"{TableName}.ReportTechnique = '{ReportTechnique}'")
        Return Result

    End Function

    ''' <summary>
    ''' Server call; Offset and Take page the server list, 10000 rows by default, and archived rows
    ''' are left out unless IncludeArchive is True.
    ''' </summary>
    Public Async Function [GetReportDisciplineTechniqueModelListAsync](Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechniqueModel))
        Dim Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Dim RC = Await GetModelListAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique/GetReportDisciplineTechniqueModelList", Params).ConfigureAwait(False)
        Return RC
    End Function

    ''' <summary>
    ''' Fetches a single model from the server by key; nothing local is read or written.
    ''' </summary>
    Public Async Function [GetReportDisciplineTechniqueModelAsync](ReportDisciplineTechnique As Guid) As Task(Of ServerModelReplyContext(Of ReportDisciplineTechniqueModel))

        Dim Params As String = $"ReportDisciplineTechnique={ReportDisciplineTechnique}"
        Dim RC = Await GetModelAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique", Params).ConfigureAwait(False)
        Return RC

    End Function


    ''' <summary>
    ''' Server-side filtered list; unlike the local lookups this is not affected by
    ''' UseMasterDatabase.
    ''' </summary>
    Public Async Function [GetReportDisciplineTechniqueModelListByReportDisciplineAsync](ReportDiscipline As Guid) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechniqueModel))

        Dim Params As String = $"ReportDiscipline={ReportDiscipline}"
        Dim RC = Await GetModelListAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique/GetReportDisciplineTechniqueModelListByReportDiscipline", Params).ConfigureAwait(False)
        Return RC

    End Function

    ''' <summary>
    ''' Server-side list filtered by technique instead of discipline.
    ''' </summary>
    Public Async Function [GetReportDisciplineTechniqueModelListByReportTechniqueAsync](ReportTechnique As Guid) As Task(Of ServerModelListReplyContext(Of ReportDisciplineTechniqueModel))

        Dim Params As String = $"ReportTechnique={ReportTechnique}"
        Dim RC = Await GetModelListAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique/GetReportDisciplineTechniqueModelListByReportTechnique", Params).ConfigureAwait(False)
        Return RC

    End Function


    ''' <summary>
    ''' Change tracking is reset only after the server accepts the update, so a failed send leaves
    ''' the model flagged as changed for a retry.
    ''' </summary>
    Public Async Function [UpdateReportDisciplineTechniqueModelAsync](ReportDisciplineTechniqueModel As ReportDisciplineTechniqueModel) As Task(Of ServerReplyContext)

        Dim RC = Await UpdateModelAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique", ReportDisciplineTechniqueModel).ConfigureAwait(False)
        If RC.Success = True Then
            ReportDisciplineTechniqueModel.AcceptAllChanges()
        End If
        Return RC

    End Function

    ''' <summary>
    ''' Sends only models that are new, modified or marked deleted, then resets their tracking on
    ''' success. An empty input returns a new reply without calling the server; a non-empty input
    ''' with no changed models still calls the server with an empty list.
    ''' </summary>
    Public Async Function [UpdateReportDisciplineTechniqueModelListAsync](ReportDisciplineTechniqueModels As List(Of ReportDisciplineTechniqueModel)) As Task(Of ServerReplyContext)

        If ReportDisciplineTechniqueModels.Count > 0 Then
            ' The Or operator evaluates both flags for each model; the result is the same as
            ' OrElse here since both are plain reads.
            Dim UpdateList As List(Of ReportDisciplineTechniqueModel) = (From m In ReportDisciplineTechniqueModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim RC = Await UpdateModelListAsync(Of ReportDisciplineTechniqueModel)("ReportDisciplineTechnique", UpdateList).ConfigureAwait(False)
            If RC.Success = True Then
                For Each Model In UpdateList
                    Model.AcceptAllChanges()
                Next
            End If
            Return RC
        Else
            Return New ServerReplyContext
        End If

    End Function


End Class
