' Keeps a per-customer local SQLite sync database and its copy in blob storage. OpenLocalDatabase
' builds the file path and connection string, then keeps the existing file, downloads the zipped
' server copy, or creates an empty schema; a stored version number decides whether an existing
' file is kept. A lock-guarded stack of open connections is shared by all methods, and
' CloseConnections must drain it before any file is deleted or replaced. The other members read
' and write small bookkeeping tables: sync time, table versions, ZendevioID/PIN pairs. Upload zips
' a copy of the file and records its progress in a JSON status blob.
Imports System.Diagnostics.CodeAnalysis
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Xperios.Models

Public Class LocalDatabase
    ''' <summary>
    ''' Stored as the ID column of the single tblSyncControl row; when an existing file holds a
    ''' different value, OpenLocalDatabase deletes it and rebuilds or downloads it.
    ''' </summary>
    Const LocalDataBaseVersionNo As Integer = 3
    ''' <summary>
    ''' Set to True by DefineLocalDatabase before it creates the schema, so it reports that the
    ''' current file was built empty rather than kept or downloaded.
    ''' </summary>
    Public Shared Property IsNewDatabase As Boolean = False
    Public Shared Property SyncInProgress As Boolean = False
    Public Shared Property ForceResync As Boolean = False
    Public Shared Property ApplicationOwner As Guid?
    Public Shared Property IsMobile As Boolean

