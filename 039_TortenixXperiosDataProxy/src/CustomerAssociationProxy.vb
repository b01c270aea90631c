' Keeps customer association rows in a local SQLite table and reaches the remote service for the
' same records. Each local operation builds its table name the same way, adding "Master" when
' UseMasterDatabase is set, so one instance always works against a single table.
' ValidateLocalTable should run before the local reads and writes, because it creates the table or
' rebuilds it when the stored version differs. The sync methods write server rows locally inside
' one transaction per call, and the lookup methods read non-deleted rows back as lookup models
' through ReadLookup. The remaining methods pass identifiers to the base proxy's HTTP helpers and
' return its replies unchanged.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Proxy for customer association data; the local database connection, API key and HTTP helpers all
''' come from the base proxy.
''' </summary>
Public Class CustomerAssociationProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Leaves the base proxy's settings at their defaults, so the local table is the non-master one
    ''' unless UseMasterDatabase is set later.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Unlike the overload below, this one defaults UseUnauthorisedAPIService to True and also
    ''' stores the API key for the service calls.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is set here, and UseUnauthorisedAPIService defaults to False.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Database"

#Region "Validate Local Database Table"
    ''' <summary>
    ''' Returns True in ReplyObject when the table already existed at the current version. Returns
    ''' False either when the table was just created or rebuilt, or when a step failed, in which
    ''' case Success is False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        Dim TableName As String = "tblCustomerAssociation"
        If UseMasterDatabase Then TableName &= "Master"

        Using dbcon As New DatabaseConnection
            ' Schema version this code expects. Raising it makes every existing local table be
            ' dropped and recreated on the next call.
            Dim _currentVersionNo As Integer = 1
            Dim _LocalVersionNoReply = LocalDatabase.GetLocalObjectVersionNo(TableName, dbcon.Connection)
            If Not _LocalVersionNoReply.Success Then
                ' The version lookup failed, so its error is returned with ReplyObject set to
                ' False.
                reply = _LocalVersionNoReply.AsServerObjectReplyContext(False)
                Return reply
            End If

            Dim _tableExistsReply = LocalDatabase.TableExists(TableName, dbcon.Connection)
            If Not _tableExistsReply.Success Then
                Return _tableExistsReply
            End If

            ' A rebuild happens when the stored version differs or the table is missing. For
            ' example, a stored version of 0 with an existing table leads to a drop, then the
            ' create script, then a return of False.
            If Not _LocalVersionNoReply.ReplyObject = _currentVersionNo OrElse Not _tableExistsReply.ReplyObject Then
                If _tableExistsReply.ReplyObject Then
                    ' Dropping the table discards all local rows. Recreating them is left to the
                    ' sync methods.
                    Dim dbReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbcon.Connection)
                    If Not dbReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = dbReply.ErrorContext
                        Return reply
                    End If
                End If
                ' The model supplies the create statements for the chosen table variant. They run
                ' in order, and the first failure stops the loop, which can leave a partial
                ' schema.
                For Each itm As String In CustomerAssociationModel.GetCreateSQLite(UseMasterDatabase)
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(itm, dbcon.Connection)
                    If Not createReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = createReply.ErrorContext
                        Return reply
                    End If
                Next
                ' False here tells the caller that the table is new and empty.
                reply.ReplyObject = False
            End If
        End Using
        Return reply
    End Function
#End Region

