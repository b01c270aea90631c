' Keeps a local SQLite table of leave request info records in step with a remote service, and
' wraps the remote calls for that record type. ValidateLocalTable checks the table's stored
' version number and whether the table exists, and rebuilds it when either check fails. The sync
' methods then upsert or delete rows inside a transaction, and the lookup methods read the rows
' not flagged as deleted through LookupSQL and ReadLookup. UseMasterDatabase picks between two
' parallel tables, and every SQL statement here builds its table name from that flag. Most
' failures are caught and passed back in reply context objects instead of being thrown.
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models

Public Class LeaveRequestInfoProxy
    Inherits TortenixBaseProxy
#Region "Default Constructor"
    ''' <summary>
    ''' Sets nothing itself, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever values TortenixBaseProxy gives them.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Used for remote calls that need an API key. Note that UseUnauthorisedAPIService defaults to
    ''' True here but to False in the overload below.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets no API key, so it suits local table work that never reaches the remote service.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region
#Region "Local Table Validation"
    ''' <summary>
    ''' ReplyObject comes back True when the table was already current and False when it had to be
    ''' created or recreated. False means the local rows are gone and need to be filled again.
    ''' Success is False when any database step fails.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ReturnObject = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        'Check the current sync version with the local version in the database
        Dim cTableName = "tblLeaveRequestInfo"
        ' The master and non-master tables are separate tables that differ only by this suffix, so
        ' each one is versioned and rebuilt on its own.
        If UseMasterDatabase Then
            cTableName = cTableName & "Master"
        End If
        Using cn As New DatabaseConnection
            ' This is the schema version this code expects. A table already recorded at this
            ' number is kept as it is, so a change to the SQL from GetCreateSQLite has no effect
            ' on existing tables unless this number changes too.
            Dim CBTableVersionNo As Integer = 2
            Dim VersionNoReply = LocalDatabase.GetLocalObjectVersionNo(cTableName, cn.Connection)
            If Not VersionNoReply.Success Then
                ' The failure is converted to a Boolean reply with ReplyObject False, so callers
                ' never read a failed check as "table current".
                ReturnObject = VersionNoReply.AsServerObjectReplyContext(False)
                Return ReturnObject
            End If
            'Check that the table exists
            Dim TableExistsReply = LocalDatabase.TableExists(cTableName, cn.Connection)
            If Not TableExistsReply.Success Then
                ' The reply is returned as it is, so the caller sees its error context directly.
                Return TableExistsReply
            End If
            ' With a stored version of 1 and the table present, the table is dropped and created
            ' again. With version 2 and no table, it is only created. With version 2 and the table
            ' present, nothing runs and ReplyObject stays True.
            If (VersionNoReply.ReplyObject <> CBTableVersionNo) OrElse Not TableExistsReply.ReplyObject Then
                'version numbers do not match thus we need to recreate the table
                If TableExistsReply.ReplyObject Then
                    'If table exists then drop it
                    Dim DropTableReply = LocalDatabase.ExecuteLocalSQL("Drop table " & cTableName & "", cn.Connection)
                    If Not DropTableReply.Success Then
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = DropTableReply.ErrorContext
                        Return ReturnObject
                    End If
                End If
                'create the table
                Dim CreateTableSQL As List(Of String) = LeaveRequestInfoModel.GetCreateSQLite(UseMasterDatabase)
                ' GetCreateSQLite can return several statements, which run in list order. The
                ' first one that fails stops the loop, and its error is returned.
                For Each TableSQL In CreateTableSQL
                    Dim CreateTableReply = LocalDatabase.ExecuteLocalSQL(TableSQL, cn.Connection)
                    If Not CreateTableReply.Success Then
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = CreateTableReply.ErrorContext
                        Return ReturnObject
                    End If
                Next
                ' Tells the caller that any earlier local data was lost, even though every
                ' statement succeeded.
                ReturnObject.ReplyObject = False 'Local DB has changed (table recreated) or has been removed 
            End If
        End Using
        Return ReturnObject
    End Function
#End Region
    ''' <summary>
    ''' Maps one row by column name. IDs are stored as text and parsed back with Guid.Parse. Every
    ''' mapped column must be non-null, because CType on DBNull throws. The method is Shared, so any
    ''' reader over this table's columns can use it.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKLeaveRequestInfoModel
        Return New LKLeaveRequestInfoModel With {
            .LeaveRequestInfoID = Guid.Parse(CType(sdr("LeaveRequestInfoID"), String)),
            .LeaveRequestInfoDsc = CType(sdr("LeaveRequestInfoDsc"), String),
            .LeaveRequestInfoFull = CType(sdr("LeaveRequestInfoFull"), String),
            .ApplyToTuition = CType(sdr("ApplyToTuition"), Boolean),
            .ApplyToGroupMemberships = CType(sdr("ApplyToGroupMemberships"), Boolean),
            .ApplyToHires = CType(sdr("ApplyToHires"), Boolean),
            .ApplyToEvents = CType(sdr("ApplyToEvents"), Boolean),
            .ApplyToAuditions = CType(sdr("ApplyToAuditions"), Boolean),
            .ApplyToExams = CType(sdr("ApplyToExams"), Boolean),
            .ApplyToStudies = CType(sdr("ApplyToStudies"), Boolean),
            .Archive = CType(sdr("Archive"), Boolean)
        }
    End Function
    ''' <summary>
    ''' Returns an unfiltered select. Callers such as LeaveRequestInfoLookupAsync add their own
    ''' where and order by clauses to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim cTableName = "tblLeaveRequestInfo"
        If UseMasterDatabase Then
            cTableName = cTableName & "Master"
        End If
        Return "Select * from " & cTableName & ""
    End Function
