' Keeps data point records in a local SQLite table and passes data point requests to a remote
' service through the helpers inherited from TortenixBaseProxy. Each local method uses the table
' tblDataPoint, or tblDataPointMaster when UseMasterDatabase is set, so the constructor's choice
' decides which table every local call touches. ValidateLocalTable creates that table, replacing
' an older schema, and the other local methods depend on the table existing. The sync write
' methods either stamp rows as in sync or mark them as locally modified, and deletes either remove
' rows or set RecordDeleted, which every lookup filters out. The remote methods only build query
' strings and hand them to the generic Get and Update helpers.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class DataPointProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at whatever values the base
    ''' class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload without an API
    ''' key, so leaving out the flag gives different behaviour depending on which constructor is
    ''' called.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        MyBase.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so remote calls rely on whatever key the base class already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

#Region "LocalDatabase"

    ''' <summary>
    ''' ReplyObject True means the table already existed at the expected version, and False means it
    ''' was just created or rebuilt. Success False with an ErrorContext means a step failed. For
    ''' example, if the stored version is 0 and TableVersion is 1, an existing table is dropped,
    ''' recreated, and the reply is False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim SRC As New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}

        Dim TableName As String = "tblDataPoint"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using dbLC As New DatabaseConnection
            ' This is the expected schema version. Raising it makes the next validation drop and
            ' recreate the table, and any local rows in it are lost.
            Dim TableVersion As Integer = 1
            Dim sTableVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbLC.Connection)
            If Not sTableVersion.Success Then
                ' A failed version lookup is passed on as a Boolean reply with ReplyObject False.
                Return sTableVersion.AsServerObjectReplyContext(Of Boolean)(False)
            End If
            Dim sTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbLC.Connection)
            If Not sTableExists.Success Then
                Return sTableExists
            End If
            ' The table is rebuilt when it is missing or when the stored version differs. A
            ' missing table triggers a rebuild even if its version happens to match.
            If sTableVersion.ReplyObject <> TableVersion OrElse Not sTableExists.ReplyObject Then
                'Either tables do not exist (first run) or now an old version
                If sTableExists.ReplyObject Then
                    Dim DropSQL As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbLC.Connection)
                    If Not DropSQL.Success Then
                        SRC.Success = False
                        SRC.ErrorContext = DropSQL.ErrorContext
                        Return SRC
                    End If
                End If
                ' The create statements run in list order on the same connection. On the first
                ' failure the method stops and returns, and statements already run stay applied.
                Dim CreateLookups As List(Of String) = DataPointModel.GetCreateSQLite(UseMasterDatabase)
                For Each CMD As String In CreateLookups
                    Dim CreateSQL As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(CMD, dbLC.Connection)
                    If Not CreateSQL.Success Then
                        SRC.Success = False
                        SRC.ErrorContext = CreateSQL.ErrorContext
                        Return SRC
                    End If
                Next
                ' Reports that the table was rebuilt and holds no rows yet.
                SRC.ReplyObject = False
            End If


        End Using

        Return SRC
    End Function

    ''' <summary>
    ''' Maps one row of the lookup SELECT into a model. The GUID columns are stored as text and
    ''' parsed back. A DBNull or malformed value in any of these columns makes the conversion throw;
    ''' DataPointLookupAsync catches that and reports it.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDataPointModel
        Dim M As New LKDataPointModel
        M.DataPoint = Guid.Parse(CStr(sdr("DataPoint")))
        M.DataPointDsc = CStr(sdr("DataPointDsc"))
        M.Campaign = Guid.Parse(CStr(sdr("Campaign")))
        M.Award = CInt(sdr("Award"))
        M.RecordRepeats = CBool(sdr("RecordRepeats"))
        M.Archive = CBool(sdr("Archive"))

        Return M
    End Function
    ''' <summary>
    ''' Returns the SELECT without a WHERE clause. DataPointLookupAsync appends the filter and sort
    ''' order to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim sSQL As String
        Dim TableName As String = "tblDataPoint"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        sSQL = "Select * from " & TableName & ""
        Return sSQL
    End Function

    ''' <summary>
    ''' Wraps the single model in a list so it goes through the same transactional upsert as a
    ''' batch.
    ''' </summary>
    Public Async Function UpdateDataPointToSyncAsync(RecordInSync As Boolean, DataPointModel As DataPointModel) As Task(Of ServerReplyContext)
        Return Await UpdateDataPointListToSyncAsync(RecordInSync, New List(Of DataPointModel) From {DataPointModel})
    End Function

    ''' <summary>
    ''' Upserts each model: a SELECT on the key decides between UPDATE and INSERT. All writes share
    ''' one transaction that is committed only after the loop finishes. Every early Return leaves
    ''' the transaction uncommitted, so disposing it rolls back the rows already written in this
    ''' call.
    ''' </summary>
    Public Async Function UpdateDataPointListToSyncAsync(RecordInSync As Boolean, DataPointModels As List(Of DataPointModel)) As Task(Of ServerReplyContext)
        Dim SRC As New ServerReplyContext
        Dim sLookupTableName As String = "tblDataPoint"
        If UseMasterDatabase Then
            sLookupTableName &= "Master"
        End If
        Using dbLC As New DatabaseConnection
            ' In Microsoft.Data.Sqlite the True argument requests a deferred transaction, which
            ' takes its locks on the first read or write rather than at the start.
            Using trans As SqliteTransaction = dbLC.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for every model. Their
                    ' parameters are cleared at each use so values from the previous model do not
                    ' carry over.
                    Dim SelectCMD As New SqliteCommand("Select [DataPoint] from " & sLookupTableName & " where DataPoint = @DataPoint", dbLC.Connection, trans)
                    SelectCMD.CommandType = Data.CommandType.Text
                    Dim UpdateCMD As New SqliteCommand("Update " & sLookupTableName & " Set [DataPoint] = @DataPoint,[DataPointDsc] = @DataPointDsc,[Campaign] = @Campaign,[Award] = @Award,[RecordRepeats] = @RecordRepeats,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DataPoint]= @DataPoint", dbLC.Connection, trans)
                    UpdateCMD.CommandType = Data.CommandType.Text
                    ' Inserted rows always start with RecordDeleted = 0. The UPDATE does not touch
                    ' RecordDeleted, so upserting a soft-deleted row leaves it hidden from
                    ' lookups.
                    Dim InsertCMD As New SqliteCommand("Insert into " & sLookupTableName & "([DataPoint],[DataPointDsc],[Campaign],[Award],[RecordRepeats],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DataPoint,@DataPointDsc,@Campaign,@Award,@RecordRepeats,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbLC.Connection, trans)
                    InsertCMD.CommandType = Data.CommandType.Text
                    Dim FoundPrimaryKey As Boolean
                    For Each M As DataPointModel In DataPointModels
                        FoundPrimaryKey = False
                        SelectCMD.Parameters.Clear()
                        SelectCMD.Parameters.AddWithValue("@DataPoint", M.DataPoint.ToString)
                        Try
                            ' Reaching any row sets the flag. The reader is disposed before the
                            ' UPDATE or INSERT runs on the same connection.
                            Using sdr As SqliteDataReader = Await SelectCMD.ExecuteReaderAsync
                                Do While sdr.Read
                                    FoundPrimaryKey = True
                                Loop
                            End Using
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SelectCMD)
                            Return SRC
                        End Try
                        If FoundPrimaryKey Then
                            'Do Update
                            UpdateCMD.Parameters.Clear()
                            Try
                                UpdateCMD.Parameters.AddWithValue("@DataPoint", M.DataPoint.ToString)
                                UpdateCMD.Parameters.AddWithValue("@DataPointDsc", M.DataPointDsc)
                                UpdateCMD.Parameters.AddWithValue("@Campaign", M.Campaign.ToString)
                                UpdateCMD.Parameters.AddWithValue("@Award", M.Award)
                                UpdateCMD.Parameters.AddWithValue("@RecordRepeats", M.RecordRepeats)
                                UpdateCMD.Parameters.AddWithValue("@Archive", M.Archive)
                                ' When the record is in sync, ModifiedDateTime is cleared and
                                ' LastSyncDateTime becomes the current local time. Otherwise
                                ' ModifiedDateTime becomes the current time and the model's own
                                ' LastSyncDateTime is kept. Both are written as text in yyyy-MM-dd
                                ' HH:mm:ss.fff form.
                                If RecordInSync Then
                                    UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", M.LastSyncDateTime))
                                End If
                                Await UpdateCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                SRC.Success = False
                                SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                                Return SRC
                            End Try
                        Else
                            'Do Insert
                            Try
                                InsertCMD.Parameters.Clear()
                                InsertCMD.Parameters.AddWithValue("@DataPoint", M.DataPoint.ToString)
                                InsertCMD.Parameters.AddWithValue("@DataPointDsc", M.DataPointDsc)
                                InsertCMD.Parameters.AddWithValue("@Campaign", M.Campaign.ToString)
                                InsertCMD.Parameters.AddWithValue("@Award", M.Award)
                                InsertCMD.Parameters.AddWithValue("@RecordRepeats", M.RecordRepeats)
                                InsertCMD.Parameters.AddWithValue("@Archive", M.Archive)
                                ' Uses the same timestamp rule as the update branch, so a new row
                                ' and an updated row record the sync state identically.
                                If RecordInSync Then
                                    InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", M.LastSyncDateTime))
                                End If
                                Await InsertCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                SRC.Success = False
                                SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCMD)
                                Return SRC
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-row handlers, such as command construction.
                    ' It reports the connection string instead of a command text.
                    SRC.Success = False
                    SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = "Connection String : " & dbLC.Connection.ConnectionString
                    Return SRC
                End Try
                trans.Commit()
            End Using
        End Using
        Return SRC
    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is removed outright. Otherwise it is only flagged with
    ''' RecordDeleted = 1, so lookups skip it while the row stays in the table. A failed command
    ''' sets Success False on the reply.
    ''' </summary>
    Public Async Function DeleteDataPointToSyncAsync(RecordInSync As Boolean, DataPoint As Guid) As Task(Of ServerReplyContext)
        Dim SRC As New ServerReplyContext
        Dim sLookupTableName As String = "tblDataPoint"
        If UseMasterDatabase Then
            sLookupTableName &= "Master"
        End If
        Using dbLC As New DatabaseConnection
            Using trans As SqliteTransaction = dbLC.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using deleteCMD As New SqliteCommand("Delete from " & sLookupTableName & " where [DataPoint] = @DataPoint", dbLC.Connection, trans)
                        deleteCMD.CommandType = Data.CommandType.Text
                        Try
                            ' The key is compared as text, matching the GUID.ToString form that
                            ' the upsert stores.
                            deleteCMD.Parameters.AddWithValue("@DataPoint", DataPoint.ToString)
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                Else
                    Using updateCMD As New SqliteCommand("Update " & sLookupTableName & " Set RecordDeleted = 1 where [DataPoint] = @DataPoint", dbLC.Connection, trans)
                        updateCMD.CommandType = Data.CommandType.Text
                        Try
                            updateCMD.Parameters.AddWithValue("@DataPoint", DataPoint.ToString)
                            Await updateCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCMD)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using
        Return SRC
    End Function

    ''' <summary>
    ''' Works like DeleteDataPointToSyncAsync but acts on many keys in one statement. The GUIDs are
    ''' inlined as a quoted, comma-separated IN list. For example, two keys produce 'k1','k2', where
    ''' k1 and k2 stand for the GUID strings.
    ''' </summary>
    Public Async Function DeleteDataPointListToSyncAsync(RecordInSync As Boolean, syncDataPointGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim SRC As New ServerReplyContext
        Dim sLookupTableName As String = "tblDataPoint"
        If UseMasterDatabase Then
            sLookupTableName &= "Master"
        End If
        Dim sDataPoints As String = ""
        ' The comma is added only before the second and later entries, so the list has no leading
        ' or trailing separator.
        For Each sDataPoint As Guid In syncDataPointGuids
            If sDataPoints <> "" Then
                sDataPoints &= ","
            End If
            sDataPoints &= "'" & sDataPoint.ToString & "'"
        Next
        Using dbLC As New DatabaseConnection
            Using trans As SqliteTransaction = dbLC.Connection.BeginTransaction(True)
                If RecordInSync Then
                    'Delete 
                    Using deleteCMD As New SqliteCommand("Delete from " & sLookupTableName & " where [DataPoint] In (" & sDataPoints & ")", dbLC.Connection, trans)
                        deleteCMD.CommandType = Data.CommandType.Text
                        Try
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                Else
                    'Update
                    Using updateCMD As New SqliteCommand("Update " & sLookupTableName & " Set RecordDeleted = 1 where [DataPoint] In (" & sDataPoints & ")", dbLC.Connection, trans)
                        updateCMD.CommandType = Data.CommandType.Text
                        Try
                            Await updateCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCMD)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using
        Return SRC
    End Function

#End Region

#Region "Lookups"

    ''' <summary>
    ''' Returns the non-deleted rows that match Predicate, ordered by GetLookupListSortOrder or, if
    ''' that is empty, by description. Predicate is raw SQL that is inserted into the WHERE clause,
    ''' and callers qualify columns with the table name.
    ''' </summary>
    Public Async Function DataPointLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDataPointModel))
        Dim SRLS As New ServerLKModelListReplyContext(Of LKDataPointModel)
        Dim ls As New List(Of LKDataPointModel)

        Dim TableName As String = "tblDataPoint"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim sWhere As String = ""

        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".DataPointDsc"
        End If
        ' From here sWhere holds the whole SQL statement, not just the WHERE clause.
        sWhere = LookupSQL()
        If Predicate = "" Then
            sWhere &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The parentheses keep an OR inside Predicate from bypassing the RecordDeleted filter.
            ' For example, "a Or b" becomes "where (a Or b) and tblDataPoint.RecordDeleted = 0"
            ' followed by the sort order.
            sWhere &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using dbLC As New DatabaseConnection
            Using SQLcmd As New SqliteCommand(sWhere, dbLC.Connection)
                Try
                    SQLcmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ' Each row is mapped by ReadLookup, so a conversion error on any row
                            ' aborts the whole list through the Catch below.
                            ls.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    SRLS.ModelList = ls
                    Return SRLS
                Catch ex As Exception
                    SRLS.Success = False
                    SRLS.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    SRLS.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLcmd)
                    Return SRLS
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reuses DataPointLookupAsync with a key predicate. Model is Nothing when no non-deleted row
    ''' matches. The GUID is formatted in the same hyphenated form that the upsert writes, so the
    ''' text comparison can match.
    ''' </summary>
    Public Async Function DataPointLookupItemAsync(DataPoint As Guid) As Task(Of ServerLKModelReplyContext(Of LKDataPointModel))
        Dim SRLS As New ServerLKModelReplyContext(Of LKDataPointModel)

        Dim TableName As String = If(UseMasterDatabase, "tblDataPointMaster", "tblDataPoint")
        Dim SRL As ServerLKModelListReplyContext(Of LKDataPointModel) = Await DataPointLookupAsync(String.Format(TableName & ".DataPoint = '{0}'", DataPoint))
        If SRL.Success Then
            SRLS.Model = SRL.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error onto the single-item reply.
            SRLS.SetError(SRL.ErrorContext, "")
            Return SRLS
        End If
        Return SRLS
    End Function

    ''' <summary>
    ''' Filters only on Campaign and RecordDeleted, so archived data points are included in the
    ''' result.
    ''' </summary>
    Public Async Function DataPointLookupByCampaignAsync(Campaign As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDataPointModel))
        Dim SRL As ServerLKModelListReplyContext(Of LKDataPointModel)
        Dim TableName As String = If(UseMasterDatabase, "tblDataPointMaster", "tblDataPoint")
        SRL = Await DataPointLookupAsync($"{TableName}.Campaign = '{Campaign}'")
        Return SRL
    End Function

#End Region

    ''' <summary>
    ''' Pages the remote list with Offset and Take, which default to the first 10000 items. The
    ''' Boolean is interpolated as True or False in the query string.
    ''' </summary>
    Public Async Function GetDataPointModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DataPointModel))
        Dim sURLParameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of DataPointModel)("DataPoint/GetDataPointModelList", sURLParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends the key and the dependants mask unchanged as query parameters to the DataPoint
    ''' endpoint.
    ''' </summary>
    Public Async Function GetDataPointModelAsync(DataPoint As Guid, DataPointDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of DataPointModel))
        Dim sURLParameters As String = $"DataPoint={DataPoint}&DataPointDependantsMask={DataPointDependantsMask}"
        Return Await GetModelAsync(Of DataPointModel)("DataPoint", sURLParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Builds the same kind of query string as GetDataPointModelAsync, but keyed by campaign, and
    ''' requests a list.
    ''' </summary>
    Public Async Function GetDataPointModelListByCampaignAsync(Campaign As Guid, DataPointDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DataPointModel))
        Dim sURLParameters As String = $"Campaign={Campaign}&DataPointDependantsMask={DataPointDependantsMask}"
        Return Await GetModelListAsync(Of DataPointModel)("DataPoint/GetDataPointModelListByCampaign", sURLParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Accepts the model's changes only after the server reports success. A failed update leaves
    ''' the model's change flags as they were.
    ''' </summary>
    Public Async Function UpdateDataPointModelAsync(DataPointModel As DataPointModel) As Task(Of ServerReplyContext)
        Dim SR As ServerReplyContext = Await UpdateModelAsync(Of DataPointModel)("DataPoint", DataPointModel).ConfigureAwait(False)
        If SR.Success Then
            DataPointModel.AcceptAllChanges()
        End If
        Return SR
    End Function

    ''' <summary>
    ''' Sends only models flagged as added, modified or deleted, then accepts changes on exactly
    ''' those models after a successful reply. An empty input list returns a fresh reply without any
    ''' remote call. A non-empty list with no flagged models still sends an empty list.
    ''' </summary>
    Public Async Function UpdateDataPointModelListAsync(DataPointModels As List(Of DataPointModel)) As Task(Of ServerReplyContext)
        Dim SRC As New ServerReplyContext
        If DataPointModels.Count > 0 Then
            Dim ModifiedModels As List(Of DataPointModel) = DataPointModels.
                Where(Function(m) (m.IsAddedOrModified Or m.IsDeleted)).
                ToList
            Dim SR As ServerReplyContext = Await UpdateModelListAsync(Of DataPointModel)("DataPoint", ModifiedModels).ConfigureAwait(False)
            If SR.Success Then
                For Each M As DataPointModel In ModifiedModels
                    M.AcceptAllChanges()
                Next
            End If
            Return SR
        End If
        Return SRC
    End Function

    ''' <summary>
    ''' Passes all the sync arguments unchanged to the generic sync fetch for the DataPoint entity.
    ''' </summary>
    Public Async Function GetDataPointToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DataPointModel))
        Return Await GetToSyncAsync(Of DataPointModel)("DataPoint", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
