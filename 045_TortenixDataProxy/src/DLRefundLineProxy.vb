' Keeps refund lines available in two ways: it forwards reads and saves to the remote service, and
' it keeps a local SQLite copy in tblDLRefundLine, or in tblDLRefundLineMaster when the master
' flag is set. Every local method first calls ValidateLocalTable. That call creates or rebuilds
' the table against version 2 in tblSyncTables and caches the table name in
' LocalDatabase.ValidatedObjectList, so later calls skip the check. The sync writers insert or
' update rows and stamp them with modified or sync times. The delete methods either remove rows or
' flag RecordDeleted, and every lookup filters on RecordDeleted = 0 before mapping rows through
' ReadLookup into LKDLRefundLineModel objects.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Public Class DLRefundLineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey unset, so it holds whatever the base proxy gives it until a caller assigns
    ''' one.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key on the base proxy, where the remote Get and Update helpers inherited from
    ''' TortenixBaseProxy can use it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Helper Functions"

    ''' <summary>
    '''  Validates the table setup in a root proxy, creating or rebuilding the local table when its version has changed.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True, meaning the table was already in place; it only becomes
        ' False when this call has just built the table, so callers can tell a fresh, empty table
        ' from an existing one.
        Dim objReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblDLRefundLine"
        ' With the master flag the name becomes tblDLRefundLineMaster, and the cache entry, index
        ' names and tblSyncTables row below all use that longer name.
        If UseMasterDatabase Then TableName += "Master"

        ' After one successful validation the name sits in the cached list, and every later call
        ' returns the initial True reply without touching the database.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' This number must stay in step with the literal 2 written into tblSyncTables by the
            ' insert and update below, or the table would be rebuilt on every new session.
            Dim CurrVersionNo As Integer = 2
            ' A failed version read is returned as a failed Boolean reply, so the caller gets the
            ' error and the name is not cached.
            Dim SVVReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not SVVReply.Success Then
                objReply = SVVReply.asServerObjectReplyContext(False)
                Return objReply
            End If

            'We have to be carefull here, the table may exist but be an old version.
            Dim ExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If Not ExistsReply.Success Then Return ExistsReply

            ' Rebuilds when the stored version differs or the table is missing. For example,
            ' stored version 1 with an existing table leads to a drop and re-create, while stored
            ' version 2 with no table leads to a create only.
            If SVVReply.ReplyObject <> CurrVersionNo OrElse Not ExistsReply.ReplyObject = True Then
                If ExistsReply.ReplyObject Then
                    ' Dropping an old-version table discards all of its local rows, so anything
                    ' not yet synced is lost when the version number changes.
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not DropReply.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = DropReply.ErrorContext
                        Return objReply
                    End If
                End If
                ' GUIDs are stored as text and read back with Guid.Parse; RecordDeleted holds the
                ' soft-delete flag that every lookup filters on, and ModifiedDateTime and
                ' LastSyncDateTime carry the sync stamps.
                Dim CreateString As New Text.StringBuilder
                CreateString.AppendLine("CREATE TABLE " & TableName & "(")
                CreateString.AppendLine("  [TransLineID] [text]  Not NULL Primary Key, ")
                CreateString.AppendLine("  [TransID] [text]  Not NULL, ")
                CreateString.AppendLine("  [RefundType] [tinyint]  Not NULL, ")
                CreateString.AppendLine("  [CardTransaction] [text]  NULL, ")
                CreateString.AppendLine("  [ManualRef] [nvarchar]  Not NULL, ")
                CreateString.AppendLine("  [TransValue] [money]  Not NULL, ")
                CreateString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                CreateString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                CreateString.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(CreateString.ToString)
                If Not CreateReply.Success Then
                    objReply.Success = False
                    objReply.ErrorContext = CreateReply.ErrorContext
                    Return objReply
                End If

                'Add an index on the TransID, we'll look this up all the time, and we don't have a foreign key.
                CreateString = New Text.StringBuilder
                ' For the master table this gives an index named tblDLRefundLineMaster_TransID, so
                ' the plain and master tables never clash over index names.
                CreateString.AppendLine("CREATE INDEX " & TableName & "_TransID On " & TableName & " (TransID)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(CreateString.ToString)
                If Not CreateReply.Success Then
                    objReply.Success = False
                    objReply.ErrorContext = CreateReply.ErrorContext
                    Return objReply
                End If

                'Add an index on the CardTransaction so we can easilly update the row.
                CreateString = New Text.StringBuilder
                CreateString.AppendLine("CREATE INDEX " & TableName & "_CardTransaction On " & TableName & " (CardTransaction)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(CreateString.ToString)
                If Not CreateReply.Success Then
                    objReply.Success = False
                    objReply.ErrorContext = CreateReply.ErrorContext
                    Return objReply
                End If

                ' A stored version of -1 is treated as having no row in tblSyncTables, so a new
                ' row is inserted; any other value means a row exists and only its version is
                ' updated.
                If SVVReply.ReplyObject = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',2)")
                    If Not CreateReply.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = CreateReply.ErrorContext
                        Return objReply
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & TableName & "'")
                    If Not CreateReply.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = CreateReply.ErrorContext
                        Return objReply
                    End If
                End If
                ' Reports that the table was just created, which GetDLRefundLineToSyncAsync passes
                ' on to GetToSyncAsync.
                objReply.ReplyObject = False
            End If
            ' The name is only cached once every step has succeeded, because any failure above
            ' returns before this line.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If

        Return objReply
    End Function
    ''' <summary>
    ''' Maps the current reader row by column name, so it works with the Select * from LookupSQL.
    ''' The text key columns are parsed back into GUIDs, so a malformed value throws, and the
    ''' calling lookup's Catch turns that into a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKDLRefundLineModel
        Dim objModel As New LKDLRefundLineModel
        objModel.TransLineID = Guid.Parse(CStr(sdr("TransLineID")))
        objModel.TransID = Guid.Parse(CStr(sdr("TransID")))
        objModel.RefundType = CByte(sdr("RefundType"))
        ' CardTransaction is the only nullable column that is read; the helper converts a database
        ' null into an empty nullable Guid instead of failing the parse.
        objModel.CardTransaction = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction"), "Guid")
        objModel.ManualRef = CStr(sdr("ManualRef"))
        objModel.TransValue = CDec(sdr("TransValue"))
        Return objModel
    End Function
    ''' <summary>
    ''' Builds the bare select that every local lookup extends with its own where and order by
    ''' clauses; it has no trailing space, so each caller's clause begins with a space.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblDLRefundLine"
        If UseMasterDatabase Then TableName += "Master"
        Return ("Select * from " & TableName & "")
    End Function
#End Region

    Public Async Function GetDLRefundLineListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundLineModel))
        ' For example, IncludeArchive True, Offset 20 and Take 10 give the query string
        ' IncludeArchive=True&Offset=20&Take=10.
        Dim Filters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of DLRefundLineModel)("DLRefundLine/GetDLRefundLineListAsync", Filters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLRefundLineAsync(ByVal TransLineID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DLRefundLineModel))
        Dim Filters As String = String.Format("TransLineID={0}", TransLineID)
        ' The plain DLRefundLine path is used here, unlike the named list endpoints, and the
        ' single key is passed as the filter.
        Return Await GetAsync(Of DLRefundLineModel)("DLRefundLine", Filters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLRefundLineByTransIDAsync(ByVal TransID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundLineModel))
        Dim Filters As String = String.Format("TransID={0}", TransID)
        Return Await GetListAsync(Of DLRefundLineModel)("DLRefundLine/GetDLRefundLineByTransIDAsync", Filters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLRefundLineByCardTransactionAsync(ByVal CardTransaction As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundLineModel))
        Dim Filters As String = String.Format("CardTransaction={0}", CardTransaction)
        Return Await GetListAsync(Of DLRefundLineModel)("DLRefundLine/GetDLRefundLineByCardTransactionAsync", Filters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdateDLRefundLineAsync(ByVal DLRefundLineModel As DLRefundLineModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext = Await UpdateAsync("DLRefundLine", DLRefundLineModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is reset only after the server confirms the save, so a failed save
        ' leaves the model marked as changed and it can be retried.
        If cmd.Success Then DLRefundLineModel.AcceptAllChanges()
        Return cmd
    End Function

    Public Async Function UpdateDLRefundLineListAsync(ByVal DLRefundLineModels As List(Of DLRefundLineModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        'We only want to send changed records here.
        If DLRefundLineModels.Count > 0 Then
            ' Unchanged models are dropped here, so only added, modified or deleted rows are sent;
            ' if none qualify, an empty list is still passed to UpdateListAsync.
            Dim UpdateList As List(Of DLRefundLineModel) = (From m As DLRefundLineModel In DLRefundLineModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim cmd As ServerReplyContext = Await UpdateListAsync("DLRefundLine", UpdateList, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                ' Only the models that were sent have their changes accepted; any unchanged models
                ' in the input were never dirty.
                For Each m In UpdateList
                    'Ok, so it was saved correctly on the server, we can assume all changes have been saved successfully
                    m.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            ' An empty input makes no server call and returns a freshly constructed reply.
            Return New ServerReplyContext
        End If
    End Function

    'We are querying by the last sync date time here, because we want to get a batch of records to sync from the server.
    Public Async Function GetDLRefundLineToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDLRefundLineModel))
        ' The local table must exist before the sync batch is read, and its ReplyObject, True for
        ' an existing table and False for a newly built one, is passed on to GetToSyncAsync.
        Dim objReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If objReply.Success Then
            'Otherwise the table is setup correctly, we can get the top param records.
            Return Await GetToSyncAsync(Of syncDLRefundLineModel)("DLRefundLine", objReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        End If

        ' On a validation failure the Boolean reply's error context is copied into the list-shaped
        ' reply type that this method returns.
        Dim srvReply As New ServerLKModelListReplyContext(Of syncDLRefundLineModel)
        srvReply.SetError(objReply.ErrorContext, "")
        Return srvReply
    End Function
    Public Async Function UpdateDLRefundLineToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDLRefundLineModel As syncDLRefundLineModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so single and batch writes follow the same
        ' insert-or-update path.
        Dim lstObjects As New List(Of syncDLRefundLineModel)
        lstObjects.Add(syncDLRefundLineModel)
        Return Await UpdateDLRefundLineListToSyncAsync(RecordInSync, lstObjects, UseMasterDatabase)
    End Function
    'This will update record already written to the database, ready for syncing.
    Public Async Function UpdateDLRefundLineListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDLRefundLineModels As List(Of syncDLRefundLineModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim objReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' A validation failure stops the batch before any command is created, and the error is
        ' returned as a plain ServerReplyContext.
        If Not objReply.Success Then Return objReply.ToServerReplyContext

        Dim TableName As String = "tblDLRefundLine"
        If UseMasterDatabase Then TableName += "Master"

        'Setup the queries.
        Dim scmdCheck As New SqliteCommand("Select [TransLineID] from " & TableName & " where TransLineID = @TransLineID", LocalDatabase.LocalDatabaseConnection)
        scmdCheck.CommandType = CommandType.Text
        ' The update leaves RecordDeleted untouched, so a row that was soft-deleted locally stays
        ' hidden from lookups even after its data is rewritten.
        Dim scmdUpdate As New SqliteCommand("Update " & TableName &
                                            " Set [TransLineID] = @TransLineID," &
                                              "[TransID] = @TransID," &
                                              "[RefundType] = @RefundType," &
                                              "[CardTransaction] = @CardTransaction," &
                                              "[ManualRef] = @ManualRef," &
                                              "[TransValue] = @TransValue," &
                                              "[ModifiedDateTime] = @ModifiedDateTime," &
                                              " [LastSyncDateTime] = @LastSyncDateTime" &
                                            " Where  [TransLineID]= @TransLineID", LocalDatabase.LocalDatabaseConnection)
        scmdUpdate.CommandType = CommandType.Text
        ' New rows are always inserted with RecordDeleted = 0, which makes them visible to the
        ' lookups straight away.
        Dim scmdInsert As New SqliteCommand("Insert into " & TableName &
                                            "([TransLineID],[TransID],[RefundType],[CardTransaction],[ManualRef],[TransValue]," &
                                             "[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (" &
                                            "@TransLineID,@TransID,@RefundType,@CardTransaction,@ManualRef,@TransValue," &
                                            "@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        scmdInsert.CommandType = CommandType.Text

        'Now we want to write the record.
        Dim UpdReply As New ServerReplyContext
        ' The three commands are built once and reused for every model, and their parameters are
        ' cleared before each use; the Finally block disposes them on every exit path, including
        ' the early Returns.
        Try
            For Each m In syncDLRefundLineModels
                Dim RecordExists As Boolean = False
                ' On a new database the existence query is skipped and every model goes straight
                ' to the insert.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    scmdCheck.Parameters.Clear()
                    scmdCheck.Parameters.AddWithValue("@TransLineID", m.TransLineID.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await scmdCheck.ExecuteReaderAsync
                            ' Any returned row means the key is already present; the loop only
                            ' drains the reader.
                            While sdr.Read()
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        UpdReply.Success = False
                        UpdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        UpdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdCheck)
                        Return UpdReply
                    End Try
                End If


                If RecordExists Then
                    scmdUpdate.Parameters.Clear()
                    Try
                        scmdUpdate.Parameters.AddWithValue("@TransLineID", m.TransLineID.ToString)
                        scmdUpdate.Parameters.AddWithValue("@TransID", m.TransID.ToString)
                        scmdUpdate.Parameters.AddWithValue("@RefundType", m.RefundType)
                        scmdUpdate.Parameters.AddWithValue("@CardTransaction", ProxyHelper.SetSQLiteNullable(m.CardTransaction, "Guid"))
                        scmdUpdate.Parameters.AddWithValue("@ManualRef", CStr(m.ManualRef))
                        scmdUpdate.Parameters.AddWithValue("@TransValue", m.TransValue)
                        ' RecordInSync True means the data matches the server, so ModifiedDateTime
                        ' is cleared and LastSyncDateTime is set to now. False marks a local
                        ' change: ModifiedDateTime becomes now, and the model's own
                        ' LastSyncDateTime is kept.
                        If RecordInSync Then
                            scmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are written as text to the minute, so seconds are dropped; a
                            ' save at 14:05:59 is stored as 14:05.
                            scmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            scmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            scmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        ' A failed check or update returns at once, but rows already written
                        ' earlier in this batch stay written, because no transaction wraps the
                        ' loop.
                        Await scmdUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        UpdReply.Success = False
                        UpdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        UpdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdUpdate)
                        Return UpdReply
                    End Try
                Else
                    Try
                        scmdInsert.Parameters.Clear()
                        scmdInsert.Parameters.AddWithValue("@TransLineID", m.TransLineID.ToString)
                        scmdInsert.Parameters.AddWithValue("@TransID", m.TransID.ToString)
                        scmdInsert.Parameters.AddWithValue("@RefundType", m.RefundType)
                        scmdInsert.Parameters.AddWithValue("@CardTransaction", ProxyHelper.SetSQLiteNullable(m.CardTransaction, "Guid"))
                        scmdInsert.Parameters.AddWithValue("@ManualRef", CStr(m.ManualRef))
                        scmdInsert.Parameters.AddWithValue("@TransValue", m.TransValue)
                        If RecordInSync Then
                            scmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            scmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            scmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            scmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        ' When an insert fails, the reply is marked failed and Exit For ends the
                        ' loop, so later models are not written while earlier ones stay saved.
                        Await scmdInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        UpdReply.Success = False
                        UpdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        UpdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdInsert)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            UpdReply.Success = False
            UpdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            UpdReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            scmdCheck.Dispose()
            scmdUpdate.Dispose()
            scmdInsert.Dispose()
        End Try
        Return UpdReply
    End Function

    Public Async Function DeleteDLRefundLineToSyncAsync(ByVal RecordInSync As Boolean, ByVal TransLineID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim objReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not objReply.Success Then Return objReply.ToServerReplyContext

        Dim TableName As String = "tblDLRefundLine"
        If UseMasterDatabase Then TableName += "Master"

        'We are not checking anything here, we just delete records.
        Dim UpdReply As New ServerReplyContext

        ' RecordInSync True removes the row outright. Otherwise the row is only flagged with
        ' RecordDeleted = 1, so it drops out of the lookups but stays in the table.
        If RecordInSync Then
            Dim scmdDelete As New SqliteCommand("Delete from " & TableName & " where [TransLineID] = @TransLineID", LocalDatabase.LocalDatabaseConnection)
            Using scmdDelete
                scmdDelete.CommandType = CommandType.Text
                Try
                    scmdDelete.Parameters.AddWithValue("@TransLineID", TransLineID.ToString)
                    Await scmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    UpdReply.Success = False
                    UpdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    UpdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdDelete)
                End Try
            End Using
        Else
            ' If no row has this key, the update affects nothing and the reply still reports
            ' success.
            Dim scmdUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TransLineID] = @TransLineID", LocalDatabase.LocalDatabaseConnection)
            Using scmdUpdate
                scmdUpdate.CommandType = CommandType.Text
                Try
                    scmdUpdate.Parameters.AddWithValue("@TransLineID", TransLineID.ToString)
                    Await scmdUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    UpdReply.Success = False
                    UpdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    UpdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdUpdate)
                End Try
            End Using
        End If
        Return UpdReply

    End Function
    Public Async Function DeleteDLRefundLineListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTransLineIDGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim objReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not objReply.Success Then Return objReply.ToServerReplyContext

        Dim TableName As String = "tblDLRefundLine"
        If UseMasterDatabase Then TableName += "Master"

        ' Builds a quoted, comma-separated list of keys from the GUIDs' text form, for example
        ' 'g1','g2' for two entries, which is then placed inside the In clause below.
        Dim whereList As String = ""
        For Each m In syncTransLineIDGuids
            If whereList <> "" Then whereList += ","
            whereList = whereList & "'" & m.ToString & "'"
        Next


        'We are not checking anything here, we just delete records.
        Dim UpdReply As New ServerReplyContext

        If RecordInSync Then
            ' Every listed key is handled in one statement, so either the whole command succeeds
            ' or the single failure is reported for the whole list.
            Dim scmdDelete As New SqliteCommand("Delete from " & TableName & " where [TransLineID] In (" & whereList & ")", LocalDatabase.LocalDatabaseConnection)
            Using scmdDelete
                scmdDelete.CommandType = CommandType.Text
                Try
                    Await scmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    UpdReply.Success = False
                    UpdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    UpdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdDelete)
                End Try
            End Using
        Else

            ' Soft-deletes every listed row at once; keys that match no row are simply not
            ' affected.
            Dim scmdUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TransLineID] In (" & whereList & ")", LocalDatabase.LocalDatabaseConnection)
            Using scmdUpdate
                scmdUpdate.CommandType = CommandType.Text
                Try
                    Await scmdUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    UpdReply.Success = False
                    UpdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    UpdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdUpdate)
                End Try
            End Using

        End If
        Return UpdReply

    End Function

    Public Async Function DLRefundLineLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDLRefundLineModel))
        Dim objReply As New ServerLKModelListReplyContext(Of LKDLRefundLineModel)
        'We are reading from a local database.
        'Before reading the data, we know we need to check and validate the table
        Dim vReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblDLRefundLine"
        If UseMasterDatabase Then TableName += "Master"

        If vReply.Success Then
            Dim sqlLookup As String = ""

            Dim OrderBy As String = Me.GetLookupListSortOrder
            ' A sort order from the base proxy takes priority; only an empty one falls back to
            ' ordering by TransID.
            If OrderBy = "" Then OrderBy = "order by " & TableName & ".TransID"

            sqlLookup = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sqlLookup += " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                ' The caller's predicate is wrapped in parentheses, so an OR inside it cannot get
                ' around the RecordDeleted filter. For example, A or B becomes where (A or B) and
                ' tblDLRefundLine.RecordDeleted = 0.
                sqlLookup += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If
            Dim scmdLK As New SqliteCommand(sqlLookup, LocalDatabase.LocalDatabaseConnection)

            Using scmdLK
                Try
                    scmdLK.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await scmdLK.ExecuteReaderAsync
                        While sdr.Read()
                            ' Each non-deleted row is mapped through ReadLookup in the order set
                            ' by OrderBy.
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return objReply
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdLK)
                    Return objReply
                End Try
            End Using
        End If
        ' Only reached when validation failed, because both the success and error paths inside the
        ' Using block return.
        objReply.Success = False
        objReply.ErrorContext = vReply.ErrorContext
        Return objReply
    End Function

    Public Async Function DLRefundLineLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDLRefundLineModel))
        'We are reading from a local database.
        'Before reading the data, we know we need to check and validate the table
        Dim vReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' A validation failure returns a new failed reply without building any query.
        If Not vReply.Success Then Return New ServerLKModelReplyContext(Of LKDLRefundLineModel) With {.Success = False, .ErrorContext = vReply.ErrorContext}

        Dim TableName As String = "tblDLRefundLine"
        If UseMasterDatabase Then TableName += "Master"

        Dim objReply As New ServerLKModelReplyContext(Of LKDLRefundLineModel)
        ' The key is written into the SQL in the same default GUID text form that the sync writers
        ' store, so the comparison matches the stored text exactly.
        Dim scmdLK As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) + " where TransLineID = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

        Using scmdLK
            Try
                scmdLK.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await scmdLK.ExecuteReaderAsync
                    While sdr.Read()
                        ' TransLineID is the primary key, so at most one row matches; if none
                        ' matches, Model keeps whatever the new reply was created with.
                        objReply.Model = ReadLookup(sdr)
                    End While
                End Using
                Return objReply
            Catch ex As Exception
                objReply.Success = False
                objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdLK)
                Return objReply
            End Try
        End Using

    End Function
    Public Async Function DLRefundLineLookupByTransIDAsync(ByVal TransID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLRefundLineModel))
        Dim objReply As New ServerModelListReplyContext(Of LKDLRefundLineModel)
        'We are reading from a local database.
        'Before reading the data, we know we need to check and validate the table

        Dim vReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vReply.Success Then
            objReply.Success = False
            objReply.ErrorContext = vReply.ErrorContext
            Return objReply
        End If

        Dim TableName As String = "tblDLRefundLine"
        If UseMasterDatabase Then TableName += "Master"

        Dim sqlLookup As String = ""
        Dim OrderBy As String = Me.GetLookupListSortOrder
        ' The same override-or-TransID ordering is used as in the general lookup, so lists come
        ' back sorted the same way.
        If OrderBy = "" Then OrderBy = "order by " & TableName & ".TransID"

        sqlLookup = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled afterwards by String.Format with the GUID's default text
        ' form, which matches how TransID is stored.
        sqlLookup += " where " & TableName & ".TransID = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
        ' String.Format runs over the whole statement, including OrderBy, after the sort order has
        ' been appended.
        Dim scmdLK As New SqliteCommand(String.Format(sqlLookup, TransID), LocalDatabase.LocalDatabaseConnection)

        Using scmdLK
            Try
                scmdLK.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await scmdLK.ExecuteReaderAsync
                    While sdr.Read()
                        objReply.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return objReply
            Catch ex As Exception
                objReply.Success = False
                objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdLK)
                Return objReply
            End Try
        End Using
    End Function
    Public Async Function DLRefundLineLookupByCardTransactionAsync(ByVal CardTransaction As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLRefundLineModel))
        Dim objReply As New ServerModelListReplyContext(Of LKDLRefundLineModel)
        'We are reading from a local database.
        'Before reading the data, we know we need to check and validate the table

        Dim vReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vReply.Success Then
            objReply.Success = False
            objReply.ErrorContext = vReply.ErrorContext
            Return objReply
        End If

        Dim TableName As String = "tblDLRefundLine"
        If UseMasterDatabase Then TableName += "Master"

        Dim sqlLookup As String = ""
        Dim OrderBy As String = Me.GetLookupListSortOrder
        If OrderBy = "" Then OrderBy = "order by " & TableName & ".TransID"

        sqlLookup = LookupSQL(UseMasterDatabase)
        ' Uses the CardTransaction index built during validation. Rows whose CardTransaction is
        ' null never match, because the comparison is made against a quoted GUID.
        sqlLookup += " where " & TableName & ".CardTransaction = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
        Dim scmdLK As New SqliteCommand(String.Format(sqlLookup, CardTransaction), LocalDatabase.LocalDatabaseConnection)

        Using scmdLK
            Try
                scmdLK.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await scmdLK.ExecuteReaderAsync
                    While sdr.Read()
                        objReply.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return objReply
            Catch ex As Exception
                objReply.Success = False
                objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdLK)
                Return objReply
            End Try
        End Using
    End Function

End Class