#Region "Select"
    ''' <summary>
    ''' Builds a lookup model from the current reader row. All three columns hold GUID text written
    ''' with Guid.ToString, so a NULL or malformed value throws here. The caller's Try block turns
    ''' that into a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKCustomerAssociationModel
        Dim m As New LKCustomerAssociationModel

        m.CustomerAssociation = Guid.Parse(CStr(sdr("CustomerAssociation")))
        m.CustomerID = Guid.Parse(CStr(sdr("CustomerID")))
        m.ZendevioID = Guid.Parse(CStr(sdr("ZendevioID")))

        Return m
    End Function

    ''' <summary>
    ''' Returns an unfiltered select of every column. CustomerAssociationLookupAsync appends the
    ''' where and order by clauses.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblCustomerAssociation"
        If UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function
    ''' <summary>
    ''' Asks the service for the detailed association list of one ZendevioID. The local table is not
    ''' touched.
    ''' </summary>
    Public Async Function SelectDetailedAssociationsAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerAssociation_SelectDetailedAssociationsModel))
        Dim UrlParams As String = $"ZendevioID={ZendevioID}"
        Return Await GetModelListAsync(Of CustomerAssociation_SelectDetailedAssociationsModel)($"CustomerAssociation/SelectDetailedAssociations", UrlParams).ConfigureAwait(False)
    End Function

#End Region

#Region "Update"

#End Region

#End Region

#Region "Web Methods"

#Region "Model List"
    ''' <summary>
    ''' An empty input returns a fresh reply without calling the service.
    ''' </summary>
    Public Async Function UpdateCustomerAssociationModelListAsync(CustomerAssociationModels As List(Of CustomerAssociationModel)) As Task(Of ServerReplyContext)
        Dim reply = New ServerReplyContext
        If CustomerAssociationModels.Count > 0 Then
            ' Only rows that are added, modified or deleted are sent. If every model is unchanged,
            ' an empty list is still posted.
            Dim modlist As List(Of CustomerAssociationModel) = CustomerAssociationModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim serverReply = Await UpdateModelListAsync(Of CustomerAssociationModel)("CustomerAssociation", modlist).ConfigureAwait(False)
            ' Changes are accepted only after the server confirms them. A failed save leaves the
            ' models dirty so they can be sent again. Models filtered out above are never touched.
            If serverReply.Success Then
                For Each mod1 As CustomerAssociationModel In modlist
                    mod1.AcceptAllChanges()
                Next
            End If
            Return serverReply
        Else
            Return reply
        End If
    End Function
#End Region

