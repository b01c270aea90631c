' Keeps a local SQLite table of audition-subject link rows (plain or "Master" variant) and passes
' remote list, get and update calls to the base proxy's server helpers. Each local-table method
' first calls ValidateLocalTable. That method builds or rebuilds the table when its stored version
' is stale or the table is missing, then caches the table name so later calls skip the check. The
' sync methods upsert server rows into the table and hard- or soft-delete them. The lookup methods
' read rows that are not soft-deleted back through LookupSQL and ReadLookup. Results and failures
' are returned in reply context objects rather than thrown.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' TortenixServer Audition proxy 
''' </summary>
Public Class AuditionSubjectProxy
    Inherits Tortenix.DataProxy.TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base proxy.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Visual Basic implicitly runs the base parameterless constructor before this body, so only
    ''' the API key is added here.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region

    ''' <summary>
    ''' Returns a Boolean reply. True means the table was already current, or was already validated
    ''' during this run. False means the table was just created or rebuilt and is therefore empty.
    ''' Success is False if any step fails. GetAuditionSubjectToSyncAsync forwards this Boolean to
    ''' GetToSyncAsync.
    ''' </summary>
    Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim objReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim objName As String = "tblAuditionSubject"
        ' The Master flag selects a separate table, tblAuditionSubjectMaster, with its own version
        ' row and its own cache entry.
        If UseMasterDatabase Then objName += "Master"
        ' Once a name is in ValidatedObjectList, the method returns the initial True reply without
        ' touching the database.
        If Not LocalDatabase.ValidatedObjectList.Contains(objName) Then
            ' Schema version of this code; it is compared with the number stored in tblSyncTables.
            ' Raising it makes every existing local copy get dropped and recreated on its next
            ' validation.
            Dim curVersion As Integer = 1
            ' A failed version read is turned into a Boolean reply with False and returned, so the
            ' table name is not cached and the next call tries again.
            Dim r As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(objName)
            If Not r.Success Then
                objReply = r.AsServerObjectReplyContext(False)
                Return objReply
            End If
            Dim r1 As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(objName)
            If Not r1.Success Then Return r1
            ' Rebuilds when the versions differ or the table is absent. Example: stored 1 and
            ' table present skips the block and returns True; stored 0 with the table present
            ' drops it, recreates it and returns False.
            If r.ReplyObject <> curVersion OrElse Not r1.ReplyObject Then
                If r1.ReplyObject Then
                    ' Dropping discards every local row in this table; only the rebuilt empty
                    ' table remains.
                    Dim r2 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {objName}")
                    If Not r2.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = r2.ErrorContext
                        Return objReply
                    End If
                End If
                Dim objSQL As New System.Text.StringBuilder
                ' AuditionSubject is the text primary key; every writer stores Guids in it via
                ' Guid.ToString, so lookups must use the same string format to match.
                objSQL.AppendLine($"CREATE TABLE {objName}(")
                objSQL.AppendLine("  [AuditionSubject] [text]  Not NULL Primary Key, ")
                objSQL.AppendLine("  [Audition] [text]  Not NULL, ")
                objSQL.AppendLine("  [Subject] [text]  Not NULL, ")
                objSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                objSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                objSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim r3 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(objSQL.ToString)
                If Not r3.Success Then
                    objReply.Success = False
                    objReply.ErrorContext = r3.ErrorContext
                    Return objReply
                End If
                objSQL = New System.Text.StringBuilder
                ' This index backs the Subject filter used by AuditionSubjectLookupBySubjectAsync.
                objSQL.AppendLine($"CREATE INDEX {objName}_Subject On {objName} (Subject)")
                r3 = LocalDatabase.ExecuteLocalSQL(objSQL.ToString)
                If Not r3.Success Then
                    objReply.Success = False
                    objReply.ErrorContext = r3.ErrorContext
                    Return objReply
                End If
                objSQL = New System.Text.StringBuilder
                ' This index backs the Audition filter and the default Audition sort order used by
                ' the lookups.
                objSQL.AppendLine($"CREATE INDEX {objName}_Audition On {objName} (Audition)")
                r3 = LocalDatabase.ExecuteLocalSQL(objSQL.ToString)
                If Not r3.Success Then
                    objReply.Success = False
                    objReply.ErrorContext = r3.ErrorContext
                    Return objReply
                End If
                ' A version of -1 is handled as having no tblSyncTables row yet, so a row is
                ' inserted. Any other value updates the existing row to the current version.
                If r.ReplyObject = -1 Then
                    r3 = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{objName}',{curVersion})")
                    If Not r3.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = r3.ErrorContext
                        Return objReply
                    End If
                Else
                    r3 = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={curVersion} where TableName = '{objName}'")
                    If Not r3.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = r3.ErrorContext
                        Return objReply
                    End If
                End If
                ' Tells callers that the table is freshly built rather than carried over.
                objReply.ReplyObject = False
            End If
            ' The name is cached only after every step above has succeeded; each early return
            ' leaves it uncached, so validation reruns on the next call.
            LocalDatabase.ValidatedObjectList.Add(objName & "")
        End If
        Return objReply
    End Function

    ''' <summary>
    ''' Builds a lookup model from the current reader row by parsing the three text columns with
    ''' Guid.Parse. Text that is not a Guid throws here; every caller in this class reads inside a
    ''' Try block and turns that into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKAuditionSubjectModel
        Dim newLKAuditionSubjectModel As New LKAuditionSubjectModel With {
                    .AuditionSubject = Guid.Parse(CStr(sdr("AuditionSubject"))),
                    .Audition = Guid.Parse(CStr(sdr("Audition"))),
                    .Subject = Guid.Parse(CStr(sdr("Subject")))}
        'Customer Code Start 


        'Customer Code End
        Return newLKAuditionSubjectModel
    End Function

    ''' <summary>
    ''' Returns the bare select with no filter, so callers can append their own where and order by
    ''' clauses using the table-qualified column names.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim objName As String = "tblAuditionSubject"
        If UseMasterDatabase Then objName += "Master"
        Dim strSQL As String = $"Select * from {objName}"
        Return strSQL & ""
    End Function


    ''' <summary>
    ''' Sends paging and archive flags as a query string to the list endpoint. Example: False, 20,
    ''' 10 becomes IncludeArchive=False&amp;Offset=20&amp;Take=10.
    ''' </summary>
    Public Async Function GetAuditionSubjectListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Dim r As ServerModelListReplyContext(Of AuditionSubjectModel) = Await Me.GetListAsync(Of AuditionSubjectModel)("AuditionSubject/GetAuditionSubjectListAsync", Parameters, UseMaster).ConfigureAwait(False)
        'Customer code Start

        'Customer code End       
        Return r
    End Function


    ''' <summary>
    ''' Fetches a single record by key from the AuditionSubject endpoint; the Guid is formatted with
    ''' its default ToString.
    ''' </summary>
    Public Async Function GetAuditionSubjectAsync(ByVal AuditionSubject As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AuditionSubjectModel))
        Dim Parameters As String = $"AuditionSubject={AuditionSubject}"
        Dim r As ServerModelReplyContext(Of AuditionSubjectModel) = Await Me.GetAsync(Of AuditionSubjectModel)("AuditionSubject", Parameters, UseMaster).ConfigureAwait(False)
        'Customer code Start 

        'Customer code End 
        Return r
    End Function


    ''' <summary>
    ''' Asks the server for every link row that belongs to the given Subject.
    ''' </summary>
    Public Async Function GetAuditionSubjectBySubjectAsync(ByVal Subject As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))
        Dim Parameters As String = $"Subject={Subject}"
        Dim r As ServerModelListReplyContext(Of AuditionSubjectModel) = Await Me.GetListAsync(Of AuditionSubjectModel)("AuditionSubject/GetAuditionSubjectBySubjectAsync", Parameters, UseMaster).ConfigureAwait(False)
        'Customer code Start 

        'Customer code End 
        Return r
    End Function


    ''' <summary>
    ''' Asks the server for every link row that belongs to the given Audition.
    ''' </summary>
    Public Async Function GetAuditionSubjectByAuditionAsync(ByVal Audition As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))
        Dim Parameters As String = $"Audition={Audition}"
        Dim r As ServerModelListReplyContext(Of AuditionSubjectModel) = Await Me.GetListAsync(Of AuditionSubjectModel)("AuditionSubject/GetAuditionSubjectByAuditionAsync", Parameters, UseMaster).ConfigureAwait(False)
        'Customer code Start 

        'Customer code End 
        Return r
    End Function

    ''' <summary>
    ''' Sends one model to the server. Change tracking is reset only when the send succeeds, so a
    ''' failed model keeps its pending changes for a retry.
    ''' </summary>
    Public Async Function UpdateAuditionSubjectAsync(ByVal AuditionSubjectModel As AuditionSubjectModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim r = Await Me.UpdateAsync(Of AuditionSubjectModel)("AuditionSubject", AuditionSubjectModel, UseMaster).ConfigureAwait(False)
        'Customer Code Start 

        'Customer Code End 
        If r.Success Then AuditionSubjectModel.AcceptAllChanges()
        Return r
    End Function


    ''' <summary>
    ''' An empty input list returns a new default ServerReplyContext and makes no server call.
    ''' </summary>
    Public Async Function UpdateAuditionSubjectListAsync(ByVal AuditionSubjectModels As List(Of AuditionSubjectModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If AuditionSubjectModels.Count > 0 Then
            ' Only models flagged as added, modified or deleted are sent. If none are flagged, the
            ' server is still called, with an empty list.
            Dim toUpdList As List(Of AuditionSubjectModel) = AuditionSubjectModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim r = Await Me.UpdateListAsync(Of AuditionSubjectModel)("AuditionSubject", toUpdList, UseMaster).ConfigureAwait(False)
            If r.Success Then
                For Each m In toUpdList
                    m.AcceptAllChanges()
                Next
            End If
            Return r
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Validates the local table first, so its True or False freshness result is passed to
    ''' GetToSyncAsync. On a validation failure, the error context is copied into an empty list
    ''' reply.
    ''' </summary>
    Public Async Function GetAuditionSubjectToSyncAsync(ByVal LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAuditionSubjectModel))
        Dim r As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If r.Success Then
            Return Await GetToSyncAsync(Of syncAuditionSubjectModel)("AuditionSubject", r.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        End If
        Dim errReply As New ServerLKModelListReplyContext(Of syncAuditionSubjectModel)
        errReply.SetError(r.ErrorContext, "")
        Return errReply
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so both entry points share the same upsert path.
    ''' </summary>
    Public Async Function UpdateAuditionSubjectToSyncAsync(ByVal RecordInSync As Boolean, syncAuditionSubjectModel As syncAuditionSubjectModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateAuditionSubjectListToSyncAsync(RecordInSync, New List(Of syncAuditionSubjectModel) From {syncAuditionSubjectModel}, UseMasterDatabase)
    End Function


    ''' <summary>
    ''' Upserts each model into the local table. An existence test on the key decides between UPDATE
    ''' and INSERT. The three commands are built once and reused, with their parameters cleared for
    ''' each model. There is no transaction, so rows written before a failure stay written.
    ''' </summary>
    Public Async Function UpdateAuditionSubjectListToSyncAsync(ByVal RecordInSync As Boolean, syncAuditionSubjectModels As List(Of syncAuditionSubjectModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim r As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not r.Success Then Return r.ToServerReplyContext
        Dim objName As String = "tblAuditionSubject"
        If UseMasterDatabase Then objName += "Master"

        ' The existence test reuses the table's primary key. Any row it returns marks the model as
        ' already present.
        Dim sqlTest As New SqliteCommand($"Select [AuditionSubject] from {objName} where AuditionSubject = @AuditionSubject", LocalDatabase.LocalDatabaseConnection)
        sqlTest.CommandType = CommandType.Text
        ' RecordDeleted is not in this SET list, so a row that was soft-deleted stays hidden from
        ' lookups after it is updated.
        Dim sqlUpdate As New SqliteCommand($"Update {objName} Set [AuditionSubject] = @AuditionSubject,[Audition] = @Audition,[Subject] = @Subject,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionSubject]= @AuditionSubject", LocalDatabase.LocalDatabaseConnection)
        sqlUpdate.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted 0, so they are visible to the lookups straight
        ' away.
        Dim sqlInsert As New SqliteCommand($"Insert into {objName}([AuditionSubject],[Audition],[Subject],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionSubject,@Audition,@Subject,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        sqlInsert.CommandType = CommandType.Text
        Dim objReply As New ServerReplyContext
        Try
            For Each m As syncAuditionSubjectModel In syncAuditionSubjectModels
                Dim RecordExists As Boolean = False
                ' For a database flagged as new, the SELECT is skipped and every model goes
                ' straight to the INSERT branch.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    sqlTest.Parameters.Clear()

                    sqlTest.Parameters.AddWithValue("@AuditionSubject", m.AuditionSubject.ToString)

                    Try
                        ' The reader is disposed before the update or insert runs, so only one
                        ' reader is open on the shared connection at a time.
                        Using sdr = Await sqlTest.ExecuteReaderAsync
                            Do While sdr.Read
                                RecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        objReply.Success = False
                        objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlTest)
                        ' An existence-test failure returns at once; the Finally block still
                        ' disposes all three commands.
                        Return objReply
                    End Try
                End If
                If RecordExists Then
                    sqlUpdate.Parameters.Clear()
                    Try
                        sqlUpdate.Parameters.AddWithValue("@AuditionSubject", m.AuditionSubject.ToString)
                        sqlUpdate.Parameters.AddWithValue("@Audition", m.Audition.ToString)
                        sqlUpdate.Parameters.AddWithValue("@Subject", m.Subject.ToString)

                        ' RecordInSync clears ModifiedDateTime and stamps LastSyncDateTime with
                        ' the current time. Otherwise ModifiedDateTime gets the current time and
                        ' the model's own LastSyncDateTime is kept. Both are written at minute
                        ' precision, so a time of 14:05:59 is stored as 14:05.
                        If RecordInSync Then
                            sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await sqlUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        objReply.Success = False
                        objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                        Return objReply
                    End Try
                Else
                    Try
                        sqlInsert.Parameters.Clear()

                        sqlInsert.Parameters.AddWithValue("@AuditionSubject", m.AuditionSubject.ToString)
                        sqlInsert.Parameters.AddWithValue("@Audition", m.Audition.ToString)
                        sqlInsert.Parameters.AddWithValue("@Subject", m.Subject.ToString)

                        ' Timestamps follow the same RecordInSync rule as the update branch, at
                        ' minute precision.
                        If RecordInSync Then
                            sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await sqlInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        objReply.Success = False
                        objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                        ' Exit For leaves the loop without returning. The error reply then goes
                        ' out through the final Return, so models after the failing one are not
                        ' written.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command handlers and attaches the connection string
            ' instead of a command dump.
            objReply.Success = False
            objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            objReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early returns inside the loop, so the
            ' commands never outlive the call.
            sqlTest.Dispose()
            sqlUpdate.Dispose()
            sqlInsert.Dispose()
        End Try
        Return objReply
    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is physically removed. Otherwise it is marked
    ''' RecordDeleted = 1, which hides it from every lookup while keeping it in the table. A key
    ''' with no matching row changes nothing and is not reported as an error.
    ''' </summary>
    Public Async Function DeleteAuditionSubjectToSyncAsync(ByVal RecordInSync As Boolean, ByVal AuditionSubject As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim r As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not r.Success Then Return r.ToServerReplyContext
        Dim objName As String = "tblAuditionSubject"
        If UseMasterDatabase Then objName += "Master"
        Dim objReply As New ServerReplyContext

        If RecordInSync Then
            Using sqlDelete As New SqliteCommand("Delete from " & objName & " where [AuditionSubject] = @AuditionSubject", LocalDatabase.LocalDatabaseConnection)

                sqlDelete.CommandType = CommandType.Text
                Try
                    sqlDelete.Parameters.AddWithValue("@AuditionSubject", AuditionSubject.ToString)
                    ' Failures are recorded on the reply instead of being thrown; the Using block
                    ' disposes the command either way.
                    Await sqlDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        Else
            ' A soft delete leaves the row in the table with its other columns unchanged; only the
            ' RecordDeleted flag is set.
            Using sqlUpdate As New SqliteCommand("Update " & objName & " Set RecordDeleted = 1 where [AuditionSubject] = @AuditionSubject", LocalDatabase.LocalDatabaseConnection)

                sqlUpdate.CommandType = CommandType.Text
                Try
                    sqlUpdate.Parameters.AddWithValue("@AuditionSubject", AuditionSubject.ToString)
                    Await sqlUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                End Try
            End Using
        End If
        Return objReply
    End Function


    ''' <summary>
    ''' Applies the same hard or soft delete as DeleteAuditionSubjectToSyncAsync to many keys in a
    ''' single statement, using an IN list.
    ''' </summary>
    Public Async Function DeleteAuditionSubjectListToSyncAsync(ByVal RecordInSync As Boolean, syncAuditionSubjectGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim r As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not r.Success Then Return r.ToServerReplyContext
        Dim objName As String = "tblAuditionSubject"
        If UseMasterDatabase Then objName += "Master"
        Dim IDList As String = ""
        ' Builds a quoted, comma-separated list. Example: two Guids a and b give 'a','b'.
        ' Guid.ToString is used so the text matches what the sync writers stored.
        For Each id In syncAuditionSubjectGuids
            If IDList <> "" Then IDList += ","
            IDList += "'" & id.ToString & "'"
        Next
        Dim objReply As New ServerReplyContext

        ' RecordInSync chooses between physical removal and the RecordDeleted flag, exactly as in
        ' the single-key method.
        If RecordInSync Then
            Using sqlDelete As New SqliteCommand("Delete from " & objName & " where [AuditionSubject] In (" & IDList & ")", LocalDatabase.LocalDatabaseConnection)

                sqlDelete.CommandType = CommandType.Text
                Try
                    Await sqlDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        Else
            Using sqlUpdate As New SqliteCommand("Update " & objName & " Set RecordDeleted = 1 where [AuditionSubject] In (" & IDList & ")", LocalDatabase.LocalDatabaseConnection)

                sqlUpdate.CommandType = CommandType.Text
                Try
                    ' Failures are recorded on the reply with the command text attached, rather
                    ' than being thrown.
                    Await sqlUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                End Try
            End Using
        End If
        Return objReply
    End Function


    ''' <summary>
    ''' Returns all rows that are not soft-deleted, optionally narrowed by a caller-supplied SQL
    ''' condition. Example: Predicate "Subject = 'x'" gives "Select * from tblAuditionSubject where
    ''' (Subject = 'x') and tblAuditionSubject.RecordDeleted = 0 order by
    ''' tblAuditionSubject.Audition".
    ''' </summary>
    Public Async Function AuditionSubjectLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAuditionSubjectModel))
        Dim listReply As New ServerLKModelListReplyContext(Of LKAuditionSubjectModel)
        Dim r As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim objName As String = "tblAuditionSubject"
        If UseMasterDatabase Then objName += "Master"
        If r.Success Then
            Dim strSQL As String = ""
            ' A sort clause from the base proxy takes priority; the qualified Audition order
            ' applies only when it returns an empty string.
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then strOrderBy = "order by " & objName & ".Audition"
            strSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strSQL += " where " & objName & ".RecordDeleted = 0 " & strOrderBy & ""
            Else
                ' The Predicate is wrapped in parentheses, so an OR inside it cannot escape the
                ' RecordDeleted = 0 condition.
                strSQL += " where (" & Predicate & ")" & " and " & objName & ".RecordDeleted = 0 " & strOrderBy & ""
            End If
            Using sqlLookupList As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
                'Customer code start
                'Customer code end
                Try
                    sqlLookupList.CommandType = CommandType.Text
                    Using sdr = Await sqlLookupList.ExecuteReaderAsync
                        Do While sdr.Read
                            listReply.ModelList.Add(ReadLookup(sdr))
                        Loop
                        ' Returning inside the Using blocks still disposes both the reader and the
                        ' command.
                        Return listReply
                    End Using
                Catch ex As Exception
                    listReply.Success = False
                    listReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    listReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlLookupList)
                    Return listReply
                End Try
            End Using
        End If
        ' Reached only when validation failed; the validation error is passed through with an
        ' empty model list.
        listReply.Success = False
        listReply.ErrorContext = r.ErrorContext
        Return listReply
    End Function


    ''' <summary>
    ''' Reads one row that is not soft-deleted by its key. When no row matches, ReadLookup is never
    ''' called, so Model keeps its initial value. The primary key allows at most one row to match.
    ''' </summary>
    Public Async Function AuditionSubjectLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAuditionSubjectModel))
        Dim r As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not r.Success Then Return New ServerLKModelReplyContext(Of LKAuditionSubjectModel) With {.Success = False, .ErrorContext = r.ErrorContext}
        Dim objName As String = "tblAuditionSubject"
        If UseMasterDatabase Then objName += "Master"
        Dim lookupItemReply As New ServerLKModelReplyContext(Of LKAuditionSubjectModel)
        ' String.Format puts the Guid's default text form into the {0} placeholder, which matches
        ' the stored key format.
        Using sqlLookupItem As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AuditionSubject = '{0}' and " & objName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            'Customer code start
            'Customer code end
            Try
                sqlLookupItem.CommandType = CommandType.Text
                Using sdr = Await sqlLookupItem.ExecuteReaderAsync
                    Do While sdr.Read
                        lookupItemReply.Model = ReadLookup(sdr)
                    Loop
                    Return lookupItemReply
                End Using
            Catch ex As Exception
                lookupItemReply.Success = False
                lookupItemReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                lookupItemReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlLookupItem)
                Return lookupItemReply
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists rows that are not soft-deleted for one Subject. The sort defaults to the Audition
    ''' column when the base proxy supplies no order clause.
    ''' </summary>
    Public Async Function AuditionSubjectLookupBySubjectAsync(Subject As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Models.LKAuditionSubjectModel))
        Dim listReply As New ServerModelListReplyContext(Of Tortenix.Models.LKAuditionSubjectModel)
        Dim r As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not r.Success Then
            listReply.Success = False
            listReply.ErrorContext = r.ErrorContext
            Return listReply
        End If
        Dim objName As String = "tblAuditionSubject"
        If UseMasterDatabase Then objName += "Master"
        Dim strSQL As String = ""
        Dim strOrderBy As String = Me.GetLookupListSortOrder
        If strOrderBy = "" Then strOrderBy = "order by Audition"
        strSQL = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by the String.Format call below with the Subject Guid's
        ' default text.
        strSQL += " where Subject = '{0}' and " & objName & ".RecordDeleted=0 " & strOrderBy
        Using sqlLookupList As New SqliteCommand(String.Format(strSQL, Subject), LocalDatabase.LocalDatabaseConnection)
            'Customer code start
            'Customer code end
            Try
                sqlLookupList.CommandType = CommandType.Text
                Using sdr = Await sqlLookupList.ExecuteReaderAsync
                    Do While sdr.Read
                        listReply.ModelList.Add(ReadLookup(sdr))
                    Loop
                    Return listReply
                End Using
            Catch ex As Exception
                listReply.Success = False
                listReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                listReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlLookupList)
                Return listReply
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists rows that are not soft-deleted for one Audition. It uses the same validation, sort
    ''' default and error handling as the Subject variant.
    ''' </summary>
    Public Async Function AuditionSubjectLookupByAuditionAsync(Audition As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Models.LKAuditionSubjectModel))
        Dim listReply As New ServerModelListReplyContext(Of Tortenix.Models.LKAuditionSubjectModel)
        Dim r As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not r.Success Then
            listReply.Success = False
            listReply.ErrorContext = r.ErrorContext
            Return listReply
        End If
        Dim objName As String = "tblAuditionSubject"
        If UseMasterDatabase Then objName += "Master"
        Dim strSQL As String = ""
        Dim strOrderBy As String = Me.GetLookupListSortOrder
        If strOrderBy = "" Then strOrderBy = "order by Audition"
        strSQL = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder receives the Audition Guid text from the String.Format call on the
        ' next line.
        strSQL += " where Audition = '{0}' and " & objName & ".RecordDeleted=0 " & strOrderBy
        Using sqlLookupList As New SqliteCommand(String.Format(strSQL, Audition), LocalDatabase.LocalDatabaseConnection)
            'Customer code start
            'Customer code end
            Try
                sqlLookupList.CommandType = CommandType.Text
                Using sdr = Await sqlLookupList.ExecuteReaderAsync
                    Do While sdr.Read
                        listReply.ModelList.Add(ReadLookup(sdr))
                    Loop
                    Return listReply
                End Using
            Catch ex As Exception
                listReply.Success = False
                listReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                listReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlLookupList)
                Return listReply
            End Try
        End Using
    End Function

End Class
