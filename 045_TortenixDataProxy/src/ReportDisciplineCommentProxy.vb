' Client-side proxy for report discipline comment records. It reads and writes them on a remote
' service and keeps a local SQLite copy that is used for sync and lookups. Every local-database
' method first calls ValidateLocalTable, which makes sure the table (tblReportDisciplineComment,
' or the same name with a "Master" suffix) exists at schema version 1 and remembers that per table
' name for the rest of the process. The sync methods upsert, delete or soft-delete local rows, and
' their RecordInSync flag decides whether a row is stamped as freshly synced or as locally
' modified. The lookup methods build SQL from LookupSQL, skip soft-deleted rows and map each row
' through ReadLookup.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Newtonsoft.Json
Imports System.Text
Imports Tortenix.Core.ModelHelper
Imports Microsoft.Data.Sqlite

''' <summary>
''' Me.APIKey in the second constructor is not declared in this class, so it comes from the
''' inherited TortenixBaseProxy.
''' </summary>
Public Class ReportDisciplineCommentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey at whatever value the base proxy gives it by default.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Me. is required because the parameter has the same name as the property; without it the
    ''' assignment would only overwrite the parameter.
    ''' </summary>
    Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Database Functionality"
    ''' <summary>
    ''' Returns Success False with the error of the first local SQL step that fails. Otherwise
    ''' ReplyObject is True when the table was already valid (or was checked earlier in this
    ''' process), and False when it was just created or rebuilt.
    ''' GetReportDisciplineCommentToSyncAsync forwards that Boolean to GetToSyncAsync.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True and is only switched to False after a rebuild, so the cached
        ' and already-current paths both report True.
        Dim ctx As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim ModelTypeName As String = "tblReportDisciplineComment"

        ' For example, UseMasterDatabase = True gives the table name
        ' tblReportDisciplineCommentMaster, and each of the two names is validated and cached
        ' separately.
        If UseMasterDatabase = True Then ModelTypeName = ModelTypeName & "Master"

        ' Once a name is in ValidatedObjectList, later calls skip all database work and return
        ' True, even if the table changes afterwards.
        If LocalDatabase.ValidatedObjectList.Contains(ModelTypeName) = False Then
            ' Ok - we need to validate the table structure

            Dim correctVersion As Integer = 1

            ' Does the object we need exist ?
            Dim vctx As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(ModelTypeName)
            ' A failed version lookup is converted into a Boolean reply context carrying False and
            ' the same error.
            If vctx.Success = False Then Return vctx.asServerObjectReplyContext(False)
            ' The existence check is separate from the version number because a version row and
            ' the table itself can disagree.
            Dim tctx As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(ModelTypeName)
            If tctx.Success = False Then Return tctx
            ' A rebuild happens when either condition holds. For example, stored version 0 with
            ' the table present means drop and recreate; version -1 with no table means just
            ' create.
            If vctx.ReplyObject <> correctVersion OrElse tctx.ReplyObject = False Then
                ' Table is out of date - drop it
                If tctx.ReplyObject = True Then
                    ' The drop only runs when the table exists, and every locally held row in it
                    ' is discarded, including rows with pending ModifiedDateTime stamps.
                    Dim dctx As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {ModelTypeName}")
                    If dctx.Success = False Then
                        ctx.Success = False
                        ctx.ErrorContext = dctx.ErrorContext
                        Return ctx
                    End If
                End If

                ' Now create the table
                Dim sb As StringBuilder = New StringBuilder
                ' GUID keys are stored as text and parsed back in ReadLookup. RecordDeleted is the
                ' soft-delete flag that the lookups filter on. A NULL ModifiedDateTime is what the
                ' sync methods write when RecordInSync is True.
                sb.AppendLine("CREATE TABLE " & ModelTypeName & "(")
                sb.AppendLine("  [ReportDisciplineComment] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [ReportDiscipline] [text]  Not NULL, ")
                sb.AppendLine("  [ReportComment] [text]  Not NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim cctx = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If cctx.Success = False Then
                    ctx.Success = False
                    ctx.ErrorContext = cctx.ErrorContext
                    Return ctx
                End If

                sb = New StringBuilder
                ' This index serves the lookup by ReportComment.
                sb.AppendLine("CREATE INDEX " & ModelTypeName & "_ReportComment On " & ModelTypeName & " (ReportComment)")
                cctx = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If cctx.Success = False Then
                    ctx.Success = False
                    ctx.ErrorContext = cctx.ErrorContext
                    Return ctx
                End If

                sb = New StringBuilder
                ' This index serves the lookup by ReportDiscipline and the default ordering of the
                ' list lookup.
                sb.AppendLine("CREATE INDEX " & ModelTypeName & "_ReportDiscipline On " & ModelTypeName & " (ReportDiscipline)")
                cctx = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If cctx.Success = False Then
                    ctx.Success = False
                    ctx.ErrorContext = cctx.ErrorContext
                    Return ctx
                End If

                ' Note the fact we have updated the table
                If vctx.ReplyObject = -1 Then
                    ' Version -1 is the case where no tblSyncTables row exists yet, so a row is
                    ' inserted; otherwise the existing row is updated. The literal 1 here and in
                    ' the Update below must match correctVersion, or the table is rebuilt again on
                    ' the first call in each process.
                    cctx = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ModelTypeName & "',1)")
                    If cctx.Success = False Then
                        ctx.Success = False
                        ctx.ErrorContext = cctx.ErrorContext
                        Return ctx
                    End If
                Else
                    cctx = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & ModelTypeName & "'")
                    If cctx.Success = False Then
                        ctx.Success = False
                        ctx.ErrorContext = cctx.ErrorContext
                        Return ctx
                    End If
                End If

                ' Tells callers that the local table is empty and new rather than carried over.
                ctx.ReplyObject = False
            End If

            ' The name is recorded after a rebuild as well, so the rebuild result (False) is only
            ' ever reported once per process.
            LocalDatabase.ValidatedObjectList.Add(ModelTypeName)
        End If
        Return ctx
    End Function

    ''' <summary>
    ''' Expects a row from LookupSQL's Select *. The three text columns go through Guid.Parse, which
    ''' throws on malformed text; every lookup method calls this inside its Try, so such a row turns
    ''' into a failed reply. The column values are Objects converted implicitly to the model's
    ''' types.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Tortenix.Models.LKReportDisciplineCommentModel
        Dim m As New Tortenix.Models.LKReportDisciplineCommentModel

        m.ReportDisciplineComment = Guid.Parse(sdr("ReportDisciplineComment"))
        m.ReportDiscipline = Guid.Parse(sdr("ReportDiscipline"))
        m.ReportComment = Guid.Parse(sdr("ReportComment"))
        m.Archive = sdr("Archive")

        Return m
    End Function

    ''' <summary>
    ''' Returns only the select with no where or order clause, because every caller appends its own
    ''' " where ..." text; adding a clause here would break all four lookups. The trailing &amp; ""
    ''' adds nothing.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim ModelTypeName As String = "tblReportDisciplineComment"
        If UseMasterDatabase = True Then ModelTypeName = ModelTypeName & "Master"

        Return $"Select * from {ModelTypeName}" & ""
    End Function


