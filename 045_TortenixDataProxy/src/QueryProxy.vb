' Keeps a local SQLite copy of query records in step with a remote service, and forwards list,
' fetch and update calls to that service through the base proxy. Every local operation first calls
' ValidateLocalTable, which creates or rebuilds tblQuery, or tblQueryMaster when the master flag
' is set, and caches the table name so the check runs once per name. Sync writes upsert or delete
' rows and stamp them as either matching the server or changed locally. Lookup reads build SQL
' from LookupSQL, keep only rows whose RecordDeleted is 0, and turn each row into a LKQueryModel
' through ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Public Class QueryProxy
    Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Stores the key in the APIKey member inherited from TortenixBaseProxy; the other constructor
    ''' leaves it unset.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#Region "Sync Table & View Initialization"
#Region "Local table initialization for syncing."
    ''' <summary>
    ''' Returns ReplyObject True when the table was already valid, and False when this call had to
    ''' create or rebuild it; a failed step returns Success False with the failing call's
    ''' ErrorContext. For example, with UseMasterDatabase True, a stored version of 0 and an
    ''' existing table, it drops tblQueryMaster, creates it again, sets VersionNo to 1 and returns
    ''' False.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim objReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Schema version this code builds; a stored version that differs makes the table be
        ' dropped and rebuilt, which discards any local rows.
        Dim intCurVersionNo As Integer = 1
        Dim strLTable As String = "tblQuery"
        If UseMasterDatabase Then
            strLTable &= "Master"
        End If

        ' ValidatedObjectList holds names already checked, so later calls for the same table name
        ' skip every database round trip and return True.
        If Not LocalDatabase.ValidatedObjectList.Contains(strLTable) Then
            Dim objVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strLTable)
            If Not objVersionNo.Success Then
                objReply = objVersionNo.asServerObjectReplyContext(False)
                Return objReply
            End If
            Dim objExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strLTable)
            ' Both replies are ServerObjectReplyContext(Of Boolean), so the failed existence check
            ' is handed back unchanged.
            If Not objExists.Success Then Return objExists
            If objVersionNo.ReplyObject <> intCurVersionNo OrElse Not objExists.ReplyObject Then
                If objExists.ReplyObject Then
                    ' Drop only when the table exists, so that a missing table reaches CREATE
                    ' without a failing DROP first.
                    Dim objCmdReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & (strLTable & ""))
                    If Not objCmdReply.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = objCmdReply.ErrorContext
                        Return objReply
                    End If
                End If
                Dim sBuild As New Text.StringBuilder
                sBuild.AppendLine("CREATE TABLE " & strLTable & "(")
                sBuild.AppendLine("  [QueryID] [text]  Not NULL Primary Key, ")
                sBuild.AppendLine("  [QueryDsc] [nvarchar]  Not NULL, ")
                sBuild.AppendLine("  [QueryFullDsc] [nvarchar]  Not NULL, ")
                sBuild.AppendLine("  [Locked] [bit]  Not NULL, ")
                sBuild.AppendLine("  [QuerySQL] [nvarchar]  Not NULL, ")
                sBuild.AppendLine("  [Archive] [bit]  Not NULL, ")
                sBuild.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sBuild.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sBuild.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim objCreateReply = LocalDatabase.ExecuteLocalSQL(sBuild.ToString)
                If Not objCreateReply.Success Then
                    objReply.Success = False
                    objReply.ErrorContext = objCreateReply.ErrorContext
                    Return objReply
                End If
                ' A version of -1 is treated as having no row in tblSyncTables yet, so a row is
                ' inserted; any other value updates the existing row to version 1.
                If objVersionNo.ReplyObject = -1 Then
                    objCreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & strLTable & "',1)")
                    If Not objCreateReply.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = objCreateReply.ErrorContext
                        Return objReply
                    End If
                Else
                    objCreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & strLTable & "'")
                    If Not objCreateReply.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = objCreateReply.ErrorContext
                        Return objReply
                    End If
                End If
                ' Tells callers such as GetQueryToSyncAsync that the table is new or empty.
                objReply.ReplyObject = False
            End If
            ' Reached only when every step above succeeded, so a failed build is retried on the
            ' next call.
            LocalDatabase.ValidatedObjectList.Add("" & strLTable)
        End If
        Return objReply
    End Function
#End Region
#Region "db Lookup Reader"

    ''' <summary>
    ''' Maps the current reader row to a LKQueryModel. QueryID is stored as text, so it is parsed
    ''' back into a Guid. The other columns are assigned through implicit conversion. RecordDeleted,
    ''' ModifiedDateTime and LastSyncDateTime are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKQueryModel
        Dim objP As New LKQueryModel With {.QueryID = Guid.Parse(sdr("QueryID")), .QueryDsc = sdr("QueryDsc"), .QueryFullDsc = sdr("QueryFullDsc"), .Locked = sdr("Locked"), .QuerySQL = sdr("QuerySQL"), .Archive = sdr("Archive")}
        Return objP
    End Function
#End Region
#Region "Lookup Query"
    ''' <summary>
    ''' Returns an unfiltered select over the chosen table; the lookup methods append their own
    ''' where and order by clauses to it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim strTable As String = "tblQuery"
        If UseMasterDatabase Then
            strTable &= "Master"
        End If
        Return "Select * from " & (strTable & "")
    End Function
