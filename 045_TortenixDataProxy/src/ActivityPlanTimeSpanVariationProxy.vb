' Keeps a local SQLite table of activity plan time span variation records in step with a remote
' service and serves lookups from it. Every method that touches the local table first calls
' ValidateLocalTable, which creates or rebuilds the table (plain or Master variant, chosen by
' UseMasterDatabase) when its version in tblSyncTables is not 1. It then caches the table name so
' later calls skip those checks. The web methods pass requests to the inherited Get and Update
' helpers. The ToSync methods write fetched rows into the local table, updating when the key
' exists and inserting otherwise, or delete them outright or by setting RecordDeleted. The lookup
' methods read only rows with RecordDeleted = 0 and map each row through ReadLookup.
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models
''' <summary>
''' Database failures are mostly reported by setting Success = False and ErrorContext on the
''' returned reply instead of letting the exception escape.
''' </summary>
Public Class ActivityPlanTimeSpanVariationProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        ' Parameterless constructor; setup is left to the base class.
        MyBase.new
    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property; VB still runs the base parameterless
    ''' constructor first because no MyBase.New call is written.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
#Region "Validate Local Tables"


    ''' <summary>
    ''' ReplyObject is True when the table already existed at version 1 or was validated earlier,
    ''' and False when it had to be created or rebuilt. On failure Success is False and the name is
    ''' not cached, so the next call repeats the checks.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim res = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim strTableName = "tblActivityPlanTimeSpanVariation"
        ' UseMasterDatabase True gives tblActivityPlanTimeSpanVariationMaster; this suffix rule is
        ' repeated in every method below and must stay in step.
        If UseMasterDatabase = True Then strTableName &= "Master"
        ' Once the name is in ValidatedObjectList, the version and existence queries are skipped
        ' for as long as that list holds it.
        If LocalDatabase.ValidatedObjectList.Contains(strTableName) = False Then
            ' Schema version this code expects; raise it together with any change to the CREATE
            ' statements below so existing local copies are dropped and rebuilt.
            Dim intLocalVersionNo As Integer = 1
            Dim _GetLocalObjectVersionNo = LocalDatabase.GetLocalObjectVersionNo(strTableName)
            If _GetLocalObjectVersionNo.Success = False Then Return _GetLocalObjectVersionNo.asServerObjectReplyContext(False)

            Dim _TableExists = LocalDatabase.TableExists(strTableName)
            If _TableExists.Success = False Then Return _TableExists
            ' Rebuild when the recorded version differs from 1 or the table is missing; e.g.
            ' recorded 1 with the table present goes straight to caching, and recorded -1 with no
            ' table creates it.
            If Not _GetLocalObjectVersionNo.ReplyObject = intLocalVersionNo OrElse _TableExists.ReplyObject = False Then
                If _TableExists.ReplyObject = True Then
                    ' Dropping discards every locally stored row before the table is recreated
                    ' empty.
                    Dim _DropTable = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "")
                    If _DropTable.Success = False Then
                        res.Success = False
                        res.ErrorContext = _DropTable.ErrorContext
                        Return res
                    End If
                End If

                Dim strSQL As New StringBuilder
                strSQL.AppendLine("CREATE TABLE " & strTableName & "(")
                ' Keys are stored as GUID text; the ToSync writers store Guid.ToString and
                ' ReadLookup parses it back with Guid.Parse.
                strSQL.AppendLine("  [ActivityPlanTimeSpanVariation] [text]  Not NULL Primary Key, ")
                strSQL.AppendLine("  [ActivityPlanTimeSpan] [text]  Not NULL, ")
                strSQL.AppendLine("  [StartSession] [int]  Not NULL, ")
                strSQL.AppendLine("  [Sessions] [int]  Not NULL, ")
                strSQL.AppendLine("  [Duration] [int]  Not NULL, ")
                ' RecordDeleted holds soft deletes; every lookup query filters on RecordDeleted =
                ' 0.
                strSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' Both timestamps are written as yyyy-MM-dd HH:mm strings by
                ' UpdateActivityPlanTimeSpanVariationListToSyncAsync.
                strSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                strSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim _CreateTable = LocalDatabase.ExecuteLocalSQL(strSQL.ToString)
                If _CreateTable.Success = False Then
                    res.Success = False
                    res.ErrorContext = _CreateTable.ErrorContext
                    Return res
                End If
                strSQL = New StringBuilder
                ' The parent-key index supports the by-time-span lookup and the default ordering;
                ' without the suffix it is named
                ' tblActivityPlanTimeSpanVariation_ActivityPlanTimeSpan.
                strSQL.AppendLine("CREATE INDEX " & strTableName & "_ActivityPlanTimeSpan On " & strTableName & " (ActivityPlanTimeSpan)")
                _CreateTable = LocalDatabase.ExecuteLocalSQL(strSQL.ToString)
                If _CreateTable.Success = False Then
                    res.Success = False
                    res.ErrorContext = _CreateTable.ErrorContext
                    Return res
                End If
                ' A version of -1 is treated as no tblSyncTables row for this table, so one is
                ' inserted; any other value means the row exists and is set to 1.
                If _GetLocalObjectVersionNo.ReplyObject = -1 Then
                    _CreateTable = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & strTableName & "',1)")
                    If _CreateTable.Success = False Then
                        res.Success = False
                        res.ErrorContext = _CreateTable.ErrorContext
                        Return res
                    End If
                Else
                    _CreateTable = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & strTableName & "'")
                    If _CreateTable.Success = False Then
                        res.Success = False
                        res.ErrorContext = _CreateTable.ErrorContext
                        Return res
                    End If
                End If
                ' Marks that the table was just created;
                ' GetActivityPlanTimeSpanVariationToSyncAsync forwards this value to
                ' GetToSyncAsync.
                res.ReplyObject = False
            End If
            ' Reached both after a rebuild and when none was needed, but never after a failure,
            ' since every failure returns early.
            LocalDatabase.ValidatedObjectList.Add(strTableName)
        End If
        Return res
    End Function

#End Region

#Region "Lookup Helper"
    ''' <summary>
    ''' Maps the current row of a reader over LookupSQL's Select * by column name. RecordDeleted and
    ''' the timestamps are not read. The integer columns rely on implicit conversion from the
    ''' reader's object values. A key that is not GUID text makes Guid.Parse throw, which the
    ''' calling lookup methods catch and report.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKActivityPlanTimeSpanVariationModel
        Dim res As New LKActivityPlanTimeSpanVariationModel With {
             .ActivityPlanTimeSpanVariation = Guid.Parse(sdr("ActivityPlanTimeSpanVariation")),
             .ActivityPlanTimeSpan = Guid.Parse(sdr("ActivityPlanTimeSpan")),
             .StartSession = sdr("StartSession"),
             .Sessions = sdr("Sessions"),
             .Duration = sdr("Duration")
        }

        Return res
    End Function

    ''' <summary>
    ''' Returns the unfiltered select. Callers append a where clause that begins with a space, e.g.
    ''' " where tblActivityPlanTimeSpanVariation.RecordDeleted = 0 order by ...".
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim strTableName = "tblActivityPlanTimeSpanVariation"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Return "Select * from " & strTableName & ""
    End Function
#End Region


#Region "Web Methods"

    Public Async Function GetActivityPlanTimeSpanVariationListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ActivityPlanTimeSpanVariationModel))
        ' Builds a query string such as IncludeArchive=True&Offset=0&Take=50; Offset and Take go
        ' to GetListAsync unchecked for paging.
        Dim parameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) lets the continuation resume without returning to the caller's
        ' synchronization context.
        Return Await Me.GetListAsync(Of ActivityPlanTimeSpanVariationModel)("ActivityPlanTimeSpanVariation/GetActivityPlanTimeSpanVariationListAsync", parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetActivityPlanTimeSpanVariationAsync(ByVal ActivityPlanTimeSpanVariation As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelReplyContext(Of ActivityPlanTimeSpanVariationModel))
        ' The GUID is written in its default hyphenated form and sent to the bare
        ' ActivityPlanTimeSpanVariation path.
        Dim parameters = String.Format("ActivityPlanTimeSpanVariation={0}", ActivityPlanTimeSpanVariation)
        Return Await Me.GetAsync(Of ActivityPlanTimeSpanVariationModel)("ActivityPlanTimeSpanVariation", parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side counterpart of ActivityPlanTimeSpanVariationLookupByActivityPlanTimeSpanAsync:
    ''' fetches every variation of one parent time span.
    ''' </summary>
    Public Async Function GetActivityPlanTimeSpanVariationByActivityPlanTimeSpanAsync(ByVal ActivityPlanTimeSpan As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ActivityPlanTimeSpanVariationModel))
        Dim parameters = String.Format("ActivityPlanTimeSpan={0}", ActivityPlanTimeSpan)
        Return Await Me.GetListAsync(Of ActivityPlanTimeSpanVariationModel)("ActivityPlanTimeSpanVariation/GetActivityPlanTimeSpanVariationByActivityPlanTimeSpanAsync", parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateActivityPlanTimeSpanVariationAsync(ByVal ActivityPlanTimeSpanVariationModel As ActivityPlanTimeSpanVariationModel, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim res = Await Me.UpdateAsync(Of ActivityPlanTimeSpanVariationModel)("ActivityPlanTimeSpanVariation", ActivityPlanTimeSpanVariationModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges runs only on success, so a failed send keeps the model's change
        ' tracking for a retry.
        If res.Success Then
            ActivityPlanTimeSpanVariationModel.AcceptAllChanges()
        End If
        Return res
    End Function

    ''' <summary>
    ''' Sends only models flagged as added, modified or deleted, then accepts changes on exactly
    ''' those when the call succeeds; unchanged models are neither sent nor reset.
    ''' </summary>
    Public Async Function UpdateActivityPlanTimeSpanVariationListAsync(ByVal ActivityPlanTimeSpanVariationModels As List(Of ActivityPlanTimeSpanVariationModel), Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        ' A non-empty list whose models are all unchanged still calls UpdateListAsync, with an
        ' empty list.
        If ActivityPlanTimeSpanVariationModels.Count > 0 Then
            ' Or, not OrElse, evaluates both flags for each model; the result is the same, only
            ' without short-circuiting.
            Dim lst As List(Of ActivityPlanTimeSpanVariationModel) = (From m In ActivityPlanTimeSpanVariationModels Where (m.IsAddedOrModified Or m.IsDeleted)).ToList
            Dim res = Await Me.UpdateListAsync(Of ActivityPlanTimeSpanVariationModel)("ActivityPlanTimeSpanVariation", lst, UseMaster).ConfigureAwait(False)
            If res.Success Then
                For Each itm In lst
                    itm.AcceptAllChanges()
                Next
            End If
            Return res
        Else
            ' An empty input list makes no server call and returns a newly constructed reply.
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Validates, and if needed creates, the local table before asking the server for rows. It
    ''' passes ValidateLocalTable's ReplyObject, which is False right after creation, as
    ''' GetToSyncAsync's second argument. LastSyncDateTime, Offset and Take are forwarded as given.
    ''' </summary>
    Public Async Function GetActivityPlanTimeSpanVariationToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of syncActivityPlanTimeSpanVariationModel))
        Dim _ValidateLocalTable = Me.ValidateLocalTable(UseMasterDatabase)
        If _ValidateLocalTable.Success = True Then
            Return Await Me.GetToSyncAsync(Of syncActivityPlanTimeSpanVariationModel)("ActivityPlanTimeSpanVariation", _ValidateLocalTable.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim res As New ServerLKModelListReplyContext(Of syncActivityPlanTimeSpanVariationModel)
            ' The validation error is copied into the reply with an empty second argument, and no
            ' server request is made.
            res.SetError(_ValidateLocalTable.ErrorContext, "")
            Return res
        End If
    End Function

    Public Async Function UpdateActivityPlanTimeSpanVariationToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityPlanTimeSpanVariationModel As syncActivityPlanTimeSpanVariationModel, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list and reuses the list upsert.
        Return Await UpdateActivityPlanTimeSpanVariationListToSyncAsync(RecordInSync, New List(Of syncActivityPlanTimeSpanVariationModel) From {syncActivityPlanTimeSpanVariationModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each sync model in list order, using a select on the key to choose update or insert.
    ''' RecordInSync True sets ModifiedDateTime null and LastSyncDateTime to now. False sets
    ''' ModifiedDateTime to now and keeps the model's LastSyncDateTime. Processing stops at the
    ''' first failing row, and rows handled before it stay written.
    ''' </summary>
    Public Async Function UpdateActivityPlanTimeSpanVariationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityPlanTimeSpanVariationModels As List(Of syncActivityPlanTimeSpanVariationModel), Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim _ValidateLocalTable = Me.ValidateLocalTable(UseMasterDatabase)
        If _ValidateLocalTable.Success = True Then
            Dim strTableName = "tblActivityPlanTimeSpanVariation"
            If UseMasterDatabase = True Then strTableName &= "Master"
            ' The three commands are built once and reused for every model. Their parameters are
            ' cleared before each use, and they are disposed in the Finally block.
            Dim cmdSelect As New Microsoft.Data.Sqlite.SqliteCommand("Select [ActivityPlanTimeSpanVariation] from " & strTableName & " where ActivityPlanTimeSpanVariation = @ActivityPlanTimeSpanVariation", LocalDatabase.LocalDatabaseConnection)
            cmdSelect.CommandType = Data.CommandType.Text
            Dim cmdUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTableName & " Set [ActivityPlanTimeSpanVariation] = @ActivityPlanTimeSpanVariation,[ActivityPlanTimeSpan] = @ActivityPlanTimeSpan,[StartSession] = @StartSession,[Sessions] = @Sessions,[Duration] = @Duration,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityPlanTimeSpanVariation]= @ActivityPlanTimeSpanVariation", LocalDatabase.LocalDatabaseConnection)
            cmdUpdate.CommandType = Data.CommandType.Text
            ' The insert sets RecordDeleted to 0 because the column is NOT NULL. The update leaves
            ' RecordDeleted as it was, so a soft-deleted row stays out of the lookups after being
            ' updated.
            Dim cmdInsert As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & strTableName & "([ActivityPlanTimeSpanVariation],[ActivityPlanTimeSpan],[StartSession],[Sessions],[Duration],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityPlanTimeSpanVariation,@ActivityPlanTimeSpan,@StartSession,@Sessions,@Duration,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            cmdInsert.CommandType = Data.CommandType.Text

            Dim res As New ServerReplyContext
            Try
                For Each syncActivityPlanTimeSpanVariationModel In syncActivityPlanTimeSpanVariationModels
                    Dim blnExists As Boolean = False
                    ' On a new database the existence check is skipped, so every model takes the
                    ' insert branch.
                    If Not LocalDatabase.IsNewDatabase Then
                        cmdSelect.Parameters.Clear()
                        cmdSelect.Parameters.AddWithValue("@ActivityPlanTimeSpanVariation", syncActivityPlanTimeSpanVariationModel.ActivityPlanTimeSpanVariation.ToString)
                        Try
                            Using sdr = Await cmdSelect.ExecuteReaderAsync
                                ' Draining the reader only sets the flag; any returned row means
                                ' the key already exists.
                                While sdr.Read
                                    blnExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                            ' Returning inside the loop still runs the outer Finally, so the
                            ' commands are disposed on every exit path.
                            Return res
                        End Try
                    End If
                    If blnExists = True Then
                        cmdUpdate.Parameters.Clear()
                        Try
                            cmdUpdate.Parameters.AddWithValue("@ActivityPlanTimeSpanVariation", syncActivityPlanTimeSpanVariationModel.ActivityPlanTimeSpanVariation.ToString)
                            cmdUpdate.Parameters.AddWithValue("@ActivityPlanTimeSpan", syncActivityPlanTimeSpanVariationModel.ActivityPlanTimeSpan.ToString)
                            cmdUpdate.Parameters.AddWithValue("@StartSession", syncActivityPlanTimeSpanVariationModel.StartSession)
                            cmdUpdate.Parameters.AddWithValue("@Sessions", syncActivityPlanTimeSpanVariationModel.Sessions)
                            cmdUpdate.Parameters.AddWithValue("@Duration", syncActivityPlanTimeSpanVariationModel.Duration)
                            ' RecordInSync decides which of the two timestamps records this write.
                            If RecordInSync = True Then
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                ' Minute precision: the format drops seconds, so 14:05:59 is
                                ' stored as 14:05.
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            Else
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                                ' The model's LastSyncDateTime is written instead of now, so only
                                ' ModifiedDateTime takes the time of this write.
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityPlanTimeSpanVariationModel.LastSyncDateTime))
                            End If
                            Await cmdUpdate.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                            Return res
                        End Try
                    Else
                        ' The insert branch mirrors the update parameters; keep the two in step
                        ' when columns change.
                        cmdInsert.Parameters.Clear()
                        Try
                            cmdInsert.Parameters.AddWithValue("@ActivityPlanTimeSpanVariation", syncActivityPlanTimeSpanVariationModel.ActivityPlanTimeSpanVariation.ToString)
                            cmdInsert.Parameters.AddWithValue("@ActivityPlanTimeSpan", syncActivityPlanTimeSpanVariationModel.ActivityPlanTimeSpan.ToString)
                            cmdInsert.Parameters.AddWithValue("@StartSession", syncActivityPlanTimeSpanVariationModel.StartSession)
                            cmdInsert.Parameters.AddWithValue("@Sessions", syncActivityPlanTimeSpanVariationModel.Sessions)
                            cmdInsert.Parameters.AddWithValue("@Duration", syncActivityPlanTimeSpanVariationModel.Duration)
                            If RecordInSync = True Then
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            Else
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityPlanTimeSpanVariationModel.LastSyncDateTime))
                            End If
                            Await cmdInsert.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                            Return res
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' Catches failures outside the per-command handlers, such as in the enumeration
                ' itself, and adds the connection string to the error details.
                res.Success = False
                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                res.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                cmdSelect.Dispose()
                cmdUpdate.Dispose()
                cmdInsert.Dispose()
            End Try
            Return res
        Else
            ' On validation failure no rows are written, and the validation result is returned as
            ' a plain reply.
            Return _ValidateLocalTable.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted = 1, which hides
    ''' the row from every lookup method here while keeping it. A key that matches no row is not
    ''' treated as an error.
    ''' </summary>
    Public Async Function DeleteActivityPlanTimeSpanVariationToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityPlanTimeSpanVariation As Guid, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim _ValidateLocalTable = Me.ValidateLocalTable(UseMasterDatabase)
        If _ValidateLocalTable.Success = True Then
            Dim strTableName = "tblActivityPlanTimeSpanVariation"
            If UseMasterDatabase = True Then strTableName &= "Master"

            Dim res As New ServerReplyContext
            If RecordInSync Then
                Using cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strTableName & " where [ActivityPlanTimeSpanVariation] = @ActivityPlanTimeSpanVariation", LocalDatabase.LocalDatabaseConnection)
                    cmdDelete.CommandType = Data.CommandType.Text
                    Try
                        cmdDelete.Parameters.AddWithValue("@ActivityPlanTimeSpanVariation", ActivityPlanTimeSpanVariation.ToString)
                        Await cmdDelete.ExecuteNonQueryAsync
                    Catch ex As Exception
                        res.Success = False
                        res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ' Errors here do not return early; they fall through to the shared Return
                        ' below once the command is disposed.
                        res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                    End Try
                End Using
            Else
                Using cmdUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [ActivityPlanTimeSpanVariation] = @ActivityPlanTimeSpanVariation", LocalDatabase.LocalDatabaseConnection)
                    cmdUpdate.CommandType = Data.CommandType.Text
                    Try
                        cmdUpdate.Parameters.AddWithValue("@ActivityPlanTimeSpanVariation", ActivityPlanTimeSpanVariation.ToString)
                        Await cmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        res.Success = False
                        res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                    End Try
                End Using
            End If
            Return res
        Else
            Return _ValidateLocalTable.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Makes the same hard-or-soft delete choice as the single-key version, but in one statement
    ''' over an IN list.
    ''' </summary>
    Public Async Function DeleteActivityPlanTimeSpanVariationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityPlanTimeSpanVariationGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim _ValidateLocalTable = Me.ValidateLocalTable(UseMasterDatabase)
        If _ValidateLocalTable.Success = True Then
            Dim strTableName = "tblActivityPlanTimeSpanVariation"
            If UseMasterDatabase = True Then strTableName &= "Master"
            Dim strKeys = ""
            ' Builds a quoted, comma-separated key list; two GUIDs give 'first','second', each in
            ' default hyphenated form.
            For Each ID In syncActivityPlanTimeSpanVariationGuids
                If strKeys <> "" Then strKeys &= ","
                strKeys &= "'" & ID.ToString & "'"
            Next

            Dim res As New ServerReplyContext
            If RecordInSync Then
                Dim cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strTableName & " where [ActivityPlanTimeSpanVariation] In (" & strKeys & ")", LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdDelete.CommandType = Data.CommandType.Text
                    Await cmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    res.Success = False
                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                Finally
                    ' Finally disposes the command after both success and failure.
                    cmdDelete.Dispose()
                End Try
            Else
                Dim cmdUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [ActivityPlanTimeSpanVariation] In (" & strKeys & ")", LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdUpdate.CommandType = Data.CommandType.Text
                    Await cmdUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    res.Success = False
                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                Finally
                    cmdUpdate.Dispose()
                End Try
            End If
            Return res
        Else
            Return _ValidateLocalTable.ToServerReplyContext
        End If
    End Function

    'Get the lookup
    Public Async Function ActivityPlanTimeSpanVariationLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKActivityPlanTimeSpanVariationModel))
        ' Reads undeleted local rows into lookup models, optionally narrowed by a SQL predicate
        ' from the caller.
        Dim res As New ServerLKModelListReplyContext(Of LKActivityPlanTimeSpanVariationModel)
        Dim validate = Me.ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblActivityPlanTimeSpanVariation"
        If UseMasterDatabase = True Then strTableName &= "Master"
        If validate.Success = True Then
            Dim strSQL = ""
            ' A non-empty sort order from the base class is appended verbatim after the filter, so
            ' it must be a complete order by clause; an empty one falls back to sorting by the
            ' parent key.
            Dim strOrderBy = Me.GetLookupListSortOrder
            If strOrderBy = "" Then strOrderBy = "order by " & strTableName & ".ActivityPlanTimeSpan"
            strSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strSQL &= " where " & strTableName & ".RecordDeleted = 0 " & strOrderBy
            Else
                ' The parentheses keep an OR inside Predicate from escaping the RecordDeleted
                ' filter. For example, Predicate "Sessions > 1" gives " where (Sessions > 1) and
                ' tblActivityPlanTimeSpanVariation.RecordDeleted = 0 order by ...".
                strSQL &= " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strOrderBy
            End If

            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            res.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ' Models read before the error stay in ModelList, alongside Success False.
                    res.Success = False
                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' A validation failure returns an empty list carrying the validation error.
            res.Success = False
            res.ErrorContext = validate.ErrorContext
        End If
        Return res
    End Function

    ''' <summary>
    ''' Looks up one undeleted row by key; a missing or soft-deleted key leaves Model at its initial
    ''' value without setting Success to False.
    ''' </summary>
    Public Async Function ActivityPlanTimeSpanVariationLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKActivityPlanTimeSpanVariationModel))
        Dim validate = Me.ValidateLocalTable(UseMasterDatabase)
        If validate.Success = True Then
            Dim strTableName = "tblActivityPlanTimeSpanVariation"
            If UseMasterDatabase = True Then strTableName &= "Master"
            Dim res As New ServerLKModelReplyContext(Of LKActivityPlanTimeSpanVariationModel)
            Dim strSQL = String.Format(LookupSQL(UseMasterDatabase) & " where ActivityPlanTimeSpanVariation = '{0}' and " & strTableName & ".RecordDeleted=0 ", ID.ToString)

            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' The key is the primary key, so at most one row comes back; if there
                            ' were more, the last one read would win.
                            res.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    res.Success = False
                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return res
        Else
            Return New ServerLKModelReplyContext(Of LKActivityPlanTimeSpanVariationModel) With {.Success = False, .ErrorContext = validate.ErrorContext}
        End If
    End Function

    ''' <summary>
    ''' Returns the undeleted local variations of one parent time span, ordered by the base-class
    ''' sort order or, if that is empty, by the parent key.
    ''' </summary>
    Public Async Function ActivityPlanTimeSpanVariationLookupByActivityPlanTimeSpanAsync(ByVal ActivityPlanTimeSpan As Guid, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKActivityPlanTimeSpanVariationModel))
        Dim res As New ServerModelListReplyContext(Of LKActivityPlanTimeSpanVariationModel)
        Dim validate = Me.ValidateLocalTable(UseMasterDatabase)
        If Not validate.Success = True Then
            res.Success = False
            res.ErrorContext = validate.ErrorContext
            Return res
        End If
        Dim strTableName = "tblActivityPlanTimeSpanVariation"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Dim strSQL As String = ""
        Dim strOrderBy = Me.GetLookupListSortOrder
        If strOrderBy = "" Then strOrderBy = "order by ActivityPlanTimeSpan"
        strSQL = LookupSQL(UseMasterDatabase)
        ' {0} is left as a placeholder and filled with the parent GUID by String.Format when the
        ' command is built.
        strSQL &= " where ActivityPlanTimeSpan = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy

        Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(strSQL, ActivityPlanTimeSpan), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    While sdr.Read
                        res.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                res.Success = False
                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return res

    End Function

#End Region

End Class