#Region "Local Database"

    ''' <summary>
    ''' Folder for the .sync, .upload and .zip files; it must be set before OpenLocalDatabase, which
    ''' creates it if it is missing.
    ''' </summary>
    Public Shared Property LocalDatabasePath As String

    ''' <summary>
    ''' Full path of the current database file, set by OpenLocalDatabase; the mobile download writes
    ''' its extracted file to this path.
    ''' </summary>
    Public Shared Property DatabaseName As String

    ''' <summary>
    ''' Built by OpenLocalDatabase with Cache=Shared; GetConnection opens every new connection with
    ''' it.
    ''' </summary>
    Public Shared Property cnnString As String

    ''' <summary>
    ''' Idle open connections, reused last-in first-out; read and changed only while
    ''' DatabaseConnectionLock is held.
    ''' </summary>
    Public Shared Property Connections As Stack(Of SqliteConnection) = New Stack(Of SqliteConnection)

    ''' <summary>
    ''' Number of connections GetConnection has opened and CloseConnections has not yet closed; when
    ''' it equals Connections.Count, every connection is idle.
    ''' </summary>
    Public Shared Property ConnectionCnt As Integer

    Public Shared Property DatabaseConnectionLock As Object = New Object

    ''' <summary>
    ''' Replaced at the start of each upload or download, so a caller cancelling through it affects
    ''' only the transfer in progress.
    ''' </summary>
    Public Shared Property CancellationTokenSource As CancellationTokenSource

    ''' <summary>
    ''' Builds the schema of an empty database: the sync-control, sync-tables and access-control
    ''' tables, then one control row. Each CREATE that fails returns at once with its statement and
    ''' the file path in the error, leaving any tables already made in place.
    ''' </summary>
    Private Shared Function DefineLocalDatabase(LocaldatabasePath As String, ConnectionID As Integer) As ServerReplyContext
        Dim ReturnStatus As New ServerReplyContext
        Using cnn As New DatabaseConnection
            IsNewDatabase = True
            Try
                Using sqlcmd As New SqliteCommand("CREATE TABLE tblSyncControl(ID Int Not Null Primary key, LastSyncDateTime DateTime Not Null)", cnn.Connection)
                    sqlcmd.CommandType = Data.CommandType.Text
                    sqlcmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                ReturnStatus.Success = False
                ReturnStatus.ErrorContext = New ErrorContext(ex, "CREATE TABLE tblSyncControl", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
                Return ReturnStatus
            End Try
            Try
                Using sqlcmd As New SqliteCommand("CREATE TABLE tblSyncTables(TableName nvarchar(128) Not NULL Primary Key, VersionNo Int)", cnn.Connection)

                    sqlcmd.CommandType = Data.CommandType.Text
                    sqlcmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                ReturnStatus.Success = False
                ReturnStatus.ErrorContext = New ErrorContext(ex, "CREATE TABLE tblSyncTables", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
                Return ReturnStatus
            End Try
            Try
                Using sqlcmd As New SqliteCommand("CREATE TABLE tblAccessControl(ZendevioID Text Not NULL Primary Key, PIN Text Not Null)", cnn.Connection)
                    sqlcmd.CommandType = Data.CommandType.Text
                    sqlcmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                ReturnStatus.Success = False
                ReturnStatus.ErrorContext = New ErrorContext(ex, "CREATE TABLE tblAccessControl", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
                Return ReturnStatus
            End Try
            Try
                Dim sqlCmdStr As New StringBuilder
                ' The single control row stores the schema version as its ID and a fixed early
                ' sync time, the same value GetLastSyncDateTime falls back to, so the first sync
                ' starts from that point.
                sqlCmdStr.AppendLine("Insert into tblSyncControl values(@ID,@LastSyncDateTime)")
                Using sqlcmd As New SqliteCommand(sqlCmdStr.ToString, cnn.Connection)
                    sqlcmd.CommandType = Data.CommandType.Text

                    sqlcmd.Parameters.Add("@ID", Data.DbType.Int32).Value = LocalDataBaseVersionNo
                    sqlcmd.Parameters.Add("@LastSyncDateTime", Data.DbType.DateTime).Value = "2000-01-01"
                    sqlcmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                ReturnStatus.Success = False
                ReturnStatus.ErrorContext = New ErrorContext(ex, "OpenLocalDatabase", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
            End Try
        End Using

        Return ReturnStatus
    End Function

    ''' <summary>
    ''' Looks up the ZendevioID stored for a PIN. If rows match, the last one read wins; if none
    ''' match, ReplyObject stays Guid.Empty and Success is unchanged, so callers must test for the
    ''' empty Guid.
    ''' </summary>
    Public Shared Function GetZendevioID(PIN As Integer) As ServerObjectReplyContext(Of Guid)
        Dim ReturnStatus As New ServerObjectReplyContext(Of Guid) With {.ReplyObject = Nothing}
        Using cnn As New DatabaseConnection
            Using sqlcmd As New SqliteCommand("Select ZendevioID from tblAccessControl where PIN=@PIN", cnn.Connection)
                sqlcmd.Parameters.Add("@PIN", Data.DbType.Int32).Value = PIN
                sqlcmd.CommandType = Data.CommandType.Text
                Try
                    Using dr As SqliteDataReader = sqlcmd.ExecuteReader()
                        While dr.Read
                            ' The column is Text, so the stored string is parsed back into a Guid;
                            ' a malformed value lands in the catch below.
                            ReturnStatus.ReplyObject = Guid.Parse(dr("ZendevioID"))
                        End While
                    End Using
                Catch ex As Exception
                    ReturnStatus.SetError("Can't get Zendevio ID ", ex.Message, ProxyHelper.DocumentSQLiteCommand(sqlcmd))
                End Try
            End Using
        End Using

        Return ReturnStatus
    End Function

    ''' <summary>
    ''' Reverse lookup of GetZendevioID. ResultInformation stays Nothing when the Guid has no row,
    ''' so a missing pairing is not reported as an error.
    ''' </summary>
    Public Shared Function GetPIN(ZendevioID As Guid) As ServerReplyContext
        Dim ReturnStatus As New ServerReplyContext With {.ResultInformation = Nothing}
        Using cnn As New DatabaseConnection
            Using sqlcmd As New SqliteCommand("Select PIN from tblAccessControl where ZendevioID=@ZendevioID", cnn.Connection)
                sqlcmd.Parameters.Add("@ZendevioID", Data.DbType.String).Value = ZendevioID.ToString
                sqlcmd.CommandType = Data.CommandType.Text
                Try
                    Using dr As SqliteDataReader = sqlcmd.ExecuteReader()
                        While dr.Read
                            ReturnStatus.ResultInformation = dr("PIN")
                        End While
                    End Using
                Catch ex As Exception
                    ReturnStatus.SetError("Can't get PIN ", ex.Message, ProxyHelper.DocumentSQLiteCommand(sqlcmd))
                End Try
            End Using
        End Using

        Return ReturnStatus
    End Function

    ''' <summary>
    ''' Replaces the PIN stored for a ZendevioID. The delete first keeps one row per ID, because the
    ''' primary key would reject a second insert. The insert runs even when the delete fails, and
    ''' both failures are recorded on the same reply.
    ''' </summary>
    Public Shared Function SaveZendevioID(ZendevioID As Guid, PIN As Integer)
        Dim ReturnStatus As New ServerReplyContext
        Using cnn As New DatabaseConnection
            Using sqlcmd As New SqliteCommand("delete from tblAccessControl where ZendevioID=@ZendevioID", cnn.Connection)
                Try
                    sqlcmd.CommandType = Data.CommandType.Text
                    sqlcmd.Parameters.Add("@ZendevioID", Data.DbType.String).Value = ZendevioID.ToString
                    sqlcmd.ExecuteNonQuery()
                Catch ex As Exception
                    ReturnStatus.SetError("Can't Removed Previous Zendevio ID ", ex.Message, ProxyHelper.DocumentSQLiteCommand(sqlcmd))
                End Try
            End Using
            Using sqlcmd As New SqliteCommand("Insert Into tblAccessControl(ZendevioID,PIN) Values(@ZendevioID,@PIN)", cnn.Connection)
                Try
                    sqlcmd.CommandType = Data.CommandType.Text
                    sqlcmd.Parameters.Add("@ZendevioID", Data.DbType.String).Value = ZendevioID.ToString
                    sqlcmd.Parameters.Add("@PIN", Data.DbType.Int32).Value = PIN
                    sqlcmd.ExecuteNonQuery()
                Catch ex As Exception
                    ReturnStatus.SetError("Can't Removed Previous Zendevio ID ", ex.Message, ProxyHelper.DocumentSQLiteCommand(sqlcmd))
                End Try
            End Using
        End Using
        Return ReturnStatus
    End Function

#Region "Connection"

    ''' <summary>
    ''' Hands out a pooled connection, or opens a new one when the stack is empty. Tries the lock
    ''' every 500 ms and loops until it holds both the lock and a connection, so it blocks rather
    ''' than fail when the lock is contended.
    ''' </summary>
    Public Shared Function GetConnection() As SqliteConnection
        Dim cnn As SqliteConnection = Nothing
        Dim lockTaken As Boolean = False
        Dim timeout As TimeSpan = TimeSpan.FromMilliseconds(500)

        While Not lockTaken OrElse cnn Is Nothing
            Try
                Monitor.TryEnter(DatabaseConnectionLock, timeout, lockTaken)
                If lockTaken Then
                    If Connections.Count = 0 Then
                        ' DefaultTimeout is in seconds, so commands on this connection may run up
                        ' to four minutes before timing out.
                        cnn = New SqliteConnection(cnnString) With {.DefaultTimeout = 240}
                        cnn.Open()
                        LocalDatabase.ExecuteLocalSQL("PRAGMA synchronous = NORMAL", cnn)
                        LocalDatabase.ExecuteLocalSQL("PRAGMA journal_mode = WAL", cnn)
                        ' Counted only on creation, so CloseConnections can tell when every
                        ' connection handed out has come back.
                        ConnectionCnt = ConnectionCnt + 1
                    Else
                        cnn = Connections.Pop
                    End If
                End If
            Finally
                If lockTaken Then Monitor.Exit(DatabaseConnectionLock)
            End Try
        End While

        Return cnn
    End Function

    ''' <summary>
    ''' Returns a connection to the stack for reuse without closing it. ConnectionCnt is not
    ''' changed, so the connection still counts as one that CloseConnections will later close.
    ''' </summary>
    Public Shared Sub ReleaseConnection(Connection As SqliteConnection)
        Dim lockTaken As Boolean = False
        Dim timeout As TimeSpan = TimeSpan.FromMilliseconds(500)

        While Not lockTaken
            Try
                Monitor.TryEnter(DatabaseConnectionLock, timeout, lockTaken)
                If lockTaken Then
                    Connections.Push(Connection)
                End If
            Finally
                If lockTaken Then Monitor.Exit(DatabaseConnectionLock)
            End Try
        End While
    End Sub

