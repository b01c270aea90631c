' Keeps a local SQLite copy of table-column definitions and also calls a remote service for the
' same records. The local methods each open their own DatabaseConnection. The UseMasterDatabase
' flag, set by the constructors, makes every local method use either tblTableColumn or
' tblTableColumnMaster. Sync writes set ModifiedDateTime and LastSyncDateTime to tell rows that
' match the server apart from local pending changes. Deletes either remove a row or set
' RecordDeleted, and the lookups filter that flag out. The remote methods build query strings and
' hand them to the inherited GetAsync, GetListAsync, UpdateAsync, UpdateListAsync and
' GetToSyncAsync helpers.
Imports System.Net.Http
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ServiceInterface
Imports Tortenix.Core.DataEnums

''' <summary>
''' None of the settings the constructors assign, nor the remote helpers called below, is declared
''' in this class, so all of them come from TortenixBaseProxy.
''' </summary>
Public Class TableColumnProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at whatever the base
    ''' constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This overload defaults UseUnauthorisedAPIService to True, while the Boolean-only overload
    ''' below defaults it to False, so the overload chosen decides the flag when the argument is
    ''' omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so APIKey keeps the value the base constructor gave it.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Brings the local table to the expected schema. It keeps the table when it exists and its
    ''' stored version equals TableVersion; otherwise it drops the table if present and runs the
    ''' create script. The reply's ReplyObject stays True on the keep path and on a successful
    ''' rebuild, and any rows in a dropped table are gone afterwards.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim Ret As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim StrTableName As String = "tblTableColumn"
        ' Every local method appends the same suffix, so the two table names hold independent data
        ' chosen only by this flag.
        If UseMasterDatabase = True Then StrTableName &= "Master"

        Using LocalConnection As New DatabaseConnection

            'If a current table version does not exist then look for the table
            Dim TableVersion = 4

            ' If reading the stored version fails, that reply is converted with False as the reply
            ' value and returned before the existence check runs.
            Dim SiteObjectVersionNoReply = LocalDatabase.GetLocalObjectVersionNo(StrTableName, LocalConnection.Connection)
            If SiteObjectVersionNoReply.Success = False Then
                Ret = SiteObjectVersionNoReply.AsServerObjectReplyContext(False)
                Return Ret
            End If

            ' The existence check already returns the method's own reply type, so its failure is
            ' handed back unchanged.
            Dim TableExists = LocalDatabase.TableExists(StrTableName, LocalConnection.Connection)
            If TableExists.Success = False Then
                Return TableExists
            End If

            ' Both tests must pass to skip rebuilding. A stored version equal to TableVersion with
            ' the table missing still falls through to creation. A different stored version with
            ' the table present goes to the drop and then creation.
            If SiteObjectVersionNoReply.ReplyObject = TableVersion AndAlso TableExists.ReplyObject = True Then
                Return Ret
            End If

            'Drop the table
            If TableExists.ReplyObject = True Then
                ' Dropping first lets the create script reuse the same name. If the drop fails,
                ' the method returns before any create command runs, so the existing table stays
                ' as it was.
                Dim Response = LocalDatabase.ExecuteLocalSQL("Drop table " & StrTableName & "", LocalConnection.Connection)
                If Response.Success = False Then
                    Ret.Success = False
                    Ret.ErrorContext = Response.ErrorContext
                    Return Ret
                End If
            End If

            ' The commands run in the order returned, and the first failure stops the loop. No
            ' transaction wraps them, so commands that already succeeded stay applied.
            Dim Commands = TableColumnModel.GetCreateSQLite(UseMasterDatabase)

            For Each cmdText In Commands
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(cmdText, LocalConnection.Connection)
                If CreateReply.Success = False Then
                    Ret.Success = False
                    Ret.ErrorContext = CreateReply.ErrorContext
                    Return Ret
                End If
            Next

        End Using

        Return Ret
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. ColumnID and TableID are stored as text and
    ''' parsed with Guid.Parse, which throws on malformed text. TableColumnLookupAsync calls this
    ''' inside its Try, so such a throw comes back as an error reply there.
    ''' </summary>
    Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKTableColumnModel

        Dim LKTableColumnModel As New LKTableColumnModel
        LKTableColumnModel.ColumnID = Guid.Parse(sdr("ColumnID"))
        LKTableColumnModel.TableID = Guid.Parse(sdr("TableID"))
        LKTableColumnModel.ColumnName = sdr("ColumnName")
        LKTableColumnModel.ColumnFormatType = sdr("ColumnFormatType")
        LKTableColumnModel.ColumnDisplayType = sdr("ColumnDisplayType")
        LKTableColumnModel.FormatString = sdr("FormatString")
        LKTableColumnModel.ColumnLabel = sdr("ColumnLabel")
        LKTableColumnModel.ToolTipText = sdr("ToolTipText")

        Return LKTableColumnModel

    End Function

    ''' <summary>
    ''' Returns only the select clause. TableColumnLookupAsync appends the where filter and the
    ''' ordering.
    ''' </summary>
    Function LookupSQL() As String

        Dim StrTableName = "tblTableColumn"
        If UseMasterDatabase = True Then StrTableName &= "Master"

        Return "Select * from " & StrTableName & ""


    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it follows the same upsert, transaction and
    ''' timestamp rules as the list version.
    ''' </summary>
    Public Async Function UpdateTableColumnToSyncAsync(RecordInSync As Boolean, TableColumnModel As TableColumnModel) As Task(Of ServerReplyContext)

        Dim TableColumnModels As New Generic.List(Of TableColumnModel)
        TableColumnModels.Add(TableColumnModel)

        Return Await UpdateTableColumnListToSyncAsync(RecordInSync, TableColumnModels)

    End Function

    ''' <summary>
    ''' Upserts every model into the local table inside one transaction. For each model, a SELECT on
    ''' ColumnID decides between UPDATE and INSERT. The commit runs only after the whole list is
    ''' written; any failure returns first. An empty list skips the loop and commits an empty
    ''' transaction.
    ''' </summary>
    Public Async Function UpdateTableColumnListToSyncAsync(RecordInSync As Boolean, TableColumnModels As Generic.List(Of TableColumnModel)) As Task(Of ServerReplyContext)

        'Building code for when modeltype is not synced e.g. lk 
        Dim ReplyContext As New ServerReplyContext

        Dim StrTableName As String = "tblTableColumn"

        If UseMasterDatabase = True Then StrTableName &= "Master"

        Using LocalConnection As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, True requests a deferred transaction, so SQLite takes its
            ' lock only when the first statement touches the database.
            Using Tran As Microsoft.Data.Sqlite.SqliteTransaction = LocalConnection.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every model. Each pass clears
                ' their parameters first, because AddWithValue would otherwise add a second
                ' parameter of the same name beside the previous model's value.
                Dim SELECT_cmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Select [ColumnID] from " & StrTableName & " where ColumnID = @ColumnID", LocalConnection.Connection, Tran)
                SELECT_cmd.CommandType = CommandType.Text
                Dim UPDATE_cmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & StrTableName & " Set [ColumnID] = @ColumnID,[TableID] = @TableID,[ColumnName] = @ColumnName,[ColumnFormatType] = @ColumnFormatType,[ColumnDisplayType] = @ColumnDisplayType,[FormatString] = @FormatString,[ColumnLabel] = @ColumnLabel,[ToolTipText] = @ToolTipText,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ColumnID]= @ColumnID", LocalConnection.Connection, Tran)
                UPDATE_cmd.CommandType = CommandType.Text
                Dim Insert_cmd As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & StrTableName & "([ColumnID],[TableID],[ColumnName],[ColumnFormatType],[ColumnDisplayType],[FormatString],[ColumnLabel],[ToolTipText],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ColumnID,@TableID,@ColumnName,@ColumnFormatType,@ColumnDisplayType,@FormatString,@ColumnLabel,@ToolTipText,@ModifiedDateTime,@LastSyncDateTime,0)", LocalConnection.Connection, Tran)
                Insert_cmd.CommandType = CommandType.Text

                Try
                    For Each TableColumnModel In TableColumnModels
                        Dim UpdateRecord = False
                        SELECT_cmd.Parameters.Clear()
                        SELECT_cmd.Parameters.AddWithValue("@ColumnID", TableColumnModel.ColumnID.ToString)
                        Try
                            ' Any returned row sets UpdateRecord. The loop reads the reader to the
                            ' end and disposes it, so it is closed before the UPDATE or INSERT
                            ' runs on the same connection.
                            Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await SELECT_cmd.ExecuteReaderAsync()
                                While sdr.Read()
                                    UpdateRecord = True
                                End While
                            End Using
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ' Attaches the failing SELECT, as described by DocumentSQLiteCommand,
                            ' so the error shows which ColumnID was being checked.
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SELECT_cmd)
                            Return ReplyContext
                        End Try

                        ' An existing ColumnID is updated in place. The key is set to its own
                        ' value, so it never changes. RecordDeleted is not in the SET list, so a
                        ' row flagged as deleted stays flagged after an update; only the insert
                        ' writes RecordDeleted.
                        If UpdateRecord = True Then

                            UPDATE_cmd.Parameters.Clear()
                            Try
                                UPDATE_cmd.Parameters.AddWithValue("@ColumnID", TableColumnModel.ColumnID.ToString)
                                UPDATE_cmd.Parameters.AddWithValue("@TableID", TableColumnModel.TableID.ToString)
                                UPDATE_cmd.Parameters.AddWithValue("@ColumnName", TableColumnModel.ColumnName)
                                UPDATE_cmd.Parameters.AddWithValue("@ColumnFormatType", TableColumnModel.ColumnFormatType)
                                UPDATE_cmd.Parameters.AddWithValue("@ColumnDisplayType", TableColumnModel.ColumnDisplayType)
                                UPDATE_cmd.Parameters.AddWithValue("@FormatString", TableColumnModel.FormatString)
                                UPDATE_cmd.Parameters.AddWithValue("@ColumnLabel", TableColumnModel.ColumnLabel)
                                UPDATE_cmd.Parameters.AddWithValue("@ToolTipText", TableColumnModel.ToolTipText)

                                ' True means the row now matches the server, so ModifiedDateTime
                                ' is cleared to NULL and LastSyncDateTime is stamped with the
                                ' current time. False marks a local pending change:
                                ' ModifiedDateTime gets the current time and LastSyncDateTime
                                ' keeps the model's value. The fixed-width yyyy-MM-dd HH:mm:ss.fff
                                ' text has millisecond precision, so comparing it as text gives
                                ' the same order as comparing the times.
                                If RecordInSync = True Then
                                    UPDATE_cmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UPDATE_cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    UPDATE_cmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    UPDATE_cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TableColumnModel.LastSyncDateTime))
                                End If
                                Await UPDATE_cmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UPDATE_cmd)
                                Return ReplyContext
                            End Try
                        Else

                            ' A ColumnID with no existing row is inserted with RecordDeleted given
                            ' as the literal 0, so TableColumnLookupAsync returns it straight
                            ' away.
                            Try
                                Insert_cmd.Parameters.Clear()
                                Insert_cmd.Parameters.AddWithValue("@ColumnID", TableColumnModel.ColumnID.ToString)
                                Insert_cmd.Parameters.AddWithValue("@TableID", TableColumnModel.TableID.ToString)
                                Insert_cmd.Parameters.AddWithValue("@ColumnName", TableColumnModel.ColumnName)
                                Insert_cmd.Parameters.AddWithValue("@ColumnFormatType", TableColumnModel.ColumnFormatType)
                                Insert_cmd.Parameters.AddWithValue("@ColumnDisplayType", TableColumnModel.ColumnDisplayType)
                                Insert_cmd.Parameters.AddWithValue("@FormatString", TableColumnModel.FormatString)
                                Insert_cmd.Parameters.AddWithValue("@ColumnLabel", TableColumnModel.ColumnLabel)
                                Insert_cmd.Parameters.AddWithValue("@ToolTipText", TableColumnModel.ToolTipText)

                                ' Same timestamp rule as the update branch. Change both branches
                                ' together, or inserted and updated rows will be stamped
                                ' differently.
                                If RecordInSync = True Then
                                    Insert_cmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    Insert_cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    Insert_cmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    Insert_cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TableColumnModel.LastSyncDateTime))
                                End If
                                Await Insert_cmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Insert_cmd)
                                ' Like the select and update failures, an insert failure returns before
                                ' Commit, and disposing the uncommitted transaction rolls the batch back.
                                Return ReplyContext

                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches failures outside the inner Try blocks, such as clearing or adding
                    ' the SELECT parameter. It reports the connection string because no single
                    ' command applies.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalConnection.Connection.ConnectionString
                    Return ReplyContext
                End Try

                ' Reached only when every model in the list was read and written without an
                ' exception.
                Tran.Commit()

            End Using
        End Using

        Return ReplyContext

    End Function


    ''' <summary>
    ''' Removes one column locally. When RecordInSync is True, the row is deleted outright.
    ''' Otherwise RecordDeleted is set to 1, which keeps the row but hides it from
    ''' TableColumnLookupAsync, whose filter requires RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteTableColumnToSyncAsync(RecordInSync As Boolean, ColumnID As System.Guid) As Task(Of ServerReplyContext)

        'Building code for when modeltype is not synced e.g. lk 
        Dim ReplyContext As New ServerReplyContext

        Dim StrTableName As String = "tblTableColumn"

        If UseMasterDatabase = True Then StrTableName &= "Master"

        Using LocalConnection As New DatabaseConnection
            Using Tran As Microsoft.Data.Sqlite.SqliteTransaction = LocalConnection.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    Using DELETE_cmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & StrTableName & " where [ColumnID] = @ColumnID", LocalConnection.Connection, Tran)
                        With DELETE_cmd
                            .CommandType = CommandType.Text
                            Try

                                .Parameters.AddWithValue("@ColumnID", ColumnID.ToString)
                                ' An unknown ColumnID matches no row, and SQLite treats that as
                                ' success, so the reply stays as constructed.
                                Await DELETE_cmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' The error is stored in the reply and control carries on to
                                ' Tran.Commit below instead of returning here.
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DELETE_cmd)

                            End Try
                        End With
                    End Using
                Else

                    ' The soft delete changes only the flag. ModifiedDateTime and LastSyncDateTime
                    ' keep their earlier values.
                    Using UPDATE_cmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & StrTableName & " Set RecordDeleted = 1 where [ColumnID] = @ColumnID", LocalConnection.Connection, Tran)
                        With UPDATE_cmd
                            .CommandType = CommandType.Text
                            Try

                                .Parameters.AddWithValue("@ColumnID", ColumnID.ToString)
                                Await UPDATE_cmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UPDATE_cmd)

                            End Try
                        End With
                    End Using

                End If


                ' Runs on both branches, whether or not the catch above recorded an error.
                Tran.Commit()

            End Using
        End Using

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Deletes or soft-deletes many columns in a single statement, using the same RecordInSync rule
    ''' as DeleteTableColumnToSyncAsync.
    ''' </summary>
    Public Async Function DeleteTableColumnListToSyncAsync(RecordInSync As Boolean, syncColumnIDGuids As Generic.List(Of Guid)) As Task(Of ServerReplyContext)

        'Building code for when modeltype is not synced e.g. lk 
        Dim ReplyContext As New ServerReplyContext

        Dim StrTableName As String = "tblTableColumn"

        If UseMasterDatabase = True Then StrTableName &= "Master"

        ' Builds the IN list text. Two IDs give 'id1','id2', with a comma only between items. Each
        ' Guid uses its default hyphenated 36-character form, which matches the text the upsert
        ' stores through ToString.
        Dim SyncColumnIDGuidsString As String = ""
        For Each ColumnIDGuid In syncColumnIDGuids
            If SyncColumnIDGuidsString <> "" Then SyncColumnIDGuidsString &= ","
            SyncColumnIDGuidsString &= "'" & ColumnIDGuid.ToString & "'"
        Next

        Using LocalConnection As New DatabaseConnection
            Using Tran As Microsoft.Data.Sqlite.SqliteTransaction = LocalConnection.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    ' An empty ID list produces In (), which SQLite accepts and which matches no
                    ' rows, so nothing is changed.
                    Using DELETE_cmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & StrTableName & " where [ColumnID] In (" & SyncColumnIDGuidsString & ")", LocalConnection.Connection, Tran)
                        With DELETE_cmd
                            .CommandType = CommandType.Text
                            Try

                                Await DELETE_cmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DELETE_cmd)

                            End Try
                        End With
                    End Using
                Else

                    ' The soft-delete path sets RecordDeleted = 1 on every listed row and leaves
                    ' its timestamps untouched.
                    Using UPDATE_cmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & StrTableName & " Set RecordDeleted = 1 where [ColumnID] In (" & SyncColumnIDGuidsString & ")", LocalConnection.Connection, Tran)
                        With UPDATE_cmd
                            .CommandType = CommandType.Text
                            Try

                                Await UPDATE_cmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UPDATE_cmd)

                            End Try
                        End With
                    End Using

                End If


                ' As in the single-ID method, the commit also runs after a caught error.
                Tran.Commit()


            End Using
        End Using

        Return ReplyContext

    End Function


    ''' <summary>
    ''' Reads lookup models from the local table, skipping rows with RecordDeleted set. The optional
    ''' Predicate is raw SQL that the By methods below build against the current table name.
    ''' </summary>
    Public Async Function TableColumnLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTableColumnModel))

        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKTableColumnModel)

        Dim StrTableName = "tblTableColumn"
        If UseMasterDatabase = True Then StrTableName &= "Master"
        Dim SQL As String = ""
        ' Base-class value, appended verbatim, so a non-empty value must carry its own "order by".
        ' When it is empty, the rows are sorted by TableID.
        Dim sort_order As String = GetLookupListSortOrder()
        If sort_order = "" Then
            sort_order = "order by " & StrTableName & ".TableID"
        End If
        SQL = LookupSQL()

        ' Wrapping the predicate in parentheses keeps the deleted-row filter on every row. For
        ' example, "x or y" becomes "(x or y) and tblTableColumn.RecordDeleted = 0", not "x or y
        ' and ...", where the and would bind only to y.
        If Predicate = "" Then
            SQL &= " where " & StrTableName & ".RecordDeleted = 0 " & sort_order & ""
        Else
            SQL &= " where (" & Predicate & ") and " & StrTableName & ".RecordDeleted = 0 " & sort_order & ""
        End If

        Using LocalConnection As New DatabaseConnection
            ' No transaction is attached, so the query sees whatever has been committed.
            Using cmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand(SQL, LocalConnection.Connection)

                Try
                    cmd.CommandType = CommandType.Text

                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Dim LookupList As New List(Of LKTableColumnModel)
                        While sdr.Read
                            LookupList.Add(ReadLookup(sdr))
                        End While
                        ' Every row is copied into the list before the reader closes, and the
                        ' Return inside the Using still disposes the reader, command and
                        ' connection.
                        ReplyContext.ModelList = LookupList
                        Return ReplyContext
                    End Using

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ReplyContext
                End Try

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Looks up one column by ID. The Guid is formatted in the same hyphenated text form the upsert
    ''' stores. FirstOrDefault leaves Model as Nothing when no row matches or the row is
    ''' soft-deleted.
    ''' </summary>
    Public Async Function TableColumnLookupItemAsync(ColumnID As Guid) As Task(Of ServerLKModelReplyContext(Of LKTableColumnModel))

        Dim ReplyContext As New ServerLKModelReplyContext(Of LKTableColumnModel)

        Dim TableName = If(UseMasterDatabase = True, "tblTableColumnMaster", "tblTableColumn")
        Dim lookupListReply = Await TableColumnLookupAsync(String.Format(TableName & ".ColumnID = '{0}'", ColumnID))

        If lookupListReply.Success = True Then
            ReplyContext.Model = lookupListReply.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into the single-item reply, so callers check Success
            ' rather than only testing Model for Nothing.
            ReplyContext.SetError(lookupListReply.ErrorContext)
        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Returns the list reply unchanged, including any error context it carries.
    ''' </summary>
    Public Async Function TableColumnLookupByTableIDAsync(TableID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKTableColumnModel))

        Dim TableName = If(UseMasterDatabase = True, "tblTableColumnMaster", "tblTableColumn")
        Dim lookupListReply = Await TableColumnLookupAsync(String.Format("{0}.TableID = '{1}'", TableName, TableID))

        Return lookupListReply

    End Function

    Public Async Function TableColumnLookupByTableIDColumnNameAsync(TableID As System.Guid, ColumnName As String) As Task(Of ServerLKModelListReplyContext(Of LKTableColumnModel))

        Dim TableName = If(UseMasterDatabase = True, "tblTableColumnMaster", "tblTableColumn")
        ' If(ColumnName, "") turns Nothing into an empty string. Replace doubles each single
        ' quote, so it's becomes it''s and the name reads as one quoted SQL literal.
        Dim lookupListReply = Await TableColumnLookupAsync(String.Format(TableName & ".TableID = '{0}' And " & TableName & ".ColumnName = '{1}'", TableID, If(ColumnName, "").Replace("'", "''")))

        Return lookupListReply

    End Function

    ''' <summary>
    ''' Sends paging as query-string pairs. For example, IncludeArchive True, offset 0 and take 50
    ''' produce "IncludeArchive=True&amp;Offset=0&amp;Take=50", because a Boolean formats as True or
    ''' False.
    ''' </summary>
    Public Async Function GetTableColumnListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of TableColumnModel))

        Dim Predicate As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of TableColumnModel)("TableColumn/GetTableColumnList", Predicate).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Sends the mask as a plain integer. GetAsync targets the "TableColumn" route, while the list
    ''' calls name their actions in the route.
    ''' </summary>
    Public Async Function GetTableColumnAsync(ColumnID As System.Guid, TableColumnDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of TableColumnModel))

        Dim Predicate As String = String.Format("ColumnID={0}&TableColumnDependantsMask={1}", ColumnID, TableColumnDependantsMask)
        Return Await GetAsync(Of TableColumnModel)("TableColumn", Predicate).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The TableID is written in the default hyphenated Guid form, which needs no escaping in a
    ''' query string.
    ''' </summary>
    Public Async Function GetTableColumnByTableIDAsync(TableID As System.Guid, TableColumnDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TableColumnModel))

        Dim Predicate As String = String.Format("TableID={0}&TableColumnDependantsMask={1}", TableID, TableColumnDependantsMask)
        Return Await GetListAsync(Of TableColumnModel)("TableColumn/GetTableColumnByTableID", Predicate).ConfigureAwait(False)

    End Function

    Public Async Function GetTableColumnByTableIDColumnNameAsync(TableID As System.Guid, ColumnName As String, TableColumnDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TableColumnModel))

        ' Uri.EscapeDataString stops characters in the name from breaking the query string; for
        ' example, "a&b" becomes "a%26b" and does not start a new pair. A Nothing name is sent as
        ' empty.
        Dim Predicate As String = String.Format("TableID={0}&ColumnName={1}&TableColumnDependantsMask={2}", TableID, Uri.EscapeDataString(If(ColumnName, String.Empty)), TableColumnDependantsMask)
        Return Await GetListAsync(Of TableColumnModel)("TableColumn/GetTableColumnByTableIDColumnName", Predicate).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful reply, so a failed update leaves the model's
    ''' change tracking as it was for another attempt.
    ''' </summary>
    Public Async Function UpdateTableColumnAsync(TableColumnModel As TableColumnModel) As Task(Of ServerReplyContext)

        Dim cntxt = Await UpdateAsync("TableColumn", TableColumnModel).ConfigureAwait(False)

        If cntxt.Success = True Then TableColumnModel.AcceptAllChanges()

        Return cntxt

    End Function

    ''' <summary>
    ''' Sends only models that are added, modified or deleted, and accepts changes only on those and
    ''' only after success. An empty input list returns a new reply without calling the service.
    ''' </summary>
    Public Async Function UpdateTableColumnListAsync(TableColumnModels As Generic.List(Of TableColumnModel)) As Task(Of ServerReplyContext)

        If TableColumnModels.Count > 0 Then

            Dim TableColumnUpdates As Generic.List(Of TableColumnModel) = TableColumnModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList

            Dim cntxt = Await UpdateListAsync("TableColumn", TableColumnUpdates).ConfigureAwait(False)

            If cntxt.Success = True Then
                For Each m In TableColumnUpdates
                    m.AcceptAllChanges()
                Next
            End If

            Return cntxt

        End If

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Passes the sync window, paging, customer, owner and split mode unchanged to the base
    ''' GetToSyncAsync under the "TableColumn" route.
    ''' </summary>
    Public Async Function GetTableColumnToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As System.Guid, Owner As System.Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TableColumnModel))

        Return Await GetToSyncAsync(Of TableColumnModel)("TableColumn", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

End Class
