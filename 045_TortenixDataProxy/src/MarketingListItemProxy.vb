' Gives access to marketing list item records in two places: a remote service, reached through
' inherited base-proxy calls, and a local SQLite table named tblMarketingListItem or
' tblMarketingListItemMaster. Every local read or write first calls ValidateLocalTable. That
' method creates or rebuilds the table when its version recorded in tblSyncTables differs from the
' expected one, then caches the table name so later calls skip the check. The sync methods write
' server rows into the local table, marked either as in sync or as locally modified, and the
' lookup methods read non-deleted rows back through ReadLookup. A UseMaster or UseMasterDatabase
' flag picks the Master table variant everywhere and is passed on to the base calls.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Collections.Generic
Imports Microsoft.Data.Sqlite
Imports System.Text
Imports System.Reflection
Imports System.Linq

''' <summary>
''' Shared state comes from the base class: the APIKey property and the LocalDatabase object, whose
''' connection, validated-name list and IsNewDatabase flag the local methods depend on.
''' </summary>
Public Class MarketingListItemProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Sets the inherited APIKey after the base constructor has run; the parameterless constructor
    ''' leaves APIKey as the base class sets it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub
#End Region

 
    ''' <summary>
    ''' A successful reply has ReplyObject True when the table was already present at the expected
    ''' version or was validated earlier. It has ReplyObject False when the table was just created
    ''' or rebuilt, so it is empty. Any failed step returns Success False with that step's error
    ''' context. Example: GetLocalObjectVersionNo returns 1 and the table exists, so nothing is
    ''' rebuilt and ReplyObject stays True.
    ''' </summary>
    Public Function ValidateLocalTable(ByVal Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim rtn As New Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim LocalTableName As String = "tblMarketingListItem"
        If UseMasterDatabase = True Then LocalTableName &= "Master"

        ' The check runs once per table name for as long as ValidatedObjectList keeps the name;
        ' the Master and non-Master tables are cached separately because their names differ.
        If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) = False Then
            ' Schema version this code expects. The table is rebuilt only on a mismatch, so
            ' changing the CREATE TABLE below without raising this number leaves existing local
            ' tables on the old layout.
            Dim LocalObjectVersionNo As Integer = 1
            Dim VersionCheck As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
            If VersionCheck.Success = False Then
                rtn = VersionCheck.asServerObjectReplyContext(False)
                Return rtn
            End If
            Dim TableCheck As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName)
            ' On failure the TableExists reply is returned as is, carrying its own error context.
            If TableCheck.Success = False Then Return TableCheck
            ' Rebuild when the recorded version differs or the table is missing. Example: recorded
            ' version 0 with the table present leads to drop, create, both indexes, then the
            ' tblSyncTables row updated to 1.
            If VersionCheck.ReplyObject <> LocalObjectVersionNo OrElse TableCheck.ReplyObject = False Then
                Dim sb As StringBuilder
                If TableCheck.ReplyObject = True Then
                    ' Dropping the table discards every local row, including rows whose
                    ' ModifiedDateTime marks a local change; the recreated table starts empty.
                    Dim rtnDrop As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
                    If rtnDrop.Success = False Then
                        rtn.Success = False
                        rtn.ErrorContext = rtnDrop.ErrorContext
                        Return rtn
                    End If
                End If

                ' GUIDs are stored as text in Guid.ToString's hyphenated form, which is what the
                ' sync writes, the lookups compare against and ReadLookup parses. RecordDeleted is
                ' the soft-delete flag every lookup filters on. A non-null ModifiedDateTime marks
                ' a row written as locally changed.
                sb = New StringBuilder
                sb.AppendLine("CREATE TABLE " & LocalTableName & "(")
                sb.AppendLine("  [MarketingListItem] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [MarketingList] [text]  Not NULL, ")
                sb.AppendLine("  [ContactID] [text]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim rtnCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString())
                If rtnCreate.Success = False Then
                    rtn.Success = False
                    rtn.ErrorContext = rtnCreate.ErrorContext
                    Return rtn
                End If

                ' This index and the next one back the ContactID and MarketingList filtered
                ' lookups at the end of the class.
                sb = New StringBuilder
                sb.AppendLine("CREATE INDEX " & LocalTableName & "_ContactID On " & LocalTableName & " (ContactID)")
                rtnCreate = LocalDatabase.ExecuteLocalSQL(sb.ToString())
                If rtnCreate.Success = False Then
                    rtn.Success = False
                    rtn.ErrorContext = rtnCreate.ErrorContext
                    Return rtn
                End If


                sb = New StringBuilder
                sb.AppendLine("CREATE INDEX " & LocalTableName & "_MarketingList On " & LocalTableName & " (MarketingList)")
                rtnCreate = LocalDatabase.ExecuteLocalSQL(sb.ToString())
                If rtnCreate.Success = False Then
                    rtn.Success = False
                    rtn.ErrorContext = rtnCreate.ErrorContext
                    Return rtn
                End If


                ' A value of -1 is taken to mean tblSyncTables has no row for this table, so a row
                ' is inserted; any other value means a row exists and its VersionNo is updated.
                If VersionCheck.ReplyObject = -1 Then
                    rtnCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "'," & LocalObjectVersionNo & ")")
                    If rtnCreate.Success = False Then
                        rtn.Success = False
                        rtn.ErrorContext = rtnCreate.ErrorContext
                        Return rtn
                    End If
                Else
                    rtnCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & LocalObjectVersionNo & " where TableName = '" & LocalTableName & "'")
                    If rtnCreate.Success = False Then
                        rtn.Success = False
                        rtn.ErrorContext = rtnCreate.ErrorContext
                        Return rtn
                    End If
                End If
                ' False tells callers the table was just created and holds no rows;
                ' GetMarketingListItemToSyncAsync hands this value to GetToSyncAsync.
                rtn.ReplyObject = False

            End If

            ' The name is added only after every step succeeded, so any early return leaves it out
            ' and the next call tries the whole check again.
            LocalDatabase.ValidatedObjectList.Add(LocalTableName & "")
        End If
        Return rtn
    End Function
    