#End Region

#Region "Sync Control"

    ''' <summary>
    ''' Starts from the same fixed fallback time the schema seeds and takes the last control row
    ''' read; if the table is unreadable, the error is marked fatal.
    ''' </summary>
    Public Shared Function GetLastSyncDateTime() As ServerObjectReplyContext(Of DateTime)
        Dim ReturnStatus As New ServerObjectReplyContext(Of DateTime) With {.ReplyObject = New DateTime(2000, 1, 1)}
        Using cnn As New DatabaseConnection
            Using sqlcmd As New SqliteCommand("Select * from tblSyncControl", cnn.Connection)
                sqlcmd.CommandType = Data.CommandType.Text
                Try
                    Using dr As SqliteDataReader = sqlcmd.ExecuteReader()
                        While dr.Read
                            ReturnStatus.ReplyObject = dr("LastSyncDateTime")
                            ' A stored value that converts to Nothing, meaning DateTime.MinValue,
                            ' is replaced by the fallback, so callers never get the minimum date.
                            If ReturnStatus.ReplyObject = Nothing Then ReturnStatus.ReplyObject = New DateTime(2000, 1, 1)
                        End While
                    End Using
                Catch ex As Exception
                    ReturnStatus.Success = False
                    ReturnStatus.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnStatus.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    ReturnStatus.ErrorContext.IsFatal = True
                End Try
            End Using
        End Using

        Return ReturnStatus
    End Function

    ''' <summary>
    ''' Updates every row in tblSyncControl; the schema holds only one.
    ''' </summary>
    Public Shared Function UpdateLastSyncDateTime(LastSyncDateTime As DateTime) As ServerReplyContext
        Dim ReturnStatus As New ServerReplyContext
        Using cnn As New DatabaseConnection
            Using sqlcmd As New SqliteCommand("Update tblSyncControl Set LastSyncDateTime = @LastSyncDateTime", cnn.Connection)
                If sqlcmd Is Nothing Then
                    ReturnStatus.Success = False
                    ReturnStatus.ErrorContext = New ErrorContext("Failed to create SQLIte Command", "UpdateLastSyncDateTime") With {.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)}
                    Return ReturnStatus
                End If
                Try
                    sqlcmd.CommandType = Data.CommandType.Text
                    ' Written as text with millisecond precision, e.g. 14:05:09.250, so values of
                    ' under a second survive being read back by GetLastSyncDateTime.
                    sqlcmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", LastSyncDateTime))

                    sqlcmd.ExecuteNonQuery()

                Catch ex As Exception
                    ReturnStatus.Success = False
                    ReturnStatus.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnStatus.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                End Try
            End Using
        End Using

        Return ReturnStatus
    End Function
#End Region

#Region "Sync table(s)"

    ''' <summary>
    ''' Returns the stored version of a table or view by name, on a connection the caller supplies.
    ''' ReplyObject is -1 when the name has no row, which callers can treat as not yet synced.
    ''' </summary>
    Public Shared Function GetLocalObjectVersionNo(ObjectName As String, cnn As SqliteConnection) As ServerObjectReplyContext(Of Integer)
        Dim returnstatus As New ServerObjectReplyContext(Of Integer) With {.ReplyObject = -1}
        Dim qrystr As String = "SELECT VersionNo from tblSyncTables where TableName=@TableName"
        Using objcmd As New SqliteCommand(qrystr, cnn)

            objcmd.Parameters.Add("@TableName", SqliteType.Text).Value = ObjectName
            Try
                Using dr As SqliteDataReader = objcmd.ExecuteReader()
                    While dr.Read

                        returnstatus.ReplyObject = dr("VersionNo")
                    End While
                End Using
            Catch ex As Exception
                returnstatus.Success = False
                returnstatus.ErrorContext = New ErrorContext(ex, "GetLocalObjectVersionNo")
            End Try
        End Using
        Return returnstatus
    End Function

    Public Shared Function ExecuteLocalSQL(SQLCmd As String, cnn As SqliteConnection) As ServerReplyContext
        If SQLCmd.StartsWith("Drop") Then

        End If
        Dim ReturnStatus As New ServerReplyContext
        Try
            Using localCmd As New SqliteCommand(SQLCmd, cnn)
                localCmd.CommandType = Data.CommandType.Text
                localCmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ReturnStatus.Success = False
            ReturnStatus.ErrorContext = New ErrorContext(ex, "ExecuteLocalSQL")
        End Try
        Return ReturnStatus
    End Function

    ''' <summary>
    ''' Checks sqlite_master for a table of this exact name. A Nothing name becomes an empty string,
    ''' which matches no table, so the reply is False and not an error.
    ''' </summary>
    Public Shared Function TableExists(TableName As String, cnn As SqliteConnection) As ServerObjectReplyContext(Of Boolean)
        Dim ReturnStatus As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = False}
        Using sqlcmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='table' AND NAME=@Name", cnn)
            sqlcmd.Parameters.AddWithValue("@Name", If(TableName, ""))
            Try
                Using dr As SqliteDataReader = sqlcmd.ExecuteReader()
                    While dr.Read
                        ReturnStatus.ReplyObject = True
                    End While
                End Using
            Catch ex As Exception
                ReturnStatus.Success = False
                ReturnStatus.ErrorContext = New ErrorContext(ex, "TableExists", "Table Name = " & TableName)
            End Try
        End Using
        Return ReturnStatus
    End Function

    ''' <summary>
    ''' Same check as TableExists, but against view entries.
    ''' </summary>
    Public Shared Function ViewExists(ViewName As String, cnn As SqliteConnection) As ServerObjectReplyContext(Of Boolean)
        Dim ReturnStatus As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = False}
        Using sqlcmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='view' AND NAME=@Name", cnn)
            sqlcmd.Parameters.AddWithValue("@Name", If(ViewName, ""))
            Try
                Using dr As SqliteDataReader = sqlcmd.ExecuteReader()
                    While dr.Read
                        ReturnStatus.ReplyObject = True
                    End While
                End Using
            Catch ex As Exception
                ReturnStatus.Success = False
                ReturnStatus.ErrorContext = New ErrorContext(ex, "ViewExists", "View Name = " & ViewName)
            End Try
        End Using
        Return ReturnStatus
    End Function

    ''' <summary>
    ''' Lists a table's columns with their types mapped to .NET types, leaving out the bookkeeping
    ''' columns.
    ''' </summary>
    Public Shared Function GetTableColumns(TableName As String) As ServerObjectListReplyContext(Of LocalTableColumn)
        Dim ReturnStatus As New ServerObjectListReplyContext(Of LocalTableColumn)
        Using cnn As New DatabaseConnection
            Dim quotedName As String = """" & Replace(TableName, """", """""") & """"
            Using sqlcmd As New SqliteCommand($"pragma table_info({quotedName})", cnn.Connection)
                sqlcmd.CommandType = Data.CommandType.Text
                Try
                    Using dr As SqliteDataReader = sqlcmd.ExecuteReader()
                        While dr.Read
                            Dim tblCol As New LocalTableColumn With {.cid = dr("cid"), .Name = dr("name"), .NotNull = dr("notnull"), .PK = dr("pk")}
                            ' Matching is case-sensitive and covers only these three names; any
                            ' other declared type, including upper-case TEXT, leaves Type unset.
                            Select Case CStr(dr("type"))
                                Case "text"
                                    tblCol.Type = GetType(String)
                                Case "integer"
                                    tblCol.Type = GetType(Integer)
                                Case "real"
                                    tblCol.Type = GetType(Decimal)
                            End Select
                            ' The deleted flag, modified time and last sync time are bookkeeping
                            ' columns, so they are left out of the list.
                            Select Case tblCol.Name
                                Case "RecordDeleted", "ModifiedDateTime", "LastSyncDateTime"
                                Case Else
                                    ReturnStatus.ObjectList.Add(tblCol)
                            End Select
                        End While
                    End Using
                Catch ex As Exception
                    ReturnStatus.Success = False
                    ReturnStatus.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnStatus.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    ReturnStatus.ErrorContext.IsFatal = True
                End Try
            End Using
        End Using
        Return ReturnStatus
    End Function

