' Keeps a local SQLite copy of table-definition records and forwards remote reads and saves of the
' same records to the base proxy's service helpers. On the local side, ValidateLocalTable rebuilds
' the table whenever its stored version or existence is wrong. The sync methods then insert,
' update, delete or flag rows inside one transaction, and the lookup methods select non-deleted
' rows and map each one through ReadLookup. Every local method picks "tblTable" or
' "tblTableMaster" from the inherited UseMasterDatabase flag, so that flag, set by the
' constructors, must not change between validating and using the table. Failures are mostly
' returned in reply contexts with an error context instead of being thrown.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy.LocalDatabase


''' <summary>
''' The proxy class for working with the Table Model class.
''' </summary>
Public Class TableProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Leaves every inherited setting at the base proxy's defaults.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' With an API key the unauthorised-service flag defaults to True, while the overload without a
    ''' key defaults it to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
        MyBase.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets only the database choice and service flag and leaves the API key at its base value.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns True when the table is usable afterwards. The reply starts as True and is replaced
    ''' only when the version read, the existence check, the drop or one of the create statements
    ''' fails. For example, a stored version of 6 with the table present leads to a drop and then a
    ''' rebuild. A stored version of 7 with the table present does nothing and returns True.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim tobjCRC As New ServerObjectReplyContext(Of Boolean)
        tobjCRC.ReplyObject = True
        Dim tTableName As String = "tblTable"
        ' The master variant is a separate physical table with a "Master" suffix, and every other
        ' method here derives the same name the same way.
        If Me.UseMasterDatabase Then tTableName = tTableName & "Master"


        Using tDatabaseConnection As New DatabaseConnection
            ' The stored version read from the local database is compared against this value, so
            ' changing the schema produced by GetCreateSQLite means raising this number to force a
            ' rebuild on existing databases.
            Dim tintCurrentTableVersionNo As Integer = 7

            Dim tobjSR As ServerObjectReplyContext(Of Integer) = GetLocalObjectVersionNo(tTableName, tDatabaseConnection.Connection)
            If Not (tobjSR.Success) Then
                ' Converts the failed integer reply into a Boolean reply carrying False, keeping
                ' its error details.
                tobjCRC = tobjSR.AsServerObjectReplyContext(Of Boolean)(False)
                Return tobjCRC
            End If
            Dim tblnExists As ServerObjectReplyContext(Of Boolean) = TableExists(tTableName, tDatabaseConnection.Connection)
            If Not (tblnExists.Success) Then
                Return tblnExists
            End If

            'Recreate the table if it is missing or its version number differs
            If Not (tobjSR.ReplyObject = tintCurrentTableVersionNo) OrElse Not (tblnExists.ReplyObject) Then
                ' The drop runs only when the table exists, so a missing table goes straight to
                ' creation without a failing DROP.
                If tblnExists.ReplyObject Then
                    Dim tobjCR As ServerReplyContext = ExecuteLocalSQL("Drop table " & tTableName & "", tDatabaseConnection.Connection)
                    If Not (tobjCR.Success) Then
                        tobjCRC.Success = tobjCR.Success
                        tobjCRC.ErrorContext = tobjCR.ErrorContext
                        Return tobjCRC
                    End If
                End If

                ' The create statements run one by one in list order with no transaction around
                ' them, so on a failure the statements already executed stay applied and the error
                ' of the failing one is returned.
                Dim tSyncSchedulesTableSQLite As List(Of String) = TableModel.GetCreateSQLite(MyBase.UseMasterDatabase)
                For Each tSQL In tSyncSchedulesTableSQLite
                    Dim createReply As ServerReplyContext = ExecuteLocalSQL(tSQL, tDatabaseConnection.Connection)
                    If Not (createReply.Success) Then
                        tobjCRC.Success = createReply.Success
                        tobjCRC.ErrorContext = createReply.ErrorContext
                        Return tobjCRC
                    End If
                Next
            End If
        End Using

        Return tobjCRC
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model without advancing the reader. TableID is
    ''' stored as text and parsed back to a Guid, so a malformed value throws here. The other
    ''' columns are assigned straight from the reader's object values through implicit conversion.
    ''' Archive goes through the nullable helper so a database null becomes an empty Boolean.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKTableModel
        Dim tobjLKTableModel As New LKTableModel
        With tobjLKTableModel
            .TableID = Guid.Parse(sdr("TableID"))

            .TableName = sdr("TableName")
            .TableType = sdr("TableType")
            .LargeTable = sdr("LargeTable")
            .SharedTable = sdr("SharedTable")
            .Archive = CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("Archive"), "Boolean")
        End With

        Return tobjLKTableModel
    End Function

    ''' <summary>
    ''' Returns only the unfiltered SELECT. TableLookupAsync appends the deleted-row filter and the
    ''' sort order, so calling this alone also returns soft-deleted rows.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tTableName As String = "tblTable"
        If Me.UseMasterDatabase Then tTableName = tTableName & "Master"
        Dim tstrSQL As String = "Select * from " & tTableName & ""

        Return tstrSQL
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so single and batch saves share the same upsert
    ''' and transaction logic.
    ''' </summary>
    Public Async Function UpdateTableToSyncAsync(ByVal RecordInSync As Boolean, ByVal TableModel As TableModel) As Task(Of ServerReplyContext)
        Return Await UpdateTableListToSyncAsync(RecordInSync, New List(Of TableModel) From {TableModel})
    End Function

    ''' <summary>
    ''' Upserts each model by TableID. A SELECT decides whether the row exists, then either UPDATE
    ''' or INSERT runs. With RecordInSync True, ModifiedDateTime is cleared and LastSyncDateTime is
    ''' set to now, marking the row as matching the server. With False, ModifiedDateTime is set to
    ''' now and the model's own LastSyncDateTime is kept, marking a pending local change. All rows
    ''' share one transaction that is committed only after the whole loop succeeds.
    ''' </summary>
    Public Async Function UpdateTableListToSyncAsync(ByVal RecordInSync As Boolean, ByVal TableModels As List(Of TableModel)) As Task(Of ServerReplyContext)
        Dim tobjCR As New ServerReplyContext

        Dim tTableName As String = "tblTable"
        If Me.UseMasterDatabase Then tTableName = tTableName & "Master"
        Using tDBConnection As New DatabaseConnection
            ' Microsoft.Data.Sqlite's Boolean argument requests a deferred transaction, so locks
            ' are taken by the first statement rather than at begin.
            Using tTransaction As SqliteTransaction = tDBConnection.Connection.BeginTransaction(True)
                ' The three commands are prepared once and reused for every item. Their parameters
                ' are cleared per item so values from the previous model never carry over.
                Using sdrCommandSelect As New SqliteCommand("Select [TableID] from " & tTableName & " where TableID = @TableID", tDBConnection.Connection, tTransaction)
                    sdrCommandSelect.CommandType = CommandType.Text

                    ' The update leaves RecordDeleted untouched, so a row already flagged as
                    ' deleted stays hidden from lookups after being saved again.
                    Using sdrCommandUpdate As New SqliteCommand("Update " & tTableName & " Set [TableID] = @TableID,[TableName] = @TableName,[TableType] = @TableType,[LargeTable] = @LargeTable,[SharedTable] = @SharedTable,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TableID]= @TableID", tDBConnection.Connection, tTransaction)
                        sdrCommandUpdate.CommandType = CommandType.Text

                        ' New rows always start with RecordDeleted = 0.
                        Using sdrCommandInsert As New SqliteCommand("Insert into " & tTableName & "([TableID],[TableName],[TableType],[LargeTable],[SharedTable],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TableID,@TableName,@TableType,@LargeTable,@SharedTable,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", tDBConnection.Connection, tTransaction)
                            sdrCommandInsert.CommandType = CommandType.Text

                            Try
                                For Each tobjItem As TableModel In TableModels
                                    Dim tblnExists As Boolean = False

                                    sdrCommandSelect.Parameters.Clear()
                                    ' IDs are bound as Guid.ToString text, matching how every
                                    ' other method here writes and compares TableID.
                                    sdrCommandSelect.Parameters.AddWithValue("@TableID", tobjItem.TableID.ToString)
                                    Try
                                        Using sdr As SqliteDataReader = Await sdrCommandSelect.ExecuteReaderAsync
                                            ' Any returned row marks the record as existing. The
                                            ' Using block closes the reader before the update or
                                            ' insert runs on the same connection.
                                            While sdr.Read
                                                tblnExists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        tobjCR.Success = False
                                        tobjCR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        tobjCR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrCommandSelect)
                                        Return tobjCR
                                    End Try


                                    If tblnExists Then
                                        sdrCommandUpdate.Parameters.Clear()
                                        Try
                                            sdrCommandUpdate.Parameters.AddWithValue("@TableID", tobjItem.TableID.ToString)
                                            sdrCommandUpdate.Parameters.AddWithValue("@TableName", tobjItem.TableName)
                                            sdrCommandUpdate.Parameters.AddWithValue("@TableType", tobjItem.TableType)
                                            sdrCommandUpdate.Parameters.AddWithValue("@LargeTable", tobjItem.LargeTable)
                                            sdrCommandUpdate.Parameters.AddWithValue("@SharedTable", tobjItem.SharedTable)
                                            sdrCommandUpdate.Parameters.AddWithValue("@Archive", CoreFunctions.SetSQLiteNullable(tobjItem.Archive, "Boolean"))
                                            If RecordInSync Then
                                                sdrCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Timestamps are stored as local-time text with
                                                ' millisecond precision in a sortable year-first
                                                ' format.
                                                sdrCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                sdrCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                ' The model's last sync time is written back
                                                ' unchanged, so an unsynced edit does not move the
                                                ' sync marker.
                                                sdrCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", tobjItem.LastSyncDateTime))
                                            End If
                                            Await sdrCommandUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            tobjCR.Success = False
                                            tobjCR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            tobjCR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrCommandUpdate)
                                            ' Returning here skips the commit, and disposing the
                                            ' uncommitted transaction rolls back every row written
                                            ' earlier in this batch.
                                            Return tobjCR
                                        End Try
                                    Else
                                        Try
                                            sdrCommandInsert.Parameters.Clear()
                                            sdrCommandInsert.Parameters.AddWithValue("@TableID", tobjItem.TableID.ToString)
                                            sdrCommandInsert.Parameters.AddWithValue("@TableName", tobjItem.TableName)
                                            sdrCommandInsert.Parameters.AddWithValue("@TableType", tobjItem.TableType)
                                            sdrCommandInsert.Parameters.AddWithValue("@LargeTable", tobjItem.LargeTable)
                                            sdrCommandInsert.Parameters.AddWithValue("@SharedTable", tobjItem.SharedTable)
                                            sdrCommandInsert.Parameters.AddWithValue("@Archive", CoreFunctions.SetSQLiteNullable(tobjItem.Archive, "Boolean"))
                                            If RecordInSync Then
                                                sdrCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                sdrCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                sdrCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                sdrCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", tobjItem.LastSyncDateTime))
                                            End If
                                            Await sdrCommandInsert.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            tobjCR.Success = False
                                            tobjCR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            tobjCR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrCommandInsert)
                                            Return tobjCR
                                        End Try
                                    End If

                                Next
                            Catch ex As Exception
                                ' Catches failures outside the per-command handlers, such as
                                ' reading a model property. It records the connection string
                                ' instead of a command dump as extra context.
                                tobjCR.Success = False
                                tobjCR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                tobjCR.ErrorContext.AdditionalInformation = "Connection String : " & tDBConnection.Connection.ConnectionString
                                Return tobjCR
                            End Try
                        End Using
                    End Using
                End Using
                ' Reached only when no item failed, because every failure path returns earlier.
                tTransaction.Commit()
            End Using
        End Using

        Return tobjCR
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is physically removed. Otherwise it is only flagged
    ''' RecordDeleted = 1, which hides it from the lookups while keeping it for a later sync. A
    ''' command failure is recorded in the reply, and the commit below still runs in both cases.
    ''' </summary>
    Public Async Function DeleteTableToSyncAsync(ByVal RecordInSync As Boolean, ByVal TableID As Guid) As Task(Of ServerReplyContext)
        Dim tCR As New ServerReplyContext
        Dim tTableName As String = "tblTable"
        If Me.UseMasterDatabase Then tTableName = tTableName & "Master"

        Using tDBConnection As New DatabaseConnection
            Using tTransaction As SqliteTransaction = tDBConnection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using tCommand As New SqliteCommand("Delete from " & tTableName & " where [TableID] = @TableID", tDBConnection.Connection, tTransaction)
                        tCommand.CommandType = CommandType.Text

                        Try
                            tCommand.Parameters.AddWithValue("@TableID", TableID.ToString)
                            Await tCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            tCR.Success = False
                            tCR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            tCR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tCommand)
                        End Try
                    End Using
                Else
                    Using tCommand As New SqliteCommand("Update " & tTableName & " Set RecordDeleted = 1 where [TableID] = @TableID", tDBConnection.Connection, tTransaction)
                        tCommand.CommandType = CommandType.Text
                        Try
                            tCommand.Parameters.AddWithValue("@TableID", TableID.ToString)
                            Await tCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            tCR.Success = False
                            tCR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            tCR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tCommand)
                        End Try
                    End Using
                End If
                tTransaction.Commit()
            End Using
        End Using
        Return tCR
    End Function


    ''' <summary>
    ''' Same hard-delete or soft-flag choice as the single-ID version, applied to many IDs in one
    ''' statement. The IDs are joined into a quoted, comma-separated list. For example, two GUIDs
    ''' become 'guid1','guid2' inside the IN clause. A comma is added only before the second and
    ''' later entries.
    ''' </summary>
    Public Async Function DeleteTableListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTableIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim tCR As New ServerReplyContext
        Dim tTableName As String = "tblTable"
        If Me.UseMasterDatabase Then tTableName = tTableName & "Master"
        Dim tstrTableIDs As String = ""
        For Each tGUID In syncTableIDGuids
            If Not (tstrTableIDs = "") Then tstrTableIDs = tstrTableIDs & ","
            tstrTableIDs = tstrTableIDs & "'" & tGUID.ToString & "'"
        Next
        Using tDBConnection As New DatabaseConnection
            Using tTransaction As SqliteTransaction = tDBConnection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using tCommand As New SqliteCommand("Delete from " & tTableName & " where [TableID] In (" & tstrTableIDs & ")", tDBConnection.Connection, tTransaction)
                        tCommand.CommandType = CommandType.Text
                        Try
                            Await tCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            tCR.Success = False
                            tCR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            tCR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tCommand)
                        End Try
                    End Using
                Else
                    Using tCommand As New SqliteCommand("Update " & tTableName & " Set RecordDeleted = 1 where [TableID] In (" & tstrTableIDs & ")", tDBConnection.Connection, tTransaction)
                        tCommand.CommandType = CommandType.Text
                        Try
                            Await tCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            tCR.Success = False
                            tCR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            tCR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tCommand)
                        End Try
                    End Using
                End If
                tTransaction.Commit()
            End Using
        End Using
        Return tCR
    End Function


    ''' <summary>
    ''' Get a list of Table Lookups
    ''' </summary>
    ''' <returns></returns>
    Public Async Function TableLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTableModel))
        ' Builds the final query from LookupSQL, an optional caller predicate, the RecordDeleted =
        ' 0 filter and a sort order, then maps every row through ReadLookup. The sort comes from
        ' the base proxy and falls back to ordering by TableName when it is empty.
        Dim tCR As New ServerLKModelListReplyContext(Of LKTableModel)

        Dim tTableName As String = "tblTable"
        If Me.UseMasterDatabase Then tTableName = tTableName & "Master"
        Dim tstrSQL As String = ""
        Dim tstrSQLSortOrder As String = GetLookupListSortOrder()
        If tstrSQLSortOrder = "" Then tstrSQLSortOrder = "order by " & tTableName & ".TableName"

        tstrSQL = LookupSQL()

        If Predicate = "" Then
            tstrSQL = tstrSQL & " where " & tTableName & ".RecordDeleted = 0 " & tstrSQLSortOrder
        Else

            ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
            ' deleted-row filter. It is inserted as raw SQL, so callers must quote and escape
            ' literals themselves. For example, "tblTable.TableName = 'X'" becomes "Select * from
            ' tblTable where (tblTable.TableName = 'X') and tblTable.RecordDeleted = 0 order by
            ' tblTable.TableName".
            tstrSQL = tstrSQL & " where (" & Predicate & ") "

            tstrSQL = tstrSQL & "and " & tTableName & ".RecordDeleted = 0 " & tstrSQLSortOrder
        End If

        Using tDBConnection As New DatabaseConnection
            Using sdrCommand As New SqliteCommand(tstrSQL, tDBConnection.Connection)
                sdrCommand.CommandType = CommandType.Text

                Try
                    Using sdr As SqliteDataReader = Await sdrCommand.ExecuteReaderAsync
                        Dim LookupList As New List(Of LKTableModel)
                        While sdr.Read
                            LookupList.Add(TableProxy.ReadLookup(sdr))
                        End While
                        ' A query with no matches yields an empty list, while ModelList is left
                        ' unset when the read fails.
                        tCR.ModelList = LookupList
                    End Using
                Catch ex As Exception
                    tCR.Success = False
                    tCR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    tCR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrCommand)
                    Return tCR
                End Try
            End Using
        End Using

        Return tCR
    End Function

    ''' <summary>
    ''' Get The Lookup of a TableModel
    ''' </summary>
    ''' <returns></returns>
    Public Async Function TableLookupItemAsync(ByVal TableID As Guid) As Task(Of ServerLKModelReplyContext(Of LKTableModel))
        Dim tCR As New ServerLKModelReplyContext(Of LKTableModel)

        Dim tTableName As String = If(Me.UseMasterDatabase, "tblTableMaster", "tblTable")
        ' Reuses the list lookup with an ID predicate that carries the same table-name prefix.
        Dim tCLR As ServerLKModelListReplyContext(Of LKTableModel) = Await TableLookupAsync(String.Format(tTableName & ".TableID = '{0}'", TableID))
        If tCLR.Success Then
            ' FirstOrDefault leaves Model as Nothing when no non-deleted row has that ID.
            tCR.Model = tCLR.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into the single-item reply.
            tCR.SetError(tCLR.ErrorContext, "")
        End If

        Return tCR
    End Function

    ''' <summary>
    ''' Get a list of Table Lookups by matching table id
    ''' </summary>
    ''' <returns></returns>
    Public Async Function TableLookupByTableIDAsync(ByVal TableID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTableModel))
        Dim tCR As ServerLKModelListReplyContext(Of LKTableModel)

        Dim tTableName As String = If(Me.UseMasterDatabase, "tblTableMaster", "tblTable")
        ' Same ID predicate as TableLookupItemAsync, but returns the whole list instead of its
        ' first element.
        tCR = Await TableLookupAsync(String.Format("{0}.TableID = '{1}'", tTableName, TableID))
        Return tCR
    End Function

    ''' <summary>
    ''' Get a list of Table Lookups by matching table name
    ''' </summary>
    ''' <returns></returns>
    Public Async Function TableLookupByTableNameAsync(ByVal TableName As String) As Task(Of ServerLKModelListReplyContext(Of LKTableModel))
        Dim tCR As ServerLKModelListReplyContext(Of LKTableModel)

        Dim tTableNameLookup As String = If(Me.UseMasterDatabase, "tblTableMaster", "tblTable")
        ' A Nothing name becomes an empty string, and apostrophes are doubled so the value stays
        ' one SQL literal. For example, Client's Orders becomes 'Client''s Orders'.
        tCR = Await TableLookupAsync(String.Format(tTableNameLookup & ".TableName = '{0}'", If(TableName, "").Replace("'", "''")))
        Return tCR
    End Function

    Public Async Function GetTableListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of TableModel))
        ' Values are formatted straight into the query string, so Booleans appear as "True" or
        ' "False". Unlike the name lookup, these values are not URI-escaped.
        Dim tstrParameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of TableModel)("Table/GetTableList", tstrParameters).ConfigureAwait(False)
    End Function
    Public Async Function GetTableAsync(ByVal TableID As Guid, ByVal TableDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of TableModel))
        ' The mask is passed through unchanged as an integer for the service to interpret.
        Dim tstrParameters As String = String.Format("TableID={0}&TableDependantsMask={1}", TableID, TableDependantsMask)
        Return Await GetAsync(Of TableModel)("Table", tstrParameters).ConfigureAwait(False)
    End Function
    Public Async Function GetTableByTableIDAsync(ByVal TableID As Guid, ByVal TableDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TableModel))
        ' Same parameters as GetTableAsync, but calls a list endpoint, so the result is a model
        ' list.
        Dim tstrParameters As String = String.Format("TableID={0}&TableDependantsMask={1}", TableID, TableDependantsMask)
        Return Await GetListAsync(Of TableModel)("Table/GetTableByTableID", tstrParameters).ConfigureAwait(False)
    End Function
    Public Async Function GetTableByTableNameAsync(ByVal TableName As String, ByVal TableDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TableModel))
        ' The name is URI-escaped because it can contain reserved characters, while Guid and
        ' integer values cannot. Nothing is sent as an empty name.
        Dim tstrParameters As String = String.Format("TableName={0}&TableDependantsMask={1}", Uri.EscapeDataString(If(TableName, String.Empty)), TableDependantsMask)
        Return Await GetListAsync(Of TableModel)("Table/GetTableByTableName", tstrParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is reset only after a successful save, so a failed save keeps the model's
    ''' pending changes for a retry.
    ''' </summary>
    Public Async Function UpdateTableAsync(ByVal TableModel As TableModel) As Task(Of ServerReplyContext)
        Dim tobjCR As ServerReplyContext = Await UpdateAsync(Of TableModel)("Table", TableModel).ConfigureAwait(False)
        If tobjCR.Success Then
            TableModel.AcceptAllChanges()
        End If
        Return tobjCR
    End Function
    ''' <summary>
    ''' Only added, modified or deleted models are sent, and only those are reset on success. An
    ''' empty input returns a default reply without contacting the service. A non-empty input with
    ''' no changed models still calls the service with an empty list.
    ''' </summary>
    Public Async Function UpdateTableListAsync(ByVal TableModels As List(Of TableModel)) As Task(Of ServerReplyContext)

        If TableModels.Count > 0 Then
            Dim tTableModels As List(Of TableModel) = TableModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim tCR As ServerReplyContext = Await UpdateListAsync("Table", tTableModels).ConfigureAwait(False)
            If tCR.Success Then
                For Each tModel In tTableModels
                    tModel.AcceptAllChanges()
                Next
            End If
            Return tCR
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetTableToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TableModel))
        ' Delegates the paged incremental fetch to the base helper, passing the last sync time,
        ' paging values, customer, owner and split mode unchanged.
        Return Await GetToSyncAsync(Of TableModel)("Table", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
End Class
