' Keeps a local SQLite copy of prospectus item records in step with a remote service, and answers
' lookups from that copy. Remote reads and writes go through the inherited GetListAsync, GetAsync,
' UpdateAsync and UpdateListAsync helpers, each given a route name and a query string. The sync
' and lookup methods work on the local table tblProspectusItem, or on its Master twin when a flag
' is set. Each of them first calls ValidateLocalTable, which builds or rebuilds the table when its
' recorded version differs and then caches the table name so later calls skip the check. Sync
' writes upsert rows by primary key and either delete rows or flag them deleted, depending on
' RecordInSync. Lookups leave out flagged rows and map each row through ReadLookup.
Imports System.Net.Http.Headers
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports System.Text

''' <summary>
''' Proxy for prospectus item records that extends TortenixBaseProxy. Each local-table method takes
''' the Master flag per call instead of storing it, so one instance can work with both the working
''' table and the Master table.
''' </summary>
Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key in the inherited APIKey property. The parameterless constructor leaves that
    ''' property to the base class.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Database Function"

    ''' <summary>
    ''' Returns ReplyObject True when the table was already at the expected version, and False when
    ''' it had to be created or rebuilt. If any step fails, Success is False and ErrorContext comes
    ''' from the failing step. The check runs once per table name: after success the name goes into
    ''' ValidatedObjectList, and later calls return True at once. Because the name is added only at
    ''' the very end, a failure midway leaves it unlisted, so the next call repeats the whole check
    ''' and rebuild.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ReturnObject As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tblName As String = "tblProspectusItem"
        ' The Master flag selects tblProspectusItemMaster, a second table with the same layout and
        ' indexes but its own version row in tblSyncTables.
        If UseMasterDatabase Then tblName += "Master"
        If Not LocalDatabase.ValidatedObjectList.Contains(tblName) Then
            ' This is the schema version the code expects. Raising it makes every existing local
            ' copy whose recorded version differs be dropped and recreated, which discards its
            ' rows.
            Dim ValidVersionNo As Integer = 4
            Dim ValidVersionCheck = LocalDatabase.GetLocalObjectVersionNo(tblName)
            ' A failed version lookup is passed back as a Boolean reply of False that carries the
            ' lookup's error.
            If Not ValidVersionCheck.Success Then Return ValidVersionCheck.asServerObjectReplyContext(Of Boolean)(False)
            Dim ReturnObjectCheck = LocalDatabase.TableExists(tblName)
            If Not ReturnObjectCheck.Success Then Return ReturnObjectCheck
            ' Rebuilds when the table is missing or its recorded version is not 4. For example, a
            ' stored version of 3 with the table present leads to drop, create, and an update of
            ' the version row.
            If (ValidVersionCheck.ReplyObject <> ValidVersionNo) OrElse (Not ReturnObjectCheck.ReplyObject) Then
                ' Drops only when the table exists, because DROP TABLE without IF EXISTS fails in
                ' SQLite on a missing table and would abort the rebuild.
                If ReturnObjectCheck.ReplyObject Then
                    Dim DropCheck = LocalDatabase.ExecuteLocalSQL(("Drop table " + tblName + ""))
                    If Not DropCheck.Success Then
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = DropCheck.ErrorContext
                        Return ReturnObject
                    End If
                End If
                ' Column types rely on SQLite type affinity: GUIDs are stored as text, flags as
                ' bit or boolean, and times as datetime. RecordDeleted is NOT NULL with no
                ' default, so every insert has to supply a value for it.
                Dim CreateSQL As New StringBuilder
                CreateSQL.AppendLine("CREATE TABLE " + tblName + "(")
                CreateSQL.AppendLine("  [ProspectusItem] [text]  Not NULL Primary Key, ")
                CreateSQL.AppendLine("  [Prospectus] [text]  Not NULL, ")
                CreateSQL.AppendLine("  [StartDateOption] [tinyint]  Not NULL, ")
                CreateSQL.AppendLine("  [HireAvailable] [bit]  Not NULL, ")
                CreateSQL.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
                CreateSQL.AppendLine("  [InstrumentInformationForm] [text]  NULL, ")
                CreateSQL.AppendLine("  [RequestCurrentLevel] [bit]  Not NULL, ")
                CreateSQL.AppendLine("  [TeacherID] [text]  NULL, ")
                CreateSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                CreateSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                CreateSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                CreateSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateCheck = LocalDatabase.ExecuteLocalSQL(CreateSQL.ToString)
                If Not CreateCheck.Success Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CreateCheck.ErrorContext
                    Return ReturnObject
                End If
                ' Indexes cover each column the local lookup methods filter on: TeacherID,
                ' Prospectus and the two form GUIDs.
                CreateSQL = New StringBuilder
                CreateSQL.AppendLine("CREATE INDEX " + tblName + "_TeacherID On " + tblName + " (TeacherID)")
                CreateCheck = LocalDatabase.ExecuteLocalSQL(CreateSQL.ToString)
                If Not CreateCheck.Success Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CreateCheck.ErrorContext
                    Return ReturnObject
                End If
                CreateSQL = New StringBuilder
                CreateSQL.AppendLine("CREATE INDEX " + tblName + "_Prospectus On " + tblName + " (Prospectus)")
                CreateCheck = LocalDatabase.ExecuteLocalSQL(CreateSQL.ToString)
                If Not CreateCheck.Success Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CreateCheck.ErrorContext
                    Return ReturnObject
                End If
                CreateSQL = New StringBuilder
                CreateSQL.AppendLine("CREATE INDEX " + tblName + "_AdditionalInformationForm On " + tblName + " (AdditionalInformationForm)")
                CreateCheck = LocalDatabase.ExecuteLocalSQL(CreateSQL.ToString)
                If Not CreateCheck.Success Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CreateCheck.ErrorContext
                    Return ReturnObject
                End If
                CreateSQL = New StringBuilder
                CreateSQL.AppendLine("CREATE INDEX " + tblName + "_InstrumentInformationForm On " + tblName + " (InstrumentInformationForm)")
                CreateCheck = LocalDatabase.ExecuteLocalSQL(CreateSQL.ToString)
                If Not CreateCheck.Success Then
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = CreateCheck.ErrorContext
                    Return ReturnObject
                End If
                ' A version of -1 is treated as meaning tblSyncTables has no row for this table,
                ' so one is inserted. Any other value means a row already exists, and its
                ' VersionNo is set to 4.
                If ValidVersionCheck.ReplyObject = -1 Then
                    CreateCheck = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" + tblName + "'," + ValidVersionNo.ToString + ")")
                    If Not CreateCheck.Success Then
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = CreateCheck.ErrorContext
                        Return ReturnObject
                    End If
                Else
                    CreateCheck = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" + ValidVersionNo.ToString + " where TableName = '" + tblName + "'")
                    If Not CreateCheck.Success Then
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = CreateCheck.ErrorContext
                        Return ReturnObject
                    End If
                End If
                ' False tells callers the table was just built and is empty.
                ' GetProspectusItemToSyncAsync passes this value on to GetToSyncAsync.
                ReturnObject.ReplyObject = False
            End If
            ' The name is cached only after every step succeeds. When the version matches and the
            ' table exists, control comes straight here with ReplyObject still True.
            LocalDatabase.ValidatedObjectList.Add(tblName + "")
        End If
        Return ReturnObject
    End Function

    ''' <summary>
    ''' Maps the current reader row into a lookup model. Key columns are stored as text and parsed
    ''' with Guid.Parse, so a row whose ProspectusItem or Prospectus is not a valid GUID string
    ''' throws here, and the calling lookup turns that into an error reply. Nullable GUID columns go
    ''' through ProxyHelper.ReadSQLiteNullable with the type tag "Guid". RecordDeleted,
    ''' ModifiedDateTime and LastSyncDateTime are not copied into the model.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKProspectusItemModel
        Dim NewLookup As New LKProspectusItemModel
        NewLookup.ProspectusItem = Guid.Parse(sdr("ProspectusItem"))
        NewLookup.Prospectus = Guid.Parse(sdr("Prospectus"))
        ' Integer and flag columns are assigned straight from the Object value and rely on
        ' implicit conversion to the model's property types.
        NewLookup.StartDateOption = sdr("StartDateOption")
        NewLookup.HireAvailable = sdr("HireAvailable")
        NewLookup.AdditionalInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
        NewLookup.InstrumentInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InstrumentInformationForm"), "Guid")
        NewLookup.RequestCurrentLevel = sdr("RequestCurrentLevel")
        NewLookup.TeacherID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid")
        NewLookup.Archive = sdr("Archive")
        Return NewLookup
    End Function
    ''' <summary>
    ''' Returns the base SELECT used by every lookup. It ends at the table name, so each caller
    ''' appends its own where and order by clauses.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tblName As String = "tblProspectusItem"
        If UseMasterDatabase Then
            tblName += "Master"
        End If
        Return "Select * from " + tblName + ""
    End Function