#End Region

    ''' <summary>
    ''' Decides how to get a usable database file. With ResetDatabase the file is deleted; without
    ''' it, a missing file or a version mismatch leads to download. Download uses the server zip
    ''' when one with a non-zero size exists, and otherwise builds an empty schema. ReplyObject is
    ''' True only when a server copy was downloaded.
    ''' </summary>
    Public Shared Async Function OpenLocalDatabase(CustomerNo As Integer, ResetDatabase As Boolean, Optional DownloadProgress As Action(Of Integer) = Nothing) As Task(Of ServerObjectReplyContext(Of Boolean))
        Dim Retval As New ServerObjectReplyContext(Of Boolean)
        Dim DownloadSyncDatabase As Boolean = False
        Dim dirInfo As New DirectoryInfo(LocalDatabasePath)
        If dirInfo.Exists = False Then
            dirInfo.Create()
        End If

        If IsMobile Then
            DatabaseName = LocalDatabasePath & "/TortenixMobile_" & CustomerNo & ".sync"
        Else
            DatabaseName = LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".sync"
        End If

        ' Only this string changes per customer; connections opened for a previous customer are
        ' closed by the CloseConnections call below.
        cnnString = String.Format("data source={0};Cache=Shared", DatabaseName)

        Dim dbFileInfo As New FileInfo(DatabaseName)
        ' Every pooled connection must be closed and the pool cleared before the file can be
        ' deleted or replaced.
        Await CloseConnections()


        If ResetDatabase Then
            If dbFileInfo.Exists Then
                Dim trys As Integer = 0
                ' Up to five attempts, 500 ms apart, since another handle may still hold the file
                ' briefly; the fifth failure returns a fatal error.
                While trys < 5
                    Try
                        dbFileInfo.Delete()
                        Exit While
                    Catch ex As Exception
                        trys += 1
                        If trys = 5 Then
                            Retval.SetFatalError("Delete Local Database", ex, "OpenLocalDatabase")
                            Return Retval
                        End If
                    End Try
                    Await Task.Delay(500)
                End While
            End If
            DownloadSyncDatabase = True
        Else
            ' With no local file there is nothing to check, so control skips straight to the
            ' download step.
            If dbFileInfo.Exists = False Then
                DownloadSyncDatabase = True
                GoTo Download
            End If
            ' Stays 0 when no control row exists, so an empty control table counts as a version
            ' mismatch.
            Dim LocalVersionNo As Integer = 0
            Using cnn As New DatabaseConnection
                Using sqlcmd As New SqliteCommand("Select * from tblSyncControl", cnn.Connection)
                    sqlcmd.CommandType = Data.CommandType.Text
                    Try
                        Using dr As SqliteDataReader = sqlcmd.ExecuteReader()
                            While dr.Read
                                LocalVersionNo = dr("ID")
                            End While
                        End Using
                    Catch ex As Exception
                        Retval.SetError("", ex, System.Reflection.MethodBase.GetCurrentMethod.ToString, ProxyHelper.DocumentSQLiteCommand(sqlcmd))
                        Retval.ErrorContext.IsFatal = True
                        Return Retval
                    End Try
                End Using
            End Using
            If LocalVersionNo <> LocalDataBaseVersionNo Then
                DownloadSyncDatabase = True
                ' The version check above borrowed a connection, so the pool is drained again
                ' before the file is deleted.
                Await CloseConnections()
                Try
                    dbFileInfo.Delete()
                Catch ex As Exception
                    Retval.SetFatalError("Delete Local Database", ex, "OpenLocalDatabase")
                    Return Retval
                End Try
            End If
        End If
