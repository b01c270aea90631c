' Keeps a local SQLite copy of teacher qualification records in step with a remote service and
' answers lookups from that copy. Remote reads and writes go through the inherited list, get and
' update helpers on routes starting with "TeacherQualification". The local side builds, versions
' and queries either tblTeacherQualification or its "Master" twin. ValidateLocalTable runs first
' in every local sync and lookup method, and its failure becomes that method's reply. Local writes
' mark a row either as in sync or as locally modified, and deletes either remove the row or set
' RecordDeleted, which all three lookup methods filter out.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Each method rebuilds the table name from the same base literal plus an optional "Master" suffix,
''' so renaming the table means changing every copy of that literal, including the one in LookupSQL.
''' </summary>
Public Class TeacherQualificationProxy
    Inherits Tortenix.DataProxy.TortenixBaseProxy
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Sets the inherited APIKey property; the parameterless base constructor still runs implicitly
    ''' before this assignment.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Makes sure the local table exists with the current schema before anything reads or writes
    ''' it, creating or rebuilding it when needed and recording its version in tblSyncTables.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' Starts as True, meaning the table already matched; it becomes False only after a
        ' rebuild, and GetTeacherQualificationToSyncAsync passes this flag on to GetToSyncAsync.
        Dim retVal As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim LocalTableName = "tblTeacherQualification"
        ' With the flag set, the name becomes tblTeacherQualificationMaster, a separate table with
        ' the same schema and its own version row.
        If UseMasterDatabase Then LocalTableName &= "Master"
        ' Once a name is in ValidatedObjectList, later calls skip every check and return True at
        ' once. A name is added only after all steps succeed, so a failed attempt is retried on
        ' the next call.
        If Not LocalDatabase.ValidatedObjectList.Contains(LocalTableName) Then
            ' Schema version this code expects. Raising it makes every existing table with an
            ' older stored version be dropped and rebuilt. The literal 1 written by the insert and
            ' update further down must be raised with it, or the table is rebuilt again on every
            ' new session.
            Dim TableVersionNo = 1
            Dim TableVerionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
            If Not TableVerionReply.Success Then
                ' A failed version read is turned into a Boolean reply carrying False and the
                ' original error, and no table work is attempted.
                retVal = TableVerionReply.asServerObjectReplyContext(False)
                Return retVal
            End If
            Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName)
            If Not LocalTableExists.Success Then Return LocalTableExists
            ' Example: stored version 0 with the table present drops it, recreates it, updates the
            ' version row to 1 and returns False. Stored version 1 with the table present skips
            ' straight to caching the name.
            If TableVerionReply.ReplyObject <> TableVersionNo OrElse Not LocalTableExists.ReplyObject Then
                If LocalTableExists.ReplyObject Then
                    ' Dropping discards every local row in this table, so after a schema change
                    ' the data has to be fetched again through a sync.
                    Dim dropLocalReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName)
                    If Not dropLocalReply.Success Then
                        retVal.Success = False
                        retVal.ErrorContext = dropLocalReply.ErrorContext
                        Return retVal
                    End If
                End If
                ' GUID keys are stored as text, which is why ReadLookup parses them back with
                ' Guid.Parse and why writers pass GUIDs through ToString.
                Dim sb As New System.Text.StringBuilder
                sb.AppendLine("CREATE TABLE " & LocalTableName & "(")
                sb.AppendLine("  [TeacherQualification] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [TeacherID] [text]  Not NULL, ")
                sb.AppendLine("  [QualificationDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString())
                If Not createReply.Success Then
                    retVal.Success = False
                    retVal.ErrorContext = createReply.ErrorContext
                    Return retVal
                End If
                sb = New System.Text.StringBuilder
                ' The index on TeacherID supports TeacherQualificationLookupByTeacherIDAsync,
                ' which filters on that column.
                sb.AppendLine("CREATE INDEX " & LocalTableName & "_TeacherID On " & LocalTableName & " (TeacherID)")
                Dim IndexReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString())
                If Not IndexReply.Success Then
                    retVal.Success = False
                    retVal.ErrorContext = IndexReply.ErrorContext
                    Return retVal
                End If
                ' A version of -1 is treated as having no row in tblSyncTables, so one is
                ' inserted; any other value means a row exists and only its version is changed.
                If TableVerionReply.ReplyObject = -1 Then
                    Dim insertReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "',1)")
                    If Not insertReply.Success Then
                        retVal.Success = False
                        retVal.ErrorContext = insertReply.ErrorContext
                        Return retVal
                    End If
                Else
                    Dim UpdateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & LocalTableName & "'")
                    If Not UpdateReply.Success Then
                        retVal.Success = False
                        retVal.ErrorContext = UpdateReply.ErrorContext
                        Return retVal
                    End If
                End If
                ' Tells the caller the table was rebuilt and is now empty.
                retVal.ReplyObject = False
            End If
            LocalDatabase.ValidatedObjectList.Add(LocalTableName)
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Maps the current reader row to a lookup model. Guid.Parse throws a FormatException when a
    ''' key column does not hold a GUID, and the lookup methods catch it in their Try blocks and
    ''' return it as an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKTeacherQualificationModel
        Dim resp As LKTeacherQualificationModel = New LKTeacherQualificationModel With {
                                                    .TeacherQualification = Guid.Parse(sdr("TeacherQualification")),
                                                    .TeacherID = Guid.Parse(sdr("TeacherID")),
                                                    .QualificationDsc = sdr("QualificationDsc")
                                                }
        Return resp
    End Function
    ''' <summary>
    ''' Returns an unfiltered select over the chosen table. Callers append their own where clause
    ''' and sort order, and each adds the RecordDeleted = 0 filter itself.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblTeacherQualification"
        If UseMasterDatabase Then TableName += "Master"
        Return "Select * from " & TableName & ""
    End Function

    Public Async Function GetTeacherQualificationListAsync(ByVal IncludeArchive As Boolean,
                                                ByVal Offset As Integer,
                                                ByVal Take As Integer,
                                                Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherQualificationModel))
        ' Booleans and integers interpolate as text, e.g. IncludeArchive=True&Offset=0&Take=50 for
        ' the first page of 50.
        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run on any thread, so callers must not
        ' assume they resume on a UI context after this await.
        Return Await Me.GetListAsync(Of TeacherQualificationModel)("TeacherQualification/GetTeacherQualificationListAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetTeacherQualificationAsync(ByVal TeacherQualification As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TeacherQualificationModel))
        Dim QueryString As String = $"TeacherQualification={TeacherQualification}"
        Return Await Me.GetAsync(Of TeacherQualificationModel)("TeacherQualification", QueryString, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetTeacherQualificationByTeacherIDAsync(ByVal TeacherID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherQualificationModel))
        Dim QueryString As String = $"TeacherID={TeacherID}"
        Return Await Me.GetListAsync(Of TeacherQualificationModel)("TeacherQualification/GetTeacherQualificationByTeacherIDAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Sends one model to the remote service through the inherited UpdateAsync helper.
    ''' </summary>
    Public Async Function UpdateTeacherQualificationAsync(ByVal TeacherQualificationModel As TeacherQualificationModel, optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext = Await Me.UpdateAsync(Of TeacherQualificationModel)("TeacherQualification", TeacherQualificationModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is cleared only on success, so a failed model still reports its pending
        ' changes and can be sent again.
        If cmd.Success Then TeacherQualificationModel.AcceptAllChanges()
        Return cmd
    End Function
    ''' <summary>
    ''' Sends only the models that carry pending changes and clears their tracking once the server
    ''' accepts them.
    ''' </summary>
    Public Async Function UpdateTeacherQualificationListAsync(ByVal TeacherQualificationModels As List(Of TeacherQualificationModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If TeacherQualificationModels.Count > 0 Then
            ' Unchanged models are dropped here, so only added, modified or deleted models are
            ' sent and later have their tracking cleared.
            Dim modelList As List(Of TeacherQualificationModel) = (From m As TeacherQualificationModel In TeacherQualificationModels Where m.IsAddedOrModified() Or m.IsDeleted).ToList
            Dim cmd As ServerReplyContext = Await Me.UpdateListAsync(Of TeacherQualificationModel)("TeacherQualification", modelList, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                For Each m As TeacherQualificationModel In modelList
                    m.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            ' An empty input list makes no server call and returns a fresh reply object.
            Return New ServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Validates the local table first, then asks GetToSyncAsync for the page of records to sync
    ''' since LastSyncDateTime.
    ''' </summary>
    Public Async Function GetTeacherQualificationToSyncAsync(ByVal LastSyncDateTime As DateTime,
                                                    ByVal Offset As Integer,
                                                    ByVal Take As Integer,
                                                    Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTeacherQualificationModel))
        Dim vReply = Me.ValidateLocalTable(UseMasterDatabase)
        If vReply.Success Then
            ' vReply.ReplyObject is False when the local table was just created or rebuilt, and
            ' this flag is what GetToSyncAsync receives.
            Return Await Me.GetToSyncAsync(Of syncTeacherQualificationModel)("TeacherQualification", vReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim retVal As New ServerLKModelListReplyContext(Of syncTeacherQualificationModel)
            ' A validation failure is copied into an empty list reply rather than attempting the
            ' fetch.
            retVal.SetError(vReply.ErrorContext)
            Return retVal
        End If
    End Function
    Public Async Function UpdateTeacherQualificationToSyncAsync(ByVal RecordInSync As Boolean,
                                    ByVal syncTeacherQualificationModel As syncTeacherQualificationModel,
                                    Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so single and batch writes share one code
        ' path.
        Return Await Me.UpdateTeacherQualificationListToSyncAsync(RecordInSync, New List(Of syncTeacherQualificationModel) From {syncTeacherQualificationModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts records into the local table one at a time, choosing update or insert per record by
    ''' first looking the key up.
    ''' </summary>
    Public Async Function UpdateTeacherQualificationListToSyncAsync(ByVal RecordInSync As Boolean,
                                    ByVal syncTeacherQualificationModels As List(Of syncTeacherQualificationModel),
                                    Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vReply = ValidateLocalTable(UseMasterDatabase)
        If Not vReply.Success Then
            Return vReply.ToServerReplyContext
        End If

        Dim LocalTableName As String = "tblTeacherQualification"
        If UseMasterDatabase Then LocalTableName &= "Master"
        ' The three commands are built once and reused for every record, with their parameters
        ' cleared and refilled inside the loop; Finally disposes them.
        Dim selectSQL As New SqliteCommand("Select [TeacherQualification] from " & LocalTableName & " where TeacherQualification = @TeacherQualification", LocalDatabase.LocalDatabaseConnection)
        selectSQL.CommandType = Data.CommandType.Text
        Dim updateSQL As New SqliteCommand("Update " & LocalTableName & " Set [TeacherQualification] = @TeacherQualification,[TeacherID] = @TeacherID,[QualificationDsc] = @QualificationDsc,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherQualification]= @TeacherQualification", LocalDatabase.LocalDatabaseConnection)
        updateSQL.CommandType = Data.CommandType.Text
        Dim insertsql As New SqliteCommand("Insert into " & LocalTableName & "([TeacherQualification],[TeacherID],[QualificationDsc],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherQualification,@TeacherID,@QualificationDsc,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertsql.CommandType = Data.CommandType.Text

        Dim retVal As New ServerReplyContext
        Try
            For Each m In syncTeacherQualificationModels
                Dim recExists As Boolean = False
                ' A brand-new database is taken to have no rows yet, so the existence query is
                ' skipped and every record is inserted.
                If LocalDatabase.IsNewDatabase Then
                    recExists = False
                Else
                    selectSQL.Parameters.Clear()
                    selectSQL.Parameters.AddWithValue("@TeacherQualification", m.TeacherQualification.ToString)
                    Try
                        Dim resp As SqliteDataReader = Await selectSQL.ExecuteReaderAsync
                        Using (resp)
                            ' Any returned row marks the record as present; the key is the primary
                            ' key, so at most one row can match.
                            Do While resp.Read
                                recExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        retVal.Success = False
                        retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectSQL)
                        ' Returning from inside the outer Try still runs its Finally, so the three
                        ' commands are disposed on this path too.
                        Return retVal
                    End Try
                End If
                If recExists Then
                    updateSQL.Parameters.Clear()
                    Try
                        updateSQL.Parameters.AddWithValue("@TeacherQualification", m.TeacherQualification.ToString)
                        updateSQL.Parameters.AddWithValue("@TeacherID", m.TeacherID.ToString)
                        updateSQL.Parameters.AddWithValue("@QualificationDsc", m.QualificationDsc)
                        ' In sync means no pending local change, so ModifiedDateTime is cleared
                        ' and LastSyncDateTime becomes now; otherwise the row is stamped as
                        ' modified now and keeps the model's own sync time.
                        If RecordInSync Then
                            updateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as local-time text to the minute, so a time of
                            ' 14:05:59 is saved ending in "14:05" and the seconds are lost.
                            updateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            updateSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            updateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        ' The update does not touch RecordDeleted, so a row already flagged as
                        ' deleted keeps that flag.
                        Await updateSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        retVal.Success = False
                        retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateSQL)
                        Return retVal
                    End Try
                Else
                    Try
                        insertsql.Parameters.Clear()
                        insertsql.Parameters.AddWithValue("@TeacherQualification", m.TeacherQualification.ToString)
                        insertsql.Parameters.AddWithValue("@TeacherID", m.TeacherID.ToString)
                        insertsql.Parameters.AddWithValue("@QualificationDsc", m.QualificationDsc)
                        If RecordInSync Then
                            insertsql.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertsql.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            insertsql.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            insertsql.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        ' New rows always start with RecordDeleted = 0, set by the literal in the
                        ' insert text.
                        Await insertsql.ExecuteNonQueryAsync
                    Catch ex As Exception
                        retVal.Success = False
                        retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertsql)
                        ' An insert failure leaves the loop instead of returning, so control still
                        ' reaches the Finally and the final Return with the error already set.
                        Exit For
                    End Try
                End If

            Next
        Catch ex As Exception
            ' Errors outside the per-command Try blocks are reported with the connection string as
            ' extra information. Rows written before any failure stay written, since no
            ' transaction surrounds the loop.
            retVal.Success = False
            retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
            retVal.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            selectSQL.Dispose()
            updateSQL.Dispose()
            insertsql.Dispose()
        End Try

        Return retVal
    End Function
    ''' <summary>
    ''' Removes one record locally, either physically or by flag, depending on whether the deletion
    ''' is already known to the server.
    ''' </summary>
    Public Async Function DeleteTeacherQualificationToSyncAsync(ByVal RecordInSync As Boolean, ByVal TeacherQualification As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vReply = ValidateLocalTable(UseMasterDatabase)
        If Not vReply.Success Then
            Return vReply.ToServerReplyContext
        End If
        Dim LocalTableName As String = "tblTeacherQualification"
        If UseMasterDatabase Then LocalTableName &= "Master"
        Dim retVal As New ServerReplyContext
        ' In sync means the server already has the deletion, so the row is removed; otherwise it
        ' is only flagged with RecordDeleted = 1 so it stays for a later sync while every lookup
        ' hides it.
        If RecordInSync Then
            Dim sCmd As New SqliteCommand("Delete from " & LocalTableName & " where [TeacherQualification] = @TeacherQualification", LocalDatabase.LocalDatabaseConnection)
            Using (sCmd)
                sCmd.CommandType = Data.CommandType.Text
                Try
                    ' The key is bound as its text form to match how GUIDs are stored in the
                    ' table.
                    sCmd.Parameters.AddWithValue("@TeacherQualification", TeacherQualification.ToString())
                    Await sCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sCmd)
                End Try
            End Using
        Else
            ' A key with no matching row updates nothing and still returns success.
            Dim uSQL As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [TeacherQualification] = @TeacherQualification", LocalDatabase.LocalDatabaseConnection)
            Using (uSQL)
                uSQL.CommandType = Data.CommandType.Text
                Try
                    uSQL.Parameters.AddWithValue("@TeacherQualification", TeacherQualification.ToString())
                    Await uSQL.ExecuteNonQueryAsync
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(uSQL)
                End Try
            End Using
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Batch form of DeleteTeacherQualificationToSyncAsync; it applies the same hard or soft delete
    ''' to every listed key with one statement.
    ''' </summary>
    Public Async Function DeleteTeacherQualificationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTeacherQualificationGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vReply = ValidateLocalTable(UseMasterDatabase)
        If Not vReply.Success Then
            Return vReply.ToServerReplyContext
        End If
        Dim LocalTableName As String = "tblTeacherQualification"
        If UseMasterDatabase Then LocalTableName &= "Master"
        Dim Connector As String = ""
        ' Builds a quoted, comma-separated list for the In clause; two GUIDs give 'a','b' with
        ' each GUID in its default hyphenated text form.
        For Each g As Guid In syncTeacherQualificationGuids
            If Connector <> "" Then Connector &= ","
            Connector &= "'" & g.ToString & "'"
        Next
        Dim retVal As New ServerReplyContext
        If RecordInSync Then
            Dim sCmd As New SqliteCommand("Delete from " & LocalTableName & " where [TeacherQualification] In (" & Connector & ")", LocalDatabase.LocalDatabaseConnection)
            Using (sCmd)
                sCmd.CommandType = Data.CommandType.Text
                Try
                    Await sCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sCmd)
                End Try
            End Using
        Else
            Dim uSQL As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [TeacherQualification] In (" & Connector & ")", LocalDatabase.LocalDatabaseConnection)
            Using (uSQL)
                uSQL.CommandType = Data.CommandType.Text
                Try
                    Await uSQL.ExecuteNonQueryAsync
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(uSQL)
                End Try
            End Using
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Returns all non-deleted rows from the local table, optionally narrowed by a caller-supplied
    ''' SQL condition.
    ''' </summary>
    Public Async Function TeacherQualificationLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTeacherQualificationModel))
        Dim retVal As New ServerLKModelListReplyContext(Of LKTeacherQualificationModel)
        Dim vReply = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblTeacherQualification"
        If UseMasterDatabase Then LocalTableName &= "Master"

        If vReply.Success Then
            Dim sSQL As String = ""
            ' The inherited sort order is used when it is non-empty; otherwise rows are ordered by
            ' TeacherID, qualified with the table name.
            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then sortOrder = "order by " & LocalTableName & ".TeacherID"
            sSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sSQL = sSQL & " where " & LocalTableName & ".RecordDeleted = 0 " & sortOrder ''All records if no Predicate defined.
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the RecordDeleted filter. It is raw SQL and may refer to any column of the
                ' chosen table.
                sSQL = sSQL & " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & sortOrder
            End If
            Dim cmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
            Using (cmd)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Dim sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    Using (sdr)
                        Do While sdr.Read
                            ' Each row goes through ReadLookup, so the predicate and sort can use
                            ' any column, yet only the key, teacher and description reach the
                            ' model.
                            retVal.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return retVal
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return retVal
                End Try
            End Using
        Else
            retVal.Success = False
            retVal.ErrorContext = vReply.ErrorContext
            Return retVal
        End If
    End Function
    ''' <summary>
    ''' Fetches one non-deleted row by its key from the local table.
    ''' </summary>
    Public Async Function TeacherQualificationLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTeacherQualificationModel))
        Dim vReply = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblTeacherQualification"
        If UseMasterDatabase Then LocalTableName &= "Master"
        If vReply.Success Then
            Dim retVal As New ServerLKModelReplyContext(Of LKTeacherQualificationModel)
            ' String.Format places the GUID text inside the quotes, matching the text form stored
            ' in the key column.
            Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where TeacherQualification = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Using (cmd)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Dim sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    Using (sdr)
                        Do While sdr.Read
                            ' If no row matches, the loop never runs and Model is never assigned,
                            ' so callers must check it before use.
                            retVal.Model = ReadLookup(sdr)
                        Loop
                    End Using
                    Return retVal
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return retVal
                End Try
            End Using
        Else
            ' Validation failures come back as an unsuccessful reply carrying the validation
            ' error.
            Return New ServerLKModelReplyContext(Of LKTeacherQualificationModel) With {.Success = False, .ErrorContext = vReply.ErrorContext}
        End If
    End Function
    ''' <summary>
    ''' Lists the non-deleted qualifications for one teacher from the local table, using the
    ''' TeacherID index.
    ''' </summary>
    Public Async Function TeacherQualificationLookupByTeacherIDAsync(ByVal TeacherID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherQualificationModel))
        Dim retVal As New ServerModelListReplyContext(Of LKTeacherQualificationModel)
        Dim vReply = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblTeacherQualification"
        If UseMasterDatabase Then LocalTableName &= "Master"
        If Not vReply.Success Then
            retVal.Success = False
            retVal.ErrorContext = vReply.ErrorContext
            Return retVal
        End If
        Dim sSQL As String = ""
        Dim sortOrder = GetLookupListSortOrder()
        ' This default sort names the column without the table prefix, unlike
        ' TeacherQualificationLookupAsync; both refer to the same column.
        If sortOrder = "" Then sortOrder = "order by TeacherID"
        sSQL = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by the String.Format call below, so any brace that
        ' GetLookupListSortOrder puts into sortOrder would also be read as a format item.
        sSQL &= " where TeacherID = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & sortOrder
        ' The GUID is formatted in its default hyphenated form, the same form written by the sync
        ' methods.
        Dim cmd As New SqliteCommand(String.Format(sSQL, TeacherID), LocalDatabase.LocalDatabaseConnection)
        Using (cmd)
            Try
                cmd.CommandType = Data.CommandType.Text
                Dim sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                Using (sdr)
                    Do While sdr.Read
                        retVal.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
                Return retVal
            Catch ex As Exception
                retVal.Success = False
                retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return retVal
            End Try
        End Using
    End Function

End Class
'End Of File.
