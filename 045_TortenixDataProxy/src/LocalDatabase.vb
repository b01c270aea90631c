' Keeps a local SQLite file for each customer on the device as a copy of server data, and pulls
' server rows into it in pages. OpenLocalDatabase must run first. It places the one shared
' connection in LocalDatabaseConnection, which every other shared query, ExecuteLocalSQL and the
' table and view checks use. It also builds the schema through DefineLocalDatabase when the file
' is new or its stored version differs from LocalDataBaseVersionNo. The control tables hold that
' version, the last sync time, per-table version numbers and a PIN lookup. SyncDatabaseAsync finds
' a proxy object and its get and update methods by reflection from a table name, then
' ProcessSyncTakes reads pages of Take rows and hands each page to the update method, running the
' pages after the first one concurrently.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class LocalDatabase
    ''' <summary>
    ''' Written as the ID of the tblSyncControl row when the schema is built. OpenLocalDatabase
    ''' compares the stored ID with this value and rebuilds the file when they differ, so raising it
    ''' makes every device drop its local copy and start again.
    ''' </summary>
    Const LocalDataBaseVersionNo As Integer = 3
    ''' <summary>
    ''' Page size for sync reads. Each ProcessSyncTakes call asks the proxy for at most this many
    ''' rows from its Offset, and the offset 0 call uses it as the step when launching the remaining
    ''' pages.
    ''' </summary>
    Const Take As Integer = 2000

    Property Abort As Boolean
    Dim LastSyncDateTime As DateTime
    Public Shared Property FullSyncRequiredList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Emptied each time OpenLocalDatabase reaches its end, so entries added while one file was
    ''' open do not carry over to the next opened file.
    ''' </summary>
    Public Shared Property ValidatedObjectList As List(Of String) = New List(Of String)

    Public Shared Property IsNewDatabase As Boolean = False
    ''' <summary>
    ''' The connection shared by every Shared query method here. It is Nothing until
    ''' OpenLocalDatabase runs, and CloseLocalDatabase only closes it without clearing the
    ''' reference.
    ''' </summary>
    Public Shared Property LocalDatabaseConnection As SqliteConnection = Nothing
    Public Shared Property SyncInProgress As Boolean = False
    ''' <summary>
    ''' Set true by OpenLocalDatabase whenever the local file is created anew, either because it was
    ''' missing or because its version did not match; nothing in this class sets it back to false.
    ''' </summary>
    Public Shared Property ForceResync As Boolean = False
    ''' <summary>
    ''' When this has a value, syncing of the DataPointEvent table uses the app-specific proxy get
    ''' method and, on the non-shared path, passes this ID to it.
    ''' </summary>
    Public Shared Property ContactID As Guid?

    ''' <summary>
    ''' Starts each instance with Abort false and LastSyncDateTime at the same fixed starting point
    ''' that DefineLocalDatabase seeds and GetLastSyncDateTime falls back to.
    ''' </summary>
    Sub New()
        Abort = False
        LastSyncDateTime = New DateTime(2000, 1, 1)
    End Sub

    ''' <summary>
    ''' Opens or creates the customer's local file and leaves it in LocalDatabaseConnection. A
    ''' missing file, a deleted one or a version mismatch all lead to a fresh schema and to
    ''' ForceResync. Errors from deletion, from the version read or from the schema build come back
    ''' in the reply, but exceptions from opening the connection itself are not caught here.
    ''' </summary>
    Public Shared Function OpenLocalDatabase(CustomerNo As Integer, DeleteLocalDatabase As Boolean, LocaldatabasePath As String) As ServerReplyContext
        Dim sr = New ServerReplyContext
        Dim SetUpLocalDatabase As Boolean = False
        Dim ConnectionString As String = ""
        Dim PhysicalDatabaseName As String = ""
        ' Closing first means the delete below is not blocked by this process's own open
        ' connection to the file.
        CloseLocalDatabase()
        Dim dir As DirectoryInfo = New DirectoryInfo(LocaldatabasePath)
        If dir.Exists = False Then
            dir.Create()
        End If
        ' One file per customer. For example, CustomerNo 42 under path P opens
        ' "P/TortenixLocal_42.sync", so each customer's data stays separate on the device.
        PhysicalDatabaseName = LocaldatabasePath & "/TortenixLocal_" & CustomerNo & ".sync"

        If DeleteLocalDatabase Then
            Dim FI As FileInfo = New FileInfo(PhysicalDatabaseName)
            If FI.Exists Then
                Dim retryCount As Integer = 0
                ' Up to five attempts are made, and each failure waits five seconds before the
                ' next. A successful delete leaves the loop at once with retryCount below 5. If
                ' all five fail, one last attempt follows and its failure is returned as fatal, so
                ' the worst case waits about twenty-five seconds before giving up.
                While retryCount < 5
                    Try
                        FI.Delete()
                    Catch ex1 As Exception
                        retryCount = retryCount + 1
                        Task.Delay(5000).Wait()
                        Continue While
                    End Try
                    Exit While
                End While
                If retryCount = 5 Then
                    Try
                        FI.Delete()

                    Catch ex As Exception
                        sr.SetFatalError("Delete Local Database", ex, "OpenLocalDatabase", "")
                        Return sr
                    End Try
                End If
                ' Reached only after a successful delete, so the schema is rebuilt on the new
                ' empty file.
                SetUpLocalDatabase = True
            End If
        Else
            If Not IsNothing(LocalDatabaseConnection) Then
                If LocalDatabaseConnection.State <> ConnectionState.Closed Then
                    LocalDatabaseConnection.Close()
                End If
            End If
        End If
        ' Checked after any delete, so a file that never existed and one just removed both lead to
        ' building the schema and flagging a full resync.
        Dim fibb As FileInfo = New FileInfo(PhysicalDatabaseName)
        If fibb.Exists = False Then
            SetUpLocalDatabase = True
            ForceResync = True
        End If

        ' Prepares the bundled native SQLite library used by Microsoft.Data.Sqlite before the
        ' connection opens.
        SQLitePCL.Batteries_V2.Init()
        ConnectionString = String.Format("Data Source = {0}", PhysicalDatabaseName)

        LocalDatabaseConnection = New SqliteConnection(ConnectionString)
        LocalDatabaseConnection.Open()
        ExecuteLocalSQL("PRAGMA synchronous = OFF")
        ExecuteLocalSQL("PRAGMA cache_size = 100000")
        ExecuteLocalSQL("PRAGMA journal_mode = WAL")
        If SetUpLocalDatabase Then
            sr = DefineLocalDatabase(LocaldatabasePath, CustomerNo)
            If sr.Success = False Then
                Return sr
            End If
        Else
            'Check the versionNo of the database
            Dim VersionNo As Integer = 0
            ' The version is the ID of the tblSyncControl row. With several rows the last one read
            ' wins. With none, VersionNo stays 0, which differs from the current version and so
            ' triggers a rebuild.
            Using rdr As SqliteCommand = New SqliteCommand("Select * from tblSyncControl", LocalDatabaseConnection)
                rdr.CommandType = CommandType.Text
                Try
                    Using TableReader As SqliteDataReader = rdr.ExecuteReader
                        While TableReader.Read
                            VersionNo = CType(TableReader("ID"), Integer)
                        End While
                    End Using
                Catch rdrEx As Exception
                    ' A read failure, such as a file lacking tblSyncControl, is returned as fatal
                    ' and leaves the connection open.
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(rdrEx, MethodInfo.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(rdr)
                    sr.ErrorContext.IsFatal = True
                    Return sr

                End Try
                ' A mismatch discards the whole file rather than migrating it. The connection is
                ' closed, the file deleted, and a new file opened and defined, with ForceResync
                ' set.
                If VersionNo <> LocalDataBaseVersionNo Then
                    ForceResync = True
                    CloseLocalDatabase()
                    Dim fi As FileInfo = New FileInfo(PhysicalDatabaseName)
                    fi.Delete()
                    LocalDatabaseConnection = New SqliteConnection(ConnectionString)
                    LocalDatabaseConnection.Open()
                    ExecuteLocalSQL("PRAGMA synchronous = 0")
                    ExecuteLocalSQL("PRAGMA cache_size = 100000")
                    sr = DefineLocalDatabase(LocaldatabasePath, CustomerNo)
                    If sr.Success = False Then
                        Return sr

                    End If
                End If
            End Using
        End If
        ' Reached only when the open and any schema build succeeded.
        ValidatedObjectList.Clear()
        Return sr

    End Function

    ''' <summary>
    ''' Reads the business name from a customer's file through a private connection that is opened,
    ''' read and closed, not through the shared one. The shared connection is still closed at the
    ''' start, so OpenLocalDatabase must run again before other queries. Unlike OpenLocalDatabase, a
    ''' missing file is reported as an error and nothing is created.
    ''' </summary>
    Public Shared Function GetBusinessNameFromLocalDatabase(CustomerNo As Integer, LocaldatabasePath As String) As ServerReplyContext
        Dim sr As ServerReplyContext = New ServerReplyContext
        Dim ConnectionString As String = ""
        Dim PhysicalDatabaseName As String = ""
        CloseLocalDatabase()
        Dim dir As DirectoryInfo = New DirectoryInfo(LocaldatabasePath)
        If dir.Exists = False Then
            dir.Create()
        End If
        PhysicalDatabaseName = LocaldatabasePath & "/TortenixLocal_" & CustomerNo & ".sync"
        Dim fibb As FileInfo = New FileInfo(PhysicalDatabaseName)
        If fibb.Exists = False Then
            sr.SetError("Can't open Local Databases ", "Local database file not found", "")
            Return sr
        End If
        SQLitePCL.Batteries_V2.Init()
        ConnectionString = String.Format("Data Source = {0}", PhysicalDatabaseName)
        Dim MyLocalConnection As SqliteConnection = New SqliteConnection(ConnectionString)
        MyLocalConnection.Open()

        Using BusinessNameCmd As SqliteCommand = New SqliteCommand("Select BusinessName from tblConfiguration", MyLocalConnection)
            BusinessNameCmd.CommandType = CommandType.Text
            Try
                Using rdr As SqliteDataReader = BusinessNameCmd.ExecuteReader
                    ' If tblConfiguration holds several rows, the last row's name is returned;
                    ' with no rows, ResultInformation is left as the constructor set it.
                    While rdr.Read
                        sr.ResultInformation = CType(rdr("BusinessName"), String)
                    End While
                End Using
                MyLocalConnection.Close()
            Catch ex As Exception
                sr.SetError("Can't open Local Databases ", ex.Message, ProxyHelper.DocumentSQLiteCommand(BusinessNameCmd))
                MyLocalConnection.Close()
            End Try
        End Using
        Return sr

    End Function

    ''' <summary>
    ''' Builds the schema on a freshly opened empty file in a fixed order: tblSyncControl,
    ''' tblSyncTables, tblAccessControl, then the seed row. It stops at the first CREATE that fails.
    ''' IsNewDatabase is set before any step, so it stays true even if the build fails. ConnectionID
    ''' only goes into the file path recorded with an error, and OpenLocalDatabase passes the
    ''' customer number for it.
    ''' </summary>
    Private Shared Function DefineLocalDatabase(LocaldatabasePath As String, ConnectionID As Integer) As ServerReplyContext
        Dim sr As ServerReplyContext = New ServerReplyContext
        IsNewDatabase = True
        Try
            Using cmd As SqliteCommand = New SqliteCommand("CREATE TABLE tblSyncControl(ID Int Not Null Primary key, LastSyncDateTime DateTime Not Null)", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            sr.Success = False
            sr.ErrorContext = New ErrorContext(ex, "CREATE TABLE tblSyncControl", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
            Return sr
        End Try
        Try
            Using cmd As SqliteCommand = New SqliteCommand("CREATE TABLE tblSyncTables(TableName nvarchar(128) Not NULL Primary Key, VersionNo Int)", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            sr.Success = False
            sr.ErrorContext = New ErrorContext(ex, "CREATE TABLE tblSyncTables", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
            Return sr
        End Try
        Try
            Using cmd As SqliteCommand = New SqliteCommand("CREATE TABLE tblAccessControl(ZendevioID Text Not NULL Primary Key, PIN Text Not Null)", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            sr.Success = False
            sr.ErrorContext = New ErrorContext(ex, "CREATE TABLE tblAccessControl", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
            Return sr
        End Try
        Try
            Dim sb As New StringBuilder
            ' The seed row stores the schema version as ID and a fixed starting sync time, so
            ' GetLastSyncDateTime returns that start until UpdateLastSyncDateTime changes it.
            sb.AppendLine("Insert into tblSyncControl values(@ID,@LastSyncDateTime)")
            Using cmd As SqliteCommand = New SqliteCommand(sb.ToString, LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("@ID", DbType.Int32).Value = LocalDataBaseVersionNo
                cmd.Parameters.Add("@LastSyncDateTime", DbType.DateTime).Value = "2000-01-01"
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            sr.Success = False
            sr.ErrorContext = New ErrorContext(ex, "OpenLocalDatabase", LocaldatabasePath & "\TortenixLocal_" & ConnectionID & ".sync")
        End Try
        Return sr
    End Function

    ''' <summary>
    ''' Finds which ID owns a PIN. With no matching row, the result is Guid.Empty, because assigning
    ''' Nothing to a Guid gives its default. With several matching rows, the last one read wins. A
    ''' stored value that is not a valid Guid makes Guid.Parse throw, and that comes back as an
    ''' error reply.
    ''' </summary>
    Public Shared Function GetZendevioID(PIN As Integer) As ServerObjectReplyContext(Of Guid)
        Dim sr As ServerObjectReplyContext(Of Guid) = New ServerObjectReplyContext(Of Guid)
        sr.ReplyObject = Nothing
        Using cmd As SqliteCommand = New SqliteCommand("Select ZendevioID from tblAccessControl where PIN=@PIN", LocalDatabaseConnection)
            ' PIN is declared Text, so SQLite applies text affinity to the bound integer and
            ' compares its decimal digits; for example, 1234 matches the stored text 1234.
            cmd.Parameters.Add("@PIN", DbType.Int32).Value = PIN
            cmd.CommandType = CommandType.Text
            Try
                Using rdr As SqliteDataReader = cmd.ExecuteReader
                    While rdr.Read
                        sr.ReplyObject = Guid.Parse(CType(rdr("ZendevioID"), String))
                    End While
                End Using
            Catch ex As Exception
                sr.SetError("Can't get Zendevio ID ", ex.Message, ProxyHelper.DocumentSQLiteCommand(cmd))
            End Try
        End Using
        Return sr
    End Function

    ''' <summary>
    ''' Reverse lookup of GetZendevioID; ResultInformation stays Nothing when the ID has no row.
    ''' </summary>
    Public Shared Function GetPIN(ZendevioID As Guid) As ServerReplyContext
        Dim sr As ServerReplyContext = New ServerReplyContext
        sr.ResultInformation = Nothing
        Using cmd As SqliteCommand = New SqliteCommand("Select PIN from tblAccessControl where ZendevioID=@ZendevioID", LocalDatabaseConnection)
            ' Bound as Guid.ToString, the same text form SaveZendevioID writes, so IDs saved by
            ' this class match exactly.
            cmd.Parameters.Add("@ZendevioID", DbType.String).Value = ZendevioID.ToString
            cmd.CommandType = CommandType.Text
            Try
                Using rdr As SqliteDataReader = cmd.ExecuteReader
                    While rdr.Read
                        sr.ResultInformation = CType(rdr("PIN"), String)
                    End While
                End Using
            Catch ex As Exception
                sr.SetError("Can't get PIN ", ex.Message, ProxyHelper.DocumentSQLiteCommand(cmd))
            End Try
        End Using
        Return sr
    End Function
    ''' <summary>
    ''' Deleting before inserting keeps one row per ZendevioID, so saving again replaces the PIN
    ''' instead of breaking the primary key.
    ''' </summary>
    Public Shared Function SaveZendevioID(ZendevioID As Guid, PIN As Integer)
        ' The delete and the insert each run even if the other fails, and each failure is recorded
        ' on the same reply. No transaction wraps them, so a failed insert after a successful
        ' delete leaves the ID with no row.
        Dim sr As ServerReplyContext = New ServerReplyContext
        Using cmd As SqliteCommand = New SqliteCommand("delete from tblAccessControl where ZendevioID=@ZendevioID", LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("@ZendevioID", DbType.String).Value = ZendevioID.ToString
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                sr.SetError("Can't Removed Previous Zendevio ID ", ex.Message, ProxyHelper.DocumentSQLiteCommand(cmd))
            End Try
        End Using
        Using cmd As SqliteCommand = New SqliteCommand("Insert Into tblAccessControl(ZendevioID,PIN) Values(@ZendevioID,@PIN)", LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("@ZendevioID", DbType.String).Value = ZendevioID.ToString
                ' The integer PIN goes into a Text column, where SQLite's type affinity stores it
                ' as text, matching the text comparison in GetZendevioID.
                cmd.Parameters.Add("@PIN", DbType.Int32).Value = PIN
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                sr.SetError("Can't Removed Previous Zendevio ID ", ex.Message, ProxyHelper.DocumentSQLiteCommand(cmd))
            End Try
        End Using

        Return sr

    End Function

    ''' <summary>
    ''' Closes the shared connection if one is open, and does nothing before any open or after an
    ''' earlier close. The object itself is kept, and OpenLocalDatabase replaces it with a new one.
    ''' </summary>
    Public Shared Sub CloseLocalDatabase()
        If Not IsNothing(LocalDatabaseConnection) Then
            If LocalDatabaseConnection.State <> ConnectionState.Closed Then
                LocalDatabaseConnection.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the stored last sync time, or the fixed starting value when tblSyncControl has no
    ''' row. The column value is read back and converted by CType; with several rows the last one
    ''' read wins. A read failure is marked fatal.
    ''' </summary>
    Public Shared Function GetLastSyncDateTime() As ServerObjectReplyContext(Of DateTime)
        Dim sr As ServerObjectReplyContext(Of DateTime) = New ServerObjectReplyContext(Of DateTime)
        sr.ReplyObject = New DateTime(2000, 1, 1)
        Using cmd As SqliteCommand = New SqliteCommand("Select * from tblSyncControl", LocalDatabaseConnection)
            cmd.CommandType = CommandType.Text
            Try
                Using rdr As SqliteDataReader = cmd.ExecuteReader
                    While rdr.Read
                        sr.ReplyObject = CType(rdr("LastSyncDateTime"), DateTime)
                    End While
                End Using
            Catch rdrEx As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(rdrEx, MethodInfo.GetCurrentMethod.ToString)
                sr.ErrorContext.IsFatal = True
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return sr
    End Function

    Public Shared Function UpdateLastSyncDateTime(LastSyncDateTime As DateTime) As ServerReplyContext
        Dim sr As ServerReplyContext = New ServerReplyContext
        ' There is no WHERE clause, so every row of tblSyncControl is updated, which is the single
        ' seed row DefineLocalDatabase inserts.
        Using cmd As SqliteCommand = New SqliteCommand("Update tblSyncControl Set LastSyncDateTime = @LastSyncDateTime", LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' Written as text with whole seconds only; for example, 14:05:09.750 is stored as
                ' 14:05:09. Fractions of a second and the DateTime Kind are lost on the way back
                ' through GetLastSyncDateTime.
                cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss}", LastSyncDateTime))
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return sr
    End Function

    ''' <summary>
    ''' Returns the version stored in tblSyncTables for one name, or -1 when there is no row. A read
    ''' error also leaves -1 unless a row had already been read.
    ''' </summary>
    Public Shared Function GetLocalObjectVersionNo(ObjectName As String) As ServerObjectReplyContext(Of Integer)
        Dim sr As ServerObjectReplyContext(Of Integer) = New ServerObjectReplyContext(Of Integer) With {.ReplyObject = -1}
        Dim SQLCmd As String = "SELECT VersionNo from tblSyncTables where TableName=@TableName"
        Using cmd As SqliteCommand = New SqliteCommand(SQLCmd, LocalDatabaseConnection)
            cmd.Parameters.Add("@TableName", SqliteType.Text).Value = ObjectName
            Try
                Using rdr As SqliteDataReader = cmd.ExecuteReader
                    While rdr.Read
                        sr.ReplyObject = CType(rdr("VersionNo"), Integer)
                    End While
                End Using
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = New ErrorContext(ex, "GetLocalObjectVersionNo", "")
            End Try
        End Using
        Return sr
    End Function

    ''' <summary>
    ''' Executes a DDL SQL Command against the Local Database
    ''' </summary>
    ''' <param name="SQLCmd"></param>
    ''' <returns></returns>
    Public Shared Function ExecuteLocalSQL(SQLCmd As String) As ServerReplyContext
        Dim sr = New ServerReplyContext
        Try
            Using cmd As SqliteCommand = New SqliteCommand(SQLCmd, LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            sr.Success = False
            sr.ErrorContext = New ErrorContext(ex, "ExecuteLocalSQL", "")
        End Try
        Return sr
    End Function

    ''' <summary>
    ''' Executes a SQL Command against the Local Database with its values bound as parameters
    ''' </summary>
    Public Shared Function ExecuteLocalSQL(SQLCmd As String, ParamArray Parameters() As SqliteParameter) As ServerReplyContext
        ' Same as the one-argument form, but binds each given parameter to the command first, so
        ' values are sent separately from the SQL text; with no parameters the text runs as is.
        Dim sr = New ServerReplyContext
        Try
            Using cmd As SqliteCommand = New SqliteCommand(SQLCmd, LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                For Each Parameter In Parameters
                    cmd.Parameters.Add(Parameter)
                Next
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            sr.Success = False
            sr.ErrorContext = New ErrorContext(ex, "ExecuteLocalSQL", "")
        End Try
        Return sr
    End Function

    ''' <summary>
    ''' True when sqlite_master lists a table with exactly this name. The equality compare is case
    ''' sensitive, so Orders and orders count as different. A Nothing name is bound as an empty
    ''' string.
    ''' </summary>
    Public Shared Function TableExists(TableName As String) As ServerObjectReplyContext(Of Boolean)
        Dim sr As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = False}
        Using cmd As SqliteCommand = New SqliteCommand("SELECT name FROM sqlite_master WHERE type='table' AND NAME=@Name", LocalDatabaseConnection)
            cmd.Parameters.AddWithValue("@Name", If(TableName, ""))
            Try
                Using rdr As SqliteDataReader = cmd.ExecuteReader
                    While rdr.Read
                        sr.ReplyObject = True
                    End While
                End Using
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = New ErrorContext(ex, "TableExists", "Table Name = " & TableName)
            End Try
        End Using
        Return sr
    End Function
    ''' <summary>
    ''' Same lookup as TableExists, but restricted to views.
    ''' </summary>
    Public Shared Function ViewExists(ViewName As String) As ServerObjectReplyContext(Of Boolean)
        Dim sr As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = False}
        Using cmd As SqliteCommand = New SqliteCommand("SELECT name FROM sqlite_master WHERE type='view' AND NAME=@Name", LocalDatabaseConnection)
            cmd.Parameters.AddWithValue("@Name", If(ViewName, ""))
            Try
                Using rdr As SqliteDataReader = cmd.ExecuteReader
                    While rdr.Read
                        sr.ReplyObject = True
                    End While
                End Using
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = New ErrorContext(ex, "ViewExists", "View Name = " & ViewName)
            End Try
        End Using
        Return sr
    End Function

    ''' <summary>
    ''' Has no body, so calling it changes nothing.
    ''' </summary>
    Public Sub ValidateLocalMailQueue()
    End Sub

    Private Shared isLocalMailQueueValidated As Boolean = False

    ''' <summary>
    ''' Returns a new reply without writing anything to the database.
    ''' </summary>
    Public Function InsertToLocalMailQueue(MailID As Guid, MailMessage As System.Net.Mail.MailMessage) As ServerReplyContext
        Dim sr = New ServerReplyContext

        Return sr
    End Function
    ''' <summary>
    ''' Like InsertToLocalMailQueue, it returns a new reply and stores nothing.
    ''' </summary>
    Public Function InsertToLocalSMSQueue(UserID As Guid, ContactActivityId As Guid, DateStamp As Date, ContactID As Guid, ContactActivityType As Integer, Message As String, SMSNo As String, Recipient As Guid, DeliveryStatus As String) As ServerReplyContext
        Dim sr = New ServerReplyContext

        Return sr
    End Function

    ''' <summary>
    ''' Pulls one table from the server into the local file. The proxy instance and its get and
    ''' update methods are found by table name through ProxyHelper, and a missing one ends the call
    ''' with an error reply before any read. ProcessSyncTakes then does the paged work from offset
    ''' 0, and any exception it throws becomes an error reply.
    ''' </summary>
    Public Async Function SyncDatabaseAsync(TableName As String, TableLastSyncDate As DateTime, SharedTable As Boolean, UseMasterDatabase As Boolean, CustomerID As Guid, UserID As Guid, DisplayMessageAction As Action(Of String)) As Task(Of ServerReplyContext)

        Dim ServerObjectListClass As Type = GetType(ServerLKModelListReplyContext(Of ))
        Dim ServerObjectListType As Type = ServerObjectListClass.MakeGenericType(GetType(IBaseModel))
        Dim ServerObjectList As Object = Activator.CreateInstance(ServerObjectListType)
        Dim msr As New ServerReplyContext

        Dim SyncClass = ProxyHelper.GetProxyInstance(TableName)
        If SyncClass Is Nothing Then
            msr.SetError("Syncing Local table " & TableName, "Proxy Class not found - You may need to regen the proxy code", "")
            Return msr
        End If

        Dim GetMethodToSync As MethodInfo = Nothing
        ' This choice must agree with the argument list ProcessSyncTakes builds, which adds
        ' ContactID for DataPointEvent only when the table is not shared.
        If ContactID IsNot Nothing AndAlso TableName = "DataPointEvent" Then
            GetMethodToSync = ProxyHelper.GetProxyGetAPPToSyncMethod(TableName)
        Else
            GetMethodToSync = ProxyHelper.GetProxyGetToSyncMethod(TableName)
        End If

        If GetMethodToSync Is Nothing Then
            msr.SetError("Syncing local table " & TableName, "GetMethod Not Found - You may need to regen the proxy code", "")
            Return msr
        End If
        Dim UpdateMethodToSync As MethodInfo = ProxyHelper.GetProxyUpdateListToSyncMethod(TableName)
        If UpdateMethodToSync Is Nothing Then
            msr.SetError("Syncing local table " & TableName, "UpdateMethod Not Found - You may need to regen the proxy code", "")
            Return msr

        End If
        Try
            msr = Await ProcessSyncTakes(TableName, TableLastSyncDate, SharedTable, UseMasterDatabase, 0, 0, SyncClass, GetMethodToSync, UpdateMethodToSync, CustomerID, UserID, DisplayMessageAction)

        Catch ex As Exception
            msr.SetError("SyncDatabase", ex, "PerformSync - Sync Items on " & TableName, "")

        End Try
        Return msr


    End Function

    ''' <summary>
    ''' Reads one page of rows at Offset and writes it locally through UpdateMethod. Proxy methods
    ''' are called through MethodInfo.Invoke and their replies are used by late binding on Object.
    ''' The argument arrays below must therefore match each proxy method's parameters in order: sync
    ''' date, offset, page size, an optional customer or contact ID, then the master flag.
    ''' </summary>
    Private Async Function ProcessSyncTakes(TableName As String, TableLastSyncDate As DateTime, SharedTable As Boolean, UseMasterDatabase As Boolean, Offset As Integer, TotalRecords As Integer, SyncClass As Object, GetMethod As MethodInfo, UpdateMethod As MethodInfo, CustomerID As Guid, UserID As Guid, DisplayMessageAction As Action(Of String)) As Task(Of Object)
        Dim sr = New ServerReplyContext
        Dim ServerObjectListClass = GetType(ServerLKModelListReplyContext(Of ))
        Dim ServerObjectListType = ServerObjectListClass.MakeGenericType(GetType(IBaseModel))
        Dim SyncObjectList = Activator.CreateInstance(ServerObjectListType)

        If SharedTable Then
            If UseMasterDatabase Then
                ' For shared tables, the customer ID is passed only when reading from the master
                ' database; otherwise Nothing fills that slot so the argument count stays the
                ' same.
                SyncObjectList = Await GetMethod.Invoke(SyncClass, {TableLastSyncDate, Offset, Take, CustomerID, UseMasterDatabase})
            Else
                SyncObjectList = Await GetMethod.Invoke(SyncClass, {TableLastSyncDate, Offset, Take, Nothing, UseMasterDatabase})
            End If
        Else
            If ContactID IsNot Nothing AndAlso TableName = "DataPointEvent" Then
                SyncObjectList = Await GetMethod.Invoke(SyncClass, {TableLastSyncDate, Offset, Take, ContactID, UseMasterDatabase})
            Else
                SyncObjectList = Await GetMethod.Invoke(SyncClass, {TableLastSyncDate, Offset, Take, UseMasterDatabase})
            End If
        End If

        ' A failed read is written to the error log with the table and offset added, then
        ' returned. At offset 0 this happens before any other page has started.
        If SyncObjectList.Success = False Then
            Dim aer = New ErrorLogProxy
            CType(SyncObjectList, ServerReplyContext).ErrorContext.AdditionalInformation = "Read Sync of " & TableName & " Offset " & Offset
            Dim xr = Await aer.WriteErrorLogAsync(SyncObjectList.ErrorContext, UserID, False)

            Debug.WriteLine(SyncObjectList.ErrorContext.Message)
            sr.SetError(CType(SyncObjectList.ErrorContext, IErrorContext), "")
            Return sr
        End If
        ' Only the offset 0 call learns the total from TotalLKRecords and fans out. The calls it
        ' launches receive that total as an argument and skip this block.
        If Offset = 0 Then
            TotalRecords = SyncObjectList.TotalLKRecords
            If TotalRecords > Take Then

                Dim LaunchTasks As New List(Of Task(Of Object))
                Dim TaskReply As Task(Of Object)


                ' For example, TotalRecords 5000 starts batches at offsets 2000 and 4000.
                For i = Take To TotalRecords - 1 Step Take
                    ' Each call starts running before the loop moves on and is awaited only below,
                    ' so the reads and updates of all remaining pages overlap.
                    TaskReply = ProcessSyncTakes(TableName, TableLastSyncDate, SharedTable, UseMasterDatabase, i, TotalRecords, SyncClass, GetMethod, UpdateMethod, CustomerID, UserID, DisplayMessageAction)
                    LaunchTasks.Add(TaskReply)
                Next
                ' This waits until every other batch has finished, including its local update,
                ' before the first batch is written. The first failed batch reply is kept.
                For Each BatchReply As ServerReplyContext In Await Task.WhenAll(LaunchTasks)
                    If BatchReply.Success = False Then
                        ' Even after a batch failure, the first page is still written below. A
                        ' failure of that update replaces this reply; otherwise this batch failure
                        ' is what gets returned.
                        sr = BatchReply
                        Exit For
                    End If
                Next
            End If

        End If
        If DisplayMessageAction IsNot Nothing Then
            Dim MessageText As String = ""
            Dim SectionPC As Integer = 0
            ' Offset 0 leaves SectionPC at 0, and a zero total is skipped so no division by zero
            ' occurs.
            If Offset > 0 AndAlso TotalRecords > 0 Then
                SectionPC = CInt((Offset / TotalRecords) * 100)
            End If
            Dim finishPC As Integer = 0
            ' Worked example with a total of 5000. Offset 0 shows "up to 40%", offset 2000 shows
            ' "40% to 80%", and offset 4000 shows "80% to 100%", because 4000 + 2000 is more than
            ' 5000.
            If Offset + Take > TotalRecords Then
                finishPC = 100
            Else
                finishPC = CInt(((Offset + Take) / TotalRecords) * 100)
            End If
            ' Another example, with a total of 3000. Offset 0 gives 2000/3000, which CInt rounds
            ' to 67, so the message is "up to 67%". Offset 2000 gives SectionPC 67, and because
            ' 4000 exceeds 3000 the message is "67% to 100%". Case 100 is hit only when
            ' Offset/TotalRecords rounds to 100.
            Select Case SectionPC
                Case 0
                    MessageText = " up to " & String.Format("{0}%", finishPC)
                Case 100
                    MessageText = " 100%"
                Case Else
                    MessageText = " " & String.Format("{0}% to {1}%", SectionPC, finishPC)

            End Select
            DisplayMessageAction("Synchronising " & TableName & MessageText)
        End If
        ' Each page, with the first page written after all the others, is passed to the update
        ' method with True, its ModelList and the master flag. A failed update is logged with the
        ' table and offset and becomes the reply.
        Dim UpdateObjectList = Await UpdateMethod.Invoke(SyncClass, {True, SyncObjectList.ModelList, UseMasterDatabase})
        If UpdateObjectList.Success = False Then
            Dim aer = New ErrorLogProxy
            CType(UpdateObjectList, ServerReplyContext).ErrorContext.AdditionalInformation = "Update Sync of " & TableName & " Offset " & Offset
            Dim xr = Await aer.WriteErrorLogAsync(UpdateObjectList.ErrorContext, UserID, False)
            Debug.WriteLine(UpdateObjectList.ErrorContext.Message)
            sr.SetError(CType(UpdateObjectList.ErrorContext, IErrorContext), "")
            Return sr
        End If
        Return sr
    End Function

    ''' <summary>
    ''' Removes one record from the local copy through the table's proxy delete method, which is
    ''' found by name in the same way as the sync methods.
    ''' </summary>
    Public Async Function SyncDatabaseDeleteAsync(TableName As String, RecordID As Guid, UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        Dim sr = New ServerReplyContext
        Dim SyncClass = ProxyHelper.GetProxyInstance(TableName)
        If SyncClass Is Nothing Then
            sr.SetError("Syncing Local table " & TableName, "Proxy Class not found - You may need to regen the proxy code", "")
            Return sr
        End If


        Dim DeleteMethod As MethodInfo = ProxyHelper.GetProxyDeleteToSyncMethod(TableName)
        If DeleteMethod Is Nothing Then
            sr.SetError("Syncing local table " & TableName, "DeleteMethod Not Found - You may need to regen the proxy code", "")
            Return sr
        End If
        Try
            sr = Await DeleteMethod.Invoke(SyncClass, {True, RecordID, UseMasterDatabase})
            If sr.Success = False Then

                ' A failure whose message contains "no such table" (a case-sensitive check) is
                ' returned exactly as the proxy gave it. Any other failure is passed through
                ' SetError again with its own error context.
                If sr.ErrorContext.Message.Contains("no such table") Then

                Else
                    sr.SetError(sr.ErrorContext, "")

                End If
            End If
        Catch ex As Exception
            sr.SetError("SyncDatabase", ex, "PerformSync - Delete Items on " & TableName, "")
        End Try
        Return sr
    End Function


End Class