#Region "Update Single Record"
    ''' <summary>
    ''' Upserts each model: it selects by ID, then runs an update when a row is found and an insert
    ''' when it is not. The whole batch runs in one transaction that is committed only after every
    ''' model succeeds. An early return disposes the transaction without committing it, so the rows
    ''' already written in that batch are rolled back.
    ''' </summary>
    Public Async Function UpdateLeaveRequestInfoListToSyncAsync(
        RecordInSync As Boolean,
        LeaveRequestInfoModels As List(Of LeaveRequestInfoModel)) As Task(Of ServerReplyContext)

        Dim ReturnObject As New ServerReplyContext
        Dim ctableName As String = "tblLeaveRequestInfo"

        If UseMasterDatabase Then ctableName = "tblLeaveRequestInfoMaster"
        Using ccn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, True makes this a deferred transaction, so the database
            ' lock is taken at the first read or write instead of at BEGIN.
            Using ctransaction = ccn.Connection.BeginTransaction(True)

            ' The three commands are built once and reused for each model. That is why each branch
            ' clears its parameters before binding the current model.
            Using cCreateNewCommand = New SqliteCommand("Select [LeaveRequestInfoID] from " & ctableName & " where LeaveRequestInfoID = @LeaveRequestInfoID", ccn.Connection, ctransaction)
                cCreateNewCommand.CommandType = CommandType.Text


                ' The update does not touch RecordDeleted, so a row already flagged as
                ' soft-deleted stays hidden from lookups after it is updated.
                Using cUpdateCommand = New SqliteCommand("Update " & ctableName & " Set [LeaveRequestInfoID] = @LeaveRequestInfoID,[LeaveRequestInfoDsc] = @LeaveRequestInfoDsc,[LeaveRequestInfoFull] = @LeaveRequestInfoFull,[ApplyToTuition] = @ApplyToTuition,[ApplyToGroupMemberships] = @ApplyToGroupMemberships,[ApplyToHires] = @ApplyToHires,[ApplyToEvents] = @ApplyToEvents,[ApplyToAuditions] = @ApplyToAuditions,[ApplyToExams] = @ApplyToExams,[ApplyToStudies] = @ApplyToStudies,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LeaveRequestInfoID]= @LeaveRequestInfoID", ccn.Connection, ctransaction)
                    cUpdateCommand.CommandType = CommandType.Text


                    Using cInsertCommand = New SqliteCommand("Insert into " & ctableName & "([LeaveRequestInfoID],[LeaveRequestInfoDsc],[LeaveRequestInfoFull],[ApplyToTuition],[ApplyToGroupMemberships],[ApplyToHires],[ApplyToEvents],[ApplyToAuditions],[ApplyToExams],[ApplyToStudies],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LeaveRequestInfoID,@LeaveRequestInfoDsc,@LeaveRequestInfoFull,@ApplyToTuition,@ApplyToGroupMemberships,@ApplyToHires,@ApplyToEvents,@ApplyToAuditions,@ApplyToExams,@ApplyToStudies,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", ccn.Connection, ctransaction)
                        cInsertCommand.CommandType = CommandType.Text


                        Try
                            For Each LeaveRequestInfoModel In LeaveRequestInfoModels
                                ' Reset for each model, so a match for one ID never carries over
                                ' to the next.
                                Dim cfound As Boolean = False
                                'Does it exist in the db
                                cCreateNewCommand.Parameters.Clear()
                                ' IDs are bound as Guid.ToString() text, which is lowercase with
                                ' hyphens. This has to match how the IDs were stored, or the row
                                ' is not found and a second insert is attempted.
                                cCreateNewCommand.Parameters.AddWithValue("@LeaveRequestInfoID", LeaveRequestInfoModel.LeaveRequestInfoID.ToString())
                                Try
                                    Dim sdr = Await cCreateNewCommand.ExecuteReaderAsync()
                                    Using sdr
                                        ' The loop only notes that at least one row exists. The
                                        ' column values are never read.
                                        While sdr.Read()
                                            cfound = True
                                        End While
                                    End Using
                                Catch ex As Exception
                                    ReturnObject.Success = False
                                    ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    ' DocumentSQLiteCommand records the failing command in the
                                    ' error context, so the caller can see which statement and
                                    ' which ID failed.
                                    ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cCreateNewCommand)
                                    Return ReturnObject
                                End Try

                                'Exists so update

                                If cfound = True Then

                                    cUpdateCommand.Parameters.Clear()
                                    cUpdateCommand.Parameters.AddWithValue("@LeaveRequestInfoID", LeaveRequestInfoModel.LeaveRequestInfoID.ToString())
                                    cUpdateCommand.Parameters.AddWithValue("@LeaveRequestInfoDsc", LeaveRequestInfoModel.LeaveRequestInfoDsc)
                                    cUpdateCommand.Parameters.AddWithValue("@LeaveRequestInfoFull", LeaveRequestInfoModel.LeaveRequestInfoFull)
                                    cUpdateCommand.Parameters.AddWithValue("@ApplyToTuition", LeaveRequestInfoModel.ApplyToTuition)
                                    cUpdateCommand.Parameters.AddWithValue("@ApplyToGroupMemberships", LeaveRequestInfoModel.ApplyToGroupMemberships)
                                    cUpdateCommand.Parameters.AddWithValue("@ApplyToHires", LeaveRequestInfoModel.ApplyToHires)
                                    cUpdateCommand.Parameters.AddWithValue("@ApplyToEvents", LeaveRequestInfoModel.ApplyToEvents)
                                    cUpdateCommand.Parameters.AddWithValue("@ApplyToAuditions", LeaveRequestInfoModel.ApplyToAuditions)
                                    cUpdateCommand.Parameters.AddWithValue("@ApplyToExams", LeaveRequestInfoModel.ApplyToExams)
                                    cUpdateCommand.Parameters.AddWithValue("@ApplyToStudies", LeaveRequestInfoModel.ApplyToStudies)
                                    cUpdateCommand.Parameters.AddWithValue("@Archive", LeaveRequestInfoModel.Archive)
                                    ' RecordInSync True means the data matches the server:
                                    ' ModifiedDateTime is cleared and LastSyncDateTime becomes
                                    ' now. False marks a local change: ModifiedDateTime becomes
                                    ' now and the model's own LastSyncDateTime is kept. Both are
                                    ' written as local-time text with a four-digit year down to
                                    ' milliseconds, so later times also sort later as text.
                                    If RecordInSync Then
                                        cUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        cUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    Else
                                        cUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                        cUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{LeaveRequestInfoModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                    End If
                                    Try
                                        Await cUpdateCommand.ExecuteNonQueryAsync()
                                    Catch ex As Exception
                                        ReturnObject.Success = False
                                        ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cUpdateCommand)
                                        Return ReturnObject
                                    End Try


                                Else


                                    'Does Not Exist so Create

                                    cInsertCommand.Parameters.Clear()

                                    ' The insert always writes RecordDeleted as 0, so a new row is
                                    ' visible to the lookups straight away.
                                    cInsertCommand.Parameters.AddWithValue("@LeaveRequestInfoID", LeaveRequestInfoModel.LeaveRequestInfoID.ToString())
                                    cInsertCommand.Parameters.AddWithValue("@LeaveRequestInfoDsc", LeaveRequestInfoModel.LeaveRequestInfoDsc)
                                    cInsertCommand.Parameters.AddWithValue("@LeaveRequestInfoFull", LeaveRequestInfoModel.LeaveRequestInfoFull)
                                    cInsertCommand.Parameters.AddWithValue("@ApplyToTuition", LeaveRequestInfoModel.ApplyToTuition)
                                    cInsertCommand.Parameters.AddWithValue("@ApplyToGroupMemberships", LeaveRequestInfoModel.ApplyToGroupMemberships)
                                    cInsertCommand.Parameters.AddWithValue("@ApplyToHires", LeaveRequestInfoModel.ApplyToHires)
                                    cInsertCommand.Parameters.AddWithValue("@ApplyToEvents", LeaveRequestInfoModel.ApplyToEvents)
                                    cInsertCommand.Parameters.AddWithValue("@ApplyToAuditions", LeaveRequestInfoModel.ApplyToAuditions)
                                    cInsertCommand.Parameters.AddWithValue("@ApplyToExams", LeaveRequestInfoModel.ApplyToExams)
                                    cInsertCommand.Parameters.AddWithValue("@ApplyToStudies", LeaveRequestInfoModel.ApplyToStudies)
                                    cInsertCommand.Parameters.AddWithValue("@Archive", LeaveRequestInfoModel.Archive)

                                    ' Uses the same timestamp rule as the update branch, so a
                                    ' row's sync state does not depend on whether it already
                                    ' existed.
                                    If RecordInSync Then
                                        cInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        cInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    Else
                                        cInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                        cInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{LeaveRequestInfoModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                    End If
                                    Try
                                        Await cInsertCommand.ExecuteNonQueryAsync()
                                    Catch ex As Exception
                                        ReturnObject.Success = False
                                        ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cInsertCommand)
                                        Return ReturnObject
                                    End Try

                                End If

                            Next
                        Catch ex As Exception
                            ' Catches failures outside the per-command Try blocks, such as an
                            ' error while binding parameters or while enumerating the list. It
                            ' reports the connection string instead of a command.
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = "Connection String : " & ccn.Connection.ConnectionString
                            Return ReturnObject
                        End Try
                        ' Reached only after every model has been processed. An empty list commits
                        ' an empty transaction and returns a successful reply.
                        ctransaction.Commit()
                    End Using
                End Using
            End Using
            End Using
        End Using
        Return ReturnObject
    End Function
