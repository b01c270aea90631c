' Keeps a local SQLite table of report comment categories in step with a server, and forwards
' list, single-item and update calls to server helpers inherited from TortenixBaseProxy. Every
' local read or write first calls ValidateLocalTable, which makes sure the table (or its "Master"
' variant) exists at the expected version, rebuilding it if not, and records the name in a
' validated list so later calls skip the check. The sync methods upsert, hard-delete or
' soft-delete rows keyed by the category Guid stored as text, with RecordInSync choosing between
' stamping a row as synced and marking it as locally changed. The lookup methods read rows not
' flagged RecordDeleted through LookupSQL and ReadLookup. Caught exceptions become error contexts
' on the returned reply, usually with the failing command attached.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models

Public Class ReportCommentCategoryProxy
    Inherits TortenixBaseProxy
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Only sets the inherited APIKey; the base class's parameterless constructor still runs
    ''' implicitly before this line.
    ''' </summary>
    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#Region "Local Data Methods"
    ''' <summary>
    ''' ReplyObject comes back True when no rebuild was needed (including when the table was already
    ''' validated earlier) and False when the table was just created or recreated;
    ''' GetReportCommentCategoryToSyncAsync forwards that flag to GetToSyncAsync.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim RC As New Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
        RC.ReplyObject = True
        ' The "Master" suffix selects a separate table with the same schema; every method below
        ' builds the name the same way, so a change here must be repeated in each of them.
        Dim TableName As String = "tblReportCommentCategory"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        ' Once a name is in ValidatedObjectList the version check is skipped for it, so schema
        ' changes only take effect when that list is fresh.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            ' Raise this number whenever the CREATE TABLE below changes; any mismatch with the
            ' stored version drops and recreates the table.
            Dim CurrentTableVersionNo = 1
            ' A result of -1 means tblSyncTables has no row for this table, which decides between
            ' the insert and the update of the version row further down.
            Dim VersionReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not VersionReply.Success Then
                RC = VersionReply.asServerObjectReplyContext(False)
                Return RC
            End If
            Dim TableExistReply = LocalDatabase.TableExists(TableName)
            If Not TableExistReply.Success Then
                Return TableExistReply
            End If
            ' Example: stored version 1 with the table present skips the rebuild; stored version
            ' -1 with no table creates it and inserts the version row; stored version 0 with the
            ' table present drops it, recreates it and updates the version row.
            If VersionReply.ReplyObject <> CurrentTableVersionNo OrElse TableExistReply.ReplyObject = False Then
                Dim SB As System.Text.StringBuilder
                If TableExistReply.ReplyObject = True Then
                    ' Dropping discards every local row, including ones changed locally but not
                    ' yet sent to the server.
                    Dim ExecuteReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not ExecuteReply.Success Then
                        RC.Success = False
                        RC.ErrorContext = ExecuteReply.ErrorContext
                        Return RC
                    End If
                End If

                SB = New System.Text.StringBuilder
                ' SQLite treats these declared type names as affinities rather than strict types;
                ' the key column holds the Guid as text, which is why every query binds it with
                ' ToString.
                SB.AppendLine("CREATE TABLE " & TableName & "(")
                SB.AppendLine("  [ReportCommentCategory] [text]  Not NULL Primary Key, ")
                SB.AppendLine("  [CategoryDsc] [nvarchar]  Not NULL, ")
                SB.AppendLine("  [Archive] [bit]  Not NULL, ")
                SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(SB.ToString)
                If Not CreateReply.Success Then
                    RC.Success = False
                    RC.ErrorContext = CreateReply.ErrorContext
                    Return RC
                End If

                ' The version row is written only after the table was created, so a failed CREATE
                ' leaves the old version row and the next call tries again.
                If VersionReply.ReplyObject = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CurrentTableVersionNo & ")")
                    If Not CreateReply.Success Then
                        RC.Success = False
                        RC.ErrorContext = CreateReply.ErrorContext
                        Return RC
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentTableVersionNo & " where TableName = '" & TableName & "'")
                    If Not CreateReply.Success Then
                        RC.Success = False
                        RC.ErrorContext = CreateReply.ErrorContext
                        Return RC
                    End If
                End If
                ' Tells callers the table is new and therefore empty.
                RC.ReplyObject = False
            End If
            ' Reached only when every step above succeeded; any failure returns earlier, so the
            ' table is not marked validated and is checked again next time.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return RC

    End Function
    ''' <summary>
    ''' Maps only the three lookup columns of the current row; Guid.Parse throws if the stored key
    ''' text is not a Guid, and the callers' Catch blocks turn that into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Tortenix.Models.LKReportCommentCategoryModel

        Dim M As New Tortenix.Models.LKReportCommentCategoryModel
        M.ReportCommentCategory = Guid.Parse(sdr("ReportCommentCategory"))
        M.CategoryDsc = sdr("CategoryDsc")
        M.Archive = sdr("Archive")

        Return M

    End Function
    ''' <summary>
    ''' Returns the bare select with no WHERE clause, because both lookup methods append their own
    ''' filter on RecordDeleted.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblReportCommentCategory"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""

    End Function
