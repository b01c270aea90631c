' Keeps a per-customer SQLite sync database on the device and copies it whole to and from blob
' storage. OpenLocalDatabase fixes the file name and connection string, closes pooled connections,
' drops a reset or wrong-version file, then either downloads the stored zip or defines empty
' control tables. GetConnection, ReleaseConnection and CloseConnections share one lock-guarded
' stack of open connections, and closing waits until every connection has been released.
' UploadSyncDatabaseAsync backs up, zips and uploads the file, using a JSON marker to skip recent
' or concurrent uploads.
Imports System.IO
Imports System.IO.Compression
Imports System.Text.Json
Imports System.Threading
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' All state is Shared, so the class acts as one process-wide store; LocalDatabasePath and IsMobile
''' must be set before OpenLocalDatabase, which derives DatabaseName and cnnString from them.
''' </summary>
Public Class LocalDatabase
    ''' <summary>
    ''' Written as the ID of the single tblSyncControl row when a database is defined;
    ''' OpenLocalDatabase keeps an existing file only when that row's ID reads 3.
    ''' </summary>
    Private Const LocalDataBaseVersionNo As Integer = 3
    ''' <summary>
    ''' Set True by DefineLocalDatabase as soon as it starts creating tables, even if a later step
    ''' fails; nothing in this class sets it back to False.
    ''' </summary>
    Public Shared Property IsNewDatabase As Boolean = False
    Public Shared Property SyncInProgress As Boolean = False

    ''' <summary>
    ''' Cleared by OpenLocalDatabase after a stored copy is downloaded; nothing in this class sets
    ''' it True.
    ''' </summary>
    Public Shared Property ForceResync As Boolean = False

    Public Shared Property ApplicationOwner As Guid?
    Public Shared Property IsMobile As Boolean
    Public Shared Property LocalDatabasePath As String
    Public Shared Property DatabaseName As String
    Public Shared Property cnnString As String
    ''' <summary>
    ''' Idle open connections available for reuse; GetConnection pops from it and ReleaseConnection
    ''' pushes onto it, both while holding DatabaseConnectionLock.
    ''' </summary>
    Public Shared Property Connections As Stack(Of SqliteConnection) = New Stack(Of SqliteConnection)
    ''' <summary>
    ''' Number of connections GetConnection has opened that CloseConnections has not yet closed;
    ''' CloseConnections treats this count equalling Connections.Count as every connection having
    ''' been released.
    ''' </summary>
    Public Shared Property ConnectionCnt As Integer
    ''' <summary>
    ''' Monitor target that serialises access to Connections and ConnectionCnt in GetConnection,
    ''' ReleaseConnection and CloseConnections.
    ''' </summary>
    Public Shared Property DatabaseConnectionLock As Object = New Object
    ''' <summary>
    ''' Holds the source for the transfer started by UploadSyncDatabaseAsync or
    ''' DownloadSyncDatabaseAsync, so other code can cancel it; each transfer replaces it and sets
    ''' it to Nothing when the method runs to its last line.
    ''' </summary>
    Public Shared Property CancellationTokenSource As Threading.CancellationTokenSource

    ''' <summary>
    ''' Creates the three control tables and seeds tblSyncControl with one row holding
    ''' LocalDataBaseVersionNo and a last-sync date of 2000-01-01, the same fallback
    ''' GetLastSyncDateTime uses. Each CREATE failure returns at once with an error naming the
    ''' statement, so a file that already has one of these tables stops here; ConnectionID only
    ''' builds the file path shown in error details.
    ''' </summary>
    Private Shared Function DefineLocalDatabase(LocaldatabasePath As String, ConnectionID As Integer) As ServerReplyContext
        Dim Reply As New ServerReplyContext
        Using Connection As DatabaseConnection = New DatabaseConnection
            IsNewDatabase = True
            Try
                Using cmd As SqliteCommand = New SqliteCommand("CREATE TABLE tblSyncControl(ID Int Not Null Primary key, LastSyncDateTime DateTime Not Null)", Connection.Connection)
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()

                End Using
            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(ex, "CREATE TABLE tblSyncControl", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
                Return Reply
            End Try

            Try
                Using cmd As SqliteCommand = New SqliteCommand("CREATE TABLE tblSyncTables(TableName nvarchar(128) Not NULL Primary Key, VersionNo Int)", Connection.Connection)
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()

                End Using
            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(ex, "CREATE TABLE tblSyncTables", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
                Return Reply
            End Try

            Try
                ' tblAccessControl links each ZendevioID, its primary key, to one PIN;
                ' GetZendevioID, GetPIN and SaveZendevioID are its only readers and writers in
                ' this class.
                Using cmd As SqliteCommand = New SqliteCommand("CREATE TABLE tblAccessControl(ZendevioID Text Not NULL Primary Key, PIN Text Not Null)", Connection.Connection)
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()

                End Using
            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(ex, "CREATE TABLE tblAccessControl", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
                Return Reply
            End Try

            Try
                Dim SQL As New System.Text.StringBuilder
                SQL.AppendLine("Insert into tblSyncControl values(@ID,@LastSyncDateTime)")
                Using cmd As New SqliteCommand(SQL.ToString, Connection.Connection)
                    cmd.CommandType = CommandType.Text
                    ' The ID column doubles as the schema version that OpenLocalDatabase checks on
                    ' the next open.
                    cmd.Parameters.Add("@ID", DbType.Int32).Value = LocalDataBaseVersionNo
                    cmd.Parameters.Add("@LastSyncDateTime", DbType.DateTime).Value = "2000-01-01"
                    cmd.ExecuteNonQuery()
                End Using


            Catch ex As Exception
                Reply.Success = False
                ' Unlike the CREATE steps, an insert failure falls through to the final return
                ' with the error already set.
                Reply.ErrorContext = New ErrorContext(ex, "OpenLocalDatabase", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
            End Try


        End Using


        Return Reply
    End Function

    ''' <summary>
    ''' Looks up the ZendevioID linked to a PIN. The PIN column is declared Text, so SQLite's text
    ''' affinity compares the integer parameter as its decimal text, matching rows written by
    ''' SaveZendevioID.
    ''' </summary>
    Public Shared Function GetZendevioID(PIN As Integer) As ServerObjectReplyContext(Of Guid)
        Dim Reply As New ServerObjectReplyContext(Of Guid) With {.ReplyObject = Nothing}
        Using Connection As DatabaseConnection = New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand("Select ZendevioID from tblAccessControl where PIN=@PIN", Connection.Connection)
                cmd.Parameters.Add("@PIN", DbType.Int32).Value = PIN
                cmd.CommandType = CommandType.Text
                Try
                    Using RS As SqliteDataReader = cmd.ExecuteReader
                        ' If several ZendevioIDs share this PIN, the last row read wins. With no
                        ' row, ReplyObject stays the default Guid, which is Guid.Empty.
                        Do While RS.Read
                            ' Guid.Parse throws on text that is not a GUID; the catch below turns
                            ' that into an error reply.
                            Reply.ReplyObject = Guid.Parse(RS.Item("ZendevioID"))
                        Loop
                    End Using
                Catch ex As Exception
                    Reply.SetError("Can't get Zendevio ID ", ex.Message, ProxyHelper.DocumentSQLiteCommand(cmd))
                End Try
            End Using

        End Using
        Return Reply
    End Function
    ''' <summary>
    ''' Reverse lookup of GetZendevioID; the GUID is matched in the default ToString form, lowercase
    ''' with hyphens, which is the form SaveZendevioID writes.
    ''' </summary>
    Public Shared Function GetPIN(ZendevioID As Guid) As ServerReplyContext
        Dim Reply As New ServerReplyContext With {.ResultInformation = Nothing}
        Using Connection As DatabaseConnection = New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand("Select PIN from tblAccessControl where ZendevioID=@ZendevioID", Connection.Connection)
                cmd.Parameters.Add("@ZendevioID", DbType.String).Value = ZendevioID.ToString
                cmd.CommandType = CommandType.Text
                Try
                    Using RS As SqliteDataReader = cmd.ExecuteReader

                        ' ResultInformation stays Nothing when no link exists for this ZendevioID.
                        Do While RS.Read
                            ' The raw column value is stored as the reader returns it, not
                            ' converted to Integer.
                            Reply.ResultInformation = RS.Item("PIN")
                        Loop
                    End Using
                Catch ex As Exception
                    Reply.SetError("Can't get PIN ", ex.Message, ProxyHelper.DocumentSQLiteCommand(cmd))
                End Try
            End Using

        End Using
        Return Reply
    End Function
    ''' <summary>
    ''' The delete followed by insert keeps one row per ZendevioID, which is the primary key. The
    ''' same PIN may end up linked to several ZendevioIDs. No transaction is used, so if the insert
    ''' fails the previous link is already gone.
    ''' </summary>
    Public Shared Function SaveZendevioID(ZendevioID As Guid, PIN As Integer) As ServerReplyContext
        Dim Reply As New ServerReplyContext
        Using Connection As DatabaseConnection = New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand("delete from tblAccessControl where ZendevioID=@ZendevioID", Connection.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@ZendevioID", DbType.String).Value = ZendevioID.ToString
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failed delete is recorded, but the insert below still runs.
                    Reply.SetError("Can't Removed Previous Zendevio ID ", ex.Message, ProxyHelper.DocumentSQLiteCommand(cmd))
                End Try
            End Using

            Using cmd As SqliteCommand = New SqliteCommand("Insert Into tblAccessControl(ZendevioID,PIN) Values(@ZendevioID,@PIN)", Connection.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@ZendevioID", DbType.String).Value = ZendevioID.ToString
                    cmd.Parameters.Add("@PIN", DbType.Int32).Value = PIN
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Reply.SetError("Can't Removed Previous Zendevio ID ", ex.Message, ProxyHelper.DocumentSQLiteCommand(cmd))
                End Try

            End Using
        End Using

        Return Reply
    End Function

    ''' <summary>
    ''' Hands out a connection, reusing an idle one when the stack is not empty and otherwise
    ''' opening a new one that counts toward ConnectionCnt. The loop ends only once the lock was
    ''' taken and a connection obtained, so a caller blocks, retrying every 500 ms, until it gets
    ''' one; an exception from Open leaves the method after the Finally releases the lock.
    ''' </summary>
    Public Shared Function GetConnection() As SqliteConnection
        Dim Connection As SqliteConnection = Nothing
        Dim SyncLockTaken As Boolean = False
        Dim WaitMS As TimeSpan = TimeSpan.FromMilliseconds(500)

        Do Until SyncLockTaken AndAlso Connection IsNot Nothing

            Try
                Monitor.TryEnter(DatabaseConnectionLock, WaitMS, SyncLockTaken) 'Multiple threads could be requesting access to a connection concurrently. While doing so typical connection pooling behavior could take place that would cause an open connection that is released to be immediately asked for and modified (closed).  
                If SyncLockTaken Then 'The Monitor.Try does not free up the thread if unable to get a lock; we still have to wait in the Do While block. 
                    If Connections.Count = 0 Then
                        ' DefaultTimeout is the command timeout in seconds for commands on this
                        ' connection, here four minutes.
                        Connection = New SqliteConnection(cnnString) With {.DefaultTimeout = 240}
                        Connection.Open()
                        ExecuteLocalSQL("PRAGMA synchronous = NORMAL", Connection) 'Write-Ahead Log (WAL) Mode (PRAGMA synchronous=NORMAL;) - Writers do not block readers. Reader do not block writers. Read and writes can proceed concurrently.
                        ExecuteLocalSQL("PRAGMA journal_mode = WAL", Connection) 'Write-Ahead Log (WAL) Mode (PRAGMA synchronous=NORMAL;) - Writers do not block readers. Reader do not block writers. Read and writes can proceed concurrently.
                        ' Only newly opened connections are counted; a popped connection was
                        ' counted when it was first opened.
                        ConnectionCnt += 1
                    Else
                        Connection = Connections.Pop
                    End If
                End If
            Finally
                If SyncLockTaken Then Monitor.Exit(DatabaseConnectionLock)
            End Try
        Loop
        Return Connection

    End Function
    ''' <summary>
    ''' Returns a connection to the idle stack for the next GetConnection. It neither closes nor
    ''' resets the connection, and it retries every 500 ms until the lock is free, so it may block
    ''' but never drops the connection. CloseConnections depends on every opened connection coming
    ''' back through here.
    ''' </summary>
    Public Shared Sub ReleaseConnection(Connection As SqliteConnection)

        Dim SyncLockTaken As Boolean = False
        Dim WaitMS As TimeSpan = TimeSpan.FromMilliseconds(500)
        Do Until SyncLockTaken
            Try
                Monitor.TryEnter(DatabaseConnectionLock, WaitMS, SyncLockTaken)
                If SyncLockTaken Then Connections.Push(Connection)
            Finally
                If SyncLockTaken Then Monitor.Exit(DatabaseConnectionLock)
            End Try
        Loop


    End Sub

    ''' <summary>
    ''' Reads the last sync time from tblSyncControl, defaulting to 2000-01-01 when no row exists. A
    ''' stored DateTime.MinValue is mapped to the same default, so callers never get MinValue; any
    ''' read error is marked fatal.
    ''' </summary>
    Public Shared Function GetLastSyncDateTime() As ServerObjectReplyContext(Of DateTime)
        Dim Reply As New ServerObjectReplyContext(Of DateTime) With {.ReplyObject = New DateTime(2000, 1, 1)}
        Using Connection As DatabaseConnection = New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand("Select * from tblSyncControl", Connection.Connection)
                cmd.CommandType = CommandType.Text
                Try
                    Using RS As SqliteDataReader = cmd.ExecuteReader
                        Do While RS.Read
                            ' With several rows the last one read would win; DefineLocalDatabase
                            ' inserts just one.
                            Reply.ReplyObject = RS.Item("LastSyncDateTime")
                            If Reply.ReplyObject = Date.MinValue Then Reply.ReplyObject = New DateTime(2000, 1, 1)
                        Loop
                    End Using

                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Reply.ErrorContext.IsFatal = True
                End Try
            End Using
        End Using
        Return Reply
    End Function
    ''' <summary>
    ''' Overwrites LastSyncDateTime on every row of tblSyncControl, as there is no WHERE clause;
    ''' with the single row from DefineLocalDatabase that is the one sync marker. On a table with no
    ''' rows the update changes nothing and still reports success.
    ''' </summary>
    Public Shared Function UpdateLastSyncDateTime(LastSyncDateTime As DateTime) As ServerReplyContext
        Dim Reply As New ServerReplyContext
        Using Connection As DatabaseConnection = New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand("Update tblSyncControl Set LastSyncDateTime = @LastSyncDateTime", Connection.Connection)
                If cmd Is Nothing Then
                    Reply.Success = False
                    Reply.ErrorContext = New ErrorContext("Failed to create SQLIte Command", "UpdateLastSyncDateTime", "") With {.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)}
                    Return Reply
                End If
                Try
                    cmd.CommandType = CommandType.Text
                    ' For example a time of 14:03:09 plus 250 ms is written as text ending in
                    ' 14:03:09.250, so the milliseconds survive in the stored value.
                    cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", LastSyncDateTime)) 'Ensures Milliseconds Are Capture (Passing object of Type Date loses the Milliseconds)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return Reply
    End Function
    ''' <summary>
    ''' Returns the VersionNo recorded for a table name in tblSyncTables, or -1 when no row matches
    ''' or the query fails. It runs on a connection supplied by the caller, unlike the methods above
    ''' that create their own DatabaseConnection.
    ''' </summary>
    Public Shared Function GetLocalObjectVersionNo(ObjectName As String, cnn As SqliteConnection) As ServerObjectReplyContext(Of Integer)
        Dim reply As New ServerObjectReplyContext(Of Integer) With {.ReplyObject = -1}
        Dim SQL As String = "SELECT VersionNo from tblSyncTables where TableName=@TableName"
        Using Cmd As SqliteCommand = New SqliteCommand(SQL, cnn)
            Cmd.Parameters.Add("@TableName", SqliteType.Text).Value = ObjectName
            Try
                Using RS As SqliteDataReader = Cmd.ExecuteReader
                    Do While RS.Read
                        ' TableName is the primary key, so at most one row is read; a NULL
                        ' VersionNo cannot convert to Integer and ends in the catch below with -1
                        ' kept.
                        reply.ReplyObject = RS.Item("VersionNo")
                    Loop
                End Using
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = New ErrorContext(ex, "GetLocalObjectVersionNo", "")
            End Try
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' Runs one non-query statement on the caller's connection and reports failure through the
    ''' reply instead of throwing, so callers must check Success when the statement matters.
    ''' </summary>
    Public Shared Function ExecuteLocalSQL(SQLCmd As String, cnn As SqliteConnection) As ServerReplyContext
        Dim reply As New ServerReplyContext()
        Try
            Using Cmd As SqliteCommand = New SqliteCommand(SQLCmd, cnn)
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            reply.Success = False
            reply.ErrorContext = New ErrorContext(ex, "ExecuteLocalSQL", "")
        End Try
        Return reply
    End Function
    ''' <summary>
    ''' Reports whether a table of that exact name exists by querying sqlite_master; a Nothing name
    ''' becomes an empty string, which matches no table, and the parameter keeps the name out of the
    ''' SQL text.
    ''' </summary>
    Public Shared Function TableExists(TableName As String, cnn As SqliteConnection) As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = False}
        Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='table' AND NAME=@Name", cnn)
            cmd.Parameters.AddWithValue("@Name", If(TableName, ""))
            Try
                Using RS As SqliteDataReader = cmd.ExecuteReader
                    Do While RS.Read

                        reply.ReplyObject = True
                    Loop
                End Using
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = New ErrorContext(ex, "TableExists", "Table Name = " & TableName)
            End Try
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' Same lookup as TableExists but for views; Nothing is again treated as an empty name.
    ''' </summary>
    Public Shared Function ViewExists(ViewName As String, cnn As SqliteConnection) As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = False}
        Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='view' AND NAME=@Name", cnn)
            cmd.Parameters.AddWithValue("@Name", If(ViewName, ""))
            Try
                Using RS As SqliteDataReader = cmd.ExecuteReader
                    Do While RS.Read
                        reply.ReplyObject = True
                    Loop
                End Using
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = New ErrorContext(ex, "ViewExists", "View Name = " & ViewName)
            End Try
        End Using
        Return reply
    End Function
    Public Shared Function GetTableColumns(TableName As String) As ServerObjectListReplyContext(Of LocalTableColumn)
        Dim reply As New ServerObjectListReplyContext(Of LocalTableColumn)
        Using Connection As DatabaseConnection = New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand(String.Format("pragma table_info(""{0}"")", Replace(TableName, """", """""")), Connection.Connection)
                cmd.CommandType = CommandType.Text
                Try
                    Using rs As SqliteDataReader = cmd.ExecuteReader
                        Do While rs.Read
                            Dim LocalTableColumn As New LocalTableColumn With {.cid = rs("cid"), .Name = rs("name"), .NotNull = rs("notnull"), .PK = rs("pk")}
                            ' Declared types are matched by exact lowercase text, so a column
                            ' declared TEXT, INTEGER or any other type gets no Type here; real
                            ' columns map to Decimal rather than Double.
                            Select Case CStr(rs("type"))
                                Case "text"
                                    LocalTableColumn.Type = GetType(String)
                                Case "integer"
                                    LocalTableColumn.Type = GetType(Integer)
                                Case "real"
                                    LocalTableColumn.Type = GetType(Decimal)
                            End Select
                            Select Case LocalTableColumn.Name
                                Case "RecordDeleted", "ModifiedDateTime", "LastSyncDateTime"
                                    'Not included in the List (Really exists only for Syncing)
                                Case Else
                                    reply.ObjectList.Add(LocalTableColumn)
                            End Select
                        Loop
                    End Using
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    reply.ErrorContext.IsFatal = True

                End Try
            End Using
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' Retrieve Existing Database from Blob Storage
    ''' - Delete Old copy if exists
    ''' - Attempt to retrieve blob from Blob Storage
    ''' - Failure - Abort
    ''' </summary>
    ''' <returns></returns>
    Public Shared Async Function OpenLocalDatabase(CustomerNo As Integer, ResetDatabase As Boolean, Optional ByVal DownloadProgress As Action(Of Integer) = Nothing) As Task(Of ServerObjectReplyContext(Of Boolean))
        'Reply is Data included Retrieved? True/False
        Dim reply As New ServerObjectReplyContext(Of Boolean)
        ' Becomes True whenever the local file is being replaced or is absent, marking that a
        ' stored copy should be fetched or empty tables defined; it does not mean any data was
        ' found.
        Dim IncludesData As Boolean = False

        'Create Necessary Directory
        Dim FInfo As DirectoryInfo = New DirectoryInfo(LocalDatabasePath)
        If FInfo.Exists = False Then FInfo.Create()

        ' DatabaseName is also the extraction target DownloadSyncDatabaseAsync uses on mobile.
        DatabaseName = If(IsMobile, LocalDatabasePath & "/TortenixMobile_" & CustomerNo & ".sync", LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".sync")
        ' Set before GetConnection can open anything, since each new connection is built from
        ' cnnString; Cache=Shared puts the process's connections on SQLite's shared cache.
        cnnString = $"data source={DatabaseName};Cache=Shared"
        Dim LocalSyncFInfo As FileInfo = New FileInfo(DatabaseName)
        ' Pooled connections are closed first so the file can be deleted or replaced below; this
        ' waits until every connection from GetConnection has been released.
        Await CloseConnections()

        'Remove Existing database (Force a Force Resync)
        If ResetDatabase Then

            If LocalSyncFInfo.Exists Then
                ' Up to five delete attempts with 500 ms between them; only the fifth failure
                ' aborts with a fatal error. For example, failures on the first two attempts and
                ' success on the third cost about one second of waiting.
                For i As Integer = 0 To 4
                    Try
                        LocalSyncFInfo.Delete()
                        Exit For
                    Catch ex As Exception
                        If i = 4 Then
                            reply.SetFatalError("Delete Local Database", ex, "OpenLocalDatabase", "")
                            Return reply
                        End If
                    End Try
                    Await Task.Delay(500)
                Next
            End If
            IncludesData = True
        Else
            If LocalSyncFInfo.Exists Then
                'Determine if existing database is initialized (Exists in blob storage)
                Dim ID As Integer = 0
                Using Connection As DatabaseConnection = New DatabaseConnection, cmd As SqliteCommand = New SqliteCommand("Select * from tblSyncControl", Connection.Connection)
                    cmd.CommandType = CommandType.Text
                    Try
                        Using RS As SqliteDataReader = cmd.ExecuteReader
                            Do While RS.Read
                                ID = RS("ID")
                            Loop
                        End Using
                    Catch ex As Exception
                        ' ID stays 0 when the table has no rows and becomes -1 when the read
                        ' fails, for example when tblSyncControl does not exist; both differ from
                        ' 3 and lead to deletion.
                        ID = -1
                    End Try
                End Using
                ' A file with any other ID is deleted after closing pooled connections again; here
                ' a delete failure is fatal at once, with no retries.
                If ID <> 3 Then
                    IncludesData = True
                    Await CloseConnections()
                    Try
                        LocalSyncFInfo.Delete()
                    Catch ex As Exception
                        reply.SetFatalError("Delete Local Database", ex, "OpenLocalDatabase", "")
                        Return reply
                    End Try
                End If
            Else
                IncludesData = True
            End If
        End If

        If IncludesData Then
            'Attempt to Retrieve from Blob Storage
            Dim replyCheckBlob = Await DownloadSyncDatabaseExistsAsync(CustomerNo)
            ' A failed existence check is treated like a missing copy, so it leads to empty tables
            ' being defined locally rather than to an error reply.
            If replyCheckBlob.Success AndAlso replyCheckBlob.ReplyObject > 0 Then
                'Found the blob create it locally
                Dim replyGetBlobReply As ServerReplyContext = Await DownloadSyncDatabaseAsync(CustomerNo, replyCheckBlob.ReplyObject, DownloadProgress)
                If replyGetBlobReply.Success = False Then
                    reply.SetError(replyGetBlobReply.ErrorContext, "")
                    Return reply
                End If
                ' True tells the caller the file came with data; it stays False when tables were
                ' defined empty or an existing version-3 file was kept.
                reply.ReplyObject = True
                ForceResync = False
            Else
                ' CustomerNo is passed as ConnectionID, which DefineLocalDatabase uses only in
                ' error details.
                Dim replyDefineDatabase As ServerReplyContext = DefineLocalDatabase(LocalDatabasePath, CustomerNo)
                If replyDefineDatabase.Success = False Then
                    reply.SetError(replyDefineDatabase.ErrorContext, "")
                    Return reply
                End If
            End If
        End If

        Return reply
    End Function
    ''' <summary>
    ''' Waits until every connection GetConnection opened has been released, checking every 500 ms,
    ''' then closes and discards all of them and clears the SQLite pools. A connection that is never
    ''' released keeps this waiting indefinitely, and OpenLocalDatabase awaits this method.
    ''' </summary>
    Public Shared Async Function CloseConnections() As Task
        While ConnectionCnt <> Connections.Count
            Await Task.Delay(500)
        End While
        Dim SyncLockTaken As Boolean = False
        Dim WaitMS As TimeSpan = TimeSpan.FromMilliseconds(500)
        Do Until SyncLockTaken
            Try
                Monitor.TryEnter(DatabaseConnectionLock, WaitMS, SyncLockTaken)
                If SyncLockTaken Then
                    Do Until Connections.Count = 0
                        Connections.Pop.Close()
                        ' Decrementing per closed connection brings ConnectionCnt back to 0, so
                        ' the next GetConnection starts a fresh count.
                        ConnectionCnt -= 1
                    Loop
                End If
            Finally
                If SyncLockTaken Then Monitor.Exit(DatabaseConnectionLock)
            End Try
        Loop
        ' Clears the provider's own pooled handles as well, so none of them keeps the database
        ' file open.
        SqliteConnection.ClearAllPools()


    End Function
    ''' <summary>
    ''' The backup is read from the TortenixMobile file name on mobile and the TortenixLocal file name otherwise.
    ''' </summary>
    Public Shared Async Function UploadSyncDatabaseAsync(CustomerNo As Integer, ZendevioID As Guid, UploadProgress As Action(Of Integer)) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim SyncUploadModel As SyncUploadModel = Nothing
        Using AzureBlobManagerProxy As New AzureBlobManagerProxy
            Dim jsonReply = Await AzureBlobManagerProxy.ReadTextAsync(DataEnums.AzureStoreAccountEnum.Main, CustomerNo, "Sync", "SyncUpload.json")
            ' A missing or unreadable marker yields a blank model, whose MinValue dates pass the
            ' skip check below.
            SyncUploadModel = If(jsonReply.Success AndAlso jsonReply.ReplyObject IsNot Nothing, JsonSerializer.Deserialize(Of SyncUploadModel)(jsonReply.ReplyObject), New SyncUploadModel)
        End Using

        ' The upload is skipped with a successful reply in two cases. One is a completed upload in
        ' the last 7 days. The other is an upload started by a different ZendevioID in the last
        ' hour that is not yet completed, which is treated as still running.
        If (SyncUploadModel.DateUploadCompleted <> Date.MinValue AndAlso SyncUploadModel.DateUploadCompleted > DateAdd(DateInterval.Day, -7, Date.Now)) OrElse (SyncUploadModel.DateUploadStarted <> Date.MinValue AndAlso SyncUploadModel.ZendevioID <> ZendevioID AndAlso SyncUploadModel.DateUploadStarted > DateAdd(DateInterval.Hour, -1, Date.Now)) Then Return Reply
        'Create Backup of Database
        Dim SyncDBPath As String = If(IsMobile, LocalDatabasePath & "/TortenixMobile_" & CustomerNo & ".sync", LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".sync")
        ' The backup goes to a separate .upload file, so the zip is built from a copy rather than
        ' the live database.
        Dim BlobDBPath As String = LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".upload"

        Try
            ' UploadProgress is invoked directly, so a Nothing callback throws here and is
            ' reported as a backup error.
            UploadProgress.Invoke(2)
            ' Pooling=False makes disposing these connections close their file handles at once,
            ' which the following exclusive open and zip step rely on; BackupDatabase copies the
            ' live file through SQLite's online backup.
            Using cnn As New SqliteConnection("Data Source=" & SyncDBPath & ";Pooling=False")
                cnn.Open()
                Using backupCnn As New SqliteConnection("Data Source=" & BlobDBPath & ";Pooling=False")
                    backupCnn.Open()

                    cnn.BackupDatabase(backupCnn)
                End Using
            End Using
        Catch ex As Exception
            Reply.SetError("Upload Sync Database - Backup API", ex, "", "")
            Return Reply
        End Try
        'Wait on mobiles for the file to be released
        For i As Integer = 1 To 20
            ' Up to 20 exclusive opens 50 ms apart, about one second, to wait for the file to be
            ' released; after the last attempt the code continues anyway, and the zip step reports
            ' any remaining lock.
            Try
                Using fs As FileStream = File.Open(BlobDBPath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                    Exit For
                End Using
            Catch
                Threading.Thread.Sleep(50)
            End Try
        Next

        'Zip the file
        Dim BlobZipFileName As String = LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".zip"
        Try
            UploadProgress.Invoke(4)

            'Delete Previous Blob Database
            If File.Exists(BlobZipFileName) Then File.Delete(BlobZipFileName)


            'Create ZipFile with Backup Database
            Using zip As ZipArchive = ZipFile.Open(BlobZipFileName, ZipArchiveMode.Create)
                ' The entry is always named TortenixLocal_ plus the customer number and .sync,
                ' even on mobile, which is the name DownloadSyncDatabaseAsync looks up.
                zip.CreateEntryFromFile(BlobDBPath, "TortenixLocal_" & CustomerNo & ".sync", CompressionLevel.Optimal)
            End Using

            'Remove the backup database file
            File.Delete(BlobDBPath)

        Catch ex As Exception
            Reply.SetError("Upload Sync Database - Zip File", ex, "", "")
            Return Reply
        End Try

        'Set Sync Upload detail to be start the upload
        SyncUploadModel.DateUploadStarted = Date.Now
        ' The marker is saved before the file is sent, so for the next hour other ZendevioIDs see
        ' an upload in progress; DateUploadCompleted is cleared so the marker reads started but
        ' not finished.
        SyncUploadModel.DateUploadCompleted = Date.MinValue
        SyncUploadModel.ZendevioID = ZendevioID

        Using AzureBlobManagerProxy As New AzureBlobManagerProxy
            'Step #1 - Upload Use Info Setup 
            Reply = Await AzureBlobManagerProxy.SaveTextAsync(DataEnums.AzureStoreAccountEnum.Main, JsonSerializer.Serialize(SyncUploadModel), CustomerNo, "Sync", "SyncUpload.json", "application/json", DataEnums.BlobCreateOptionEnum.OverwriteIfExists)
            If Reply.Success = False Then Return Reply

            'Step #2 - Upload Database to Storage
            Dim progressReporter As New Progress(Of Long)(Sub(BytesProcessed) UploadProgress.Invoke(BytesProcessed / New FileInfo(BlobZipFileName).Length * 100))
            ' Kept in the shared field so the transfer can be cancelled from elsewhere.
            CancellationTokenSource = New Threading.CancellationTokenSource()
            Dim token = CancellationTokenSource.Token
            Reply = Await AzureBlobManagerProxy.SaveFileAsync(DataEnums.AzureStoreAccountEnum.Main, CustomerNo, "Sync", BlobZipFileName, token, progressReporter)
            If Reply.Success = False Then Return Reply

            'Step #3 - Upload Use Info Setup 
            SyncUploadModel.DateUploadCompleted = Date.Now
            Reply = Await AzureBlobManagerProxy.SaveTextAsync(DataEnums.AzureStoreAccountEnum.Main, JsonSerializer.Serialize(SyncUploadModel), CustomerNo, "Sync", "SyncUpload.json", "application/json", DataEnums.BlobCreateOptionEnum.OverwriteIfExists)
            If Reply.Success = False Then Return Reply

            'Clear Up
            Try
                ' The zip is removed only after every upload step succeeded; a delete failure
                ' turns an otherwise successful upload into an error reply.
                File.Delete(BlobZipFileName)
            Catch ex As Exception
                Reply.SetError("Upload Sync Database", ex, "", "")
            End Try
        End Using

        CancellationTokenSource = Nothing
        Return Reply
    End Function
    ''' <summary>
    ''' Asks blob storage about the customer's zipped copy; OpenLocalDatabase reads ReplyObject as
    ''' its size in bytes, treats any value above zero as present and passes it on to
    ''' DownloadSyncDatabaseAsync.
    ''' </summary>
    Public Shared Async Function DownloadSyncDatabaseExistsAsync(CustomerNo As Integer) As Task(Of ServerObjectReplyContext(Of Long))
        Dim reply As New ServerObjectReplyContext(Of Long)
        Using AzureBlobManagerProxy As New AzureBlobManagerProxy
            reply = Await AzureBlobManagerProxy.BlobExistsAsync(DataEnums.AzureStoreAccountEnum.Main, CustomerNo, "Sync", "TortenixLocal_" & CustomerNo & ".zip")
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' Downloads the customer's zipped copy to a local .zip, extracts it over the database file and
    ''' deletes the zip. FileSize is the progress denominator, e.g. 1,000,000 bytes written of
    ''' 4,000,000 reports 25; DownloadProgress may be Nothing.
    ''' </summary>
    Public Shared Async Function DownloadSyncDatabaseAsync(CustomerNo As Integer, FileSize As Long, Optional ByVal DownloadProgress As Action(Of Integer) = Nothing) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim BlobZipFileName As String = LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".zip"
        Using AzureBlobManagerProxy As New AzureBlobManagerProxy
            Dim progressReporter As New Progress(Of Long)(Sub(BytesWritten) DownloadProgress?.Invoke(BytesWritten / FileSize * 100))
            CancellationTokenSource = New Threading.CancellationTokenSource()
            Dim token = CancellationTokenSource.Token
            reply = Await AzureBlobManagerProxy.DownloadFileAsync(DataEnums.AzureStoreAccountEnum.Main, CustomerNo, "Sync", "TortenixLocal_" & CustomerNo & ".zip", BlobZipFileName, token, progressReporter)
            ' A failed download returns before extraction, leaving the existing database file
            ' untouched.
            If reply.Success = False Then Return reply
        End Using

        Try
            Dim ZipDBName As String = LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".zip"
            Using zip As ZipArchive = ZipFile.Open(ZipDBName, ZipArchiveMode.Read)
                ' On mobile only the named entry is written to DatabaseName, the TortenixMobile
                ' file; a missing entry makes GetEntry return Nothing and the resulting exception
                ' is reported below. Elsewhere every entry is extracted into LocalDatabasePath
                ' with overwrite, and the TortenixLocal entry matches DatabaseName there.
                If IsMobile Then
                    zip.GetEntry("TortenixLocal_" & CustomerNo & ".sync").ExtractToFile(DatabaseName, True)
                Else
                    zip.ExtractToDirectory(LocalDatabasePath, True)
                End If
            End Using
            ' Reached only after a successful extraction; when extraction fails the zip stays on
            ' disk.
            File.Delete(ZipDBName)
        Catch ex As Exception
            reply.SetError("Download Sync Database", ex, "", "")
        End Try

        CancellationTokenSource = Nothing
        Return reply
    End Function

End Class