#End Region
#Region "Delete Single Record"
    ''' <summary>
    ''' With RecordInSync True the row is removed outright. With False it stays in the table with
    ''' RecordDeleted set to 1, which hides it from the lookups because they filter on RecordDeleted
    ''' = 0. An ID that matches no row changes nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteLeaveRequestInfoToSyncAsync(
        RecordInSync As Boolean,
        LeaveRequestInfoID As Guid) As Task(Of ServerReplyContext)

        Dim ReturnObject As New ServerReplyContext
        Dim ctablename As String = "tblLeaveRequestInfo"
        If UseMasterDatabase Then ctablename = "tblLeaveRequestInfoMaster"

        Using ccn As New DatabaseConnection
            Using ctransaction = ccn.Connection.BeginTransaction(True)
                ' A failing command is recorded in ReturnObject and the method does not return
                ' early, so execution always reaches the Commit below.
                If RecordInSync Then

                    Using ccmd = New SqliteCommand("Delete from " & ctablename & " where [LeaveRequestInfoID] = @LeaveRequestInfoID", ccn.Connection, ctransaction)
                        ccmd.CommandType = CommandType.Text
                        Try
                            ccmd.Parameters.AddWithValue("@LeaveRequestInfoID", LeaveRequestInfoID.ToString())
                            Await ccmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ccmd)
                        End Try
                    End Using
                Else


                    Using ccmd = New SqliteCommand("Update " & ctablename & " Set RecordDeleted = 1 where [LeaveRequestInfoID] = @LeaveRequestInfoID", ccn.Connection, ctransaction)
                        ccmd.CommandType = CommandType.Text
                        Try
                            ccmd.Parameters.AddWithValue("@LeaveRequestInfoID", LeaveRequestInfoID.ToString())
                            Await ccmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ccmd)
                        End Try
                    End Using
                End If
                ' Commits whatever the single command changed, or nothing at all if it failed.
                ctransaction.Commit()
            End Using
        End Using
        Return ReturnObject
    End Function