' Reached with DownloadSyncDatabase False only when the existing file has the current version, and
' then nothing more is done.
Download:
        If DownloadSyncDatabase Then
            Dim DSE As ServerObjectReplyContext(Of Long) = Await DownloadSyncDatabaseExistsAsync(CustomerNo)
            ' A failed check or a size of 0 takes the Else branch, so a missing or empty server
            ' zip gives a freshly defined local schema.
            If DSE.Success AndAlso DSE.ReplyObject > 0 Then
                Dim DSR As ServerReplyContext = Await DownloadSyncDatabaseAsync(CustomerNo, DSE.ReplyObject, DownloadProgress)
                If DSR.Success = False Then
                    Retval.SetError(DSR.ErrorContext)
                    Return Retval
                End If
                Retval.ReplyObject = True
            Else
                ' The schema is created on the database that the connection string points to, so
                ' the new file appears at DatabaseName.
                Dim DLR As ServerReplyContext = DefineLocalDatabase(LocalDatabasePath, CustomerNo)
                If DLR.Success = False Then
                    Retval.SetError(DLR.ErrorContext)
                    Return Retval
                End If
            End If
        End If


        Return Retval
    End Function

    ''' <summary>
    ''' Waits, checking every 500 ms, until every connection handed out is back on the stack, then
    ''' closes and uncounts each one. A connection that is never released keeps this method waiting.
    ''' </summary>
    Public Shared Async Function CloseConnections() As Task
        While ConnectionCnt <> Connections.Count
            Await Task.Delay(500)
        End While
        Dim lockTaken As Boolean = False
        Dim timeout As TimeSpan = TimeSpan.FromMilliseconds(500)

        While Not lockTaken
            Try
                Monitor.TryEnter(DatabaseConnectionLock, timeout, lockTaken)
                If lockTaken Then
                    Do While Connections.Count > 0
                        Connections.Pop.Close()
                        ConnectionCnt -= 1
                    Loop
                End If
            Finally
                If lockTaken Then Monitor.Exit(DatabaseConnectionLock)
            End Try
        End While
        ' Closing returns handles to the provider's pool, so clearing it releases the files before
        ' callers delete them.
        Microsoft.Data.Sqlite.SqliteConnection.ClearAllPools()
    End Function

