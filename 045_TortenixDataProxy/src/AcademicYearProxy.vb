' Keeps a local SQLite copy of academic year records in step with a remote service and answers
' lookup queries from that copy. Remote reads and updates are handed to base-class helpers along
' with a query string. Every method that touches the local table first calls ValidateLocalTable,
' which creates or rebuilds the table (plain or "Master" variant) when its recorded version
' differs, then remembers the table as checked for later calls. Sync methods then insert, update,
' hard delete or flag rows as deleted, and the lookup methods read only rows whose RecordDeleted
' is 0, turning each row into a lookup model through ReadLookup. Errors caught here are reported
' through the reply context's Success and ErrorContext rather than rethrown.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports System.Text


''' <summary>
''' Proxy for academic year data; local work goes through the inherited LocalDatabase and remote
''' work through the inherited GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers.
''' </summary>
Public Class AcademicYearProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Only the API key is set explicitly; Visual Basic still runs the parameterless base
    ''' constructor implicitly before this body.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local table exists with the expected layout. ReplyObject comes back True when
    ''' nothing had to be built, and False when the table was just created or rebuilt, so callers
    ''' can tell a freshly emptied table from one that already held data.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ret As New ServerObjectReplyContext(Of Boolean)
        ret.ReplyObject = True
        ' The same key names both the table and its row in tblSyncTables, so UseMasterDatabase
        ' gives a separate table with its own version entry.
        Dim ValidationKey As String = "tblAcademicYear"
        If UseMasterDatabase Then
            ValidationKey &= "Master"
        End If
        ' ValidatedObjectList works as a per-key cache: once a key is added at the end of this
        ' block, later calls skip every database check and return True straight away.
        If Not LocalDatabase.ValidatedObjectList.Contains(ValidationKey) Then
            Dim intCurrentVersixonNo As Integer = 4
            Dim ro As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(ValidationKey)
            ' A failed version read ends the call before any table change, with the error carried
            ' over and ReplyObject set to False.
            If Not ro.Success Then
                ret = ro.asServerObjectReplyContext(Of Boolean)(False)
                Return ret
            End If
            Dim res1 As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(ValidationKey)
            If Not res1.Success Then
                Return res1
            End If
            ' The table is rebuilt when it is missing or when its stored version differs from 4.
            ' For example, a stored version of 3 on an existing table leads to a drop, a re-create
            ' and a version update to 4.
            If (ro.ReplyObject <> intCurrentVersixonNo) OrElse (Not res1.ReplyObject) Then
                If res1.ReplyObject Then
                    ' Dropping discards every local row, including unsynced edits; the rebuilt
                    ' table starts empty, which is why ReplyObject is set to False below.
                    Dim res2 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ValidationKey & "")
                    If Not res2.Success Then
                        ret.Success = False
                        ret.ErrorContext = res2.ErrorContext
                        Return ret
                    End If
                End If
                ' AcademicYear holds the Guid as text and is the primary key, so each Guid can
                ' appear only once; the lookup and sync methods depend on these column names.
                Dim sql1 As New System.Text.StringBuilder()
                sql1.AppendLine("CREATE TABLE " & ValidationKey & "(")
                sql1.AppendLine("  [AcademicYear] [text]  Not NULL Primary Key, ")
                sql1.AppendLine("  [AcademicYearDsc] [nvarchar]  Not NULL, ")
                sql1.AppendLine("  [AcademicYearNo] [smallint]  Not NULL, ")
                sql1.AppendLine("  [DefaultFirstSession] [datetime]  Not NULL, ")
                sql1.AppendLine("  [DefaultSessions] [tinyint]  Not NULL, ")
                sql1.AppendLine("  [DefaultMaxSessions] [smallint]  Not NULL, ")
                sql1.AppendLine("  [Archive] [bit]  Not NULL, ")
                sql1.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sql1.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql1.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim res3 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql1.ToString())
                If Not res3.Success Then
                    ret.Success = False
                    ret.ErrorContext = res3.ErrorContext
                    Return ret
                End If
                sql1 = New System.Text.StringBuilder()
                ' Secondary index on AcademicYearNo, which AcademicYearLookupByAcademicYearNoAsync
                ' filters on.
                sql1.AppendLine("CREATE INDEX " & ValidationKey & "_AcademicYearNo On " & ValidationKey & " (AcademicYearNo)")
                res3 = LocalDatabase.ExecuteLocalSQL(sql1.ToString())
                If Not res3.Success Then
                    ret.Success = False
                    ret.ErrorContext = res3.ErrorContext
                    Return ret
                End If
                ' A version of -1 from GetLocalObjectVersionNo leads to a new tblSyncTables row;
                ' any other value updates the existing row, so the version is recorded once per
                ' key.
                If ro.ReplyObject = -1 Then
                    res3 = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ValidationKey & "',4)")
                    If Not res3.Success Then
                        ret.Success = False
                        ret.ErrorContext = res3.ErrorContext
                        Return ret
                    End If
                Else
                    res3 = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=4 where TableName = '" & ValidationKey & "'")
                    If Not res3.Success Then
                        ret.Success = False
                        ret.ErrorContext = res3.ErrorContext
                        Return ret
                    End If
                End If
                ret.ReplyObject = False
            End If
            ' The key is recorded only after every step above has succeeded; each failure path
            ' returns earlier, so a failed build is retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(ValidationKey & "")
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model: the text key is parsed back into a Guid and
    ''' the other columns are converted with CType. RecordDeleted, ModifiedDateTime and
    ''' LastSyncDateTime are not read, and a key that is not a valid Guid makes Guid.Parse throw.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAcademicYearModel
        Dim ret As New LKAcademicYearModel With {
            .AcademicYear = System.Guid.Parse(CType(sdr("AcademicYear"), String)),
            .AcademicYearDsc = CType(sdr("AcademicYearDsc"), String),
            .AcademicYearNo = CType(sdr("AcademicYearNo"), Integer),
            .DefaultFirstSession = CType(sdr("DefaultFirstSession"), DateTime),
            .DefaultSessions = CType(sdr("DefaultSessions"), Byte),
            .DefaultMaxSessions = CType(sdr("DefaultMaxSessions"), Integer),
            .Archive = CType(sdr("Archive"), Boolean)
        }
        Return ret
    End Function

    ''' <summary>
    ''' Returns the bare select with no where clause; every caller appends its own filter and sort
    ''' order.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tableName As String = "tblAcademicYear"
        If UseMasterDatabase Then tableName &= "Master"
        Return "Select * from " & tableName & ""
    End Function

    Public Async Function GetAcademicYearListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AcademicYearModel))
        ' Values are interpolated as-is. For example, IncludeArchive True, Offset 0 and Take 50
        ' give "IncludeArchive=True&Offset=0&Take=50".
        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await MyBase.GetListAsync(Of AcademicYearModel)("AcademicYear/GetAcademicYearListAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAcademicYearAsync(AcademicYear As System.Guid, AcademicYearDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AcademicYearModel))
        'AcademicYearDependantsMask is the sum of the bits of the requested DependantModels 
        'Usage:
        '  Dim AcademicYearProxy As New Tortenix.DataProxy.AcademicYearProxy()
        '  Dim ServerList As ServerModelReplyContext(Of AcademicYearModel) = Await AcademicYearProxy.GetAcademicYearAsync(AcademicYear,0,False)
        Dim QueryString As String = $"AcademicYear={AcademicYear}&AcademicYearDependantsMask={AcademicYearDependantsMask}"
        Return Await MyBase.GetAsync(Of AcademicYearModel)("AcademicYear", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAcademicYearByAcademicYearNoAsync(AcademicYearNo As Integer, AcademicYearDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AcademicYearModel))
        'AcademicYearDependantsMask is the sum of the bits of the requested DependantModels 
        'Usage:
        '  Dim AcademicYearProxy As New Tortenix.DataProxy.AcademicYearProxy()
        '  Dim ServerList As ServerModelListReplyContext(Of AcademicYearModel) = Await AcademicYearProxy.GetAcademicYearByAcademicYearNoAsync(AcademicYearNo, AcademicYearDependantsMask, False)
        Dim QueryString As String = $"AcademicYearNo={AcademicYearNo}&AcademicYearDependantsMask={AcademicYearDependantsMask}"
        Return Await MyBase.GetListAsync(Of AcademicYearModel)("AcademicYear/GetAcademicYearByAcademicYearNoAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateAcademicYearAsync(AcademicYearModel As AcademicYearModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' AcceptAllChanges runs only after a successful server update, so after a failed call the
        ' model keeps its pending changes and can be sent again.
        Dim ret As ServerReplyContext = Await MyBase.UpdateAsync("AcademicYear", AcademicYearModel, UseMaster).ConfigureAwait(False)
        If ret.Success Then
            AcademicYearModel.AcceptAllChanges()
        End If
        Return ret
    End Function
    Public Async Function GetAcademicYearToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAcademicYearModel))
        ' Validation runs first so the local table exists before syncing, and its True/False
        ' result is passed on to GetToSyncAsync as the Boolean argument.
        Dim ValRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValRes.Success Then
            Return Await MyBase.GetToSyncAsync(Of syncAcademicYearModel)("AcademicYear", CType(ValRes.ReplyObject, Boolean), LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ret As New ServerLKModelListReplyContext(Of syncAcademicYearModel)
            ' On validation failure, no remote call is made; the validation error is copied into
            ' an empty list reply.
            ret.SetError(ValRes.ErrorContext, "")
            Return ret
        End If
    End Function

    Public Async Function UpdateAcademicYearToSyncAsync(RecordInSync As Boolean, syncAcademicYearModel As syncAcademicYearModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single record in a one-item list so that single and batch updates share the
        ' same code.
        Return Await UpdateAcademicYearListToSyncAsync(RecordInSync, New List(Of syncAcademicYearModel) From {syncAcademicYearModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each record into the local table. RecordInSync True clears ModifiedDateTime and
    ''' stamps LastSyncDateTime with the current time, marking the row as matching the server; False
    ''' stamps ModifiedDateTime with the current time and keeps the record's own LastSyncDateTime,
    ''' marking a local change.
    ''' </summary>
    Public Async Function UpdateAcademicYearListToSyncAsync(RecordInSync As Boolean, syncAcademicYearModels As List(Of syncAcademicYearModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValRes.Success Then Return ValRes.ToServerReplyContext()
        Dim LookupTable As String = "tblAcademicYear" & (If(UseMasterDatabase, "Master", ""))
        ' The three commands are built once and reused for every record, with their parameters
        ' cleared and refilled on each pass.
        Dim cmdCheck As New SqliteCommand($"Select [AcademicYear] from {LookupTable} where AcademicYear = @AcademicYear", LocalDatabase.LocalDatabaseConnection) With {
            .CommandType = CommandType.Text
        }
        ' The update leaves RecordDeleted as it is, so a row flagged as deleted stays flagged when
        ' its data is refreshed; only inserted rows get RecordDeleted 0.
        Dim cmdUpdate As New SqliteCommand($"Update {LookupTable} Set [AcademicYear] = @AcademicYear,[AcademicYearDsc] = @AcademicYearDsc,[AcademicYearNo] = @AcademicYearNo,[DefaultFirstSession] = @DefaultFirstSession,[DefaultSessions] = @DefaultSessions,[DefaultMaxSessions] = @DefaultMaxSessions,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AcademicYear]= @AcademicYear", LocalDatabase.LocalDatabaseConnection) With {
            .CommandType = CommandType.Text
        }
        Dim cmdInsert As New SqliteCommand($"Insert into {LookupTable}([AcademicYear],[AcademicYearDsc],[AcademicYearNo],[DefaultFirstSession],[DefaultSessions],[DefaultMaxSessions],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AcademicYear,@AcademicYearDsc,@AcademicYearNo,@DefaultFirstSession,@DefaultSessions,@DefaultMaxSessions,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {
            .CommandType = CommandType.Text
        }
        Dim ret As New ServerReplyContext
        Try
            ' Records are written one at a time without a transaction, so if one fails, the
            ' records before it stay written and the method returns at the failing record. An
            ' empty list writes nothing and returns ret unchanged.
            For Each SyncRec In syncAcademicYearModels
                Dim Exists As Boolean = False
                ' For a new database the existence check is skipped and Exists stays False, so
                ' every record is inserted directly.
                If Not LocalDatabase.IsNewDatabase Then
                    Exists = False
                    cmdCheck.Parameters.Clear
                    cmdCheck.Parameters.AddWithValue("@AcademicYear", SyncRec.AcademicYear.ToString())
                    Try
                        ' Any returned row marks the key as present; because AcademicYear is the
                        ' primary key, at most one row can match.
                        Using sdr As SqliteDataReader = Await cmdCheck.ExecuteReaderAsync
                            Do While sdr.Read
                                Exists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheck)
                        Return ret
                    End Try
                End If
                If Exists Then
                    cmdUpdate.Parameters.Clear
                    cmdUpdate.Parameters.AddWithValue("@AcademicYear", SyncRec.AcademicYear.ToString())
                    cmdUpdate.Parameters.AddWithValue("@AcademicYearDsc",CType(SyncRec.AcademicYearDsc, String))
                    cmdUpdate.Parameters.AddWithValue("@AcademicYearNo",CType(SyncRec.AcademicYearNo, Integer))
                    ' Dates are stored as text to the minute. For example, a time of 14:05:37
                    ' becomes "... 14:05", dropping the seconds.
                    cmdUpdate.Parameters.AddWithValue("@DefaultFirstSession",String.Format("{0:yyyy-MM-dd HH:mm}", CType(SyncRec.DefaultFirstSession, Date)))
                    ' DefaultSessions is bound as Integer here, while ReadLookup reads the column
                    ' back as Byte.
                    cmdUpdate.Parameters.AddWithValue("@DefaultSessions",CType(SyncRec.DefaultSessions, Integer))
                    cmdUpdate.Parameters.AddWithValue("@DefaultMaxSessions",CType(SyncRec.DefaultMaxSessions, Integer))
                    cmdUpdate.Parameters.AddWithValue("@Archive",CType(SyncRec.Archive, Boolean))
                    If RecordInSync Then
                        cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now()))
                    Else
                        cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", SyncRec.LastSyncDateTime))
                    End If
                    Try
                        Await cmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        Return ret
                    End Try
                Else
                    cmdInsert.Parameters.Clear
                    cmdInsert.Parameters.AddWithValue("@AcademicYear", SyncRec.AcademicYear.ToString())
                    cmdInsert.Parameters.AddWithValue("@AcademicYearDsc",CType(SyncRec.AcademicYearDsc, String))
                    cmdInsert.Parameters.AddWithValue("@AcademicYearNo",CType(SyncRec.AcademicYearNo, Integer))
                    cmdInsert.Parameters.AddWithValue("@DefaultFirstSession",String.Format("{0:yyyy-MM-dd HH:mm}", CType(SyncRec.DefaultFirstSession, Date)))
                    cmdInsert.Parameters.AddWithValue("@DefaultSessions",CType(SyncRec.DefaultSessions, Integer))
                    cmdInsert.Parameters.AddWithValue("@DefaultMaxSessions",CType(SyncRec.DefaultMaxSessions, Integer))
                    cmdInsert.Parameters.AddWithValue("@Archive",CType(SyncRec.Archive, Boolean))
                    If RecordInSync Then
                        cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now()))
                    Else
                        cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}",SyncRec.LastSyncDateTime))
                    End If
                    Try
                        Await cmdInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                        Return ret
                    End Try
                End If
            Next
        Catch ex As Exception
            ret.Success = False
            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
            ret.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            cmdCheck.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted to 1, which hides
    ''' it from the lookup methods while keeping it for a later sync. A missing key changes no rows
    ''' and still returns ret unchanged.
    ''' </summary>
    Public Async Function DeleteAcademicYearToSyncAsync(RecordInSync As Boolean, AcademicYear As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValRes.Success Then Return ValRes.ToServerReplyContext()
        Dim LookupTable As String = "tblAcademicYear" & (If(UseMasterDatabase, "Master", ""))
        Dim ret As New ServerReplyContext
        If RecordInSync Then
            Using cmdDelete As New SqliteCommand("Delete from " & LookupTable & " where [AcademicYear] = @AcademicYear", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                cmdDelete.Parameters.AddWithValue("@AcademicYear", AcademicYear.ToString())
                Try
                    Await cmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    ' The error is stored in ret rather than returned immediately, so both
                    ' branches end at the single Return below.
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using
        Else
            Using cmdUpdate As New SqliteCommand("Update " & LookupTable & " Set RecordDeleted = 1 where [AcademicYear] = @AcademicYear", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                cmdUpdate.Parameters.AddWithValue("@AcademicYear", AcademicYear.ToString())
                Try
                    Await cmdUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                End Try
            End Using
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Batch form of DeleteAcademicYearToSyncAsync that issues one statement for all keys instead
    ''' of one statement per key.
    ''' </summary>
    Public Async Function DeleteAcademicYearListToSyncAsync(RecordInSync As Boolean, syncAcademicYearGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValRes.Success Then Return ValRes.ToServerReplyContext()
        Dim LookupTable As String = "tblAcademicYear" & (If(UseMasterDatabase, "Master", ""))
        Dim IDs As String = ""
        ' Builds a quoted, comma-separated list. For example, two Guids a and b give "'a','b'" for
        ' the In clause.
        For Each g In syncAcademicYearGuids
            If IDs <> "" Then IDs &= ","
            IDs &= "'" & g.ToString() & "'"
        Next
        Dim ret As New ServerReplyContext
        If RecordInSync Then
            ' Hard delete of every listed key in one statement; keys that are not present are
            ' simply not matched.
            Using cmdDelete As New SqliteCommand("Delete from " & LookupTable & " where [AcademicYear] In (" & IDs & ")", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try
                    Await cmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using
        Else
            ' Soft delete: listed rows are flagged with RecordDeleted = 1 and stay in the table.
            Using cmdUpdate As New SqliteCommand("Update " & LookupTable & " Set RecordDeleted = 1 where [AcademicYear] In (" & IDs & ")", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try
                    Await cmdUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                End Try
            End Using
        End If
        Return ret
    End Function

    'Lookup List Services
    Public Async Function AcademicYearLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAcademicYearModel))
        ' Returns all rows not flagged as deleted, optionally narrowed by a caller-supplied SQL
        ' condition. The sort order comes from GetLookupListSortOrder, falling back to the
        ' description column.
        Dim ret As New ServerLKModelListReplyContext(Of LKAcademicYearModel)
        Dim ValRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LookupTable As String = "tblAcademicYear" & (If(UseMasterDatabase, "Master", ""))
        If ValRes.Success Then
            Dim strSQL As String = ""
            ' A non-empty order string from GetLookupListSortOrder is appended unchanged, so it
            ' must be a complete order by clause.
            Dim strOrder As String = GetLookupListSortOrder()
            If strOrder = "" Then strOrder = "order by " & LookupTable & ".AcademicYearDsc"
            strSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strSQL &= " where " & LookupTable & ".RecordDeleted = 0 " & strOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' deleted-row filter. For example, "Archive = 0 or AcademicYearNo = 3" becomes
                ' "where (Archive = 0 or AcademicYearNo = 3) and tblAcademicYear.RecordDeleted = 0
                ' order by ...".
                strSQL &= " where (" & Predicate & ") and " & LookupTable & ".RecordDeleted = 0 " & strOrder
            End If
            Using cmd As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ret.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' Returns inside the Try so the reader and command are disposed by their Using
                    ' blocks on the way out.
                    Return ret
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ret
                End Try
            End Using
        Else
            ' On a validation failure no query runs, and the error from ValidateLocalTable is
            ' passed back with an empty model list.
            ret.Success = False
            ret.ErrorContext = ValRes.ErrorContext
            Return ret
        End If
    End Function

    ''' <summary>
    ''' Fetches one row by Guid, skipping rows flagged as deleted. When nothing matches, Model is
    ''' left as the reply was constructed and Success is not changed, so callers must check Model
    ''' themselves.
    ''' </summary>
    Public Async Function AcademicYearLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAcademicYearModel))
        Dim ValRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValRes.Success Then Return New ServerLKModelReplyContext(Of LKAcademicYearModel) With {.Success = False, .ErrorContext = ValRes.ErrorContext}
        Dim LookupTable As String = "tblAcademicYear" & (If(UseMasterDatabase, "Master", ""))
        Dim ret As New ServerLKModelReplyContext(Of LKAcademicYearModel)
        ' The Guid is placed into the SQL text through String.Format's {0}, and the deleted-row
        ' filter is added after it.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AcademicYear = '{0}' and " & LookupTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            cmd.CommandType = CommandType.Text
            Try
                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    ' The loop keeps the last row read; the primary key on AcademicYear allows at
                    ' most one.
                    Do While sdr.Read
                        ret.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' Lists non-deleted rows that share an academic year number; this number is not unique, so
    ''' several rows can match, unlike the Guid lookup.
    ''' </summary>
    Public Async Function AcademicYearLookupByAcademicYearNoAsync(AcademicYearNo As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAcademicYearModel))
        Dim ret As New ServerModelListReplyContext(Of LKAcademicYearModel)
        Dim ValRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LookupTable As String = "tblAcademicYear" & (If(UseMasterDatabase, "Master", ""))
        If ValRes.Success Then
            Dim strSQL As String = ""
            Dim strOrder As String = GetLookupListSortOrder()
            ' The default sort names the column without the table prefix, which works here because
            ' only one table is queried.
            If strOrder = "" Then strOrder = "order by AcademicYearDsc"
            strSQL = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled in by String.Format below. For example, AcademicYearNo
            ' 3 gives "where (AcademicYearNo = '3') and tblAcademicYear.RecordDeleted=0".
            strSQL &= " where (AcademicYearNo = '{0}') and " & LookupTable & ".RecordDeleted=0 " & strOrder
            Using cmd As New SqliteCommand(String.Format(strSQL, AcademicYearNo), LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ret.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' Returns inside the Try so the reader and command are disposed by their Using
                    ' blocks on the way out.
                    Return ret
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ret
                End Try
            End Using
        Else
            ' Validation failure returns the error with an empty list and no query run.
            ret.Success = False
            ret.ErrorContext = ValRes.ErrorContext
            Return ret
        End If
    End Function


End Class