#End Region
#Region "Delete Multiple Records"
    ''' <summary>
    ''' Applies the same hard-delete or soft-delete rule as the single-record method, but to every
    ''' listed ID in one statement.
    ''' </summary>
    Public Async Function DeleteLeaveRequestInfoListToSyncAsync(
        RecordInSync As Boolean,
        syncLeaveRequestInfoIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim ReturnObject As New ServerReplyContext
        Dim ctablename As String = "tblLeaveRequestInfo"
        If UseMasterDatabase Then ctablename = "tblLeaveRequestInfoMaster"

        ' For IDs g1 and g2, the loop builds "'g1','g2'". The comma is added only before the
        ' second and later items, so there is no trailing comma. An empty list leaves "", and
        ' SQLite accepts an empty IN list, which matches no rows.
        Dim SplitSYncLeaveRequestInfoIDGuids As String = ""
        For Each cguid As Guid In syncLeaveRequestInfoIDGuids
            If SplitSYncLeaveRequestInfoIDGuids <> "" Then
                SplitSYncLeaveRequestInfoIDGuids = SplitSYncLeaveRequestInfoIDGuids & ","
            End If
            SplitSYncLeaveRequestInfoIDGuids = SplitSYncLeaveRequestInfoIDGuids & "'" & cguid.ToString & "'"
        Next

        Using ccn As New DatabaseConnection
            ' Deferred transaction, like in the other sync methods. It covers one statement, which
            ' is committed at the end.
            Dim ctransaction = ccn.Connection.BeginTransaction(True)
            If RecordInSync Then

                Using ccmd = New SqliteCommand("Delete from " & ctablename & " where [LeaveRequestInfoID] In (" & SplitSYncLeaveRequestInfoIDGuids & ")", ccn.Connection, ctransaction)
                    ccmd.CommandType = CommandType.Text
                    ' As in the single delete, a failure is recorded and control still falls
                    ' through to Commit.
                    Try
                        Await ccmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ccmd)
                    End Try
                End Using
            Else


                Using ccmd = New SqliteCommand("Update " & ctablename & " Set RecordDeleted = 1 where [LeaveRequestInfoID] In (" & SplitSYncLeaveRequestInfoIDGuids & ")", ccn.Connection, ctransaction)
                    ccmd.CommandType = CommandType.Text
                    Try
                        Await ccmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ccmd)
                    End Try
                End Using
            End If
            ctransaction.Commit()
        End Using
        Return ReturnObject
    End Function
