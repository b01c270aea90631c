' Keeps report-period data in a local SQLite table and talks to the remote API service for the
' same records. The proxy targets either tblReportPeriod or tblReportPeriodMaster, depending on
' UseMasterDatabase, and every SQL method picks its table name from that flag. ValidateLocalTable
' brings the local table to the current schema before the sync and lookup methods use it. Sync
' data arrives from the service through GetReportPeriodToSyncAsync and is written locally by the
' upsert and delete methods. The lookup methods read only rows whose RecordDeleted is 0, while the
' model methods pass straight through to the service endpoints in the base proxy.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ReportPeriodProxy
     Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey, UseMasterDatabase and UseUnauthorisedAPIService at whatever values the base
    ''' class gives them.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' With an API key, UseUnauthorisedAPIService defaults to True; the keyless overload below
    ''' defaults it to False, so the chosen overload changes which service path is used when the
    ''' flag is omitted.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    '***********************************************
    ' Database related methods
#Region "Database Related"

    ''' <summary>
    ''' Returns True when the local table already exists at version 1. Returns False after it has
    ''' dropped and recreated the table, so a caller can tell that local data was cleared. On any
    ''' failure it returns Success False with the error context.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim sroReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim strTable As String = "tblReportPeriod"
        ' The Master suffix must match the name used by
        ' ReportPeriodModel.GetCreateSQLite(UseMasterDatabase), or the version check and the
        ' create would refer to different tables.
        If UseMasterDatabase Then strTable &= "Master"

        Using dbCon As New DatabaseConnection
            Const iLatestVersion As Integer = 1
            ' Suppose the stored version is 0 and the table exists: 0 <> 1, so the table is
            ' dropped and recreated. With version 1 but no table, it is created without a drop.
            Dim sroVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strTable, dbCon.Connection)
            ' Converts the failed Integer reply into a Boolean reply carrying its error, with
            ' False as the reply value.
            If Not sroVersion.Success Then Return sroVersion.AsServerObjectReplyContext(Of Boolean)(False)
            Dim sroTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strTable, dbCon.Connection)
            If Not sroTableExists.Success Then Return sroTableExists
            ' Raise iLatestVersion whenever the create SQL changes, so that existing installs
            ' rebuild the table; rebuilding discards every local row.
            If sroVersion.ReplyObject <> iLatestVersion OrElse Not sroTableExists.ReplyObject Then
                '' Drop the table
                If sroTableExists.ReplyObject Then
                    ' Dropping first lets the create statements run against a clean name. Any
                    ' failure stops the rebuild and returns its error context.
                    Dim sroReplyLocal As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & strTable & "", dbCon.Connection)
                    If Not sroReplyLocal.Success Then
                        sroReply.Success = False
                        sroReply.ErrorContext = sroReplyLocal.ErrorContext
                        Return sroReply
                    End If
                End If

                '' Now create the table
                Dim arSQL As List(Of String) = ReportPeriodModel.GetCreateSQLite(UseMasterDatabase)
                ' The create SQL may be several statements, such as the table plus indexes. They
                ' run in order and stop at the first failure, which can leave a partly built
                ' table.
                For Each strSQL As String In arSQL
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(strSQL, dbCon.Connection)
                    If Not createReply.Success Then
                        sroReply.Success = False
                        sroReply.ErrorContext = createReply.ErrorContext
                        Return sroReply
                    End If
                Next
                ' Reports that a rebuild happened; the success path leaves ReplyObject as True.
                sroReply.ReplyObject = False
            End If
        End Using

        Return sroReply
    End Function

    ''' <summary>
    ''' Maps one row of the lookup query to a lookup model. GUID columns are stored as text and
    ''' parsed, so a malformed value throws from Guid.Parse. The other columns are assigned from the
    ''' reader's Object values through VB implicit conversion.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKReportPeriodModel
        Return New LKReportPeriodModel() With {
            .ReportPeriod = Guid.Parse(CStr(sdr.Item("ReportPeriod"))),
            .ReportPeriodDsc = sdr.Item("ReportPeriodDsc"),
            .ServiceType = Guid.Parse(CStr(sdr.Item("ServiceType"))),
            .FromDate = sdr.Item("FromDate"),
            .ToDate = sdr.Item("ToDate"),
            .OpenReporting = sdr.Item("OpenReporting"),
            .OpenPublish = sdr.Item("OpenPublish"),
            .AttendanceFromDate = sdr.Item("AttendanceFromDate"),
            .AttendanceToDate = sdr.Item("AttendanceToDate"),
            .Archive = sdr.Item("Archive")
        }
    End Function

    ''' <summary>
    ''' Returns the bare select over the active table, for example "Select * from
    ''' tblReportPeriodMaster". ReportPeriodLookupAsync appends the where clause and sort order to
    ''' it.
    ''' </summary>
    Function LookupSQL() As String

        Dim tblName As String = "tblReportPeriod"
        If Me.UseMasterDatabase Then tblName &= "Master"

        Return "Select * from " & tblName & ""

    End Function