#Region "Lookups"
    ''' <summary>
    ''' Reads the current row of an open reader by column name, so the column order of the SELECT
    ''' does not matter. Guid.Parse throws on a malformed value, and the calling lookups catch that
    ''' and report a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKMarketingListItemModel
        Dim rtn As New LKMarketingListItemModel With
                {
                    .MarketingListItem = Guid.Parse(CStr(sdr("MarketingListItem"))),
                    .MarketingList = Guid.Parse(CStr(sdr("MarketingList"))),
                    .ContactID = Guid.Parse(CStr(sdr("ContactID")))
                }
        Return rtn
    End Function
    ''' <summary>
    ''' Returns an unfiltered SELECT of all columns; every caller appends its own WHERE and ORDER BY
    ''' text after it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblMarketingListItem"
        If UseMasterDatabase = True Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function
    
#End Region

#Region "Standard Functions"
    ''' <summary>
    ''' Builds a query string from the arguments. Example: IncludeArchive False, Offset 0 and Take
    ''' 50 give "IncludeArchive=False&amp;Offset=0&amp;Take=50", because interpolated Booleans
    ''' format as True or False.
    ''' </summary>
    Public Async Function GetMarketingListItemListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of MarketingListItemModel))
        Dim Parameters As String = ""
        Parameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetListAsync(Of MarketingListItemModel)("MarketingListItem/GetMarketingListItemListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function 
    
    ''' <summary>
    ''' The Guid interpolates in its hyphenated form. Unlike the list calls, this call passes the
    ''' bare "MarketingListItem" path.
    ''' </summary>
    Public Async Function GetMarketingListItemAsync(ByVal MarketingListItem As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of MarketingListItemModel))
        Dim Parameters As String = ""
        Parameters = $"MarketingListItem={MarketingListItem}"
        Return Await Me.GetAsync(Of MarketingListItemModel)("MarketingListItem", Parameters, UseMaster).ConfigureAwait(False)
    End Function 
    
    Public Async Function GetMarketingListItemByContactIDAsync(ByVal ContactID As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of MarketingListItemModel))
        Dim Parameters As String = ""
        Parameters = $"ContactID={ContactID}"
        Return Await Me.GetListAsync(Of MarketingListItemModel)("MarketingListItem/GetMarketingListItemByContactIDAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function 
    
    Public Async Function GetMarketingListItemByMarketingListAsync(ByVal MarketingList As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of MarketingListItemModel))
        Dim Parameters As String = ""
        Parameters = $"MarketingList={MarketingList}"
        Return Await Me.GetListAsync(Of MarketingListItemModel)("MarketingListItem/GetMarketingListItemByMarketingListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function 
    
    ''' <summary>
    ''' AcceptAllChanges runs only on success, so a failed update leaves the model's change tracking
    ''' in place and it can be sent again.
    ''' </summary>
    Public Async Function UpdateMarketingListItemAsync(ByVal MarketingListItemModel As MarketingListItemModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtn As ServerReplyContext = Await Me.UpdateAsync(Of MarketingListItemModel)("MarketingListItem", MarketingListItemModel, UseMaster).ConfigureAwait(False)
        If rtn.Success = True Then MarketingListItemModel.AcceptAllChanges
        Return rtn
    End Function
    
    ''' <summary>
    ''' Only models that are added, modified or deleted are sent. Example: three models, one
    ''' modified, one deleted and one unchanged, send two and accept changes on those two. If the
    ''' list has items but none changed, UpdateListAsync is still called with an empty list. An
    ''' empty input list returns a new ServerReplyContext without any server call.
    ''' </summary>
    Public Async Function UpdateMarketingListItemListAsync(ByVal MarketingListItemModels As List(Of MarketingListItemModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If MarketingListItemModels.Count > 0 Then
            Dim values = (From m In MarketingListItemModels
                          Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim rtn As ServerReplyContext = Await Me.UpdateListAsync(Of MarketingListItemModel)("MarketingListItem", values, UseMaster).ConfigureAwait(False)
            If rtn.Success = True Then
                For Each m In values
                    m.AcceptAllChanges()
                Next
            End If
            Return rtn
        Else
            Return New ServerReplyContext
        End If
    End Function
    
#End Region

#Region "Sync Functions"
    
    ''' <summary>
    ''' Validates the local table first and passes its ReplyObject, False for a freshly created
    ''' table, to GetToSyncAsync together with the paging values. On validation failure the error is
    ''' copied into an empty list reply through SetError.
    ''' </summary>
    Public Async Function GetMarketingListItemToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncMarketingListItemModel))
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If ValidateResponse.Success = True Then
            Return Await Me.GetToSyncAsync(Of syncMarketingListItemModel)("MarketingListItem", ValidateResponse.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim rtn As New ServerLKModelListReplyContext(Of syncMarketingListItemModel)
            rtn.SetError(ValidateResponse.ErrorContext, "")
            Return rtn
        End If
    End Function 
    
    ''' <summary>
    ''' Wraps the single model in a one-item list so both paths share the upsert logic below.
    ''' </summary>
    Public Async Function UpdateMarketingListItemToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncMarketingListItemModel As syncMarketingListItemModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim syncMarketingListItemModels As List(Of syncMarketingListItemModel) = New List(Of syncMarketingListItemModel)
        syncMarketingListItemModels.Add(syncMarketingListItemModel)
        Return Await Me.UpdateMarketingListItemListToSyncAsync(RecordInSync, syncMarketingListItemModels, UseMasterDatabase)
    End Function
    
    ''' <summary>
    ''' Upserts each model into the local table. A SELECT on the primary key decides between UPDATE
    ''' and INSERT, except when LocalDatabase.IsNewDatabase is set; then the lookup is skipped and
    ''' every model is inserted. Models are written one at a time without a transaction, so rows
    ''' written before a failure stay in the table.
    ''' </summary>
    Public Async Function UpdateMarketingListItemListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncMarketingListItemModels As List(Of syncMarketingListItemModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
       
        'Lets make sure we have the table on the local machine
        Dim TableCheck As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If TableCheck.Success = False Then Return TableCheck.ToServerReplyContext

        Dim TableName As String = "tblMarketingListItem"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        ' The three commands are built once and reused for every model, with their parameters
        ' cleared and re-added each time.
        Dim CheckCmd As New SqliteCommand("Select [MarketingListItem] from " & TableName & " where MarketingListItem = @MarketingListItem", LocalDatabase.LocalDatabaseConnection)
        CheckCmd.CommandType = System.Data.CommandType.Text
        Dim UpdateCmd As New SqliteCommand("Update " & TableName & " Set [MarketingListItem] = @MarketingListItem,[MarketingList] = @MarketingList,[ContactID] = @ContactID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [MarketingListItem]= @MarketingListItem", LocalDatabase.LocalDatabaseConnection)
        UpdateCmd.CommandType = System.Data.CommandType.Text
        Dim InsertCmd As New SqliteCommand("Insert into " & TableName & "([MarketingListItem],[MarketingList],[ContactID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@MarketingListItem,@MarketingList,@ContactID,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCmd.CommandType = System.Data.CommandType.Text

        Dim rtn As New ServerReplyContext
        Try

            For Each m As syncMarketingListItemModel In syncMarketingListItemModels
                Dim RecordExists As Boolean = False
                'check to see if we need to insert or update
                If LocalDatabase.IsNewDatabase = True Then
                    RecordExists = False
                Else
                    'First check to see if the record exists
                    CheckCmd.Parameters.Clear()
                    CheckCmd.Parameters.AddWithValue("@MarketingListItem", m.MarketingListItem.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await CheckCmd.ExecuteReaderAsync
                            ' Any returned row marks the record as present; the primary key allows
                            ' at most one.
                            Do While sdr.Read
                                RecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        rtn.Success = False
                        rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCmd)
                        Return rtn
                    End Try

                End If

                If RecordExists = True Then
                    UpdateCmd.Parameters.Clear()
                    Try
                        UpdateCmd.Parameters.AddWithValue("@MarketingListItem", m.MarketingListItem.ToString)
                        UpdateCmd.Parameters.AddWithValue("@MarketingList", m.MarketingList.ToString)
                        UpdateCmd.Parameters.AddWithValue("@ContactID", m.ContactID.ToString)
                        ' With RecordInSync True the row is marked as matching the server:
                        ' ModifiedDateTime is null and LastSyncDateTime is now. Otherwise
                        ' ModifiedDateTime is now and the model's own LastSyncDateTime is kept.
                        If RecordInSync = True Then
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Timestamps are local time cut to the minute. Example: a sync at
                            ' 14:05:59 stores "yyyy-MM-dd 14:05" with that day's date.
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        ' The UPDATE does not touch RecordDeleted, so a row already flagged as
                        ' deleted stays hidden from the lookups after this update.
                        Await UpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rtn.Success = False
                        rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                        Return rtn
                    End Try
                Else
                    Try
                        InsertCmd.Parameters.Clear()
                        InsertCmd.Parameters.AddWithValue("@MarketingListItem", m.MarketingListItem.ToString)
                        InsertCmd.Parameters.AddWithValue("@MarketingList", m.MarketingList.ToString)
                        InsertCmd.Parameters.AddWithValue("@ContactID", m.ContactID.ToString)
                        If RecordInSync = True Then
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        ' Inserted rows always start with RecordDeleted 0.
                        Await InsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rtn.Success = False
                        rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                        ' Leaving the loop still runs the Finally block, and the failed rtn is
                        ' then returned; models after the failing one are not written.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            rtn.Success = False
            rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
            ' Catches errors outside the per-command handlers and records the connection string as
            ' additional information.
            rtn.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every path, including the early Returns inside the Try, so the three
            ' commands are always disposed.
            CheckCmd.Dispose()
            UpdateCmd.Dispose()
            InsertCmd.Dispose()
        End Try
        Return rtn
        
    End Function
    
    ''' <summary>
    ''' With RecordInSync True the row is physically removed. Otherwise RecordDeleted is set to 1,
    ''' so the row stays in the table but the lookups no longer return it. A key with no matching
    ''' row affects nothing and still returns the default reply.
    ''' </summary>
    Public Async Function DeleteMarketingListItemToSyncAsync(ByVal RecordInSync As Boolean, ByVal MarketingListItem As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Lets make sure we have the table on the local machine
        Dim TableCheck As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If TableCheck.Success = False Then Return TableCheck.ToServerReplyContext
        Dim TableName As String = "tblMarketingListItem"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        Dim rtn As New ServerReplyContext
        If RecordInSync = True Then
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [MarketingListItem] = @MarketingListItem", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = System.Data.CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@MarketingListItem", MarketingListItem.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [MarketingListItem] = @MarketingListItem", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = System.Data.CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@MarketingListItem", MarketingListItem.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return rtn
        
    End Function
    
    ''' <summary>
    ''' Works like the single-item delete but for many keys in one statement. The keys are written
    ''' as quoted literals in an IN list rather than as parameters.
    ''' </summary>
    Public Async Function DeleteMarketingListItemListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncMarketingListItemGuids As List(Of System.Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Lets make sure we have the table on the local machine
        Dim TableCheck As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If TableCheck.Success = False Then Return TableCheck.ToServerReplyContext
        Dim TableName As String = "tblMarketingListItem"
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        Dim sGuids As String = ""
        ' Example: two GUIDs a and b produce "'a','b'"; the comma is added only before the second
        ' and later entries.
        For Each eGuid In syncMarketingListItemGuids
            If sGuids <> "" Then sGuids = sGuids & ","
            sGuids = sGuids & "'" & eGuid.ToString() & "'"
        Next

        Dim rtn As New ServerReplyContext
        ' Same choice as the single-item delete: physical delete when RecordInSync is True,
        ' otherwise the RecordDeleted flag is set to 1.
        If RecordInSync = True Then
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [MarketingListItem] In (" & sGuids & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = System.Data.CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [MarketingListItem] In (" & sGuids & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = System.Data.CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return rtn
        
    End Function
#End Region

#Region "Client Calls: Lookups"
    ''' <summary>
    ''' Returns every non-deleted row, optionally narrowed by a caller-supplied SQL predicate.
    ''' </summary>
    Public Async Function MarketingListItemLookupAsync(ByVal Optional Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKMarketingListItemModel))
        Dim rtn As New ServerLKModelListReplyContext(Of LKMarketingListItemModel)
        Dim vrtn As ServerObjectReplyContext(Of Boolean)
        vrtn = Me.ValidateLocalTable(UseMasterDatabase)
        ' The table name is worked out here even when validation fails, because the WHERE and
        ' ORDER BY text below qualify columns with it.
        Dim LocalTableName As String = "tblMarketingListItem"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        If vrtn.Success = True Then
            Dim sql As String = ""
            'Lets setup the sort order
            Dim OrderBy As String = GetLookupListSortOrder()
            ' GetLookupListSortOrder's result is appended directly after the filter, so a
            ' non-empty value has to be a complete ORDER BY clause.
            If OrderBy = "" Then OrderBy = "order by " & LocalTableName & ".MarketingList"
            sql = LookupSQL(UseMasterDatabase)

            ' The predicate text is placed into the SQL unchanged. Wrapping it in parentheses
            ' keeps an OR inside it from bypassing the RecordDeleted filter. Example: "ContactID =
            ' 'x' or MarketingList = 'y'" becomes "where (ContactID = 'x' or MarketingList = 'y')
            ' and tblMarketingListItem.RecordDeleted = 0 order by
            ' tblMarketingListItem.MarketingList".
            If Predicate = "" Then
                sql = sql & " where " & LocalTableName & ".RecordDeleted = 0 " & OrderBy
            Else
                'If we have a predicate then just go with that.
                sql = sql & " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & OrderBy
            End If

            Using cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    ' Rows are appended in query order. If reading fails partway, the models
                    ' already added stay in ModelList while Success is set to False.
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            rtn.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            rtn.Success = False
            rtn.ErrorContext = vrtn.ErrorContext
        End If
        Return rtn

    End Function 
    
    ''' <summary>
    ''' Fetches one non-deleted row by key. When no row matches, Model is never assigned and Success
    ''' is left unchanged, so callers must check Model as well as Success.
    ''' </summary>
    Public Async Function MarketingListItemLookupItemAsync(ByVal ID As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKMarketingListItemModel))
        Dim vrtn As ServerObjectReplyContext(Of Boolean)
        vrtn = Me.ValidateLocalTable(UseMasterDatabase)
        If vrtn.Success = False Then Return New ServerLKModelReplyContext(Of LKMarketingListItemModel) With {.Success = False, .ErrorContext = vrtn.ErrorContext}
        Dim LocalTableName As String = "tblMarketingListItem"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        Dim rtn As New ServerLKModelReplyContext(Of LKMarketingListItemModel)
        ' String.Format puts the ID's hyphenated text inside the quotes in place of {0}.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where MarketingListItem = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = System.Data.CommandType.Text
                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read
                        ' Each row overwrites Model; the primary key means at most one row is
                        ' read.
                        rtn.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                rtn.Success = False
                rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return rtn
    End Function
  
    ''' <summary>
    ''' Returns non-deleted rows for one contact as a ServerModelListReplyContext, not the LK list
    ''' reply type the general lookup uses. The default sort is the unqualified MarketingList
    ''' column.
    ''' </summary>
    Public Async Function MarketingListItemLookupByContactIDAsync(ByVal ContactID As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKMarketingListItemModel))
        Dim rtn As New ServerModelListReplyContext(Of LKMarketingListItemModel)
        Dim vrtn As ServerObjectReplyContext(Of Boolean)
        vrtn = Me.ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblMarketingListItem"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        If vrtn.Success = True Then
            Dim sql As String = ""
            'Lets setup the sort order
            Dim OrderBy As String = GetLookupListSortOrder
            If OrderBy = "" Then OrderBy = "order by MarketingList"
            sql = LookupSQL(UseMasterDatabase)
            ' {0} is left in the SQL and filled with the ContactID by the String.Format call on
            ' the next line.
            sql = sql & " where ContactID = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & OrderBy

            Using cmd As New SqliteCommand(String.Format(sql, ContactID), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            rtn.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            rtn.Success = False
            rtn.ErrorContext = vrtn.ErrorContext
        End If
        Return rtn
    End Function 
    
    ''' <summary>
    ''' Returns non-deleted rows for one marketing list, built the same way as the ContactID lookup.
    ''' The ORDER BY on MarketingList only has an effect when GetLookupListSortOrder supplies a
    ''' different clause, because every row here shares the same MarketingList.
    ''' </summary>
    Public Async Function MarketingListItemLookupByMarketingListAsync(ByVal MarketingList As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKMarketingListItemModel))
        Dim rtn As New ServerModelListReplyContext(Of LKMarketingListItemModel)
        Dim vrtn As ServerObjectReplyContext(Of Boolean)
        vrtn = Me.ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblMarketingListItem"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        If vrtn.Success = True Then
            Dim sql As String = ""
            'Lets setup the sort order
            Dim OrderBy As String = GetLookupListSortOrder
            If OrderBy = "" Then OrderBy = "order by MarketingList"
            sql = LookupSQL(UseMasterDatabase)
            ' {0} is filled by String.Format with the MarketingList GUID's hyphenated text,
            ' matching how the column is stored.
            sql = sql & " where MarketingList = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & OrderBy

            Using cmd As New SqliteCommand(String.Format(sql, MarketingList), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            rtn.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            rtn.Success = False
            rtn.ErrorContext = vrtn.ErrorContext
        End If
        Return rtn
    End Function 
    
#End Region


End Class