#End Region
#Region "Sync Methods"
#Region "Server Data Methods"
    Public Async Function GetReportCommentCategoryListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of ReportCommentCategoryModel))
        ' Example: IncludeArchive True, Offset 0, Take 50 gives
        ' "IncludeArchive=True&Offset=0&Take=50", since a Boolean formats as True or False.
        Dim Predicate = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ReportCommentCategoryModel)("ReportCommentCategory/GetReportCommentCategoryListAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetReportCommentCategoryAsync(ReportCommentCategory As Guid, Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerModelReplyContext(Of ReportCommentCategoryModel))
        Dim Predicate = String.Format("ReportCommentCategory={0}", ReportCommentCategory)
        Return Await GetAsync(Of ReportCommentCategoryModel)("ReportCommentCategory", Predicate, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' AcceptAllChanges runs only when the server update succeeded, so after a failure the model
    ''' keeps its pending changes for another attempt.
    ''' </summary>
    Public Async Function UpdateReportCommentCategoryAsync(ReportCommentCategoryModel As ReportCommentCategoryModel, Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim RC = Await UpdateAsync(Of ReportCommentCategoryModel)("ReportCommentCategory", ReportCommentCategoryModel, UseMaster).ConfigureAwait(False)
        If RC.Success Then
            ReportCommentCategoryModel.AcceptAllChanges()
        End If
        Return RC
    End Function
#End Region
#Region "Local Data Methods"
    ''' <summary>
    ''' Shadows hides any base member of the same name; the table is validated first so
    ''' GetToSyncAsync can be told whether it was just rebuilt.
    ''' </summary>
    Public Shadows Async Function GetReportCommentCategoryToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.syncReportCommentCategoryModel))


        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then

            Return Await GetToSyncAsync(Of Tortenix.Models.syncReportCommentCategoryModel)("ReportCommentCategory",
                                        ValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)

        End If
        ' Reached only when validation failed; the validation error is copied onto an empty list
        ' reply.
        Dim RC As New ServerLKModelListReplyContext(Of syncReportCommentCategoryModel)
        RC.SetError(ValidateReply.ErrorContext, "")
        Return RC

    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so inserts and updates share the list method's
    ''' code path.
    ''' </summary>
    Public Async Function UpdateReportCommentCategoryToSyncAsync(RecordInSync As Boolean,
                                                syncReportCommentCategoryModel As Tortenix.Models.syncReportCommentCategoryModel,
                                                Optional UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim syncList = New List(Of Tortenix.Models.syncReportCommentCategoryModel)
        syncList.Add(syncReportCommentCategoryModel)
        Return Await Me.UpdateReportCommentCategoryListToSyncAsync(RecordInSync, syncList, UseMasterDatabase)
    End Function
    Public Async Function UpdateReportCommentCategoryListToSyncAsync(RecordInSync As Boolean,
                                                syncReportCommentCategoryModels As List(Of Tortenix.Models.syncReportCommentCategoryModel),
                                                Optional UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            Return ValidateReply.ToServerReplyContext
        End If
        Dim TableName = "tblReportCommentCategory"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        ' The three commands are built once and reused for every item, with their parameters
        ' cleared before each use; the Finally block disposes them.
        Dim SelectCMD As New SqliteCommand("Select [ReportCommentCategory] from " & TableName & " where ReportCommentCategory = @ReportCommentCategory", LocalDatabase.LocalDatabaseConnection)
        SelectCMD.CommandType = CommandType.Text

        ' The update leaves RecordDeleted untouched, so a row already soft-deleted stays hidden
        ' from lookups after it is updated.
        Dim UpdateCMD As New SqliteCommand("Update " & TableName & " Set [ReportCommentCategory] = @ReportCommentCategory,[CategoryDsc] = @CategoryDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportCommentCategory]= @ReportCommentCategory", LocalDatabase.LocalDatabaseConnection)
        UpdateCMD.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted 0, so they appear in lookups at once.
        Dim NewCMD As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "([ReportCommentCategory],[CategoryDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportCommentCategory,@CategoryDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        NewCMD.CommandType = CommandType.Text

        Dim RC As New Tortenix.Xperios.Core.ServerReplyContext
        Try
            For Each syncReportCommentCategoryModel In syncReportCommentCategoryModels
                Dim recordInDB As Boolean = False
                ' On a new database the existence check is skipped and every item is inserted, so
                ' two items with the same Guid in one list would fail on the primary key.
                If LocalDatabase.IsNewDatabase Then
                    recordInDB = False
                Else
                    SelectCMD.Parameters.Clear()
                    SelectCMD.Parameters.AddWithValue("@ReportCommentCategory", syncReportCommentCategoryModel.ReportCommentCategory.ToString)

                    Try
                        Using sdr As SqliteDataReader = Await SelectCMD.ExecuteReaderAsync
                            ' Any returned row means the key exists; the primary key allows at
                            ' most one.
                            Do While sdr.Read
                                recordInDB = True
                            Loop
                        End Using
                    Catch ex As Exception
                        RC.Success = False
                        RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SelectCMD)
                        ' Items written before this failure stay written, because no transaction
                        ' wraps the loop.
                        Return RC
                    End Try

                End If


                If recordInDB Then
                    UpdateCMD.Parameters.Clear()
                    Try

                        UpdateCMD.Parameters.AddWithValue("@ReportCommentCategory", syncReportCommentCategoryModel.ReportCommentCategory.ToString)
                        UpdateCMD.Parameters.AddWithValue("@CategoryDsc", syncReportCommentCategoryModel.CategoryDsc)
                        UpdateCMD.Parameters.AddWithValue("@Archive", syncReportCommentCategoryModel.Archive)

                        ' When RecordInSync is True the row is marked synced: ModifiedDateTime is
                        ' cleared and LastSyncDateTime is set to now; otherwise ModifiedDateTime
                        ' is set to now and the model's own LastSyncDateTime is kept. Both are
                        ' stored as year-month-day hour:minute text, with seconds dropped.
                        If RecordInSync Then
                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncReportCommentCategoryModel.LastSyncDateTime))
                        End If

                        Await UpdateCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        RC.Success = False
                        RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                        Return RC

                    End Try
                Else
                    Try
                        NewCMD.Parameters.Clear()
                        NewCMD.Parameters.AddWithValue("@ReportCommentCategory", syncReportCommentCategoryModel.ReportCommentCategory.ToString)
                        NewCMD.Parameters.AddWithValue("@CategoryDsc", syncReportCommentCategoryModel.CategoryDsc)
                        NewCMD.Parameters.AddWithValue("@Archive", syncReportCommentCategoryModel.Archive)

                        ' The same RecordInSync rule as the update branch applies here, so inserts
                        ' and updates store identical timestamp values.
                        If RecordInSync Then
                            NewCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            NewCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            NewCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            NewCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncReportCommentCategoryModel.LastSyncDateTime))
                        End If
                        Await NewCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        RC.Success = False
                        RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(NewCMD)
                        ' Unlike the select and update failures, an insert failure leaves the loop
                        ' with Exit For; the rest of the list is still skipped and RC is returned
                        ' after the Finally block runs.
                        Exit For

                    End Try
                End If
            Next syncReportCommentCategoryModel
        Catch ex As Exception
            ' Catches failures outside the per-item handlers and records the connection string
            ' instead of a command.
            RC.Success = False
            RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            RC.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally runs on the early Return statements inside the loop too, so the commands are
            ' disposed on every path.
            SelectCMD.Dispose()
            UpdateCMD.Dispose()
            NewCMD.Dispose()
        End Try

        Return RC


    End Function
    ''' <summary>
    ''' With RecordInSync True the row is removed; otherwise RecordDeleted is set to 1, which keeps
    ''' the row in the table but hides it from both lookup methods.
    ''' </summary>
    Public Async Function DeleteReportCommentCategoryToSyncAsync(RecordInSync As Boolean,
                                                ReportCommentCategory As System.Guid,
                                                Optional UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            Return ValidateReply.ToServerReplyContext
        End If
        Dim TableName = "tblReportCommentCategory"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim RC As New Tortenix.Xperios.Core.ServerReplyContext
        ' A key that matches no row is not an error: the command affects zero rows and RC keeps
        ' its default state.
        If RecordInSync Then
            Using CMD As New SqliteCommand("Delete from " & TableName & " where [ReportCommentCategory] = @ReportCommentCategory", LocalDatabase.LocalDatabaseConnection)
                With CMD
                    .CommandType = CommandType.Text
                    Try
                        .Parameters.AddWithValue("@ReportCommentCategory", ReportCommentCategory.ToString)
                        Await CMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        RC.Success = False
                        RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CMD)
                    End Try
                End With
            End Using
        Else
            Using CMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportCommentCategory] = @ReportCommentCategory", LocalDatabase.LocalDatabaseConnection)
                With CMD
                    .CommandType = CommandType.Text
                    Try
                        .Parameters.AddWithValue("@ReportCommentCategory", ReportCommentCategory.ToString)
                        Await CMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        RC.Success = False
                        RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CMD)
                    End Try
                End With
            End Using
        End If
        Return RC

    End Function
    ''' <summary>
    ''' Applies the same hard-delete or soft-delete rule as the single-item method to every Guid in
    ''' the list with one statement.
    ''' </summary>
    Public Async Function DeleteReportCommentCategoryListToSyncAsync(RecordInSync As Boolean,
                                                syncReportCommentCategoryGuids As List(Of System.Guid),
                                                Optional UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            Return ValidateReply.ToServerReplyContext
        End If
        Dim TableName = "tblReportCommentCategory"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        ' Builds a quoted, comma-separated IN list; for two Guids it becomes 'first','second'.
        ' Guid.ToString gives only hex digits and hyphens, so the quotes cannot be broken.
        Dim guildList As String = ""
        For Each R In syncReportCommentCategoryGuids
            If guildList <> "" Then
                guildList = guildList & ","
            End If
            guildList = guildList & "'" & R.ToString & "'"
        Next
        Dim RC As New Tortenix.Xperios.Core.ServerReplyContext
        If RecordInSync Then
            Using CMD As New SqliteCommand("Delete from " & TableName & " where [ReportCommentCategory] In (" & guildList & ")", LocalDatabase.LocalDatabaseConnection)
                With CMD
                    .CommandType = CommandType.Text
                    Try
                        Await CMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        RC.Success = False
                        RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CMD)
                    End Try
                End With
            End Using
        Else
            Using CMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportCommentCategory] In (" & guildList & ")", LocalDatabase.LocalDatabaseConnection)
                With CMD
                    .CommandType = CommandType.Text
                    Try
                        Await CMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        RC.Success = False
                        RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CMD)
                    End Try
                End With
            End Using
        End If
        Return RC

    End Function