#End Region

#Region "Reads"

    ''' <summary>
    ''' Query values are inserted into the URL by String.Format without escaping. Booleans render as
    ''' True or False, so IncludeArchive False, Offset 0 and Take 50 give
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=50. Offset and Take page through the server's
    ''' list.
    ''' </summary>
    Public Async Function GetProspectusItemListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim UrlParameter As String

        UrlParameter = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemListAsync", UrlParameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Unlike the list reads, the single-record read uses the bare route ProspectusItem and passes
    ''' the key as the ProspectusItem query value. The Guid is formatted in its default hyphenated
    ''' form.
    ''' </summary>
    Public Async Function GetProspectusItemAsync(ProspectusItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ProspectusItemModel))
        Dim UrlParameter As String

        UrlParameter = String.Format("ProspectusItem={0}", ProspectusItem)
        Return Await GetAsync(Of ProspectusItemModel)("ProspectusItem", UrlParameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This and the next three methods each ask the server to filter by one foreign key. They
    ''' differ only in the route suffix and the query parameter name.
    ''' </summary>
    Public Async Function GetProspectusItemByTeacherIDAsync(TeacherID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim UrlParameter As String

        UrlParameter = String.Format("TeacherID={0}", TeacherID)
        Return Await GetListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemByTeacherIDAsync", UrlParameter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemByProspectusAsync(Prospectus As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim UrlParameter As String

        UrlParameter = String.Format("Prospectus={0}", Prospectus)
        Return Await GetListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemByProspectusAsync", UrlParameter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim UrlParameter As String

        UrlParameter = String.Format("AdditionalInformationForm={0}", AdditionalInformationForm)
        Return Await GetListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemByAdditionalInformationFormAsync", UrlParameter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemByInstrumentInformationFormAsync(InstrumentInformationForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim UrlParameter As String

        UrlParameter = String.Format("InstrumentInformationForm={0}", InstrumentInformationForm)
        Return Await GetListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemByInstrumentInformationFormAsync", UrlParameter, UseMaster).ConfigureAwait(False)
    End Function


#End Region

#Region "Writes"

    ''' <summary>
    ''' Sends one model to the server. AcceptAllChanges runs only when the call succeeds, so after a
    ''' failure the model still reports its pending changes and can be sent again.
    ''' </summary>
    Public Async Function UpdateProspectusItemAsync(ProspectusItemModel As ProspectusItemModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await UpdateAsync(Of ProspectusItemModel)("ProspectusItem", ProspectusItemModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then ProspectusItemModel.AcceptAllChanges()
        Return cmd
    End Function

    ''' <summary>
    ''' Only models that are added, modified or deleted are sent; unchanged ones keep their state.
    ''' An empty input list returns a new ServerReplyContext without contacting the server. A
    ''' non-empty list with no changed models still makes the call, with an empty UpdateList.
    ''' </summary>
    Public Async Function UpdateProspectusItemListAsync(ProspectusItemModels As List(Of ProspectusItemModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ProspectusItemModels.Count > 0 Then
            Dim UpdateList = (From m In ProspectusItemModels
                    Where m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim cmd = Await UpdateListAsync(Of ProspectusItemModel)("ProspectusItem", UpdateList, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                ' Change tracking is cleared on exactly the models that were sent, and only after
                ' the whole batch succeeded.
                For Each m In UpdateList
                    m.AcceptAllChanges()
                Next
            End If
            Return cmd
        End If
        Return New ServerReplyContext
    End Function
#End Region

#Region "Synchronization"
    ''' <summary>
    ''' Validates the local table first and hands its ReplyObject to GetToSyncAsync, so the helper
    ''' knows whether the table was just rebuilt. A validation failure comes back as an error reply
    ''' carrying the validator's ErrorContext, and the server is not called.
    ''' </summary>
    Public Async Function GetProspectusItemToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncProspectusItemModel))
        Dim ValidTbl = ValidateLocalTable(UseMasterDatabase)
        If ValidTbl.Success Then
            Return Await GetToSyncAsync(Of syncProspectusItemModel)("ProspectusItem", ValidTbl.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ReturnObject As New ServerLKModelListReplyContext(Of syncProspectusItemModel)
            ReturnObject.SetError(ValidTbl.ErrorContext, "")
            Return ReturnObject
        End If
    End Function

    ''' <summary>
    ''' Single-item form that wraps the model in a one-element list, so both forms follow the same
    ''' upsert rules.
    ''' </summary>
    Public Async Function UpdateProspectusItemToSyncAsync(RecordInSync As Boolean, syncProspectusItemModel As syncProspectusItemModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateProspectusItemListToSyncAsync(RecordInSync, New List(Of syncProspectusItemModel) From {syncProspectusItemModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Writes each sync model into the local table, as an update when a row with its key exists and
    ''' as an insert otherwise. With RecordInSync True, the row is stamped as synchronised now and
    ''' ModifiedDateTime is cleared. With False, it is stamped as locally modified now and keeps the
    ''' model's LastSyncDateTime. No transaction wraps the loop, so rows written before a failure
    ''' stay written.
    ''' </summary>
    Public Async Function UpdateProspectusItemListToSyncAsync(RecordInSync As Boolean, syncProspectusItemModels As List(Of syncProspectusItemModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim CheckLocalTable = ValidateLocalTable(UseMasterDatabase)
        If CheckLocalTable.Success Then
            Dim cTbl As String = "tblProspectusItem"
            If UseMasterDatabase Then cTbl += "Master"
            ' The three commands are built once and reused for every item; their parameters are
            ' cleared and added again for each item.
            Dim CheckSQL As New SqliteCommand("Select [ProspectusItem] from " + cTbl + " where ProspectusItem = @ProspectusItem", LocalDatabase.LocalDatabaseConnection)
            CheckSQL.CommandType = CommandType.Text
            Dim UpdateSQL As New SqliteCommand("Update " + cTbl + " Set [ProspectusItem] = @ProspectusItem,[Prospectus] = @Prospectus,[StartDateOption] = @StartDateOption,[HireAvailable] = @HireAvailable,[AdditionalInformationForm] = @AdditionalInformationForm,[InstrumentInformationForm] = @InstrumentInformationForm,[RequestCurrentLevel] = @RequestCurrentLevel,[TeacherID] = @TeacherID,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ProspectusItem]= @ProspectusItem", LocalDatabase.LocalDatabaseConnection)
            UpdateSQL.CommandType = CommandType.Text
            Dim InsertSQL As New SqliteCommand("Insert into " + cTbl + "([ProspectusItem],[Prospectus],[StartDateOption],[HireAvailable],[AdditionalInformationForm],[InstrumentInformationForm],[RequestCurrentLevel],[TeacherID],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ProspectusItem,@Prospectus,@StartDateOption,@HireAvailable,@AdditionalInformationForm,@InstrumentInformationForm,@RequestCurrentLevel,@TeacherID,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            InsertSQL.CommandType = CommandType.Text
            Dim ReturnObject As New ServerReplyContext
            Try
                For Each sProspectusItemModel In syncProspectusItemModels
                    Dim InsertNew As Boolean = False
                    ' A freshly created database cannot already hold the row, so the existence
                    ' query is skipped and every item goes to the INSERT branch.
                    If LocalDatabase.IsNewDatabase Then
                        InsertNew = False
                    Else
                        CheckSQL.Parameters.Clear()
                        CheckSQL.Parameters.AddWithValue("@ProspectusItem", sProspectusItemModel.ProspectusItem.ToString)
                        Try
                            ' Any returned row sets InsertNew to True, and True selects the UPDATE
                            ' branch below. When no rows come back, InsertNew stays False and the
                            ' item is inserted.
                            Using sdr = Await CheckSQL.ExecuteReaderAsync
                                Do While sdr.Read
                                    InsertNew = True
                                Loop
                            End Using
                        Catch ex As Exception
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CheckSQL)
                            ' A failed existence check returns at once; the Finally block below
                            ' still disposes all three commands.
                            Return ReturnObject
                        End Try
                    End If
                    ' The UPDATE rewrites every data column and both timestamps but leaves
                    ' RecordDeleted unchanged, so a row flagged deleted stays flagged after an
                    ' update.
                    If InsertNew Then
                        UpdateSQL.Parameters.Clear()
                        UpdateSQL.Parameters.AddWithValue("@ProspectusItem", sProspectusItemModel.ProspectusItem.ToString)
                        UpdateSQL.Parameters.AddWithValue("@Prospectus", sProspectusItemModel.Prospectus.ToString)
                        UpdateSQL.Parameters.AddWithValue("@StartDateOption", sProspectusItemModel.StartDateOption)
                        UpdateSQL.Parameters.AddWithValue("@HireAvailable", sProspectusItemModel.HireAvailable)
                        UpdateSQL.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(sProspectusItemModel.AdditionalInformationForm, "Guid"))
                        UpdateSQL.Parameters.AddWithValue("@InstrumentInformationForm", SetSQLiteNullable(sProspectusItemModel.InstrumentInformationForm, "Guid"))
                        UpdateSQL.Parameters.AddWithValue("@RequestCurrentLevel", sProspectusItemModel.RequestCurrentLevel)
                        UpdateSQL.Parameters.AddWithValue("@TeacherID", SetSQLiteNullable(sProspectusItemModel.TeacherID, "Guid"))
                        UpdateSQL.Parameters.AddWithValue("@Archive", sProspectusItemModel.Archive)
                        ' Times are written as local-time text cut to the minute: a clock reading
                        ' of 14:05:37 is stored with a time part of 14:05, and the seconds are
                        ' dropped.
                        If RecordInSync Then
                            UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            ' The model's LastSyncDateTime is kept, in the same minute format,
                            ' while ModifiedDateTime records the moment of the local change.
                            UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", sProspectusItemModel.LastSyncDateTime))
                        End If
                        Try
                            Await UpdateSQL.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQL)
                            Return ReturnObject
                        End Try
                    Else
                        ' The INSERT sets RecordDeleted to the literal 0 in its SQL, which the NOT
                        ' NULL column with no default requires.
                        InsertSQL.Parameters.Clear()
                        InsertSQL.Parameters.AddWithValue("@ProspectusItem", sProspectusItemModel.ProspectusItem.ToString)
                        InsertSQL.Parameters.AddWithValue("@Prospectus", sProspectusItemModel.Prospectus.ToString)
                        InsertSQL.Parameters.AddWithValue("@StartDateOption", sProspectusItemModel.StartDateOption)
                        InsertSQL.Parameters.AddWithValue("@HireAvailable", sProspectusItemModel.HireAvailable)
                        InsertSQL.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(sProspectusItemModel.AdditionalInformationForm, "Guid"))
                        InsertSQL.Parameters.AddWithValue("@InstrumentInformationForm", SetSQLiteNullable(sProspectusItemModel.InstrumentInformationForm, "Guid"))
                        InsertSQL.Parameters.AddWithValue("@RequestCurrentLevel", sProspectusItemModel.RequestCurrentLevel)
                        InsertSQL.Parameters.AddWithValue("@TeacherID", SetSQLiteNullable(sProspectusItemModel.TeacherID, "Guid"))
                        InsertSQL.Parameters.AddWithValue("@Archive", sProspectusItemModel.Archive)
                        If RecordInSync Then
                            InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", sProspectusItemModel.LastSyncDateTime))
                        End If
                        Try
                            Await InsertSQL.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertSQL)
                            ' An insert failure leaves the loop instead of returning. Control then
                            ' passes through Finally to the Return below with the error set, and
                            ' later items are not written.
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                ReturnObject.Success = False
                ReturnObject.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReturnObject.ErrorContext.AdditionalInformation = "Connection String : " + LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Runs on every path, including the early Returns inside the loop, so the reused
                ' commands are always released.
                CheckSQL.Dispose()
                UpdateSQL.Dispose()
                InsertSQL.Dispose()
            End Try
            Return ReturnObject
        Else
            ' A validation failure is converted to a plain reply, and nothing is written.
            Return CheckLocalTable.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' With RecordInSync True, the row is removed outright. With False, only RecordDeleted is set
    ''' to 1, so the row stays in the table but lookups stop returning it. A key with no matching
    ''' row changes nothing and is not reported as an error.
    ''' </summary>
    Public Async Function DeleteProspectusItemToSyncAsync(RecordInSync As Boolean, ProspectusItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim CheckLocalTable = ValidateLocalTable(UseMasterDatabase)
        If CheckLocalTable.Success Then
            Dim cTbl As String = "tblProspectusItem"
            If UseMasterDatabase Then cTbl += "Master"
            Dim ReturnObject As New ServerReplyContext
            If RecordInSync Then
                Dim DeleteSQL As New SqliteCommand("Delete from " + cTbl + " where [ProspectusItem] = @ProspectusItem", LocalDatabase.LocalDatabaseConnection)
                Using (DeleteSQL)
                    DeleteSQL.CommandType = CommandType.Text
                    Try
                        DeleteSQL.Parameters.AddWithValue("@ProspectusItem", ProspectusItem.ToString)
                        Await DeleteSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnObject.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteSQL)
                    End Try
                End Using
            Else
                Dim UpdateSQL As New SqliteCommand("Update " + cTbl + " Set RecordDeleted = 1 where [ProspectusItem] = @ProspectusItem", LocalDatabase.LocalDatabaseConnection)
                Using (UpdateSQL)
                    UpdateSQL.CommandType = CommandType.Text
                    Try
                        UpdateSQL.Parameters.AddWithValue("@ProspectusItem", ProspectusItem.ToString)
                        Await UpdateSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnObject.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQL)
                    End Try
                End Using
            End If
            Return ReturnObject
        Else
            Return CheckLocalTable.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Batch form of the two-way delete. The keys are placed directly in the SQL as quoted text
    ''' rather than as parameters: two keys A and B become 'A','B' inside In (...). An empty list
    ''' gives In (), which SQLite accepts and which matches no rows.
    ''' </summary>
    Public Async Function DeleteProspectusItemListToSyncAsync(RecordInSync As Boolean, syncProspectusItemGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim CheckLocalTable = ValidateLocalTable(UseMasterDatabase)
        If CheckLocalTable.Success Then
            Dim cTbl As String = "tblProspectusItem"
            If UseMasterDatabase Then cTbl += "Master"
            Dim IDList As String = ""
            ' A comma goes before every key except the first.
            For Each ID In syncProspectusItemGuids
                If IDList <> "" Then IDList += ","
                IDList += "'" + ID.ToString + "'"
            Next
            Dim ReturnObject As New ServerReplyContext
            If RecordInSync Then
                Dim DeleteSQL As New SqliteCommand("Delete from " + cTbl + " where [ProspectusItem] In (" + IDList + ")", LocalDatabase.LocalDatabaseConnection)
                Using (DeleteSQL)
                    DeleteSQL.CommandType = CommandType.Text
                    Try
                        Await DeleteSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnObject.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteSQL)
                    End Try
                End Using
            Else
                Dim UpdateSQL As New SqliteCommand("Update " + cTbl + " Set RecordDeleted = 1 where [ProspectusItem] In (" + IDList + ")", LocalDatabase.LocalDatabaseConnection)
                Using (UpdateSQL)
                    UpdateSQL.CommandType = CommandType.Text
                    Try
                        Await UpdateSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnObject.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQL)
                    End Try
                End Using
            End If
            Return ReturnObject
        Else
            Return CheckLocalTable.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Reads the non-deleted rows from the local table through ReadLookup. The caller's Predicate
    ''' is raw SQL, wrapped in parentheses and ANDed with the RecordDeleted test, so an OR inside it
    ''' cannot get around that filter. For example, A=1 or B=2 becomes where (A=1 or B=2) and
    ''' tblProspectusItem.RecordDeleted = 0, followed by the order clause.
    ''' </summary>
    Public Async Function ProspectusItemLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))
        Dim LookupList = New ServerLKModelListReplyContext(Of LKProspectusItemModel)
        Dim CheckLocalTable = ValidateLocalTable(UseMasterDatabase)
        Dim tblName As String = "tblProspectusItem"
        If UseMasterDatabase Then
            tblName += "Master"
        End If
        If CheckLocalTable.Success Then
            Dim strPredicate As String = ""
            ' A non-empty sort order from GetLookupListSortOrder takes precedence. Otherwise rows
            ' are ordered by Prospectus, qualified with the table name.
            Dim strOrderBy As String = GetLookupListSortOrder()
            If strOrderBy = "" Then strOrderBy = "order by " + tblName + ".Prospectus"
            strPredicate = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strPredicate += " where " + tblName + ".RecordDeleted = 0 " + strOrderBy
            Else
                strPredicate += " where (" + Predicate + ") and " + tblName + ".RecordDeleted = 0 " + strOrderBy
            End If
            Dim sql As New SqliteCommand(strPredicate, LocalDatabase.LocalDatabaseConnection)
            Using (sql)
                Try
                    sql.CommandType = CommandType.Text
                    Using sdr = Await sql.ExecuteReaderAsync
                        Do While sdr.Read
                            LookupList.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' Any exception while reading or mapping, such as a malformed GUID string, is
                    ' turned into an error reply that holds the command text.
                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sql)
                    Return LookupList
                End Try
            End Using
        Else
            LookupList.Success = False
            LookupList.ErrorContext = CheckLocalTable.ErrorContext
            Return LookupList
        End If
    End Function

    ''' <summary>
    ''' Returns the non-deleted row with this key. The reader loop would keep the last row read, but
    ''' the primary key allows at most one match. When nothing matches, Model is left as constructed
    ''' and no error is set.
    ''' </summary>
    Public Async Function ProspectusItemLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKProspectusItemModel))
        Dim CheckLocalTable = ValidateLocalTable(UseMasterDatabase)
        If CheckLocalTable.Success Then
            Dim tblName As String = "tblProspectusItem"
            If UseMasterDatabase Then
                tblName += "Master"
            End If
            Dim ReturnObject As New ServerLKModelReplyContext(Of LKProspectusItemModel)
            ' Me.LookupSQL refers to the method, because the local variable of the same name hides
            ' it inside this block. The key is formatted into the SQL as a quoted string, matching
            ' how keys are stored as text.
            Dim LookupSQL As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) + " where ProspectusItem = '{0}' and " + tblName + ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Using (LookupSQL)
                Try
                    LookupSQL.CommandType = CommandType.Text
                    Using sdr = Await LookupSQL.ExecuteReaderAsync
                        Do While sdr.Read
                            ReturnObject.Model = ReadLookup(sdr)
                        Loop
                    End Using
                    Return ReturnObject
                Catch ex As Exception
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnObject.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LookupSQL)
                    Return ReturnObject
                End Try
            End Using
        Else
            Return New ServerLKModelReplyContext(Of LKProspectusItemModel) With {.Success = False, .ErrorContext = CheckLocalTable.ErrorContext}
        End If
    End Function

    ''' <summary>
    ''' Local counterpart of GetProspectusItemByTeacherIDAsync: returns the non-deleted rows with
    ''' this TeacherID, by default ordered by Prospectus. The order clause is appended before
    ''' String.Format fills {0} with the GUID, so {0} has to be the only format item in the
    ''' assembled text.
    ''' </summary>
    Public Async Function ProspectusItemLookupByTeacherIDAsync(TeacherID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKProspectusItemModel))
        Dim LookupList = New ServerModelListReplyContext(Of LKProspectusItemModel)
        Dim CheckLocalTable = ValidateLocalTable(UseMasterDatabase)
        If CheckLocalTable.Success Then
            Dim tblName As String = "tblProspectusItem"
            If UseMasterDatabase Then
                tblName += "Master"
            End If
            Dim strPredicate As String = ""
            Dim strOrderBy As String = GetLookupListSortOrder()
            If strOrderBy = "" Then strOrderBy = "order by Prospectus"
            strPredicate = Me.LookupSQL(UseMasterDatabase)
            ' Rows whose TeacherID is NULL never match, because the column is compared with a
            ' quoted string.
            strPredicate += " where TeacherID = '{0}' and " + tblName + ".RecordDeleted=0 " + strOrderBy
            Dim LookupSQL As New SqliteCommand(String.Format(strPredicate, TeacherID), LocalDatabase.LocalDatabaseConnection)
            Using (LookupSQL)
                Try
                    LookupSQL.CommandType = CommandType.Text
                    Using sdr = Await LookupSQL.ExecuteReaderAsync
                        Do While sdr.Read
                            LookupList.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LookupSQL)
                    Return LookupList
                End Try
            End Using
        Else
            LookupList.Success = False
            LookupList.ErrorContext = CheckLocalTable.ErrorContext
            Return LookupList
        End If
    End Function

    ''' <summary>
    ''' Works like the TeacherID lookup but filters on Prospectus. Since the default sort is also
    ''' Prospectus, all matching rows share the sort key, and without a custom sort order they come
    ''' back in no guaranteed order.
    ''' </summary>
    Public Async Function ProspectusItemLookupByProspectusAsync(Prospectus As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKProspectusItemModel))
        Dim LookupList = New ServerModelListReplyContext(Of LKProspectusItemModel)
        Dim CheckLocalTable = ValidateLocalTable(UseMasterDatabase)
        If CheckLocalTable.Success Then
            Dim tblName As String = "tblProspectusItem"
            If UseMasterDatabase Then
                tblName += "Master"
            End If
            Dim strPredicate As String = ""
            Dim strOrderBy As String = GetLookupListSortOrder()
            If strOrderBy = "" Then strOrderBy = "order by Prospectus"
            strPredicate = Me.LookupSQL(UseMasterDatabase)
            strPredicate += " where Prospectus = '{0}' and " + tblName + ".RecordDeleted=0 " + strOrderBy
            Dim LookupSQL As New SqliteCommand(String.Format(strPredicate, Prospectus), LocalDatabase.LocalDatabaseConnection)
            Using (LookupSQL)
                Try
                    LookupSQL.CommandType = CommandType.Text
                    Using sdr = Await LookupSQL.ExecuteReaderAsync
                        Do While sdr.Read
                            LookupList.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LookupSQL)
                    Return LookupList
                End Try
            End Using
        Else
            LookupList.Success = False
            LookupList.ErrorContext = CheckLocalTable.ErrorContext
            Return LookupList
        End If
    End Function

    ''' <summary>
    ''' Filters on AdditionalInformationForm, which ValidateLocalTable indexes. NULL values in that
    ''' column never match the quoted GUID.
    ''' </summary>
    Public Async Function ProspectusItemLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKProspectusItemModel))
        Dim LookupList = New ServerModelListReplyContext(Of LKProspectusItemModel)
        Dim CheckLocalTable = ValidateLocalTable(UseMasterDatabase)
        If CheckLocalTable.Success Then
            Dim tblName As String = "tblProspectusItem"
            If UseMasterDatabase Then
                tblName += "Master"
            End If
            Dim strPredicate As String = ""
            Dim strOrderBy As String = GetLookupListSortOrder()
            If strOrderBy = "" Then strOrderBy = "order by Prospectus"
            strPredicate = Me.LookupSQL(UseMasterDatabase)
            strPredicate += " where AdditionalInformationForm = '{0}' and " + tblName + ".RecordDeleted=0 " + strOrderBy
            Dim LookupSQL As New SqliteCommand(String.Format(strPredicate, AdditionalInformationForm), LocalDatabase.LocalDatabaseConnection)
            Using (LookupSQL)
                Try
                    LookupSQL.CommandType = CommandType.Text
                    Using sdr = Await LookupSQL.ExecuteReaderAsync
                        Do While sdr.Read
                            LookupList.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LookupSQL)
                    Return LookupList
                End Try
            End Using
        Else
            LookupList.Success = False
            LookupList.ErrorContext = CheckLocalTable.ErrorContext
            Return LookupList
        End If
    End Function

    ''' <summary>
    ''' Filters on InstrumentInformationForm, the last of the four indexed lookup columns. It uses
    ''' the same default sort and the same error handling as the other by-column lookups.
    ''' </summary>
    Public Async Function ProspectusItemLookupByInstrumentInformationFormAsync(InstrumentInformationForm As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKProspectusItemModel))
        Dim LookupList = New ServerModelListReplyContext(Of LKProspectusItemModel)
        Dim CheckLocalTable = ValidateLocalTable(UseMasterDatabase)
        If CheckLocalTable.Success Then
            Dim tblName As String = "tblProspectusItem"
            If UseMasterDatabase Then
                tblName += "Master"
            End If
            Dim strPredicate As String = ""
            Dim strOrderBy As String = GetLookupListSortOrder()
            If strOrderBy = "" Then strOrderBy = "order by Prospectus"
            strPredicate = Me.LookupSQL(UseMasterDatabase)
            strPredicate += " where InstrumentInformationForm = '{0}' and " + tblName + ".RecordDeleted=0 " + strOrderBy
            Dim LookupSQL As New SqliteCommand(String.Format(strPredicate, InstrumentInformationForm), LocalDatabase.LocalDatabaseConnection)
            Using (LookupSQL)
                Try
                    LookupSQL.CommandType = CommandType.Text
                    Using sdr = Await LookupSQL.ExecuteReaderAsync
                        Do While sdr.Read
                            LookupList.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return LookupList
                Catch ex As Exception
                    LookupList.Success = False
                    LookupList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LookupList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LookupSQL)
                    Return LookupList
                End Try
            End Using
        Else
            LookupList.Success = False
            LookupList.ErrorContext = CheckLocalTable.ErrorContext
            Return LookupList
        End If
    End Function


#End Region

End Class