#Region "To Sync Methods"

    ''' <summary>
    ''' Fetches one page of server rows changed since LastSyncDateTime. Offset and Take page the
    ''' results, and the customer, owner and split mode narrow them, all passed straight to the base
    ''' helper.
    ''' </summary>
    Public Async Function GetCustomerAssociationToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of CustomerAssociationModel))
        Return Await GetToSyncAsync(Of CustomerAssociationModel)("CustomerAssociation", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that it follows the same upsert path and
    ''' transaction.
    ''' </summary>
    Public Async Function UpdateCustomerAssociationToSyncAsync(RecordInSync As Boolean, CustomerAssociationModel As CustomerAssociationModel) As Task(Of ServerReplyContext)
        Return Await UpdateCustomerAssociationListToSyncAsync(RecordInSync, New List(Of CustomerAssociationModel) From {CustomerAssociationModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table: a select on the key decides between update and
    ''' insert. The three commands are built once and reused, with their parameters cleared for each
    ''' model. An empty list commits an empty transaction and returns the default reply.
    ''' </summary>
    Public Async Function UpdateCustomerAssociationListToSyncAsync(RecordInSync As Boolean, CustomerAssociationModels As List(Of CustomerAssociationModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext

        Dim TableName As String = "tblCustomerAssociation"
        If UseMasterDatabase Then TableName &= "Master"

        Using dbCon As New DatabaseConnection
            ' Passing True starts a deferred transaction, so no lock is taken until the first
            ' statement runs. If a select, update or insert fails, the method returns inside these
            ' Using blocks and Commit is skipped. Disposing the transaction then rolls back
            ' every row written by this call.
            Using sqlTransaction As SqliteTransaction = dbCon.Connection.BeginTransaction(True)
                Using selectCmd As New SqliteCommand("Select [CustomerAssociation] from " & TableName & " where CustomerAssociation = @CustomerAssociation", dbCon.Connection, sqlTransaction)
                    selectCmd.CommandType = CommandType.Text
                    Using updateCmd As New SqliteCommand("Update " & TableName & " Set [CustomerAssociation] = @CustomerAssociation,[CustomerID] = @CustomerID,[ZendevioID] = @ZendevioID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CustomerAssociation]= @CustomerAssociation", dbCon.Connection, sqlTransaction)
                        updateCmd.CommandType = CommandType.Text
                        Using insertCmd As New SqliteCommand("Insert into " & TableName & "([CustomerAssociation],[CustomerID],[ZendevioID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CustomerAssociation,@CustomerID,@ZendevioID,@ModifiedDateTime,@LastSyncDateTime,0)", dbCon.Connection, sqlTransaction)
                            insertCmd.CommandType = CommandType.Text
                            Try
                                For Each CustomerAssociation As CustomerAssociationModel In CustomerAssociationModels
                                    Dim recordExists As Boolean = False
                                    selectCmd.Parameters.Clear()
                                    ' Keys are stored as Guid.ToString text, so the same form is
                                    ' bound here to match the rows that ReadLookup parses.
                                    selectCmd.Parameters.AddWithValue("@CustomerAssociation", CustomerAssociation.CustomerAssociation.ToString)
                                    Try
                                        Using sdr As SqliteDataReader = Await selectCmd.ExecuteReaderAsync
                                            ' Any returned row marks the key as present. The
                                            ' reader is closed before the update or insert runs on
                                            ' the same connection.
                                            Do While sdr.Read
                                                recordExists = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        reply.Success = False
                                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
                                        Return reply
                                    End Try

                                    ' The update leaves RecordDeleted as it is, so a row that was
                                    ' already flagged as deleted stays flagged.
                                    If recordExists Then
                                        updateCmd.Parameters.Clear()
                                        Try

                                            updateCmd.Parameters.AddWithValue("@CustomerAssociation", CustomerAssociation.CustomerAssociation.ToString)
                                            updateCmd.Parameters.AddWithValue("@CustomerID", CustomerAssociation.CustomerID.ToString)
                                            updateCmd.Parameters.AddWithValue("@ZendevioID", CustomerAssociation.ZendevioID.ToString)
                                            ' RecordInSync True clears ModifiedDateTime and stamps
                                            ' LastSyncDateTime with the current local time, so the
                                            ' row counts as matching the server. Otherwise
                                            ' ModifiedDateTime is stamped and the model's own
                                            ' LastSyncDateTime is kept. For example, 14:05:07.042
                                            ' local time is written as that time after the date,
                                            ' with millisecond precision.
                                            If RecordInSync Then
                                                updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now()))
                                            Else
                                                updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now()))
                                                updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CustomerAssociation.LastSyncDateTime))
                                            End If
                                            Await updateCmd.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            reply.Success = False
                                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                            Return reply
                                        End Try
                                    Else
                                        ' New rows are inserted with RecordDeleted 0, so the
                                        ' lookups see them straight away.
                                        Try
                                            insertCmd.Parameters.Clear()
                                            insertCmd.Parameters.AddWithValue("@CustomerAssociation", CustomerAssociation.CustomerAssociation.ToString)
                                            insertCmd.Parameters.AddWithValue("@CustomerID", CustomerAssociation.CustomerID.ToString)
                                            insertCmd.Parameters.AddWithValue("@ZendevioID", CustomerAssociation.ZendevioID.ToString)
                                            If RecordInSync Then
                                                insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now()))
                                            Else
                                                insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now()))
                                                insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CustomerAssociation.LastSyncDateTime))
                                            End If
                                            Await insertCmd.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            reply.Success = False
                                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                            Return reply
                                        End Try
                                    End If

                                Next
                            Catch ex As Exception
                                ' Catches failures outside the per-command blocks, for example
                                ' while parameters are being cleared. The connection string is
                                ' recorded because no single command is to blame.
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = "Connection String : " & dbCon.Connection.ConnectionString
                                Return reply
                            End Try
                        End Using
                    End Using
                End Using
                ' Reached only when every model was written, so all rows from this call become
                ' visible together.
                sqlTransaction.Commit()
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, which keeps
    ''' the row but hides it from every lookup, since they all filter on RecordDeleted = 0. A key
    ''' with no row affects nothing and still returns the default reply.
    ''' </summary>
    Public Async Function DeleteCustomerAssociationToSyncAsync(RecordInSync As Boolean, CustomerAssociation As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext

        Dim tableName As String = "tblCustomerAssociation"
        If UseMasterDatabase Then tableName &= "Master"

        Using dbCon As New DatabaseConnection
            Using sqlTransaction As SqliteTransaction = dbCon.Connection.BeginTransaction(True)
                ' Both branches bind the key as Guid.ToString text to match how the sync writes
                ' stored it.
                If RecordInSync Then
                    Using deleteCmd As New SqliteCommand("Delete from " & tableName & " where [CustomerAssociation] = @CustomerAssociation", dbCon.Connection, sqlTransaction)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            deleteCmd.Parameters.AddWithValue("@CustomerAssociation", CustomerAssociation.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    Using deleteCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [CustomerAssociation] = @CustomerAssociation", dbCon.Connection, sqlTransaction)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            deleteCmd.Parameters.AddWithValue("@CustomerAssociation", CustomerAssociation.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                End If
                sqlTransaction.Commit()
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Performs the same delete or soft delete as the single-key method, but for many keys in one
    ''' statement.
    ''' </summary>
    Public Async Function DeleteCustomerAssociationListToSyncAsync(RecordInSync As Boolean, syncCustomerAssociationGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblCustomerAssociation"
        If UseMasterDatabase Then tableName &= "Master"
        Dim IDStr As String = ""
        ' Builds a quoted, comma-separated key list for the In clause. For two keys a and b this
        ' gives 'a','b'. The commas go only between entries, and the GUID text form holds no
        ' quotes.
        For Each syncGuid As Guid In syncCustomerAssociationGuids
            If IDStr <> "" Then IDStr &= ","
            IDStr &= "'" & syncGuid.ToString & "'"
        Next
        Using dbCon As New DatabaseConnection
            Using sqlTransaction As SqliteTransaction = dbCon.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' Physical delete of every listed key in one statement.
                    Using deleteCmd As New SqliteCommand("Delete from " & tableName & " where [CustomerAssociation] In (" & IDStr & ")", dbCon.Connection, sqlTransaction)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    ' Soft delete: the rows stay in the table but drop out of the lookups.
                    Using deleteCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [CustomerAssociation] In (" & IDStr & ")", dbCon.Connection, sqlTransaction)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                End If
                sqlTransaction.Commit()
            End Using
        End Using
        Return reply
    End Function
#End Region

#Region "LK Methods"
    ''' <summary>
    ''' Reads non-deleted local rows into lookup models, optionally narrowed by a SQL predicate that
    ''' is pasted in as written. Any read error returns a failed reply with no model list.
    ''' </summary>
    Public Async Function CustomerAssociationLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCustomerAssociationModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKCustomerAssociationModel)
        Dim sm As New List(Of LKCustomerAssociationModel)
        Dim TableName As String = "tblCustomerAssociation"
        If UseMasterDatabase Then TableName &= "Master"
        Dim sql As String = ""
        ' The base proxy may supply a sort clause. When it returns an empty string, results are
        ' ordered by CustomerID.
        Dim OrderBy As String = GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = "order by " & TableName & ".CustomerID"
        sql = LookupSQL()
        If Predicate = "" Then
            sql &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            ' The predicate is wrapped in parentheses so that an Or inside it cannot escape the
            ' deleted-row filter. "A or B" becomes "(A or B) and tbl….RecordDeleted = 0", not "A
            ' or (B and …)".
            sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If
        Using dbcon As New DatabaseConnection
            Using cmd As New SqliteCommand(sql, dbcon.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ' Every row goes through ReadLookup, so a bad GUID in any column fails
                            ' the whole lookup through the Catch below.
                            sm.Add(CustomerAssociationProxy.ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        End Using
        reply.ModelList = sm
        Return reply
    End Function

    ''' <summary>
    ''' Looks up a single association by key. ModelList.FirstOrDefault gives Nothing when no
    ''' non-deleted row matches, and Success stays as set by the inner lookup.
    ''' </summary>
    Public Async Function CustomerAssociationLookupItemAsync(CustomerAssociation As Guid) As Task(Of ServerLKModelReplyContext(Of LKCustomerAssociationModel))
        Dim reply = New ServerLKModelReplyContext(Of LKCustomerAssociationModel)
        Dim TableName As String = If(UseMasterDatabase, "tblCustomerAssociationMaster", "tblCustomerAssociation")
        ' The predicate is qualified with the same table name the lookup uses. Interpolating a
        ' Guid gives its default hyphenated text, the same form the sync methods store.
        Dim lkReply = Await CustomerAssociationLookupAsync($"{TableName}.CustomerAssociation = '{CustomerAssociation}'")
        If lkReply.Success Then
            reply.Model = lkReply.ModelList.FirstOrDefault
        Else
            ' Copies the inner lookup's error into this reply so the caller sees the original
            ' failure.
            reply.SetError(lkReply.ErrorContext, "")
        End If
        Return reply
    End Function

    ''' <summary>
    ''' Returns every non-deleted association for one customer, in the lookup's sort order.
    ''' </summary>
    Public Async Function CustomerAssociationLookupByCustomerIDAsync(CustomerID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCustomerAssociationModel))
        Dim TableName As String = If(UseMasterDatabase, "tblCustomerAssociationMaster", "tblCustomerAssociation")
        Return Await CustomerAssociationLookupAsync($"{TableName}.CustomerID = '{CustomerID}'")
    End Function

    ''' <summary>
    ''' Returns every non-deleted association for one ZendevioID.
    ''' </summary>
    Public Async Function CustomerAssociationLookupByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCustomerAssociationModel))
        Dim TableName As String = If(UseMasterDatabase, "tblCustomerAssociationMaster", "tblCustomerAssociation")
        Return Await CustomerAssociationLookupAsync($"{TableName}.ZendevioID = '{ZendevioID}'")
    End Function

    ''' <summary>
    ''' Both conditions must hold, and the lookup then adds its deleted-row filter after them.
    ''' </summary>
    Public Async Function CustomerAssociationLookupByCustomerIDZendevioIDAsync(CustomerID As Guid, ZendevioID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCustomerAssociationModel))
        Dim TableName As String = If(UseMasterDatabase, "tblCustomerAssociationMaster", "tblCustomerAssociation")
        Return Await CustomerAssociationLookupAsync($"{TableName}.CustomerID = '{CustomerID}' And {TableName}.ZendevioID = '{ZendevioID}'")
    End Function
