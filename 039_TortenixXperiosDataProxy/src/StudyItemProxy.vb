' Keeps study item records in a local SQLite table and exchanges them with a remote service. Every
' SQLite method picks "tblStudyItem" or "tblStudyItemMaster" from UseMasterDatabase, which the
' constructors set, and ValidateLocalTable creates that table when it is missing or carries
' another version number. The sync writers upsert rows inside one transaction and stamp
' ModifiedDateTime and LastSyncDateTime according to RecordInSync, while the delete methods either
' remove rows or set RecordDeleted = 1. The lookups read only rows with RecordDeleted = 0 and map
' them through ReadLookup. The server methods build query strings for inherited helpers and call
' AcceptAllChanges on success, and the overloads and extensions that take UseMasterDatabase run on
' a new proxy built from that flag rather than on the caller's instance.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports System.Text.Json
Imports Microsoft.Data.Sqlite

''' <summary>
''' UseMasterDatabase, UseUnauthorisedAPIService, APIKey, LocalDatabase, GetLookupListSortOrder and
''' the server helpers are not declared here, so they come through TortenixBaseProxy.
''' </summary>
Public Class StudyItemProxy
    Inherits TortenixBaseProxy

    'Constructor
    Sub New()

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="APIKey"></param>
    ''' <param name="UseMaster"></param>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        ' With this constructor the unauthorised service is on by default, the local (non-master)
        ' table is used by default, and the key is stored for server calls.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Unlike the key constructor, this one defaults UseUnauthorisedAPIService to False and leaves
    ''' APIKey unset; every overload below that takes UseMasterDatabase builds its proxy through it.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "SQLite"

    ''' <summary>
    ''' ReplyObject is True when the table already exists at CurrentTableVersion, and False after it
    ''' has been dropped or created; Success is False when any step fails. For example, a stored
    ''' version of 0 with an existing table leads to a drop, then a create, and a reply of Success
    ''' True with ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ret As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblStudyItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using dbc As New DatabaseConnection
            'Table Version
            Dim CurrentTableVersion As Integer = 1

            'Check the table version in the local database
            Dim VerifyTableVersionRet As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbc.Connection)
            ' The version lookup's error is carried over into a Boolean reply, with False as the
            ' reply object.
            If VerifyTableVersionRet.Success = False Then
                ret = VerifyTableVersionRet.AsServerObjectReplyContext(Of Boolean)(False)
                Return ret
            End If

            'Check that the table exists
            Dim VerifyTableExistsRet As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbc.Connection)
            If VerifyTableExistsRet.Success = False Then
                Return VerifyTableExistsRet

            End If

            'Create the table if it does not exists or if it is outdated.
            If VerifyTableVersionRet.ReplyObject <> CurrentTableVersion OrElse VerifyTableExistsRet.ReplyObject = False Then
                'Delete the existing table if it exists
                If VerifyTableExistsRet.ReplyObject Then
                    ' The outdated table must be dropped first so that the create statements below
                    ' do not meet a table of the same name.
                    Dim DeleteTableRet As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbc.Connection)
                    If DeleteTableRet.Success = False Then
                        ret.Success = False
                        ret.ErrorContext = DeleteTableRet.ErrorContext
                        Return ret
                    End If
                End If

                'Create the table
                Dim cmdList As List(Of String) = StudyItemModel.GetCreateSQLite(UseMasterDatabase)
                ' The create statements run one by one on the connection without a transaction and
                ' stop at the first failure, so the statements that already ran stay applied.
                For Each cmd As String In cmdList
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(cmd, dbc.Connection)
                    If CreateReply.Success = False Then
                        ret.Success = False
                        ret.ErrorContext = CreateReply.ErrorContext
                        Return ret
                    End If
                Next
                'table been created
                ret.ReplyObject = False
            End If

        End Using
        Return ret
    End Function
    ''' <summary>
    ''' The key columns are stored as GUID text and parsed back, so a null or non-GUID value throws
    ''' here and the exception reaches the caller; Cost and StudyItemType are assigned from Object
    ''' by late-bound conversion.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKStudyItemModel
        Dim Item As New LKStudyItemModel With {.StudyItem = Guid.Parse(sdr("StudyItem")), .StudyItemDsc = sdr("StudyItemDsc"), .Study = Guid.Parse(sdr("Study")), .Cost = sdr("Cost"), .StudyItemType = sdr("StudyItemType"), .LedgerCode = Guid.Parse(sdr("LedgerCode"))}

        Return Item
    End Function

    ''' <summary>
    ''' The statement is returned without a where clause so that StudyItemLookupAsync can append its
    ''' filter and sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblStudyItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    Public Async Function UpdateStudyItemToSyncAsync(RecordInSync As Boolean, StudyItemModel As StudyItemModel) As Task(Of ServerReplyContext)
        ' The single model is wrapped in a one-element list so that it goes through the same
        ' transaction and upsert path as a batch.
        Return Await UpdateStudyItemListToSyncAsync(RecordInSync, New List(Of StudyItemModel) From {StudyItemModel})
    End Function

    ''' <summary>
    ''' As above, on the master table when UseMasterDatabase is set, else on the local one.
    ''' </summary>
    Public Async Function UpdateStudyItemToSyncAsync(RecordInSync As Boolean, StudyItemModel As StudyItemModel, UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        ' The new proxy comes from the UseMaster constructor, so it has no APIKey and
        ' UseUnauthorisedAPIService is False, whatever this instance holds.
        Return Await New StudyItemProxy(UseMasterDatabase).UpdateStudyItemToSyncAsync(RecordInSync, StudyItemModel)
    End Function

    ''' <summary>
    ''' Each model is upserted: a select by key decides between an update and an insert. When
    ''' RecordInSync is True, ModifiedDateTime is null and LastSyncDateTime is now, meaning that the
    ''' row matches the server. When it is False, ModifiedDateTime is now and LastSyncDateTime is
    ''' taken from the model, meaning that the row holds a local change. Timestamps are local time
    ''' formatted as text with milliseconds.
    ''' </summary>
    Public Async Function UpdateStudyItemListToSyncAsync(ByVal RecordInSync As Boolean, StudyItemModels As List(Of StudyItemModel)) As Task(Of ServerReplyContext)
        Dim Ret As New ServerReplyContext
        Dim TableName As String = "tblStudyItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using dbc As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, and all
            ' three commands below are enlisted in it so that the batch commits or is dropped as
            ' one.
            Using transaction As SqliteTransaction = dbc.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every item, which is why each
                ' pass clears their parameters before adding new ones.
                Dim VerifyRowExistCmd As New SqliteCommand("Select [StudyItem] from " & TableName & " where StudyItem = @StudyItem", dbc.Connection, transaction)
                VerifyRowExistCmd.CommandType = CommandType.Text

                Dim Command As New SqliteCommand("Update " & TableName & " Set [StudyItem] = @StudyItem,[StudyItemDsc] = @StudyItemDsc,[Study] = @Study,[Cost] = @Cost,[StudyItemType] = @StudyItemType,[LedgerCode] = @LedgerCode,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [StudyItem]= @StudyItem", dbc.Connection, transaction)
                Command.CommandType = CommandType.Text

                Dim InsertCmd As New SqliteCommand("Insert into " & TableName & "([StudyItem],[StudyItemDsc],[Study],[Cost],[StudyItemType],[LedgerCode],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@StudyItem,@StudyItemDsc,@Study,@Cost,@StudyItemType,@LedgerCode,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, transaction)
                InsertCmd.CommandType = CommandType.Text

                Try
                    For Each syncStudyItemModel As StudyItemModel In StudyItemModels
                        Dim isModelInLocalDatabase As Boolean = False
                        'Verify if row exist
                        '----------------------------------------
                        VerifyRowExistCmd.Parameters.Clear()
                        ' Keys are bound as GUID strings to match how they are stored and parsed
                        ' back in ReadLookup.
                        VerifyRowExistCmd.Parameters.AddWithValue("@StudyItem", syncStudyItemModel.StudyItem.ToString)

                        Try
                            Using Sdr = Await VerifyRowExistCmd.ExecuteReaderAsync
                                ' Finding any row marks the model as present; the Using block
                                ' closes the reader before the update or insert runs on the same
                                ' connection.
                                While Sdr.Read
                                    isModelInLocalDatabase = True
                                End While

                            End Using
                        Catch ex As Exception
                            ' Returning here skips the commit, so the Using blocks dispose the
                            ' open transaction with nothing from this batch committed.
                            Ret.Success = False
                            Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(VerifyRowExistCmd)
                            Return Ret
                        End Try

                        '--------------------------------
                        If isModelInLocalDatabase = True Then
                            ' The update also writes StudyItem with its own value, so the key of
                            ' an existing row never changes.
                            Command.Parameters.Clear()
                            Try
                                Command.Parameters.AddWithValue("@StudyItem", syncStudyItemModel.StudyItem.ToString)
                                Command.Parameters.AddWithValue("@StudyItemDsc", syncStudyItemModel.StudyItemDsc)
                                Command.Parameters.AddWithValue("@Study", syncStudyItemModel.Study.ToString)
                                Command.Parameters.AddWithValue("@Cost", syncStudyItemModel.Cost)
                                Command.Parameters.AddWithValue("@StudyItemType", syncStudyItemModel.StudyItemType)
                                Command.Parameters.AddWithValue("@LedgerCode", syncStudyItemModel.LedgerCode.ToString)

                                ' RecordInSync chooses which of the two timestamps records now;
                                ' the insert branch below repeats the same rule.
                                If RecordInSync Then
                                    Command.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    Command.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    Command.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    Command.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", syncStudyItemModel.LastSyncDateTime))
                                End If

                                Await Command.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Ret.Success = False
                                Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                                Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                                Return Ret
                            End Try
                        Else
                            ' New rows are inserted with RecordDeleted set to the literal 0, so
                            ' the lookups see them at once.
                            Try
                                InsertCmd.Parameters.Clear()
                                InsertCmd.Parameters.AddWithValue("@StudyItem", syncStudyItemModel.StudyItem.ToString)
                                InsertCmd.Parameters.AddWithValue("@StudyItemDsc", syncStudyItemModel.StudyItemDsc)
                                InsertCmd.Parameters.AddWithValue("@Study", syncStudyItemModel.Study.ToString)
                                InsertCmd.Parameters.AddWithValue("@Cost", syncStudyItemModel.Cost)
                                InsertCmd.Parameters.AddWithValue("@StudyItemType", syncStudyItemModel.StudyItemType)
                                InsertCmd.Parameters.AddWithValue("@LedgerCode", syncStudyItemModel.LedgerCode.ToString)

                                If RecordInSync Then
                                    InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", syncStudyItemModel.LastSyncDateTime))
                                End If

                                Await InsertCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Ret.Success = False
                                Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                                Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return Ret
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' This outer handler catches failures outside the per-command blocks, such as
                    ' a failure while iterating the list, and so attaches the connection string
                    ' instead of a command text.
                    Ret.Success = False
                    Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                    Ret.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                    Return Ret
                End Try
                ' The commit is reached only when every item has been checked and written without
                ' error.
                transaction.Commit()

            End Using
        End Using
        Return Ret
    End Function

    ''' <summary>
    ''' The list forms of the above on the master or local table as UseMasterDatabase says
    ''' (049 StudyItemViewModelCollection.UpdateListAsync): the items' keys deleted,
    ''' the items saved on the server and one item's lookup read.
    ''' </summary>
    Public Async Function DeleteStudyItemListToSyncAsync(RecordInSync As Boolean, StudyItems As List(Of Guid), UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        ' A new proxy built from the flag runs the list delete, so this instance's own
        ' UseMasterDatabase does not apply.
        Return Await New StudyItemProxy(UseMasterDatabase).DeleteStudyItemListToSyncAsync(RecordInSync, StudyItems)
    End Function

    Public Async Function UpdateStudyItemListAsync(StudyItemModels As List(Of StudyItemModel), UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        ' This forwards to the server list update, not to the SQLite table, using a proxy without
        ' an APIKey.
        Return Await New StudyItemProxy(UseMasterDatabase).UpdateStudyItemModelListAsync(StudyItemModels)
    End Function

    Public Async Function StudyItemLookupItemAsync(StudyItem As Guid, UseMasterDatabase As Boolean) As Task(Of ServerLKModelReplyContext(Of LKStudyItemModel))
        Return Await New StudyItemProxy(UseMasterDatabase).StudyItemLookupItemAsync(StudyItem)
    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is removed outright; otherwise it is only marked
    ''' RecordDeleted = 1, which hides it from the lookups while it stays in the table. A key with
    ''' no row affects nothing and leaves Ret successful.
    ''' </summary>
    Public Async Function DeleteStudyItemToSyncAsync(RecordInSync As Boolean, StudyItem As Guid) As Task(Of ServerReplyContext)
        Dim Ret As New ServerReplyContext
        Dim TableName As String = "tblStudyItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using dbc As New DatabaseConnection
            Using transaction As SqliteTransaction = dbc.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    Using DeleteCmd As New SqliteCommand("Delete from " & TableName & " where [StudyItem] = @StudyItem", dbc.Connection, transaction)
                        DeleteCmd.CommandType = CommandType.Text
                        Try
                            ' The key is bound as GUID text, the same form the upsert writes.
                            DeleteCmd.Parameters.AddWithValue("@StudyItem", StudyItem.ToString)
                            Await DeleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Ret.Success = False
                            Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                        End Try
                    End Using
                Else
                    Using UpdateCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [StudyItem] = @StudyItem", dbc.Connection, transaction)
                        UpdateCmd.CommandType = CommandType.Text
                        Try
                            UpdateCmd.Parameters.AddWithValue("@StudyItem", StudyItem.ToString)
                            Await UpdateCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Ret.Success = False
                            Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                        End Try
                    End Using
                End If
                transaction.Commit()
            End Using
        End Using
        Return Ret
    End Function

    ''' <summary>
    ''' The keys are joined into a quoted SQL list, so two GUIDs give "'guid1','guid2'".
    ''' Guid.ToString yields hex digits and hyphens only, so each literal stays well-formed. An
    ''' empty list gives "In ()", which SQLite accepts and which matches no row.
    ''' </summary>
    Public Async Function DeleteStudyItemListToSyncAsync(ByVal RecordInSync As Boolean, syncStudyItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim Ret As New ServerReplyContext
        Dim TableName As String = "tblStudyItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim sqlIDs As String = ""
        For Each item As Guid In syncStudyItemGuids
            If sqlIDs <> "" Then
                sqlIDs &= ","
            End If
            sqlIDs &= "'" & item.ToString & "'"
        Next

        Using dbc As New DatabaseConnection
            Using transaction As SqliteTransaction = dbc.Connection.BeginTransaction(True)

                ' The same rule as the single delete applies: a hard delete when in sync,
                ' otherwise a soft delete through RecordDeleted.
                If RecordInSync = True Then
                    Using DeleteCmd As New SqliteCommand("Delete from " & TableName & " where [StudyItem] In (" & sqlIDs & ")", dbc.Connection, transaction)
                        DeleteCmd.CommandType = CommandType.Text
                        Try
                            Await DeleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Ret.Success = False
                            Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                        End Try
                    End Using
                Else
                    Using UpdateCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [StudyItem] In (" & sqlIDs & ")", dbc.Connection, transaction)
                        UpdateCmd.CommandType = CommandType.Text
                        Try
                            Await UpdateCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Ret.Success = False
                            Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                        End Try
                    End Using
                End If
                transaction.Commit()
            End Using
        End Using
        Return Ret
    End Function

    ''' <summary>
    ''' Predicate is inserted as raw SQL inside parentheses, so an OR in it cannot escape the
    ''' RecordDeleted filter. For example, "A or B" becomes "where (A or B) and
    ''' tblStudyItem.RecordDeleted = 0". Callers qualify columns with the table name, as the methods
    ''' below do.
    ''' </summary>
    Public Async Function StudyItemLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKStudyItemModel))
        Dim ret As New ServerLKModelListReplyContext(Of LKStudyItemModel)
        Dim rep As List(Of LKStudyItemModel) = New List(Of LKStudyItemModel)

        Dim TableName As String = "tblStudyItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim sql As String = ""
        ' An empty sort order from the base class falls back to ordering by description.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".StudyItemDsc"
        End If
        sql = LookupSQL()
        If Predicate = "" Then
            sql &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using dbc As New DatabaseConnection
            Using cmd = New SqliteCommand(sql, dbc.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            rep.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is set only after every row has been read; on an exception the
                    ' reply goes back with Success False and no list.
                    ret.ModelList = rep
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ret
                End Try
            End Using
        End Using

        Return ret
    End Function

    Public Async Function StudyItemLookupItemAsync(StudyItem As Guid) As Task(Of ServerLKModelReplyContext(Of LKStudyItemModel))
        Dim ret As New ServerLKModelReplyContext(Of LKStudyItemModel)
        ' The table name has to match the one LookupSQL uses, or the qualified predicate would
        ' name a table absent from the query.
        Dim TableName As String = If(UseMasterDatabase, "tblStudyItemMaster", "tblStudyItem")
        ' The GUID is formatted into a quoted text literal to compare against the stored key text.
        Dim readret As ServerLKModelListReplyContext(Of LKStudyItemModel) = Await StudyItemLookupAsync(String.Format(TableName & ".StudyItem = '{0}'", StudyItem))
        If readret.Success Then
            ' FirstOrDefault gives Nothing when the key has no row or the row is soft-deleted, and
            ' Success stays True in that case.
            ret.Model = readret.ModelList.FirstOrDefault
        Else
            ' The list reply's error context is copied onto the single-item reply, with an empty
            ' string as the second argument.
            ret.SetError(readret.ErrorContext, "")
        End If
        Return ret
    End Function

    Public Async Function StudyItemLookupByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyItemModel))
        Dim TableName As String = If(UseMasterDatabase, "tblStudyItemMaster", "tblStudyItem")
        ' This filters the same lookup by ledger code, returning every non-deleted match in lookup
        ' sort order.
        Return Await StudyItemLookupAsync(String.Format("{0}.LedgerCode = '{1}'", TableName, LedgerCode))
    End Function
    Public Async Function StudyItemLookupByStudyAsync(Study As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyItemModel))
        Dim TableName As String = If(UseMasterDatabase, "tblStudyItemMaster", "tblStudyItem")
        ' This filters the same lookup by study, returning every non-deleted match in lookup sort
        ' order.
        Return Await StudyItemLookupAsync(String.Format("{0}.Study = '{1}'", TableName, Study))
    End Function


#End Region
#Region "MariaDB"
    Public Async Function GetStudyItemModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of StudyItemModel))
        ' The Boolean is formatted as True or False, so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000"; Offset and Take page through the server
        ' list.
        Dim args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of StudyItemModel)("StudyItem/GetStudyItemModelList", args).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyItemModelAsync(StudyItem As Guid) As Task(Of ServerModelReplyContext(Of StudyItemModel))
        Dim args As String = String.Format("StudyItem={0}", StudyItem)
        ' The single model is fetched from the "StudyItem" route with its key as the only
        ' argument.
        Return Await GetModelAsync(Of StudyItemModel)("StudyItem", args).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyItemModelListByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerModelListReplyContext(Of StudyItemModel))
        Dim args As String = String.Format("LedgerCode={0}", LedgerCode)
        ' The server route filters by ledger code; the local equivalent is
        ' StudyItemLookupByLedgerCodeAsync.
        Return Await GetModelListAsync(Of StudyItemModel)("StudyItem/GetStudyItemModelListByLedgerCode", args).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyItemModelListByStudyAsync(Study As Guid) As Task(Of ServerModelListReplyContext(Of StudyItemModel))
        Dim args As String = String.Format("Study={0}", Study)
        ' The server route filters by study; the local equivalent is StudyItemLookupByStudyAsync.
        Return Await GetModelListAsync(Of StudyItemModel)("StudyItem/GetStudyItemModelListByStudy", args).ConfigureAwait(False)
    End Function

    Public Async Function UpdateStudyItemModelAsync(StudyItemModel As StudyItemModel) As Task(Of ServerReplyContext)
        Dim output As ServerReplyContext = Await UpdateModelAsync(Of StudyItemModel)("StudyItem", StudyItemModel).ConfigureAwait(False)
        If output.Success Then
            ' Changes are accepted only after the server reports success, so a failed save leaves
            ' the model flagged for another attempt.
            StudyItemModel.AcceptAllChanges()
        End If
        Return output
    End Function

    Public Async Function UpdateStudyItemModelListAsync(StudyItemModels As List(Of StudyItemModel)) As Task(Of ServerReplyContext)
        If StudyItemModels.Count > 0 Then
            ' Only models that are added, modified or deleted are sent; if none are, the server
            ' call still runs with an empty list.
            Dim UpdodelList As List(Of StudyItemModel) = StudyItemModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim output As ServerReplyContext = Await UpdateModelListAsync(Of StudyItemModel)("StudyItem", UpdodelList).ConfigureAwait(False)
            If output.Success Then
                For Each m In UpdodelList
                    ' AcceptAllChanges runs only on the models that were sent, and only after a
                    ' successful reply.
                    m.AcceptAllChanges()
                Next
            End If
            Return output
        Else
            ' An empty input skips the server and returns a fresh reply context as it is
            ' constructed.
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetStudyItemToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of StudyItemModel))
        ' The entity name, the paging values and the sync split options pass straight to the
        ' inherited GetToSyncAsync.
        Return Await GetToSyncAsync(Of StudyItemModel)("StudyItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region

End Class

''' <summary>
''' The master-or-local forms of the two names that the sync looks up by name on the proxy (054
''' ProxyHelper: UpdateStudyItemListToSyncAsync, DeleteStudyItemToSyncAsync), which must stand there
''' once: on the master table when UseMasterDatabase is set, else on the local one (049's callers).
''' </summary>
Public Module StudyItemProxyExtensions

    ''' <summary>
    ''' The receiver only selects this overload; the work runs on a new proxy built from
    ''' UseMasterDatabase, so the receiver's own flag and APIKey do not apply.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Async Function DeleteStudyItemToSyncAsync(Proxy As StudyItemProxy, RecordInSync As Boolean, StudyItem As Guid, UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        Return Await New StudyItemProxy(UseMasterDatabase).DeleteStudyItemToSyncAsync(RecordInSync, StudyItem)
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Async Function UpdateStudyItemListToSyncAsync(Proxy As StudyItemProxy, RecordInSync As Boolean, StudyItemModels As IEnumerable(Of StudyItemModel), UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        ' ToList copies the sequence into the List that the instance method takes; otherwise this
        ' behaves like the delete extension above.
        Return Await New StudyItemProxy(UseMasterDatabase).UpdateStudyItemListToSyncAsync(RecordInSync, StudyItemModels.ToList)
    End Function

End Module