#End Region
    ''' <summary>
    ''' Returns the rows not flagged as deleted, as lookup models. Predicate is raw SQL placed into
    ''' the where clause. With an empty Predicate and no custom sort order, the query is "Select *
    ''' from tblLeaveRequestInfo where tblLeaveRequestInfo.RecordDeleted = 0 order by
    ''' tblLeaveRequestInfo.LeaveRequestInfoDsc".
    ''' </summary>
    Public Async Function LeaveRequestInfoLookupAsync(
        Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLeaveRequestInfoModel))
        Dim ReturnObject = New ServerLKModelListReplyContext(Of LKLeaveRequestInfoModel)
        Dim Values = New List(Of LKLeaveRequestInfoModel)
        Dim ctablename = "tblLeaveRequestInfo"
        If UseMasterDatabase Then
            ctablename = "tblLeaveRequestInfoMaster"
        End If
        'Create a Query
        Dim SQL As String = ""
        ' The value is appended exactly as returned, so it has to be a complete "order by ..."
        ' clause or an empty string.
        Dim ctoadd As String = GetLookupListSortOrder()
        If ctoadd = "" Then
            ctoadd = "order by " & ctablename & ".LeaveRequestInfoDsc"
        End If
        SQL = LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & ctablename & ".RecordDeleted = 0 " & ctoadd
        Else
            ' The parentheses keep an OR inside Predicate from bypassing the RecordDeleted filter.
            SQL = SQL & " where (" & Predicate & ") and " & ctablename & ".RecordDeleted = 0 " & ctoadd
        End If
        Using cn = New DatabaseConnection
            Using cmd = New SqliteCommand(SQL, cn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            Values.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row has been read, so a failure
                    ' part-way through leaves it unset, not half filled.
                    ReturnObject.ModelList = Values
                Catch ex As Exception
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return ReturnObject
    End Function
    ''' <summary>
    ''' Reuses the list lookup with an ID predicate. The Guid is interpolated in the same lowercase
    ''' hyphenated form that is stored. Model is Nothing when the ID is missing or the row is
    ''' soft-deleted.
    ''' </summary>
    Public Async Function LeaveRequestInfoLookupItemAsync(LeaveRequestInfoID As Guid) As Task(Of ServerLKModelReplyContext(Of LKLeaveRequestInfoModel))
        Dim ReturnObject = New ServerLKModelReplyContext(Of LKLeaveRequestInfoModel)
        Dim ctablename = "tblLeaveRequestInfo"
        If UseMasterDatabase Then ctablename = "tblLeaveRequestInfoMaster"
        'Create a Query
        Dim ListOfValues = Await LeaveRequestInfoLookupAsync($"{ctablename}.LeaveRequestInfoID = '{LeaveRequestInfoID}'")
        If ListOfValues.Success Then
            ReturnObject.Model = ListOfValues.ModelList.FirstOrDefault
        Else
            ' Passes on the lookup's error context unchanged, with an empty message.
            ReturnObject.SetError(ListOfValues.ErrorContext, "")
        End If
        Return ReturnObject
    End Function
#Region "Model Remote Get Update Functions"
#Region "GetModelList"
    ''' <summary>
    ''' The paging values are sent as a query string. Booleans interpolate as "True" or "False", for
    ''' example "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' </summary>
    Public Async Function GetLeaveRequestInfoModelListAsync(
                                              Optional IncludeArchive As Boolean = False,
                                              Optional Offset As Integer = 0,
                                              Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LeaveRequestInfoModel))
        Dim cparameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of LeaveRequestInfoModel)("LeaveRequestInfo/GetLeaveRequestInfoModelList", cparameters).ConfigureAwait(False)
    End Function