#End Region

#Region "Client Functions"

    ''' <summary>
    ''' Gets a list of objects from the server database
    ''' </summary>
    ''' <param name="IncludeArchive"></param>
    ''' <param name="Offset"></param>
    ''' <param name="Take"></param>
    ''' <param name="UseMaster">Optional parameter : If used a true value will obtain data from remote database used to store master type data</param>
    ''' <returns></returns>
    Public Async Function GetReportDisciplineCommentListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineCommentModel))
        ' Booleans interpolate as True or False and integers in plain form. For example,
        ' IncludeArchive False, Offset 0 and Take 50 give "IncludeArchive=False&Offset=0&Take=50".
        ' Offset and Take page through the server list.
        Return DirectCast(Await GetListAsync(Of ReportDisciplineCommentModel)($"ReportDisciplineComment/GetReportDisciplineCommentListAsync", $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}", UseMaster).ConfigureAwait(False), ServerModelListReplyContext(Of ReportDisciplineCommentModel))
    End Function

    ''' <summary>
    ''' Gets an object from the server database based on its ID
    ''' </summary>
    ''' <param name="ReportDisciplineComment"></param>
    ''' <param name="UseMaster">Optional parameter : If used a true value will obtain data from remote database used to store master type data</param>
    ''' <returns>Server Reply Context object </returns>
    Public Async Function GetReportDisciplineCommentAsync(ByVal ReportDisciplineComment As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ReportDisciplineCommentModel))
        ' The Guid interpolates in its default 36-character hyphenated form as the only query
        ' value.
        Return DirectCast(Await GetAsync(Of ReportDisciplineCommentModel)($"ReportDisciplineComment", $"ReportDisciplineComment={ReportDisciplineComment}", UseMaster).ConfigureAwait(False), ServerModelReplyContext(Of ReportDisciplineCommentModel))
    End Function

    ''' <summary>
    ''' Gets a list of objects from the server database based on the report comment
    ''' </summary>
    ''' <param name="ReportComment"></param>
    ''' <param name="UseMaster">Optional parameter : If used a true value will obtain data from remote database used to store master type data</param>
    ''' <returns></returns>
    Public Async Function GetReportDisciplineCommentByReportCommentAsync(ByVal ReportComment As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineCommentModel))
        ' Same list call as the paged one but filtered by the ReportComment Guid, with no paging
        ' values sent.
        Return DirectCast(Await GetListAsync(Of ReportDisciplineCommentModel)($"ReportDisciplineComment/GetReportDisciplineCommentByReportCommentAsync", $"ReportComment={ReportComment}", UseMaster).ConfigureAwait(False), ServerModelListReplyContext(Of ReportDisciplineCommentModel))
    End Function

    ''' <summary>
    ''' Gets a list of objects from the server database based on the report discipline
    ''' </summary>
    ''' <param name="ReportDiscipline"></param>
    ''' <param name="UseMaster">Optional parameter : If used a true value will obtain data from remote database used to store master type data</param>
    ''' <returns></returns>
    Public Async Function GetReportDisciplineCommentByReportDisciplineAsync(ByVal ReportDiscipline As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportDisciplineCommentModel))
        ' Same as the ReportComment variant but keyed on the ReportDiscipline Guid.
        Return DirectCast(Await GetListAsync(Of ReportDisciplineCommentModel)($"ReportDisciplineComment/GetReportDisciplineCommentByReportDisciplineAsync", $"ReportDiscipline={ReportDiscipline}", UseMaster).ConfigureAwait(False), ServerModelListReplyContext(Of ReportDisciplineCommentModel))
    End Function

    ''' <summary>
    ''' AcceptAllChanges only runs on success, so after a failed update the model keeps its
    ''' change-tracking state and can be sent again.
    ''' </summary>
    Public Async Function UpdateReportDisciplineCommentAsync(ByVal ReportDisciplineCommentModel As ReportDisciplineCommentModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx As ServerReplyContext = DirectCast(Await UpdateAsync(Of ReportDisciplineCommentModel)("ReportDisciplineComment", ReportDisciplineCommentModel, UseMaster).ConfigureAwait(False), ServerReplyContext)
        ' This clears the model's added, modified or deleted state so that a later list update
        ' does not send it again.
        If ctx.Success Then ReportDisciplineCommentModel.AcceptAllChanges()
        Return ctx
    End Function

    ''' <summary>
    ''' Only models that are added, modified or deleted are sent. A non-empty list where nothing
    ''' changed still makes the server call, with an empty list.
    ''' </summary>
    Public Async Function UpdateReportDisciplineCommentListAsync(ByVal ReportDisciplineCommentModels As List(Of ReportDisciplineCommentModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx As ServerReplyContext
        If ReportDisciplineCommentModels.Count > 0 Then

            Dim mcol As List(Of ReportDisciplineCommentModel) = ReportDisciplineCommentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            ctx = DirectCast(Await UpdateListAsync("ReportDisciplineComment", mcol, UseMaster).ConfigureAwait(False), ServerReplyContext)
            If ctx.Success = True Then
                ' Only the models that were actually sent are accepted; unchanged models are left
                ' as they were.
                For Each model As ReportDisciplineCommentModel In mcol
                    model.AcceptAllChanges()
                Next
            End If
            Return ctx
        Else
            ' An empty input list returns a fresh reply context without contacting the server.
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region "Sync Functions"
    ''' <summary>
    ''' Validates or rebuilds the local table before asking the server for changes since
    ''' LastSyncDateTime, paged by Offset and Take.
    ''' </summary>
    Public Async Function GetReportDisciplineCommentToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncReportDisciplineCommentModel))
        Dim ctx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ctx.Success Then
            ' ctx.ReplyObject is False right after a rebuild, which lets GetToSyncAsync know that
            ' the local table started empty.
            Return Await GetToSyncAsync(Of syncReportDisciplineCommentModel)($"ReportDisciplineComment", ctx.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' A validation failure is moved into the list reply type so that callers always get
            ' the same return shape.
            Dim mctx As New ServerLKModelListReplyContext(Of syncReportDisciplineCommentModel)
            mctx.SetError(ctx.ErrorContext, "")
            Return mctx
        End If
    End Function

    Public Async Function UpdateReportDisciplineCommentToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncReportDisciplineCommentModel As syncReportDisciplineCommentModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that both entry points share the same
        ' upsert logic.
        Return Await UpdateReportDisciplineCommentListToSyncAsync(RecordInSync, New List(Of syncReportDisciplineCommentModel) From {syncReportDisciplineCommentModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table: it looks the key up, then updates the row or
    ''' inserts it. The three commands are built once and their parameters are cleared on every
    ''' pass. Dates are written as local-time text with minute precision, so 14:05:59 is stored as
    ''' "14:05".
    ''' </summary>
    Public Async Function UpdateReportDisciplineCommentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncReportDisciplineCommentModels As List(Of syncReportDisciplineCommentModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' The local table must be valid before any command is prepared against it.
        If Not ctx.Success Then Return ctx.ToServerReplyContext

        Dim mTableName As String = "tblReportDisciplineComment"
        If UseMasterDatabase = True Then mTableName = mTableName & "Master"

        ' Existence probe. The primary key means at most one row can match.
        Dim reccmd As New SqliteCommand($"Select [ReportDisciplineComment] from {mTableName} where ReportDisciplineComment = @ReportDisciplineComment", LocalDatabase.LocalDatabaseConnection)
        reccmd.CommandType = CommandType.Text
        ' The update leaves RecordDeleted untouched, so a row that was soft-deleted earlier stays
        ' hidden from lookups after it is updated.
        Dim updatecmd As New SqliteCommand($"Update {mTableName} Set [ReportDisciplineComment] = @ReportDisciplineComment,[ReportDiscipline] = @ReportDiscipline,[ReportComment] = @ReportComment,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportDisciplineComment]= @ReportDisciplineComment", LocalDatabase.LocalDatabaseConnection)
        updatecmd.CommandType = CommandType.Text
        ' A new row is always inserted with RecordDeleted 0.
        Dim insertcmd As New SqliteCommand($"Insert into {mTableName}([ReportDisciplineComment],[ReportDiscipline],[ReportComment],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportDisciplineComment,@ReportDiscipline,@ReportComment,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertcmd.CommandType = CommandType.Text
        Dim rctx As New ServerReplyContext
        Try
            For Each mdl In syncReportDisciplineCommentModels
                Dim rowExists As Boolean = False
                ' On a new database the probe is skipped and every model is inserted, so the same
                ' key appearing twice in the input makes the second insert fail on the primary
                ' key.
                If LocalDatabase.IsNewDatabase Then
                    rowExists = False
                Else
                    reccmd.Parameters.Clear()
                    reccmd.Parameters.AddWithValue("@ReportDisciplineComment", mdl.ReportDisciplineComment.ToString)
                    Try
                        ' rowExists only becomes True if the reader returns a row.
                        Using sdr = Await reccmd.ExecuteReaderAsync
                            While sdr.Read
                                rowExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        rctx.Success = False
                        rctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(reccmd)
                        ' A probe failure returns at once. Rows already written for earlier models
                        ' stay written, because no transaction surrounds the loop.
                        Return rctx
                    End Try
                End If

                If rowExists Then
                    updatecmd.Parameters.Clear()
                    Try
                        updatecmd.Parameters.AddWithValue("@ReportDisciplineComment", mdl.ReportDisciplineComment.ToString)
                        updatecmd.Parameters.AddWithValue("@ReportDiscipline", mdl.ReportDiscipline.ToString)
                        updatecmd.Parameters.AddWithValue("@ReportComment", mdl.ReportComment.ToString)
                        updatecmd.Parameters.AddWithValue("@Archive", mdl.Archive)
                        ' RecordInSync True marks the row as matching the server: there is no
                        ' pending modification, and the sync time is now. False stamps a local
                        ' modification time and keeps the model's own LastSyncDateTime.
                        If RecordInSync Then
                            updatecmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updatecmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            updatecmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            ' The model's LastSyncDateTime is written with the same yyyy-MM-dd
                            ' HH:mm format, so a comparison between the two columns works on
                            ' equal-length text.
                            updatecmd.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        ' The statement's WHERE clause uses the same key parameter as the SET
                        ' clause, so the key column is rewritten with its own value.
                        Await updatecmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rctx.Success = False
                        rctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updatecmd)
                        Return rctx
                    End Try
                Else
                    Try
                        insertcmd.Parameters.Clear()
                        insertcmd.Parameters.AddWithValue("@ReportDisciplineComment", mdl.ReportDisciplineComment.ToString)
                        insertcmd.Parameters.AddWithValue("@ReportDiscipline", mdl.ReportDiscipline.ToString)
                        insertcmd.Parameters.AddWithValue("@ReportComment", mdl.ReportComment.ToString)
                        insertcmd.Parameters.AddWithValue("@Archive", mdl.Archive)
                        ' Same timestamp rule as the update branch, so an inserted row and an
                        ' updated row look alike afterwards.
                        If RecordInSync Then
                            insertcmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertcmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            insertcmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            insertcmd.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await insertcmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rctx.Success = False
                        rctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                        rctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertcmd)
                        ' Exit For leaves the loop and remaining models are skipped; the Finally
                        ' block still runs and rctx is returned with Success False.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command Try blocks and attaches the connection
            ' string as extra context.
            rctx.Success = False
            rctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            rctx.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' The Finally block disposes all three commands on every path, including the early
            ' Returns inside the loop.
            reccmd.Dispose()
            updatecmd.Dispose()
            insertcmd.Dispose()
        End Try
        Return rctx
    End Function

    ''' <summary>
    ''' RecordInSync True deletes the row outright. False only sets RecordDeleted = 1, which keeps
    ''' the row while all lookups skip it. An unknown key affects no rows and is not reported as an
    ''' error.
    ''' </summary>
    Public Async Function DeleteReportDisciplineCommentToSyncAsync(ByVal RecordInSync As Boolean, ByVal ReportDisciplineComment As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ctx.Success Then Return ctx.ToServerReplyContext

        Dim mTableName As String = "tblReportDisciplineComment"
        If UseMasterDatabase = True Then mTableName = mTableName & "Master"
        Dim rctx As New ServerReplyContext

        If RecordInSync Then
            Using cmd As New SqliteCommand($"Delete from {mTableName} where [ReportDisciplineComment] = @ReportDisciplineComment", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@ReportDisciplineComment", ReportDisciplineComment.ToString)
                    ' Failures are recorded in rctx rather than thrown, so the caller must check
                    ' Success.
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rctx.Success = False
                    rctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' The soft delete leaves ModifiedDateTime unchanged.
            Using cmd As New SqliteCommand($"Update {mTableName} Set RecordDeleted = 1 where [ReportDisciplineComment] = @ReportDisciplineComment", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@ReportDisciplineComment", ReportDisciplineComment.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rctx.Success = False
                    rctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return rctx
    End Function

    ''' <summary>
    ''' Same hard-delete versus soft-delete choice as the single-key version, applied to a whole
    ''' list in one statement.
    ''' </summary>
    Public Async Function DeleteReportDisciplineCommentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncReportDisciplineCommentGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ctx.Success Then Return ctx.ToServerReplyContext

        Dim mTableName As String = "tblReportDisciplineComment"
        If UseMasterDatabase = True Then mTableName = mTableName & "Master"

        Dim mGuids As String = ""
        ' Builds a comma-separated list of quoted keys. For example, two Guids produce 'g1','g2',
        ' where each g is a 36-character hyphenated string matching the stored text.
        For Each cdt In syncReportDisciplineCommentGuids
            If mGuids <> "" Then mGuids &= ","
            ' The quotes are needed because the keys are stored as text; without them the
            ' hyphenated Guid would not parse as a SQL value.
            mGuids = $"{mGuids}'{cdt.ToString}'"
        Next

        Dim rctx As New ServerReplyContext

        If RecordInSync Then
            ' A single statement covers every key, so either the whole list is deleted or the
            ' error is reported.
            Using cmd As New SqliteCommand($"Delete from {mTableName} where [ReportDisciplineComment] In ({mGuids})", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rctx.Success = False
                    rctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' The soft-delete form flags every listed key in one statement.
            Using cmd As New SqliteCommand($"Update {mTableName} Set RecordDeleted = 1 where [ReportDisciplineComment] In ({mGuids})", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rctx.Success = False
                    rctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return rctx
    End Function
#End Region

#Region "Lookup Function"

    ''' <summary>
    ''' Predicate is inserted as raw SQL and ANDed with the soft-delete filter. For example,
    ''' Predicate "Archive = 0" gives "Select * from tblReportDisciplineComment where (Archive = 0)
    ''' and tblReportDisciplineComment.RecordDeleted = 0 order by
    ''' tblReportDisciplineComment.ReportDiscipline".
    ''' </summary>
    Public Async Function ReportDisciplineCommentLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineCommentModel))

        Dim ctx As New ServerLKModelListReplyContext(Of LKReportDisciplineCommentModel)
        ' Validation runs first, but its result is only checked after the SQL is prepared; a
        ' failure skips the query and returns the validation error.
        Dim vctx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim ModelTypeName As String = "tblReportDisciplineComment"
        If UseMasterDatabase = True Then ModelTypeName = ModelTypeName & "Master"

        If vctx.Success Then
            Dim sblookup As String = ""
            ' Any sort order that is returned is appended as-is, so it must include its own "order
            ' by" keywords, as the fallback does.
            Dim mOrderBy As String = GetLookupListSortOrder()

            If mOrderBy = "" Then mOrderBy = "order by " & ModelTypeName & ".ReportDiscipline"
            sblookup = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sblookup = sblookup & " where " & ModelTypeName & ".RecordDeleted = 0 " & mOrderBy
            Else
                ' The parentheses keep an OR inside the predicate from escaping the RecordDeleted
                ' filter.
                sblookup = sblookup & " where (" & Predicate & ")" & " and " & ModelTypeName & ".RecordDeleted = 0 " & mOrderBy
            End If

            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(sblookup, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Every row goes through ReadLookup, so one unparseable key fails the
                            ' whole list.
                            ctx.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return ctx
                Catch ex As Exception
                    ctx.Success = False
                    ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ctx
                End Try
            End Using
        Else
            ctx.Success = False
            ctx.ErrorContext = vctx.ErrorContext
            Return ctx
        End If


    End Function

    ''' <summary>
    ''' Returns the single non-deleted row with this key. If none exists, ctx.Model is never
    ''' assigned and Success is left untouched, so callers have to check the model as well as
    ''' Success.
    ''' </summary>
    Public Async Function ReportDisciplineCommentLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKReportDisciplineCommentModel))

        Dim vctx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If vctx.Success = False Then
            Return New ServerLKModelReplyContext(Of LKReportDisciplineCommentModel) With {.Success = False, .ErrorContext = vctx.ErrorContext}
        End If

        Dim ModelTypeName As String = "tblReportDisciplineComment"
        If UseMasterDatabase = True Then ModelTypeName = ModelTypeName & "Master"

        Dim ctx As New ServerLKModelReplyContext(Of LKReportDisciplineCommentModel)
        ' In the interpolated string {{0}} becomes the literal {0}, and String.Format then fills
        ' it with the Guid. The result is, for example, "... where ReportDisciplineComment =
        ' '<guid>' and tblReportDisciplineComment.RecordDeleted=0".
        Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & $" where ReportDisciplineComment = '{{0}}' and {ModelTypeName}.RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    ' The primary key means the loop sees at most one row; if there were more, the
                    ' last one would win.
                    While sdr.Read
                        ctx.Model = ReadLookup(sdr)
                    End While
                End Using
                Return ctx
            Catch ex As Exception
                ctx.Success = False
                ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ctx
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists the non-deleted rows for one ReportComment. The lookup uses the ReportComment index
    ''' created in ValidateLocalTable.
    ''' </summary>
    Public Async Function ReportDisciplineCommentLookupByReportCommentAsync(ByVal ReportComment As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKReportDisciplineCommentModel))
        Dim ctx As New ServerModelListReplyContext(Of LKReportDisciplineCommentModel)

        Dim vctx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not vctx.Success Then
            ctx.Success = False
            ctx.ErrorContext = vctx.ErrorContext
            Return ctx
        End If

        Dim mModelTableName As String = "tblReportDisciplineComment"
        If UseMasterDatabase Then mModelTableName = mModelTableName & "Master"

        Dim sql As String = ""
        Dim mOrderBy As String = GetLookupListSortOrder()
        If mOrderBy = "" Then
            ' The fallback order is unqualified here, unlike in the general lookup, which works
            ' because the query reads only one table.
            mOrderBy = "order by ReportDiscipline"
        End If
        sql = LookupSQL(UseMasterDatabase)
        ' In this plain string part {0} stays as written for String.Format; the $ on the next
        ' literal has no placeholders.
        sql = sql & " where ReportComment = '{0}' and " & mModelTableName & $".RecordDeleted=0 " & mOrderBy
        ' String.Format writes the Guid in its default hyphenated form inside the quotes, which
        ' matches the text stored by the sync methods.
        Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(sql, ReportComment), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    While sdr.Read
                        ' An empty result still returns a reply with an empty ModelList, not an
                        ' error.
                        ctx.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using

                Return ctx
            Catch ex As Exception
                ctx.Success = False
                ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ctx
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Mirror of the ReportComment lookup, filtered on ReportDiscipline instead and using that
    ''' column's index.
    ''' </summary>
    Public Async Function ReportDisciplineCommentLookupByReportDisciplineAsync(ByVal ReportDiscipline As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKReportDisciplineCommentModel))
        Dim ctx As New ServerModelListReplyContext(Of LKReportDisciplineCommentModel)

        Dim vctx As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not vctx.Success Then
            ctx.Success = False
            ctx.ErrorContext = vctx.ErrorContext
            Return ctx
        End If

        Dim mModelTableName As String = "tblReportDisciplineComment"
        If UseMasterDatabase Then mModelTableName = mModelTableName & "Master"

        Dim sql As String = ""
        Dim mOrderBy As String = GetLookupListSortOrder()
        If mOrderBy = "" Then
            mOrderBy = "order by ReportDiscipline"
        End If
        sql = LookupSQL(UseMasterDatabase)
        ' Same template-then-String.Format pattern as the ReportComment lookup; only the filtered
        ' column differs.
        sql = sql & " where ReportDiscipline = '{0}' and " & mModelTableName & $".RecordDeleted=0 " & mOrderBy
        Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(sql, ReportDiscipline), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    While sdr.Read
                        ' Rows come out sorted by ReportDiscipline unless GetLookupListSortOrder
                        ' gives another order.
                        ctx.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using

                Return ctx
            Catch ex As Exception
                ctx.Success = False
                ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ctx
            End Try
        End Using
    End Function

#End Region

End Class