#End Region
#End Region

    ''' <summary>
    ''' Predicate is raw SQL from the caller; it is wrapped in parentheses so an OR inside it cannot
    ''' bypass the RecordDeleted filter.
    ''' </summary>
    Public Async Function ReportCommentCategoryLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of Tortenix.Models.LKReportCommentCategoryModel))
        Dim M = New Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKReportCommentCategoryModel)

        ' The validation result is only checked after the table name is built, and a failed
        ' validation returns an empty list carrying the error.
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblReportCommentCategory"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        If ValidateReply.Success Then
            Dim SortOrder As String = ""
            Dim SQL As String = ""

            ' A non-empty value from GetLookupListSortOrder is appended as-is, so it must carry
            ' its own "order by"; otherwise rows are ordered by CategoryDsc.
            SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & TableName & ".CategoryDsc"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' Example: with no predicate on the normal table the SQL is "Select * from
                ' tblReportCommentCategory where tblReportCommentCategory.RecordDeleted = 0 order
                ' by tblReportCommentCategory.CategoryDsc".
                SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If
            Using CMD As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    With CMD
                        .CommandType = CommandType.Text
                        Using sdr As SqliteDataReader = Await .ExecuteReaderAsync
                            Do While sdr.Read
                                ' ReadLookup may throw on a bad key, which the Catch below turns
                                ' into an error reply; rows already added stay in ModelList.
                                M.ModelList.Add(ReadLookup(sdr))
                            Loop
                        End Using
                    End With
                Catch ex As Exception
                    M.Success = False
                    M.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    M.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CMD)
                    Return M
                End Try
            End Using
        Else
            M.Success = False
            M.ErrorContext = ValidateReply.ErrorContext
            Return M
        End If
        Return M

    End Function
    ''' <summary>
    ''' Returns the matching row that is not soft-deleted; when none matches, Model stays at
    ''' whatever the new reply context holds and Success is not changed.
    ''' </summary>
    Public Async Function ReportCommentCategoryLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKReportCommentCategoryModel))
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            Return New Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKReportCommentCategoryModel) With {.Success = False, .ErrorContext = ValidateReply.ErrorContext}
        End If
        Dim TableName As String = "tblReportCommentCategory"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim M = New Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKReportCommentCategoryModel)

        ' The Guid is placed directly into the SQL as quoted text; its string form has only hex
        ' digits and hyphens, so the quoting holds.
        Using CMD As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ReportCommentCategory = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                With CMD
                    .CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await .ExecuteReaderAsync
                        Do While sdr.Read
                            ' Because the key is the primary key, at most one row comes back, so
                            ' the loop assigns Model no more than once.
                            M.Model = ReadLookup(sdr)
                        Loop
                    End Using
                End With
            Catch ex As Exception
                M.Success = False
                M.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                M.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CMD)
                Return M
            End Try
        End Using
        Return M

    End Function


End Class