#End Region

    '***********************************************
    ' UNAUTHORISED Service Interaction methods
#Region "UnauthorisedService"

    '' Interact with the API Service Layer
    Public Async Function RejectReportsAsync(TeacherID As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPeriod_RejectReportsModel))
        ' Interpolated GUIDs use the default hyphenated form, so the query reads
        ' TeacherID=xxxxxxxx-xxxx-...&ReportPeriod=....
        Dim strParam As String = $"TeacherID={TeacherID}&ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPeriod_RejectReportsModel)("ReportPeriod/RejectReports", strParam).ConfigureAwait(False)
    End Function

#End Region

    '***********************************************
    ' API Service related methods
#Region "API Service Related"

    '' Interact with the API Service Layer
    Public Async Function UpdateReportPeriodModelListAsync(ReportPeriodModels As List(Of ReportPeriodModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new reply without calling the service.
        If ReportPeriodModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. A non-empty list with no changes
            ' still calls the service, with an empty list.
            Dim odeModels As List(Of ReportPeriodModel) = ReportPeriodModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim sroReply As ServerReplyContext = Await Me.UpdateModelListAsync(Of ReportPeriodModel)("ReportPeriod", odeModels).ConfigureAwait(False)
            ' Change flags are cleared only after the service accepts the batch, so after a
            ' failure the models keep their pending state and can be sent again.
            If sroReply.Success Then
                For Each m As ReportPeriodModel In odeModels
                    m.AcceptAllChanges()
                Next
            End If
            Return sroReply
        Else
            Return New ServerReplyContext
        End If
    End Function

    '' Interact with the API Service Layer
    Public Async Function GetReportPeriodToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportPeriodModel))
        ' Paging and split-mode handling live in the base GetToSyncAsync; this call only fixes the
        ' "ReportPeriod" endpoint and the model type.
        Return Await Me.GetToSyncAsync(Of ReportPeriodModel)("ReportPeriod", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateReportPeriodToSyncAsync(RecordInSync As Boolean, ReportPeriodModel As ReportPeriodModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so single and batch writes share the same
        ' upsert logic and transaction.
        Return Await UpdateReportPeriodListToSyncAsync(RecordInSync, New List(Of ReportPeriodModel) From {ReportPeriodModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. For each model it runs a
    ''' select by key, then either an update or an insert, and commits only after the whole list
    ''' succeeds. RecordInSync decides whether rows are stamped as synced or as locally modified.
    ''' </summary>
    Public Async Function UpdateReportPeriodListToSyncAsync(RecordInSync As Boolean, ReportPeriodModels As List(Of ReportPeriodModel)) As Task(Of ServerReplyContext)
        Dim sroReply As New ServerReplyContext
        Dim strTable As String = "tblReportPeriod"
        If Me.UseMasterDatabase Then strTable &= "Master"

        ' The True argument to BeginTransaction asks Microsoft.Data.Sqlite for a deferred
        ' transaction, so the write lock is taken at the first write rather than at begin. All
        ' three commands are bound to this transaction.
        Using dbCon As New DatabaseConnection()

            ' open a transaction
            Using dbTran = dbCon.Connection.BeginTransaction(True)

                ' *************************************************************************************************
                ' Create the lookup to check that the record is already in the database.
                Dim sqlSelect As New Microsoft.Data.Sqlite.SqliteCommand("Select [ReportPeriod] from " & strTable & " where ReportPeriod = @ReportPeriod", dbCon.Connection, dbTran)
                sqlSelect.CommandType = CommandType.Text

                ' command for updating a record.
                Dim sqlUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTable & " Set [ReportPeriod] = @ReportPeriod,[ReportPeriodDsc] = @ReportPeriodDsc,[ServiceType] = @ServiceType,[FromDate] = @FromDate,[ToDate] = @ToDate,[OpenReporting] = @OpenReporting,[OpenPublish] = @OpenPublish,[AttendanceFromDate] = @AttendanceFromDate,[AttendanceToDate] = @AttendanceToDate,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportPeriod]= @ReportPeriod", dbCon.Connection, dbTran)
                sqlUpdate.CommandType = CommandType.Text

                ' command for inserting a record.
                Dim sqlInsert As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & strTable & "([ReportPeriod],[ReportPeriodDsc],[ServiceType],[FromDate],[ToDate],[OpenReporting],[OpenPublish],[AttendanceFromDate],[AttendanceToDate],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportPeriod,@ReportPeriodDsc,@ServiceType,@FromDate,@ToDate,@OpenReporting,@OpenPublish,@AttendanceFromDate,@AttendanceToDate,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbCon.Connection, dbTran)
                sqlInsert.CommandType = CommandType.Text

                ' The three commands are built once and reused for every model; parameters are
                ' cleared at each step so the values from the previous model do not carry over.
                Dim blnExists As Boolean
                Try
                    For Each m As ReportPeriodModel In ReportPeriodModels
                        ' Must be reset for every model, because the reader loop below only ever
                        ' sets it to True.
                        blnExists = False

                        ' *************************************************************************************************
                        ' Check for exists
                        sqlSelect.Parameters.Clear()
                        ' The key is written and compared as Guid.ToString() text, the lowercase
                        ' hyphenated form, so stored keys must use the same form for the lookup to
                        ' match.
                        sqlSelect.Parameters.AddWithValue("@ReportPeriod", m.ReportPeriod.ToString())

                        Try
                            ' Any returned row marks the record as existing; the loop also drains
                            ' the reader before the next command runs on the connection.
                            Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await sqlSelect.ExecuteReaderAsync()
                                While sdr.Read()
                                    blnExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            sroReply.Success = False
                            sroReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            sroReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
                            Return sroReply
                        End Try

                        ' The update leaves RecordDeleted untouched, so a row already flagged as
                        ' deleted stays hidden from lookups after an update; only the insert path
                        ' sets RecordDeleted to 0.
                        If blnExists Then
                            ' *************************************************************************************************
                            ' Perform the update
                            sqlUpdate.Parameters.Clear()
                            Try
                                sqlUpdate.Parameters.AddWithValue("@ReportPeriod", m.ReportPeriod.ToString())
                                sqlUpdate.Parameters.AddWithValue("@ReportPeriodDsc", m.ReportPeriodDsc)
                                sqlUpdate.Parameters.AddWithValue("@ServiceType", m.ServiceType.ToString())
                                ' Dates are converted to local time and stored as text in the form
                                ' yyyy-MM-dd HH:mm:ss.fff, 23 characters with millisecond
                                ' precision, so they sort as text in time order.
                                sqlUpdate.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.FromDate.ToLocalTime()))
                                sqlUpdate.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.ToDate.ToLocalTime()))
                                sqlUpdate.Parameters.AddWithValue("@OpenReporting", m.OpenReporting)
                                sqlUpdate.Parameters.AddWithValue("@OpenPublish", m.OpenPublish)
                                sqlUpdate.Parameters.AddWithValue("@AttendanceFromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.AttendanceFromDate.ToLocalTime()))
                                sqlUpdate.Parameters.AddWithValue("@AttendanceToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.AttendanceToDate.ToLocalTime()))
                                sqlUpdate.Parameters.AddWithValue("@Archive", m.Archive)
                                ' An in-sync write clears ModifiedDateTime and stamps
                                ' LastSyncDateTime with the current time. A local edit instead
                                ' stamps ModifiedDateTime and keeps the model's LastSyncDateTime,
                                ' which is formatted without ToLocalTime.
                                If RecordInSync Then
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                Await sqlUpdate.ExecuteNonQueryAsync()
                                ' Skips the insert below once the update has run; without it every
                                ' existing record would also be inserted.
                                Continue For
                            Catch ex As Exception
                                sroReply.Success = False
                                sroReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                sroReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                                Return sroReply
                            End Try
                        End If

                        ' *************************************************************************************************
                        ' perform the insert
                        Try
                            ' Reached only when no row matched, and the new row always starts with
                            ' RecordDeleted 0.
                            sqlInsert.Parameters.Clear()
                            sqlInsert.Parameters.AddWithValue("@ReportPeriod", m.ReportPeriod.ToString())
                            sqlInsert.Parameters.AddWithValue("@ReportPeriodDsc", m.ReportPeriodDsc)
                            sqlInsert.Parameters.AddWithValue("@ServiceType", m.ServiceType.ToString())
                            sqlInsert.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.FromDate.ToLocalTime()))
                            sqlInsert.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.ToDate.ToLocalTime()))
                            sqlInsert.Parameters.AddWithValue("@OpenReporting", m.OpenReporting)
                            sqlInsert.Parameters.AddWithValue("@OpenPublish", m.OpenPublish)
                            sqlInsert.Parameters.AddWithValue("@AttendanceFromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.AttendanceFromDate.ToLocalTime()))
                            sqlInsert.Parameters.AddWithValue("@AttendanceToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.AttendanceToDate.ToLocalTime()))
                            sqlInsert.Parameters.AddWithValue("@Archive", m.Archive)

                            ' Same timestamp rule as the update path, so a row is stamped the same
                            ' way whether it was inserted or updated.
                            If RecordInSync Then
                                sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                            Else
                                sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                            End If

                            Await sqlInsert.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            sroReply.Success = False
                            sroReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            sroReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                            ' Like a select or update failure, an insert failure returns from
                            ' inside the Using blocks, and disposing an uncommitted
                            ' SqliteTransaction rolls the whole batch back.
                            Return sroReply
                        End Try
                    Next m
                Catch ex As Exception
                    ' Failures outside the per-statement handlers are reported with the connection
                    ' string, and the batch is rolled back.
                    sroReply.Success = False
                    ' Catches failures outside the per-command handlers. Here the connection
                    ' string is recorded instead of a command dump.
                    sroReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    sroReply.ErrorContext.AdditionalInformation = "Connection String : " & dbCon.Connection.ConnectionString
                    Return sroReply
                End Try

                ' Commit the changes to the database.
                dbTran.Commit()
            End Using
        End Using
        Return sroReply
    End Function

    ''' <summary>
    ''' Removes one record by key, either by a hard delete or by setting RecordDeleted = 1, in one
    ''' transaction.
    ''' </summary>
    Public Async Function DeleteReportPeriodToSyncAsync(RecordInSync As Boolean, ReportPeriod As Guid) As Task(Of ServerReplyContext)
        Dim sroReply As New ServerReplyContext
        Dim strTable As String = "tblReportPeriod"
        If Me.UseMasterDatabase Then strTable &= "Master"

        Using dbCon As New DatabaseConnection()

            ' open a transaction
            Using dbTran = dbCon.Connection.BeginTransaction(True)

                ' In-sync deletes remove the row outright. Otherwise the row stays, flagged
                ' RecordDeleted = 1, which the lookup queries filter out.
                If RecordInSync Then
                    ' command deleting a record.
                    Using sqlDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strTable & " where [ReportPeriod] = @ReportPeriod", dbCon.Connection, dbTran)
                        sqlDelete.CommandType = CommandType.Text

                        Try
                            sqlDelete.Parameters.AddWithValue("@ReportPeriod", ReportPeriod.ToString())
                            Await sqlDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' The error is stored in the reply and not returned, so execution
                            ' still reaches the Commit below, and the caller must check Success.
                            sroReply.Success = False
                            sroReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            sroReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try

                    End Using
                Else
                    ' command deleting a record.
                    Using sqlDelete As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTable & " Set RecordDeleted = 1 where [ReportPeriod] = @ReportPeriod", dbCon.Connection, dbTran)
                        sqlDelete.CommandType = CommandType.Text

                        Try
                            sqlDelete.Parameters.AddWithValue("@ReportPeriod", ReportPeriod.ToString())
                            Await sqlDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            sroReply.Success = False
                            sroReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            sroReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try

                    End Using
                End If

                '' Commit the changes to the database.
                dbTran.Commit()
            End Using
        End Using
        Return sroReply
    End Function

    'Delete Previously Sync Rows
    Public Async Function DeleteReportPeriodListToSyncAsync(RecordInSync As Boolean, syncReportPeriodGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        ' Works like DeleteReportPeriodToSyncAsync, but for many keys in one statement.
        Dim sroReply As New ServerReplyContext
        Dim strTable As String = "tblReportPeriod"
        If Me.UseMasterDatabase Then strTable &= "Master"

        ' Builds the IN list as quoted, comma-separated GUID text. Two keys give 'g1','g2', using
        ' the same lowercase form as the stored keys.
        Dim strGuidList As String = ""
        For Each guid As Guid In syncReportPeriodGuids
            If strGuidList <> "" Then strGuidList &= ","
            strGuidList &= "'" & guid.ToString() & "'"
        Next

        Using dbCon As New DatabaseConnection()

            ' open a transaction
            Using dbTran = dbCon.Connection.BeginTransaction(True)

                ' In-sync removes the rows; otherwise it flags them RecordDeleted = 1. Errors are
                ' recorded in the reply, and the transaction is still committed.
                If RecordInSync Then
                    ' command deleting a record.
                    Using sqlDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strTable & " where [ReportPeriod] In (" & strGuidList & ")", dbCon.Connection, dbTran)
                        sqlDelete.CommandType = CommandType.Text

                        Try
                            Await sqlDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            sroReply.Success = False
                            sroReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            sroReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try

                    End Using
                Else
                    ' command deleting a record.
                    Using sqlDelete As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTable & " Set RecordDeleted = 1 where [ReportPeriod] In (" & strGuidList & ")", dbCon.Connection, dbTran)
                        sqlDelete.CommandType = CommandType.Text

                        Try
                            Await sqlDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            sroReply.Success = False
                            sroReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            sroReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try

                    End Using
                End If

                '' Commit the changes to the database.
                dbTran.Commit()
            End Using
        End Using
        Return sroReply
    End Function

#End Region

    '***********************************************
    ' Lookup related methods
#Region "Lookups"

    ''' <summary>
    ''' Reads lookup models from the local table, always excluding rows with RecordDeleted = 1, with
    ''' an optional caller predicate and sort order.
    ''' </summary>
    Public Async Function ReportPeriodLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportPeriodModel))
        Dim strSQL As String

        Dim srcReply As New ServerLKModelListReplyContext(Of LKReportPeriodModel)
        Dim modelList As New List(Of LKReportPeriodModel)

        Dim strTable As String = "tblReportPeriod"
        If UseMasterDatabase Then strTable &= "Master"
        strSQL = ""

        ' A sort order supplied by the base class wins; otherwise rows are ordered by description.
        Dim strSortOrder As String = GetLookupListSortOrder()
        If strSortOrder = "" Then
            strSortOrder = "order by " & strTable & ".ReportPeriodDsc"
        End If
        strSQL = LookupSQL()

        ' With no predicate the query becomes "Select * from tblReportPeriod where
        ' tblReportPeriod.RecordDeleted = 0 order by tblReportPeriod.ReportPeriodDsc".
        If Predicate = "" Then
            strSQL = strSQL & " where " & strTable & ".RecordDeleted = 0 " & strSortOrder
        Else
            ' The parentheses keep a predicate such as "a = 1 or b = 2" from escaping the deleted
            ' filter: it becomes "where (a = 1 or b = 2) and ... RecordDeleted = 0".
            strSQL = strSQL & " where (" & Predicate & ") and " & strTable & ".RecordDeleted = 0 " & strSortOrder
        End If

        Using dbCon = New DatabaseConnection
            Using sqlCmd = New Microsoft.Data.Sqlite.SqliteCommand(strSQL, dbCon.Connection)
                Try
                    sqlCmd.CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await sqlCmd.ExecuteReaderAsync()
                        While (sdr.Read())
                            modelList.Add(ReportPeriodProxy.ReadLookup(sdr))
                        End While
                    End Using
                    ' The list is assigned only when the whole read succeeds; on failure the reply
                    ' carries the error and the command text.
                    srcReply.ModelList = modelList
                Catch ex As Exception
                    srcReply.Success = False
                    srcReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    srcReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                End Try
            End Using
        End Using
        Return srcReply
    End Function

    ''' <summary>
    ''' Returns the single matching lookup model through the list lookup, so deleted rows are
    ''' excluded here too.
    ''' </summary>
    Public Async Function ReportPeriodLookupItemAsync(ReportPeriod As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportPeriodModel))
        Dim sroReply As New ServerLKModelReplyContext(Of LKReportPeriodModel)
        Dim tblName As String = If(UseMasterDatabase, "tblReportPeriodMaster", "tblReportPeriod")
        ' The predicate is qualified with the active table name, and the GUID is formatted in the
        ' same lowercase text form as the stored key.
        Dim modelReply As ServerLKModelListReplyContext(Of LKReportPeriodModel) = Await ReportPeriodLookupAsync(String.Format(tblName & ".ReportPeriod = '{0}'", ReportPeriod))
        If modelReply.Success Then
            ' No matching row gives Model = Nothing while the reply still counts as a success.
            sroReply.Model = modelReply.ModelList.FirstOrDefault
        Else
            sroReply.SetError(modelReply.ErrorContext, "")
        End If
        Return sroReply
    End Function

    ''' <summary>
    ''' Returns every non-deleted period for one service type, sorted like the general lookup.
    ''' </summary>
    Public Async Function ReportPeriodLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPeriodModel))
        Dim tblName As String = If(UseMasterDatabase, "tblReportPeriodMaster", "tblReportPeriod")
        Return Await ReportPeriodLookupAsync(String.Format("{0}.ServiceType = '{1}'", tblName, ServiceType))
    End Function

#End Region

    '***********************************************
    ' Stored Proc related methods
#Region "Stored Proc"

    '' Interact with the API Service Layer
    Public Async Function SelectTuitionAppraiseesByLineManagerAsync(LineManagerID As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPeriod_SelectTuitionAppraiseesByLineManagerModel))
        ' Passes the manager and period keys as a query string to the service endpoint; no local
        ' data is read.
        Dim strParam As String = $"LineManagerID={LineManagerID}&ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPeriod_SelectTuitionAppraiseesByLineManagerModel)("ReportPeriod/SelectTuitionAppraiseesByLineManager", strParam).ConfigureAwait(False)
    End Function

#End Region

    '***********************************************
    ' API service interaction methods
#Region "API Service Interaction"

    ' Interact with the API Service Layer
    Public Async Function SelectTuitionAppraiseesAsync(TeacherID As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPeriod_SelectTuitionAppraiseesModel))
        ' Same query-string pattern as the line-manager variant, keyed by teacher instead.
        Dim strParam As String = $"TeacherID={TeacherID}&ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPeriod_SelectTuitionAppraiseesModel)("ReportPeriod/SelectTuitionAppraisees", strParam).ConfigureAwait(False)
    End Function

    '' Interact with the API Service Layer
    Public Async Function GetReportPeriodModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportPeriodModel))
        ' With the defaults the query is IncludeArchive=False&Offset=0&Take=10000, since a Boolean
        ' interpolates as True or False.
        Dim strParam As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of ReportPeriodModel)("ReportPeriod/GetReportPeriodModelList", strParam).ConfigureAwait(False)
    End Function

    '' Interact with the API Service Layer
    Public Async Function GetReportPeriodModelAsync(ReportPeriod As Guid) As Task(Of ServerModelReplyContext(Of ReportPeriodModel))
        ' Fetches a single model from the service by key.
        Dim strParam As String = $"ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelAsync(Of ReportPeriodModel)("ReportPeriod", strParam).ConfigureAwait(False)
    End Function

    '' Interact with the API Service Layer
    Public Async Function GetReportPeriodModelListByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of ReportPeriodModel))
        ' Returns the service's model list filtered by service type, unlike the local
        ' ReportPeriodLookupByServiceTypeAsync.
        Dim strParam As String = $"ServiceType={ServiceType}"
        Return Await Me.GetModelListAsync(Of ReportPeriodModel)("ReportPeriod/GetReportPeriodModelListByServiceType", strParam).ConfigureAwait(False)
    End Function

    '' Interact with the API Service Layer
    Public Async Function UpdateReportPeriodModelAsync(ReportPeriodModel As ReportPeriodModel) As Task(Of ServerReplyContext)
        ' Change flags are cleared only after the service reports success, matching the list
        ' update above.
        Dim sroReply As ServerReplyContext = Await Me.UpdateModelAsync(Of ReportPeriodModel)("ReportPeriod", ReportPeriodModel).ConfigureAwait(False)
        If sroReply.Success Then ReportPeriodModel.AcceptAllChanges()
        Return sroReply
    End Function

#End Region

End Class