#End Region

#Region "Synchronization"

    ''' <summary>
    ''' Uploads the zipped local database unless the status blob shows a recent upload. AllowSync is
    ''' called once the zip is built, since the upload uses the zip and not the live file. The
    ''' status is saved as started before the transfer and as completed after it.
    ''' </summary>
    Public Shared Async Function UploadSyncDatabaseAsync(CustomerNo As Integer, ZendevioID As Guid, UploadProgress As Action(Of Integer), AllowSync As Action) As Task(Of ServerReplyContext)
        Dim RetVal As New ServerReplyContext
        Dim ModelVal As SyncUploadModel = Nothing
        Using cbm As New AzureBlobManagerProxy
            Dim SUD As ServerObjectReplyContext(Of String) = Await cbm.ReadTextAsync(DataEnums.AzureStoreAccountEnum.Application, CustomerNo, "Sync", "SyncUpload.json")
            Dim SUM = If(SUD.Success AndAlso SUD.ReplyObject IsNot Nothing, JsonConvert.DeserializeObject(Of SyncUploadModel)(SUD.ReplyObject), New SyncUploadModel)
            ModelVal = SUM
        End Using

        ' AndAlso binds tighter than OrElse. The upload is skipped if one finished within seven
        ' days, or if another ZendevioID started one within the last hour; a start older than an
        ' hour by another ID no longer blocks.
        If ModelVal.DateUploadCompleted <> Nothing AndAlso ModelVal.DateUploadCompleted > DateAdd(DateInterval.Day, -7, Date.Now) OrElse
           ModelVal.DateUploadStarted <> Nothing AndAlso ModelVal.ZendevioID <> ZendevioID AndAlso ModelVal.DateUploadStarted > DateAdd(DateInterval.Hour, -1, Date.Now) Then
            Return RetVal
        End If

        Dim LocalDatabaseName As String = If(IsMobile, LocalDatabasePath & "/TortenixMobile_" & CustomerNo & ".sync", LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".sync")
        ' The zip is made from this copy so writes to the live file during zipping cannot change
        ' the archive.
        Dim TempDatabaseName As String = LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".upload"
        Dim ZipName As String = LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".zip"

        Try
            File.Copy(LocalDatabaseName, TempDatabaseName, True)
        Catch ex As Exception
            RetVal.SetError("Upload Sync Database - Copy File", ex)
            Return RetVal
        End Try

        Try
            If File.Exists(ZipName) Then
                File.Delete(ZipName)
            End If
            Using ZipF As ZipArchive = ZipFile.Open(ZipName, ZipArchiveMode.Create)
                ' The entry is named like the desktop .sync file, so ExtractToDirectory in
                ' DownloadSyncDatabaseAsync recreates TortenixLocal_<CustomerNo>.sync directly in
                ' LocalDatabasePath; a mobile extracts it as TortenixMobile_<CustomerNo>.sync.
                ZipF.CreateEntryFromFile(TempDatabaseName, "TortenixLocal_" & CustomerNo & ".sync", CompressionLevel.Optimal)
            End Using
            File.Delete(TempDatabaseName)
        Catch ex As Exception
            RetVal.SetError("Upload Sync Database - Zip File", ex)
            Return RetVal
        End Try
        AllowSync.Invoke()
        ModelVal.DateUploadStarted = Date.Now
        ModelVal.DateUploadCompleted = Nothing
        ModelVal.ZendevioID = ZendevioID
        Using cbm As New AzureBlobManagerProxy
            RetVal = Await cbm.SaveTextAsync(DataEnums.AzureStoreAccountEnum.Application, JsonConvert.SerializeObject(ModelVal), CustomerNo, "Sync", "SyncUpload.json", "application/json", DataEnums.BlobCreateOptionEnum.CreateAsPrivate)
            If RetVal.Success = False Then Return RetVal
            ' Converts bytes sent to a percentage of the zip's size, e.g. 512 of 2048 bytes
            ' reports 25.
            Dim Prog As New Progress(Of Long)(Sub(BytesProcessed) UploadProgress(BytesProcessed / (New FileInfo(ZipName)).Length * 100))
            CancellationTokenSource = New CancellationTokenSource
            Dim Ct As CancellationToken = CancellationTokenSource.Token
            RetVal = Await cbm.SaveFileAsync(DataEnums.AzureStoreAccountEnum.Application,
                                                       CustomerNo,
                                                       "Sync",
                                                       ZipName,
                                                       Ct,
                                                       Prog)
            If RetVal.Success = False Then Return RetVal
            ' The status is marked complete only after the file transfer succeeds; an earlier
            ' failure leaves it marked as started, which blocks other IDs for an hour.
            ModelVal.DateUploadCompleted = Date.Now
            RetVal = Await cbm.SaveTextAsync(DataEnums.AzureStoreAccountEnum.Application, JsonConvert.SerializeObject(ModelVal), CustomerNo, "Sync", "SyncUpload.json", "application/json", DataEnums.BlobCreateOptionEnum.CreateAsPrivate)
            If RetVal.Success = False Then Return RetVal
            Try
                File.Delete(ZipName)
            Catch ex As Exception
                RetVal.SetError("Upload Sync Database", ex)
            End Try
        End Using
        Return RetVal
    End Function

    ''' <summary>
    ''' ReplyObject is the size of the customer's zip blob as reported by the blob proxy;
    ''' OpenLocalDatabase treats 0 or less as no server copy and uses the value as the download
    ''' size.
    ''' </summary>
    Public Shared Async Function DownloadSyncDatabaseExistsAsync(CustomerNo As Integer) As Task(Of ServerObjectReplyContext(Of Long))
        Dim ReplyStatus As New ServerObjectReplyContext(Of Long)
        Using cbm As New AzureBlobManagerProxy
            ReplyStatus = Await cbm.BlobExistsAsync(DataEnums.AzureStoreAccountEnum.Application, CustomerNo, "Sync", "TortenixLocal_" & CustomerNo & ".zip")
        End Using
        Return ReplyStatus
    End Function

    ''' <summary>
    ''' Downloads the customer's zip, then extracts the database into place and deletes the zip. The
    ''' target file must not exist beforehand, because neither extraction call here overwrites;
    ''' OpenLocalDatabase only calls this after deleting the file or finding none.
    ''' </summary>
    Public Shared Async Function DownloadSyncDatabaseAsync(CustomerNo As Integer, FileSize As Long, Optional DownloadProgress As Action(Of Integer) = Nothing) As Task(Of ServerReplyContext)
        Dim RetVal As New ServerReplyContext
        Using cbm As New AzureBlobManagerProxy
            ' FileSize comes from DownloadSyncDatabaseExistsAsync, e.g. 1024 of 4096 bytes reports
            ' 25; a Nothing callback is simply skipped.
            Dim Prog As New Progress(Of Long)(Sub(BytesProcessed) DownloadProgress?.Invoke(BytesProcessed / FileSize * 100))
            Dim ZipFileName As String = LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".zip"
            CancellationTokenSource = New CancellationTokenSource
            Dim Ct As CancellationToken = CancellationTokenSource.Token
            RetVal = Await cbm.DownloadFileAsync(DataEnums.AzureStoreAccountEnum.Application,
                                                 CustomerNo, "Sync",
                                                 "TortenixLocal_" & CustomerNo & ".zip",
                                                 ZipFileName,
                                                 Ct,
                                                 Prog)

            If RetVal.Success = False Then Return RetVal

        End Using
        Try
            Dim ZipFileName As String = LocalDatabasePath & "/TortenixLocal_" & CustomerNo & ".zip"
            Using Zip As ZipArchive = ZipFile.Open(ZipFileName, ZipArchiveMode.Read)
                ' The archive entry always carries the desktop name, so a mobile extracts that one
                ' entry under its own DatabaseName, while desktop extracts the whole archive into
                ' the folder.
                If IsMobile Then
                    Zip.GetEntry("TortenixLocal_" & CustomerNo & ".sync").ExtractToFile(DatabaseName)
                Else
                    Zip.ExtractToDirectory(LocalDatabasePath)
                End If
            End Using
            ' Runs only after a successful extraction; if extraction fails, the zip stays on disk
            ' and the error is returned.
            File.Delete(ZipFileName)
        Catch ex As Exception
            RetVal.SetError("Download Sync Database", ex)
        End Try

        Return RetVal
    End Function

#End Region

End Class