#End Region
#End Region
#Region "Service Command Methods"
    ''' <summary>
    ''' Return a list of QueryModel's on the Server, should be @ security level 40.
    ''' </summary>
    ''' <param name="IncludeArchive"></param>
    ''' <param name="Offset"></param>
    ''' <param name="Take"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Async Function GetQueryListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of QueryModel))
        ' Booleans format as True or False, giving arguments such as
        ' IncludeArchive=True&Offset=0&Take=50 for the service call.
        Dim ArgsList As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of QueryModel)("Query/GetQueryListAsync", ArgsList, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Will retrieve a Master Tortenix Query record from the server based on the ID field.
    ''' </summary>
    ''' <param name="QueryID">Guid id of the Query property.</param>
    ''' <param name="UseMaster">Boolean flag.</param>
    ''' <returns>return instance of Tortenix.Models.QueryModel.</returns>
    Public Async Function GetQueryAsync(QueryID As Guid, QueryDependantsMask As Int32, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of QueryModel))
        ' The dependants mask is passed through as a number; this method does not interpret it.
        Dim ArgsList As String = String.Format("QueryID={0}&QueryDependantsMask={1}", QueryID, QueryDependantsMask)
        Return Await GetAsync(Of QueryModel)("Query", ArgsList, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Will retrieve the SQL code of a Tortenix Query record from the server based on the ID field.
    ''' </summary>
    ''' <param name="QueryID">Guid id of the Query property.</param>
    ''' <param name="UseMaster">Boolean flag.</param>
    ''' <returns>reply holding the SQL text of the query.</returns>
    Public Async Function GetQueryQuerySQLAsync(QueryID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ArgsList As String
        ArgsList = "QueryID=" & QueryID.ToString()
        Return Await GetObjectAsync(Of String)("Query/GetQueryQuerySQLAsync", ArgsList, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Upload the model to server to be updated or inserted into the System Tortenix.Models.QueryModel database table.
    ''' </summary>
    ''' <param name="QueryModel"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Async Function UpdateQueryAsync(QueryModel As QueryModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' Only a successful upload calls AcceptAllChanges, so a failed upload leaves the model's
        ' pending changes in place for a retry.
        Dim TempCmd As ServerReplyContext = Await UpdateAsync("Query", QueryModel, UseMaster).ConfigureAwait(False)
        If TempCmd.Success Then
            QueryModel.AcceptAllChanges()
        End If
        Return TempCmd
    End Function
#End Region
#Region "Sync Methods"
    ''' <summary>
    ''' Get locally stored DataModel objects of type Tortenix.Models.Query.
    ''' </summary>
    ''' <param name="LastSyncDateTime"></param>
    ''' <param name="Offset"></param>
    ''' <param name="Take"></param>
    ''' <param name="UseMasterDatabase"></param>
    ''' <returns></returns>
    Public Async Function GetQueryToSyncAsync(LastSyncDateTime As Date, Offset As Integer,
                                                              Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncQueryModel))
        ' The table must exist before the base sync call reads it. Its ReplyObject, True for an
        ' existing table and False for one just built, is passed on to GetToSyncAsync.
        Dim objR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If objR.Success Then Return Await GetToSyncAsync(Of syncQueryModel)("Query", objR.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        ' On a validation failure the error context is copied into an empty list reply.
        Dim objErrReply As New ServerLKModelListReplyContext(Of syncQueryModel)
        objErrReply.SetError(objR.ErrorContext, "")
        Return objErrReply
    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so that the single and list paths share the same
    ''' upsert logic and error handling.
    ''' </summary>
    Public Async Function UpdateQueryToSyncAsync(RecordInSync As Boolean, syncQueryModel As syncQueryModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim syncModelList As New List(Of syncQueryModel)
        syncModelList.Add(syncQueryModel)
        Return Await UpdateQueryListToSyncAsync(RecordInSync, syncModelList, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table in list order. It stops at the first item that fails
    ''' and returns that error. Items written before the failure stay written.
    ''' </summary>
    Public Async Function UpdateQueryListToSyncAsync(RecordInSync As Boolean, syncQueryModels As List(Of syncQueryModel),
                                                     Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim objRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not objRC.Success Then Return objRC.ToServerReplyContext()
        Dim [cstr] As String = "tblQuery"
        If UseMasterDatabase Then
            [cstr] &= "Master"
        End If
        ' The select, update and insert commands are built once and reused for every item, with
        ' their parameters cleared and re-added each pass.
        Dim sdrPoh As SqliteCommand = New SqliteCommand("Select [QueryID] from " & [cstr] & " where QueryID = @QueryID", LocalDatabase.LocalDatabaseConnection)
        sdrPoh.CommandType = CommandType.Text
        ' The update does not touch RecordDeleted, so a row already flagged as deleted stays
        ' hidden from lookups after it is updated.
        Dim updCmd As SqliteCommand = New SqliteCommand("Update " & [cstr] & " Set [QueryID] = @QueryID,[QueryDsc] = @QueryDsc,[QueryFullDsc] = @QueryFullDsc,[Locked] = @Locked,[QuerySQL] = @QuerySQL,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [QueryID]= @QueryID", LocalDatabase.LocalDatabaseConnection)
        updCmd.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted 0.
        Dim insCmd As SqliteCommand = New SqliteCommand("Insert into " & [cstr] & "([QueryID],[QueryDsc],[QueryFullDsc],[Locked],[QuerySQL],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@QueryID,@QueryDsc,@QueryFullDsc,@Locked,@QuerySQL,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insCmd.CommandType = CommandType.Text
        Dim rtnCmd As New ServerReplyContext
        Try
            For Each Item As syncQueryModel In syncQueryModels
                ' Despite its name, this flag becomes True when a row with the same QueryID
                ' already exists, and that sends the item to the update branch.
                Dim NoRecord As Boolean = False
                ' On a database flagged as new the existence check is skipped and every item goes
                ' to the insert branch.
                If Not LocalDatabase.IsNewDatabase Then
                    sdrPoh.Parameters.Clear()
                    sdrPoh.Parameters.AddWithValue("@QueryID", Item.QueryID.ToString)
                    Try
                        Using rdr As SqliteDataReader = Await sdrPoh.ExecuteReaderAsync
                            ' Any returned row marks the item as existing; the primary key allows
                            ' at most one.
                            While rdr.Read
                                NoRecord = True
                            End While
                        End Using
                    Catch ex As Exception
                        rtnCmd.Success = False
                        rtnCmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        rtnCmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrPoh)
                        Return rtnCmd
                    End Try
                End If
                If NoRecord Then
                    updCmd.Parameters.Clear()
                    Try
                        updCmd.Parameters.AddWithValue("@QueryID", Item.QueryID.ToString)
                        updCmd.Parameters.AddWithValue("@QueryDsc", Item.QueryDsc)
                        updCmd.Parameters.AddWithValue("@QueryFullDsc", Item.QueryFullDsc)
                        updCmd.Parameters.AddWithValue("@Locked", Item.Locked)
                        updCmd.Parameters.AddWithValue("@QuerySQL", Item.QuerySQL)
                        updCmd.Parameters.AddWithValue("@Archive", Item.Archive)
                        ' With RecordInSync True the row is stamped as matching the server:
                        ' ModifiedDateTime is cleared and LastSyncDateTime set to now. Otherwise
                        ' ModifiedDateTime is set to now as a local change, and the item's own
                        ' LastSyncDateTime is kept. Times are written as yyyy-MM-dd HH:mm text, so
                        ' seconds are dropped.
                        If RecordInSync Then
                            updCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            updCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            updCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Item.LastSyncDateTime))
                        End If
                        Await updCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rtnCmd.Success = False
                        rtnCmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        rtnCmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCmd)
                        Return rtnCmd
                    End Try
                Else
                    insCmd.Parameters.Clear()
                    Try
                        insCmd.Parameters.AddWithValue("@QueryID", Item.QueryID.ToString)
                        insCmd.Parameters.AddWithValue("@QueryDsc", Item.QueryDsc)
                        insCmd.Parameters.AddWithValue("@QueryFullDsc", Item.QueryFullDsc)
                        insCmd.Parameters.AddWithValue("@Locked", Item.Locked)
                        insCmd.Parameters.AddWithValue("@QuerySQL", Item.QuerySQL)
                        insCmd.Parameters.AddWithValue("@Archive", Item.Archive)
                        ' Same stamping rule as the update branch, so an inserted row ends up in
                        ' the same sync state as an updated one.
                        If RecordInSync Then
                            insCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            insCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            insCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Item.LastSyncDateTime))
                        End If
                        Await insCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rtnCmd.Success = False
                        rtnCmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        rtnCmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insCmd)
                        Return rtnCmd
                    End Try
                End If
            Next
        Catch ex As Exception
            rtnCmd.Success = False
            rtnCmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            rtnCmd.ErrorContext.AdditionalInformation = "Data Source : " & LocalDatabase.LocalDatabaseConnection.DataSource
        Finally
            sdrPoh.Dispose()
            updCmd.Dispose()
            insCmd.Dispose()
        End Try
        Return rtnCmd
    End Function
    ''' <summary>
    ''' With RecordInSync True the row is removed outright. Otherwise it is only flagged
    ''' RecordDeleted 1, so it stays in the table but drops out of lookups. An ID with no row
    ''' changes nothing and still returns the default reply.
    ''' </summary>
    Public Async Function DeleteQueryToSyncAsync(RecordInSync As Boolean, QueryID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim objRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not objRC.Success Then Return objRC.ToServerReplyContext
        Dim [cstr] As String = "tblQuery"
        If UseMasterDatabase Then
            [cstr] &= "Master"
        End If
        Dim rtnCmd As New ServerReplyContext
        If RecordInSync Then
            Using delCmd As New SqliteCommand("Delete from " & [cstr] & " where [QueryID] = @QueryID", LocalDatabase.LocalDatabaseConnection)
                delCmd.CommandType = CommandType.Text
                Try
                    delCmd.Parameters.AddWithValue("@QueryID", QueryID.ToString)
                    Await delCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtnCmd.Success = False
                    rtnCmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    rtnCmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                End Try
            End Using
        Else
            Using updCmd As New SqliteCommand("Update " & [cstr] & " Set RecordDeleted = 1 where [QueryID] = @QueryID", LocalDatabase.LocalDatabaseConnection)
                updCmd.CommandType = CommandType.Text
                Try
                    updCmd.Parameters.AddWithValue("@QueryID", QueryID.ToString)
                    Await updCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtnCmd.Success = False
                    rtnCmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    rtnCmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCmd)
                End Try
            End Using
        End If
        Return rtnCmd
    End Function
    ''' <summary>
    ''' List form of DeleteQueryToSyncAsync that acts on all the IDs in one statement rather than
    ''' one command per ID.
    ''' </summary>
    Public Async Function DeleteQueryListToSyncAsync(RecordInSync As Boolean, syncQueryIDGuids As List(Of Guid),
                                                     Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim objRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not objRC.Success Then Return objRC.ToServerReplyContext()
        Dim [cstr] As String = "tblQuery"
        If UseMasterDatabase Then
            [cstr] &= "Master"
        End If
        Dim strIn As String = ""
        ' Builds a comma-separated list of quoted GUID strings, so two IDs give 'id1','id2' to
        ' match the text QueryID column.
        For Each ItmID As Guid In syncQueryIDGuids
            If strIn <> "" Then strIn &= ","
            strIn &= "'" & ItmID.ToString & "'"
        Next
        Dim rtnCmd As New ServerReplyContext
        ' Same rule as the single delete: hard delete when the records are in sync with the
        ' server, soft delete flag otherwise.
        If RecordInSync Then
            Dim delCmd As New SqliteCommand("Delete from " & [cstr] & " where [QueryID] In (" & strIn & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                delCmd.CommandType = CommandType.Text
                Await delCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                rtnCmd.Success = False
                rtnCmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                rtnCmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
            Finally
                delCmd.Dispose()
            End Try
        Else
            Dim updCmd As New SqliteCommand("Update " & [cstr] & " Set RecordDeleted = 1 where [QueryID] In (" & strIn & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                updCmd.CommandType = CommandType.Text
                Await updCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                rtnCmd.Success = False
                rtnCmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                rtnCmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCmd)
            Finally
                updCmd.Dispose()
            End Try
        End If
        Return rtnCmd
    End Function
#End Region
#Region "DB Lookup methods"
    ''' <summary>
    ''' Returns the non-deleted local rows as LKQueryModel items, optionally narrowed by a SQL
    ''' predicate, in the base class's lookup sort order or by QueryDsc when none is set.
    ''' </summary>
    Public Async Function QueryLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKQueryModel))
        Dim lstReply As New ServerLKModelListReplyContext(Of LKQueryModel)
        Dim objR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim strTable As String = "tblQuery"
        If UseMasterDatabase Then
            strTable &= "Master"
        End If
        If objR.Success Then
            Dim CMDText As String = ""
            ' An empty sort string from GetLookupListSortOrder falls back to ordering by
            ' description.
            Dim strSort As String = GetLookupListSortOrder()
            If strSort = "" Then
                strSort = "order by " & strTable & ".QueryDsc"
            End If
            CMDText = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                CMDText &= " where " & strTable & ".RecordDeleted = 0 " & strSort
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
                ' deleted-row filter. With Predicate "Locked = 1 or Archive = 1" the text becomes
                ' Select * from tblQuery where (Locked = 1 or Archive = 1) and
                ' tblQuery.RecordDeleted = 0 order by tblQuery.QueryDsc.
                CMDText &= " where (" & Predicate & ") and " & strTable & ".RecordDeleted = 0 " & strSort
            End If
            Using sdrPels2 As New SqliteCommand(CMDText, LocalDatabase.LocalDatabaseConnection)
                Try
                    sdrPels2.CommandType = CommandType.Text
                    Using rdr As SqliteDataReader = Await sdrPels2.ExecuteReaderAsync
                        While rdr.Read
                            lstReply.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    ' A successful read returns here, so the failure lines below the If are
                    ' reached only when table validation failed.
                    Return lstReply
                Catch ex As Exception
                    lstReply.Success = False
                    lstReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    lstReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrPels2)
                    Return lstReply
                End Try
            End Using
        End If
        ' Validation failed, so the reply carries the validation error and an empty model list.
        lstReply.Success = False
        lstReply.ErrorContext = objR.ErrorContext
        Return lstReply
    End Function

    ''' <summary>
    ''' Fetches one non-deleted row by ID. When no row matches, or the row is flagged as deleted,
    ''' the reply comes back with Model never assigned rather than with an error.
    ''' </summary>
    Public Async Function QueryLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKQueryModel))
        Dim objR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not objR.Success Then Return New ServerLKModelReplyContext(Of LKQueryModel) With {.Success = False, .ErrorContext = objR.ErrorContext}
        Dim strTable As String = "tblQuery"
        If UseMasterDatabase Then
            strTable &= "Master"
        End If
        Dim rtnObj As New ServerLKModelReplyContext(Of LKQueryModel)
        ' The GUID is inserted as a quoted string to match the text QueryID column.
        Using sdrPelsCv As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where QueryID = '{0}' and " & strTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                sdrPelsCv.CommandType = CommandType.Text
                Using sdrPhs As SqliteDataReader = Await sdrPelsCv.ExecuteReaderAsync
                    ' The loop keeps the last row read; since QueryID is the primary key, at most
                    ' one row can match.
                    While sdrPhs.Read
                        rtnObj.Model = ReadLookup(sdrPhs)
                    End While
                End Using
                Return rtnObj
            Catch ex As Exception
                rtnObj.Success = False
                rtnObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                rtnObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrPelsCv)
                Return rtnObj
            End Try
        End Using
    End Function
#End Region
End Class