#End Region
#Region "GetModel"
    ''' <summary>
    ''' Fetches one model from the remote "LeaveRequestInfo" resource by its ID.
    ''' </summary>
    Public Async Function GetLeaveRequestInfoModelAsync(LeaveRequestInfoID As Guid) As Task(Of ServerModelReplyContext(Of LeaveRequestInfoModel))
        Dim cparameters As String = $"LeaveRequestInfoID={LeaveRequestInfoID}"
        Return Await GetModelAsync(Of LeaveRequestInfoModel)("LeaveRequestInfo", cparameters).ConfigureAwait(False)
    End Function
#End Region
#Region "UpdateModel"
    ''' <summary>
    ''' AcceptAllChanges runs only after the server reports success, so a failed save leaves the
    ''' model still marked as changed.
    ''' </summary>
    Public Async Function UpdateLeaveRequestInfoModelAsync(LeaveRequestInfoModel As LeaveRequestInfoModel) As Task(Of ServerReplyContext)
        Dim ReplyObject = Await UpdateModelAsync(Of LeaveRequestInfoModel)("LeaveRequestInfo", LeaveRequestInfoModel).ConfigureAwait(False)
        If ReplyObject.Success Then
            LeaveRequestInfoModel.AcceptAllChanges()
        End If
        Return ReplyObject
    End Function
#End Region
#Region "UpdateModelList"
    ''' <summary>
    ''' Sends only the models that are added, modified or deleted. That filtered list can be empty
    ''' and is still sent. An empty input list makes no remote call and returns a new default reply.
    ''' </summary>
    Public Async Function UpdateLeaveRequestInfoModelListAsync(LeaveRequestInfoModels As List(Of LeaveRequestInfoModel)) As Task(Of ServerReplyContext)
        If LeaveRequestInfoModels.Count > 0 Then
            Dim cchangedOnly = LeaveRequestInfoModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim ReplyObject = Await UpdateModelListAsync(Of LeaveRequestInfoModel)("LeaveRequestInfo", cchangedOnly).ConfigureAwait(False)
            If ReplyObject.Success Then
                'Setting all to unchanged
                For Each cModel In cchangedOnly
                    ' Only the models that were actually sent are reset, so the unchanged ones are
                    ' left exactly as they were.
                    cModel.AcceptAllChanges()
                Next
            End If
            Return ReplyObject
        End If
        Return New ServerReplyContext
    End Function
#End Region
#End Region
#Region "GetToSync"
    ''' <summary>
    ''' Pass-through to the base sync download for this record type. The offset and take values page
    ''' through records changed since LastSyncDateTime.
    ''' </summary>
    Public Async Function GetLeaveRequestInfoToSyncAsync(
                                    LastSyncDateTime As Date,
                                    Offset As Integer,
                                    Take As Integer,
                                    CustomerID As Guid,
                                    Owner As Guid,
                                    SyncSplitMode As DataEnums.SyncSplitModeEnum) _
        As Task(Of ServerLKModelListReplyContext(Of LeaveRequestInfoModel))

        Return Await GetToSyncAsync(Of LeaveRequestInfoModel)("LeaveRequestInfo", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region
#Region "Save to Sync"
    ''' <summary>
    ''' Wraps the single model in a one-element list, so it goes through the same upsert, timestamp
    ''' rule and transaction as a batch.
    ''' </summary>
    Public Async Function UpdateLeaveRequestInfoToSyncAsync(
                                            RecordInSync As Boolean,
                                            LeaveRequestInfoModel As LeaveRequestInfoModel) _
                                            As Task(Of ServerReplyContext)


        Return Await UpdateLeaveRequestInfoListToSyncAsync(RecordInSync, New List(Of LeaveRequestInfoModel) From {LeaveRequestInfoModel})

    End Function
#End Region
End Class