#End Region

#Region "Model"

    ''' <summary>
    ''' Posts both identifiers to the service's EnsureExists endpoint and returns its reply. Nothing
    ''' is written locally.
    ''' </summary>
    Public Async Function EnsureExistsAsync(ZendevioID As Guid, CustomerID As Guid) As Task(Of ServerReplyContext)
        Dim UrlParams As String = $"&ZendevioID={ZendevioID.ToString}&CustomerID={CustomerID.ToString}"
        Return Await PostAsync("CustomerAssociation/EnsureExists", UrlParams).ConfigureAwait(False)
    End Function

#End Region

#End Region

#Region "Additional Functions as Required"  '<========= IMPORTANT - New code is to be put after this region

    ''' <summary>
    ''' Asks the service for one page of models. Offset and Take default to the first 10000 rows,
    ''' and archived rows are left out unless IncludeArchive is True.
    ''' </summary>
    Public Async Function GetCustomerAssociationModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
        Dim UrlParams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of CustomerAssociationModel)("CustomerAssociation/GetCustomerAssociationModelList", UrlParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one model by key from the base CustomerAssociation route.
    ''' </summary>
    Public Async Function GetCustomerAssociationModelAsync(CustomerAssociation As Guid) As Task(Of ServerModelReplyContext(Of CustomerAssociationModel))
        Dim UrlParams As String = $"CustomerAssociation={CustomerAssociation}"
        Return Await GetModelAsync(Of CustomerAssociationModel)("CustomerAssociation", UrlParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches the server models for one customer. Unlike the local lookups, the deleted-row filter
    ''' is not applied here.
    ''' </summary>
    Public Async Function GetCustomerAssociationModelListByCustomerIDAsync(CustomerID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
        Dim UrlParams As String = $"CustomerID={CustomerID}"
        Return Await GetModelListAsync(Of CustomerAssociationModel)("CustomerAssociation/GetCustomerAssociationModelListByCustomerID", UrlParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches the server models for one ZendevioID.
    ''' </summary>
    Public Async Function GetCustomerAssociationModelListByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
        Dim UrlParams As String = $"ZendevioID={ZendevioID}"
        Return Await GetModelListAsync(Of CustomerAssociationModel)("CustomerAssociation/GetCustomerAssociationModelListByZendevioID", UrlParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches the server models matching both the customer and the ZendevioID.
    ''' </summary>
    Public Async Function GetCustomerAssociationModelListByCustomerIDZendevioIDAsync(CustomerID As Guid, ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
        Dim UrlParams As String = $"CustomerID={CustomerID}&ZendevioID={ZendevioID}"
        Return Await GetModelListAsync(Of CustomerAssociationModel)("CustomerAssociation/GetCustomerAssociationModelListByCustomerIDZendevioID", UrlParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Saves one model to the service. Its changes are accepted only when the save succeeds, so a
    ''' failed save leaves the model marked as changed and the caller can retry it.
    ''' </summary>
    Public Async Function UpdateCustomerAssociationModelAsync(CustomerAssociationModel As CustomerAssociationModel) As Task(Of ServerReplyContext)
        Dim reply = Await UpdateModelAsync(Of CustomerAssociationModel)("CustomerAssociation", CustomerAssociationModel).ConfigureAwait(False)
        If reply.Success Then
            CustomerAssociationModel.AcceptAllChanges()
        End If
        Return reply
    End Function

#End Region

End Class
