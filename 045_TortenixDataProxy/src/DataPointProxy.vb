' Keeps a local SQLite table of data points in step with a remote service and answers lookups from
' that table. The table is tblDataPoint, or tblDataPointMaster when the master flag is set. Every
' local method first calls ValidateLocalTable, which builds or rebuilds the table at most once per
' LocalDatabase and records its schema version in tblSyncTables. The server methods only build
' query strings and pass them to the inherited GetListAsync, GetAsync, UpdateAsync and
' GetToSyncAsync helpers. Sync writes upsert rows and stamp their times according to RecordInSync,
' deletes either remove rows or set RecordDeleted, and every lookup skips deleted rows and maps
' them through ReadLookup.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Each method works on one of two tables chosen by its optional master flag, so data for the
''' normal and the master database never mix.
''' </summary>
Public Class DataPointProxy : Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves APIKey as the base class has it, for callers that set it later or do not need it.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Stores the key on the inherited APIKey property before any server call is made.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Repository"
    ''' <summary>
    ''' Returns True in ReplyObject when the table was already valid and False when this call has
    ''' just created or rebuilt it, which means the local copy is empty. On any database failure,
    ''' Success is False and the error context is copied from the failing call.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
#Region "Database Version"
        ' The table name is rebuilt here and in every other method, so a change to the base name
        ' must be made in all of them.
        Dim LocalTableName As String = "tblDataPoint"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        ' The validated list caches the result per table name, so only the first call for
        ' tblDataPoint or tblDataPointMaster pays for the version and existence checks; later
        ' calls return True at once.
        If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) = False Then
            ' Schema version of the CREATE TABLE below. If the stored number differs, the table is
            ' dropped and rebuilt, so raising this number is how a column change reaches existing
            ' installs.
            Dim Version As Integer = 2
            Dim LocalVersionNoRC = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
            ' Stops before any DDL if the stored version cannot be read, so an unknown state never
            ' triggers a drop.
            If LocalVersionNoRC.Success = False Then Return LocalVersionNoRC.asServerObjectReplyContext(False)
            Dim TableExistsContext = LocalDatabase.TableExists(LocalTableName)
            If TableExistsContext.Success = False Then Return TableExistsContext
            ' Rebuilds when the versions differ or the table is missing. For example, stored
            ' version 1 with the table present leads to a drop, a create, the Campaign index and
            ' an update of tblSyncTables to 2. Dropping discards every local row, and only a later
            ' sync brings them back.
            If LocalVersionNoRC.ReplyObject <> Version OrElse TableExistsContext.ReplyObject = False Then
                'Drop Table and Recreate
                If TableExistsContext.ReplyObject = True Then
                    ' Dropping is needed before CREATE TABLE, which would otherwise fail on the
                    ' existing name.
                    Dim ReplyContext1 = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
                    If ReplyContext1.Success = False Then ReplyContext.Success = False : ReplyContext.ErrorContext = ReplyContext1.ErrorContext : Return ReplyContext
                End If
                ' Ids are kept as GUID text and read back with Guid.Parse. SQLite accepts type
                ' names such as nvarchar and bit through type affinity. RecordDeleted drives the
                ' soft delete that every lookup filters on.
                Dim sb As New StringBuilder
                sb.AppendLine("CREATE TABLE " & LocalTableName & "(")
                sb.AppendLine("  [DataPoint] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [DataPointDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Campaign] [text]  Not NULL, ")
                sb.AppendLine("  [Award] [int]  Not NULL, ")
                sb.AppendLine("  [RecordRepeats] [bit]  Not NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim ReplyContext2 = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If ReplyContext2.Success = False Then ReplyContext.Success = False : ReplyContext.ErrorContext = ReplyContext2.ErrorContext : Return ReplyContext

                'Add Indexes
                sb = New StringBuilder
                ' Index on Campaign, the column filtered by DataPointLookupByCampaignAsync.
                sb.AppendLine("CREATE INDEX " & LocalTableName & "_Campaign On " & LocalTableName & " (Campaign)")
                ReplyContext2 = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If ReplyContext2.Success = False Then ReplyContext.Success = False : ReplyContext.ErrorContext = ReplyContext2.ErrorContext : Return ReplyContext
                ' A version of -1 is handled as "no row in tblSyncTables yet", so a row is
                ' inserted; any other value means a row exists and is updated. Either way the next
                ' check finds the stored version equal to Version and does not rebuild.
                If LocalVersionNoRC.ReplyObject = -1 Then
                    ReplyContext2 = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "'," & Version & ")")
                    If ReplyContext2.Success = False Then ReplyContext.Success = False : ReplyContext.ErrorContext = ReplyContext2.ErrorContext : Return ReplyContext
                Else
                    ReplyContext2 = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & LocalTableName & "'")
                    If ReplyContext2.Success = False Then ReplyContext.Success = False : ReplyContext.ErrorContext = ReplyContext2.ErrorContext : Return ReplyContext
                End If
                ' Signals to callers such as GetDataPointToSyncAsync that the table was just built
                ' and holds no data.
                ReplyContext.ReplyObject = False
            End If
            ' Added even when nothing was rebuilt, so the checks above run once per table name for
            ' this LocalDatabase.
            LocalDatabase.ValidatedObjectList.Add(LocalTableName & "")
        End If
#End Region
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Maps one row of the LookupSQL result set. The DataPoint and Campaign text must parse as
    ''' GUIDs or Guid.Parse throws, which the calling lookup catches and reports. The deleted flag
    ''' and the two date columns are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDataPointModel
        Dim m As New LKDataPointModel With {
            .DataPoint = Guid.Parse(sdr.Item("DataPoint")),
            .DataPointDsc = sdr.Item("DataPointDsc"),
            .Campaign = Guid.Parse(sdr.Item("Campaign")),
            .Award = sdr.Item("Award"),
            .RecordRepeats = sdr.Item("RecordRepeats"),
            .Archive = sdr.Item("Archive")
            }
        Return m
    End Function
    ''' <summary>
    ''' Returns only the select with no filter or ordering. Each caller appends its own where
    ''' clause, e.g. "Select * from tblDataPointMaster" plus " where ... RecordDeleted = 0".
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim LocalTableName As String = "tblDataPoint"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        Return "Select * from " & LocalTableName & ""
    End Function
#End Region
#Region "Server Repository"
    ''' <summary>
    ''' Booleans format as True or False, so IncludeArchive True, Offset 0 and Take 50 give
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50". Offset and Take page the list on the server.
    ''' </summary>
    Public Async Function GetDataPointListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DataPointModel))
        Dim qs As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of DataPointModel)("DataPoint/GetDataPointListAsync", qs, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' The GUID is written in its default hyphenated form, and the mask is passed through
    ''' unchanged. Unlike the list calls, the route here is the bare "DataPoint".
    ''' </summary>
    Public Async Function GetDataPointAsync(DataPoint As Guid, DataPointDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DataPointModel))
        Dim qs As String = String.Format("DataPoint={0}&DataPointDependantsMask={1}", DataPoint, DataPointDependantsMask)
        Return Await GetAsync(Of DataPointModel)("DataPoint", qs, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same query shape as GetDataPointAsync, but keyed by Campaign and returning a list.
    ''' </summary>
    Public Async Function GetDataPointByCampaignAsync(Campaign As Guid, DataPointDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DataPointModel))
        Dim qs As String = String.Format("Campaign={0}&DataPointDependantsMask={1}", Campaign, DataPointDependantsMask)
        Return Await GetListAsync(Of DataPointModel)("DataPoint/GetDataPointByCampaignAsync", qs, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Changes are accepted on the model only when the server reports success, so after a failed
    ''' update the model still holds its pending changes and can be sent again.
    ''' </summary>
    Public Async Function UpdateDataPointAsync(DataPointModel As DataPointModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext = Await UpdateAsync("DataPoint", DataPointModel, UseMaster).ConfigureAwait(False)
        If ReplyContext.Success = True Then DataPointModel.AcceptAllChanges()
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Validation runs first so that its ReplyObject, False for a table that was just built, can be
    ''' handed to GetToSyncAsync together with the last sync time and the paging values.
    ''' </summary>
    Public Async Function GetDataPointToSyncAsync(LastSyncDateTime As Date,
                                                   Offset As Integer,
                                                   Take As Integer,
                                                   Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDataPointModel))
        'Validate DataPoint Table
        Dim ValidateDataPointTableContext = ValidateLocalTable(UseMasterDatabase)
        ' ReplyObject here is True or False depending on whether the table already existed in the
        ' current schema.
        If ValidateDataPointTableContext.Success = True Then
            'Get DataPoints to Sync
            Dim ReplyContext = Await GetToSyncAsync(Of syncDataPointModel)("DataPoint", ValidateDataPointTableContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
            Return ReplyContext
        Else
            ' On a validation failure, returns an empty list reply that carries the validation
            ' error and makes no server call.
            Dim ReplyContext As New ServerLKModelListReplyContext(Of syncDataPointModel)
            ReplyContext.SetError(ValidateDataPointTableContext.ErrorContext, "")
            Return ReplyContext
        End If
    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so that one code path handles single and batch
    ''' writes.
    ''' </summary>
    Public Async Function UpdateDataPointToSyncAsync(RecordInSync As Boolean, syncDataPointModel As syncDataPointModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateDataPointListToSyncAsync(RecordInSync, New List(Of syncDataPointModel) From {syncDataPointModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table. The three commands are built once and reused with
    ''' cleared parameters for every item. The first failing item returns at once with its error and
    ''' the command text; no transaction is opened here, so rows written before the failure stay
    ''' written.
    ''' </summary>
    Public Async Function UpdateDataPointListToSyncAsync(RecordInSync As Boolean, syncDataPointModels As List(Of syncDataPointModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        'Validate Table
        Dim ValidateDataPointTableContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateDataPointTableContext.Success = False Then Return ValidateDataPointTableContext.ToServerReplyContext()

        'Create Command
        Dim LocalTableName As String = "tblDataPoint"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        ' Existence probe by primary key; finding any row decides between update and insert.
        Dim SelectCmd As New SqliteCommand("" &
                                           "Select [DataPoint] " &
                                           "from " & LocalTableName & " " &
                                           "where DataPoint = @DataPoint" _
                                           , LocalDatabase.LocalDatabaseConnection)
        SelectCmd.CommandType = CommandType.Text

        ' Setting DataPoint to its own value changes nothing. RecordDeleted is not in the set
        ' list, so a row already flagged deleted stays flagged after an update.
        Dim UpdateCmd As New SqliteCommand("" &
                                           "Update " & LocalTableName & " " &
                                           "Set [DataPoint] = @DataPoint," &
                                           "[DataPointDsc] = @DataPointDsc," &
                                           "[Campaign] = @Campaign," &
                                           "[Award] = @Award," &
                                           "[RecordRepeats] = @RecordRepeats," &
                                           "[Archive] = @Archive," &
                                           "[ModifiedDateTime] = @ModifiedDateTime, " &
                                           "[LastSyncDateTime] = @LastSyncDateTime " &
                                           "Where  [DataPoint]= @DataPoint" _
                                           , LocalDatabase.LocalDatabaseConnection)
        UpdateCmd.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted 0, so they show in lookups at once.
        Dim InsertCmd As New SqliteCommand("" &
                                           "Insert into " & LocalTableName & "(" &
                                           "[DataPoint]," &
                                           "[DataPointDsc]," &
                                           "[Campaign]," &
                                           "[Award]," &
                                           "[RecordRepeats]," &
                                           "[Archive]," &
                                           "[ModifiedDateTime]," &
                                           "[LastSyncDateTime]," &
                                           "[RecordDeleted]) " &
                                           "values (" &
                                           "@DataPoint," &
                                           "@DataPointDsc," &
                                           "@Campaign," &
                                           "@Award," &
                                           "@RecordRepeats," &
                                           "@Archive," &
                                           "@ModifiedDateTime," &
                                           "@LastSyncDateTime," &
                                           "0)" _
                                           , LocalDatabase.LocalDatabaseConnection)
        InsertCmd.CommandType = CommandType.Text

        'Sync DataPoints
        Try
            For Each syncDataPointModel In syncDataPointModels
                'Check if Record Exist
                Dim RecordExists As Boolean = False
                ' On a new database the probe is skipped and every item goes to the insert. If a
                ' key is already present, the insert fails on the primary key and its error is
                ' returned.
                If LocalDatabase.IsNewDatabase = False Then
                    SelectCmd.Parameters.Clear()
                    ' Ids are bound as GUID text, matching the text format in which they are
                    ' stored.
                    SelectCmd.Parameters.AddWithValue("@DataPoint", syncDataPointModel.DataPoint.ToString)
                    Try
                        Using Read = Await SelectCmd.ExecuteReaderAsync()
                            ' One row is enough to prove the record exists, so the loop stops at
                            ' the first.
                            While Read.Read
                                RecordExists = True
                                Exit While
                            End While
                        End Using
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCmd)
                        Return ReplyContext
                    End Try
                End If
                If RecordExists = True Then
                    'Update
                    UpdateCmd.Parameters.Clear()
                    Try
                        UpdateCmd.Parameters.AddWithValue("@DataPoint", syncDataPointModel.DataPoint.ToString)
                        UpdateCmd.Parameters.AddWithValue("@DataPointDsc", syncDataPointModel.DataPointDsc)
                        UpdateCmd.Parameters.AddWithValue("@Campaign", syncDataPointModel.Campaign.ToString)
                        UpdateCmd.Parameters.AddWithValue("@Award", syncDataPointModel.Award)
                        UpdateCmd.Parameters.AddWithValue("@RecordRepeats", syncDataPointModel.RecordRepeats)
                        UpdateCmd.Parameters.AddWithValue("@Archive", syncDataPointModel.Archive)

                        ' When RecordInSync is True, the row matches the server: ModifiedDateTime
                        ' is cleared and LastSyncDateTime becomes now. When it is False, the row
                        ' has a local change: ModifiedDateTime is now and the model's own
                        ' LastSyncDateTime is kept. Both are local times cut to the minute, so
                        ' 14:05:59 is stored as "14:05" after the date.
                        If RecordInSync = True Then
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDataPointModel.LastSyncDateTime))
                        End If
                        ' Execution is awaited before the next item so that the shared command's
                        ' parameters are not cleared while it is still running.
                        Await UpdateCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                        Return ReplyContext
                    End Try
                Else
                    'Insert
                    Try
                        InsertCmd.Parameters.Clear()
                        InsertCmd.Parameters.AddWithValue("@DataPoint", syncDataPointModel.DataPoint.ToString)
                        InsertCmd.Parameters.AddWithValue("@DataPointDsc", syncDataPointModel.DataPointDsc)
                        InsertCmd.Parameters.AddWithValue("@Campaign", syncDataPointModel.Campaign.ToString)
                        InsertCmd.Parameters.AddWithValue("@Award", syncDataPointModel.Award)
                        InsertCmd.Parameters.AddWithValue("@RecordRepeats", syncDataPointModel.RecordRepeats)
                        InsertCmd.Parameters.AddWithValue("@Archive", syncDataPointModel.Archive)

                        ' Uses the same stamping rule as the update branch, so a row is marked the
                        ' same way whether it is new or existing.
                        If RecordInSync = True Then
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDataPointModel.LastSyncDateTime))
                        End If
                        Await InsertCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                        Return ReplyContext
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches errors outside the inner try blocks, such as clearing the update parameters.
            ' It records the connection string instead of the command text.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every path, including the early returns inside the loop, so the three
            ' commands are always disposed.
            SelectCmd.Dispose()
            UpdateCmd.Dispose()
            InsertCmd.Dispose()
        End Try
        Return ReplyContext
    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is physically deleted. Otherwise it is only flagged with
    ''' RecordDeleted = 1, so lookups hide it while the row stays in the table. A missing id affects
    ''' no rows and is not treated as an error.
    ''' </summary>
    Public Async Function DeleteDataPointToSyncAsync(RecordInSync As Boolean, DataPoint As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        'Validate Table
        Dim ValidateDataPointTableContext = ValidateLocalTable(UseMasterDatabase)
        ' The validation error is converted to the plain reply type this method returns.
        If ValidateDataPointTableContext.Success = False Then Return ValidateDataPointTableContext.ToServerReplyContext()

        'Create Command
        Dim LocalTableName As String = "tblDataPoint"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        Dim DeleteCmd As SqliteCommand = Nothing
        If RecordInSync = True Then
            DeleteCmd = New SqliteCommand("" &
                                              "Delete " &
                                              "from " & LocalTableName & " " &
                                              "where [DataPoint] = @DataPoint" _
                                              , LocalDatabase.LocalDatabaseConnection)
            DeleteCmd.CommandType = CommandType.Text
            Try
                ' The id is bound in the same text form used by the upsert, so the match is on
                ' equal strings.
                DeleteCmd.Parameters.AddWithValue("@DataPoint", DataPoint.ToString)
                Await DeleteCmd.ExecuteNonQueryAsync()
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
            Finally
                If DeleteCmd IsNot Nothing Then DeleteCmd.Dispose()
            End Try
        Else
            Dim UpdateCmd As SqliteCommand
            ' Soft delete: it touches only the flag and leaves the date stamps as they are.
            UpdateCmd = New SqliteCommand("" &
                                          "Update " & LocalTableName & " " &
                                          "Set RecordDeleted = 1 where [DataPoint] = @DataPoint" _
                                          , LocalDatabase.LocalDatabaseConnection)
            UpdateCmd.CommandType = CommandType.Text
            Try
                UpdateCmd.Parameters.AddWithValue("@DataPoint", DataPoint.ToString)
                Await UpdateCmd.ExecuteNonQueryAsync()
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
            Finally
                If UpdateCmd IsNot Nothing Then UpdateCmd.Dispose()
            End Try
        End If
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Batch form of DeleteDataPointToSyncAsync. It uses the same hard-delete or flag rule, applied
    ''' with a single statement over an IN list instead of one command per id.
    ''' </summary>
    Public Async Function DeleteDataPointListToSyncAsync(RecordInSync As Boolean, syncDataPointGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        'Validate Table
        Dim ValidateDataPointTableContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateDataPointTableContext.Success = False Then Return ValidateDataPointTableContext.ToServerReplyContext()

        'Create Command
        Dim LocalTableName As String = "tblDataPoint"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        ' Builds a comma-separated list of quoted ids, so two ids give "'<id1>','<id2>'". The text
        ' forms must match the stored ones, which are written with the same ToString.
        Dim GuidList As String = ""
        For Each DataPointId In syncDataPointGuids
            If GuidList <> "" Then GuidList &= ","
            GuidList &= "'" & DataPointId.ToString & "'"
        Next
        Dim DeleteCmd As SqliteCommand = Nothing
        If RecordInSync = True Then
            DeleteCmd = New SqliteCommand("" &
                                              "Delete " &
                                              "from " & LocalTableName & " " &
                                              "where [DataPoint] In (" & GuidList & ")" _
                                              , LocalDatabase.LocalDatabaseConnection)
            DeleteCmd.CommandType = CommandType.Text
            Try
                ' Ids are inlined into the SQL text, so this command has no parameters.
                Await DeleteCmd.ExecuteNonQueryAsync()
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
            Finally
                If DeleteCmd IsNot Nothing Then DeleteCmd.Dispose()
            End Try
        Else
            Dim UpdateCmd As SqliteCommand = Nothing
            UpdateCmd = New SqliteCommand("" &
                                          "Update " & LocalTableName & " " &
                                          "Set RecordDeleted = 1 where [DataPoint] In (" & GuidList & ")" _
                                          , LocalDatabase.LocalDatabaseConnection)
            UpdateCmd.CommandType = CommandType.Text
            Try
                Await UpdateCmd.ExecuteNonQueryAsync()
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
            Finally
                If UpdateCmd IsNot Nothing Then UpdateCmd.Dispose()
            End Try
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Predicate is raw SQL over the table's columns and is pasted in unchanged. The parentheses
    ''' keep an OR inside it from escaping the deleted filter. For example, "Award &gt; 5" gives
    ''' "Select * from tblDataPoint where (Award &gt; 5) and tblDataPoint.RecordDeleted = 0 order by
    ''' tblDataPoint.DataPointDsc".
    ''' </summary>
    Public Async Function DataPointLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDataPointModel))
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKDataPointModel)
        ' The validation result is checked only after the table name is built; on failure no SQL
        ' runs and the validation error is returned.
        Dim ValidateDataPointTableContext = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblDataPoint"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        If ValidateDataPointTableContext.Success = True Then
            Dim Sql As String = ""
            ' A sort order from GetLookupListSortOrder takes precedence; only an empty string
            ' falls back to the description order.
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & LocalTableName & ".DataPointDsc"
            Sql = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                Sql += " where " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
            Else
                Sql += " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
            End If
            Dim SelectCmd As New SqliteCommand(Sql, LocalDatabase.LocalDatabaseConnection)
            Try
                SelectCmd.CommandType = CommandType.Text
                ' Every row that is not deleted is mapped through ReadLookup. An empty table gives
                ' an empty ModelList with no error.
                Using Read = Await SelectCmd.ExecuteReaderAsync()
                    While Read.Read
                        ReplyContext.ModelList.Add(ReadLookup(Read))
                    End While
                End Using

                ' The return happens inside Try, but Finally still disposes the command.
                Return ReplyContext
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCmd)
                Return ReplyContext
            Finally
                If SelectCmd IsNot Nothing Then SelectCmd.Dispose()
            End Try
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidateDataPointTableContext.ErrorContext
            Return ReplyContext
        End If
    End Function
    ''' <summary>
    ''' Fetches one lookup model by id. Because DataPoint is the primary key, at most one row can
    ''' match. If none matches, or the row is flagged deleted, Model is never assigned.
    ''' </summary>
    Public Async Function DataPointLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDataPointModel))
        Dim ValidateDataPointTableContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateDataPointTableContext.Success = True Then
            Dim LocalTableName As String = "tblDataPoint"
            If UseMasterDatabase = True Then LocalTableName &= "Master"
            Dim ReplyContext As New ServerLKModelReplyContext(Of LKDataPointModel)
            ' The id is formatted into the SQL text as a quoted string, e.g. "Select * from
            ' tblDataPoint where DataPoint = '<id>' and tblDataPoint.RecordDeleted=0 ".
            Dim SelectCmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where DataPoint = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                SelectCmd.CommandType = CommandType.Text
                Using Read = Await SelectCmd.ExecuteReaderAsync()
                    While Read.Read
                        ' The loop keeps the last row read; with a primary-key match that is the
                        ' only one.
                        ReplyContext.Model = ReadLookup(Read)
                    End While
                End Using
                Return ReplyContext
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCmd)
                Return ReplyContext
            Finally
                If SelectCmd IsNot Nothing Then SelectCmd.Dispose()
            End Try
        Else
            ' Failure reply built directly with the validation error, without opening a command.
            Return New ServerLKModelReplyContext(Of LKDataPointModel) With {.Success = False, .ErrorContext = ValidateDataPointTableContext.ErrorContext}
        End If
    End Function
    ''' <summary>
    ''' Same filtering and ordering as DataPointLookupAsync, but on Campaign. It returns the non-LK
    ''' list reply type, so callers handle a different type than from the other lookups.
    ''' </summary>
    Public Async Function DataPointLookupByCampaignAsync(Campaign As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDataPointModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKDataPointModel)
        Dim ValidateDataPointTableContext = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblDataPoint"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        If ValidateDataPointTableContext.Success = True Then
            Dim Sql As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            ' The default order is unqualified here, unlike DataPointLookupAsync; this works
            ' because the query reads from a single table.
            If SortOrder = "" Then SortOrder = "order by DataPointDsc"
            Sql = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled by String.Format below, which writes the GUID in the
            ' same text form that the upsert stores for Campaign. A { or } inside a custom sort
            ' order would also be taken as a format item.
            Sql += " where Campaign = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & SortOrder
            Dim SelectCmd As New SqliteCommand(String.Format(Sql, Campaign), LocalDatabase.LocalDatabaseConnection)
            Try
                SelectCmd.CommandType = CommandType.Text
                Using Read = Await SelectCmd.ExecuteReaderAsync()
                    While Read.Read
                        ' Rows come back in the chosen sort order; the Campaign index supports the
                        ' where filter.
                        ReplyContext.ModelList.Add(ReadLookup(Read))
                    End While
                End Using

                Return ReplyContext
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCmd)
                Return ReplyContext
            Finally
                If SelectCmd IsNot Nothing Then SelectCmd.Dispose()
            End Try
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidateDataPointTableContext.ErrorContext
            Return ReplyContext
        End If
    End Function
#End Region
End Class
