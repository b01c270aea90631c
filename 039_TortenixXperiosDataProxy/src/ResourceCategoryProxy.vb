Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Reads and writes the local SQLite cache of resource categories and calls the server's
''' ResourceCategory API endpoints.
''' </summary>
Public Class ResourceCategoryProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Basic constructor to allow for manual setting of Api key
    ''' </summary>
    ''' <param name="APIKey">the logged in users API key value</param>
    ''' <param name="UseMaster">designates finding the table name with Master</param>
    ''' <param name="UseUnauthorisedAPIService">provide a method to bypass user authentication</param>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        ' This overload defaults UseUnauthorisedAPIService to True, while the Boolean-only
        ' overload defaults it to False.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        ' The key is set directly here instead of being looked up through SetLogin.
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' basic constructor in which will try to find the user given their api key by using SetLogin()
    ''' </summary>
    ''' <param name="UseMaster">designates finding the table name with Master</param>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub



#Region "Model Based Functions"



    ''' <summary>
    ''' confirms the existence of the local database table, and updates the database structure if the version numbers are different
    ''' </summary>
    ''' <returns>a return of false indicates the table version has changed</returns>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        'initialise
        ValidateLocalTable = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        'finds the default database table to check based on
        Dim TableName As String = "tblResourceCategory"
        ' The Master suffix picks a separate table. Every method in this class repeats the same
        ' rule, so they must all stay in step.
        If Me.UseMasterDatabase Then TableName &= "Master"

        'opens connections to the database
        Using Conn As New DatabaseConnection

            'initialise values
            Dim versionCheck As Integer = 1

            'get version and existence
            Dim ror As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, Conn.Connection)
            ' A failure to read the version number or to check the table's existence is passed
            ' back, and the table is left untouched.
            If Not ror.Success Then
                ValidateLocalTable = ror.AsServerObjectReplyContext(Of Boolean)(False)
                Exit Function
            End If

            ' The reply is False both when the version differs and when the table did not exist,
            ' because either case creates a new, empty table.
            Dim ros As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, Conn.Connection)
            If Not ros.Success Then
                ValidateLocalTable = ros
                Exit Function
            End If

            'check version and existence
            If ror.ReplyObject <> versionCheck OrElse Not ros.ReplyObject Then

                'delete table if table exists
                If ros.ReplyObject Then
                    ' Dropping the table discards every cached row, and the create statements
                    ' below rebuild it empty.
                    Dim rNull As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, Conn.Connection)
                    If Not rNull.Success Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = rNull.ErrorContext
                        ' A failed drop stops here, before any create statement runs.
                        Exit Function
                    End If
                End If

                'get local sql command to get and create new local table
                Dim lsql As List(Of String) = ResourceCategoryModel.GetCreateSQLite(Me.UseMasterDatabase)
                ' The statements are run in the order the model returns them.
                For Each lstring As String In lsql
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(lstring, Conn.Connection)
                    If Not createReply.Success Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = createReply.ErrorContext
                        Exit Function
                    End If
                Next

                'set reply object to false to indicate that new table was created.
                ValidateLocalTable.ReplyObject = False

            End If

        End Using

    End Function


    ''' <summary>
    ''' adds the list of ResourceCategory from lookup table to local database
    ''' </summary>
    ''' <param name="RecordInSync">selection flag that assumes a second record is sent down to indicate that the client and server are synced</param>
    ''' <param name="ResourceCategoryModels">the list of ResourceCategory to be updated in the database</param>
    ''' <returns>a replyContext to indicate success or failure</returns>
    Public Async Function UpdateResourceCategoryListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ResourceCategoryModels As List(Of ResourceCategoryModel)) As Task(Of ServerReplyContext)

        'initialise
        Dim ror As New ServerReplyContext
        Dim TableName As String = "tblResourceCategory"
        If Me.UseMasterDatabase Then TableName &= "Master"

        'run as transaction incase one record fails
        Using Conn As New DatabaseConnection
            ' Microsoft.Data.Sqlite treats True as a deferred transaction, so the write lock is
            ' taken at the first write rather than when the transaction begins.
            Using tran As SqliteTransaction = Conn.Connection.BeginTransaction(True)

                Dim RecordExists As Boolean

                ' The three commands are built once per call and reused for every record, with
                ' their parameters cleared each time.
                Dim sqLiteCommand As New SqliteCommand("Select [ResourceCategory] from " & TableName & " where " & "ResourceCategory" & " = @" & "ResourceCategory", Conn.Connection, tran)
                sqLiteCommand.CommandType = CommandType.Text

                Dim sqlUpdateCommand As New SqliteCommand("Update " & TableName & " Set [ResourceCategory] = @ResourceCategory,[ResourceCategoryDsc] = @ResourceCategoryDsc,[ResourceCategoryType] = @ResourceCategoryType,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceCategory]= @ResourceCategory", Conn.Connection, tran)
                sqlUpdateCommand.CommandType = CommandType.Text

                ' An insert always starts with RecordDeleted = 0. The update command does not
                ' touch RecordDeleted, so a row already flagged as deleted stays flagged and
                ' hidden from lookups after an update.
                Dim sqlCommand As New SqliteCommand("Insert into " & TableName & "([ResourceCategory],[ResourceCategoryDsc],[ResourceCategoryType],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceCategory,@ResourceCategoryDsc,@ResourceCategoryType,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Conn.Connection, tran)
                sqlCommand.CommandType = CommandType.Text

                Try
                    For Each rModel As ResourceCategoryModel In ResourceCategoryModels

                        'assumes record doesnt exist,
                        'Then checks to see if that is true
                        'from that, chooses respective update or insert command for local database
                        RecordExists = False

                        sqLiteCommand.Parameters.Clear()
                        ' Keys are stored and matched as Guid.ToString text, so every query
                        ' against ResourceCategory must use the same string form.
                        sqLiteCommand.Parameters.AddWithValue("@" & "ResourceCategory", rModel.ResourceCategory.ToString)

                        'checks if record already exists
                        Try
                            Dim sdr As SqliteDataReader = Await sqLiteCommand.ExecuteReaderAsync()
                            Using sdr
                                ' Any returned row counts as an existing record, and its content
                                ' is not read.
                                Do While sdr.Read
                                    RecordExists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            ror.Success = False
                            ror.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ror.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqLiteCommand)
                            ' Returning inside the transaction block skips the commit, so
                            ' disposing the transaction rolls back every record already written in
                            ' this call.
                            Return ror
                        End Try

                        'determines whether to create a new record or modify existing record
                        'modified date used to determine that a record has been altered away from the original value
                        If RecordExists Then
                            sqlUpdateCommand.Parameters.Clear()
                            Try
                                sqlUpdateCommand.Parameters.AddWithValue("@" & "ResourceCategory", rModel.ResourceCategory.ToString)
                                sqlUpdateCommand.Parameters.AddWithValue("@" & "ResourceCategoryDsc", rModel.ResourceCategoryDsc)
                                sqlUpdateCommand.Parameters.AddWithValue("@" & "ResourceCategoryType", rModel.ResourceCategoryType)
                                sqlUpdateCommand.Parameters.AddWithValue("@" & "Archive", rModel.Archive)
                                ' An in-sync record gets a NULL ModifiedDateTime and the current
                                ' time as LastSyncDateTime. Otherwise ModifiedDateTime is set to
                                ' now to mark the row as changed locally, and the model's own
                                ' LastSyncDateTime is kept.
                                If RecordInSync Then
                                    sqlUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", rModel.LastSyncDateTime))
                                End If
                                Await sqlUpdateCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ror.Success = False
                                ror.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ror.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdateCommand)
                                ' As with the read failure, returning here rolls back all earlier
                                ' records in this call.
                                Return ror
                            End Try

                        Else
                            Try
                                sqlCommand.Parameters.Clear()
                                sqlCommand.Parameters.AddWithValue("@" & "ResourceCategory", rModel.ResourceCategory.ToString)
                                sqlCommand.Parameters.AddWithValue("@" & "ResourceCategoryDsc", rModel.ResourceCategoryDsc)
                                sqlCommand.Parameters.AddWithValue("@" & "ResourceCategoryType", rModel.ResourceCategoryType)
                                sqlCommand.Parameters.AddWithValue("@" & "Archive", rModel.Archive)
                                If RecordInSync Then
                                    sqlCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", rModel.LastSyncDateTime))
                                End If
                                Await sqlCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ror.Success = False
                                ror.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ror.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCommand)
                                ' Returning before the commit rolls back the records written
                                ' earlier in this call, and ror reports the failure.
                                Return ror
                            End Try
                        End If
                    Next

                    'passes connection string if application errors
                Catch ex As Exception
                    ' This catch returns before the commit, so whatever was written before the
                    ' exception is rolled back while ror reports failure.
                    ror.Success = False
                    ror.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ror.ErrorContext.AdditionalInformation = "Connection String : " & Conn.Connection.ConnectionString
                    Return ror
                End Try

                'commits transaction to database
                tran.Commit()

            End Using

        End Using

        'returns boolean for successful transactions
        Return ror

    End Function

    ''' <summary>
    ''' deletes a single record with the given ResourceCategory
    ''' </summary>
    ''' <param name="RecordInSync">selection flag that assumes a second record is sent down to indicate that the client and server are synced</param>
    ''' <param name="ResourceCategory">the unique identifier for the ResourceCategory</param>
    ''' <returns>a replyContext to indicate success or failure</returns>
    Public Async Function DeleteResourceCategoryToSyncAsync(ByVal RecordInSync As Boolean, ByVal ResourceCategory As Guid) As Task(Of ServerReplyContext)

        'initialise
        Dim ror As New ServerReplyContext
        Dim TableName As String = "tblResourceCategory"
        If Me.UseMasterDatabase Then TableName &= "Master"

        'run as transaction incase one record fails
        Using Conn As New DatabaseConnection
            Using tran As SqliteTransaction = Conn.Connection.BeginTransaction(True)

                ' In-sync records are removed outright. Otherwise the row is only flagged with
                ' RecordDeleted = 1, which the lookup queries filter out.
                If RecordInSync Then
                    Dim cmd As New SqliteCommand("Delete from " & TableName & " where " & "[" & "ResourceCategory" & "] = @" & "ResourceCategory", Conn.Connection, tran)
                    Using cmd
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@" & "ResourceCategory", ResourceCategory.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' A failure is recorded but not returned early, so the commit below
                            ' still runs. A key with no matching row affects nothing and is still
                            ' reported as success.
                            ror.Success = False
                            ror.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ror.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                Else
                    Dim cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where " & "[" & "ResourceCategory]" & " = @" & "ResourceCategory", Conn.Connection, tran)
                    Using cmd
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@" & "ResourceCategory", ResourceCategory.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ror.Success = False
                            ror.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ror.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                End If

                'executes commit after all actions
                tran.Commit()

            End Using

        End Using

        'will return true if the delete is successful or if a record is changed
        Return ror

    End Function

    ''' <summary>
    ''' deletes multiple records that have the same list of id values
    ''' </summary>
    ''' <param name="RecordInSync">selection flag that assumes a second record is sent down to indicate that the client and server are synced</param>
    ''' <param name="syncResourceCategoryGuids">the list of id values to delete</param>
    ''' <returns>a replyContext to indicate success or failure</returns>
    Public Async Function DeleteResourceCategoryListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceCategoryGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        'initialise
        Dim ror As New ServerReplyContext
        Dim TableName As String = "tblResourceCategory"
        If Me.UseMasterDatabase Then TableName &= "Master"

        'converts list of guids to a string for the sql statement
        Dim listOfGuid As String = ""
        ' Builds a quoted, comma-separated list for the IN clause. For example, two ids give
        ' 'id1','id2'. An empty list gives IN (), which SQLite accepts, and no row is affected.
        For Each Rguid As Guid In syncResourceCategoryGuids
            If listOfGuid <> "" Then listOfGuid &= ","
            listOfGuid &= "'" & Rguid.ToString & "'"
        Next

        'run as transaction incase one record fails
        Using Conn As New DatabaseConnection
            Using tran As SqliteTransaction = Conn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Dim cmd As New SqliteCommand("Delete from " & TableName & " where " & "[" & "ResourceCategory" & "] In (" & listOfGuid & ")", Conn.Connection, tran)
                    Using cmd
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ror.Success = False
                            ror.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ror.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                Else
                    Dim cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where " & "[" & "ResourceCategory]" & " In (" & listOfGuid & ")", Conn.Connection, tran)
                    Using cmd
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ror.Success = False
                            ror.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ror.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                End If

                'executes commit after all actions
                tran.Commit()

            End Using

        End Using

        'will return boolean with the success/failure of the deletion
        Return ror

    End Function

    ''' <summary>
    ''' Each column is converted with CStr/CBool, so a NULL in any of them throws. The error is
    ''' caught by the calling lookup. ResourceCategory must hold a parseable Guid string.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKResourceCategoryModel
        Return New LKResourceCategoryModel With
                                        {
                                        .ResourceCategory = Guid.Parse(CStr(sdr("ResourceCategory"))),
                                        .ResourceCategoryDsc = CStr(sdr("ResourceCategoryDsc")),
                                        .ResourceCategoryType = CStr(sdr("ResourceCategoryType")),
                                        .Archive = CBool(sdr("Archive"))
                                        }
    End Function

    ''' <summary>
    ''' Returns the query without a WHERE clause, and callers append their own filter and sort.
    ''' </summary>
    Public Function LookupSQL() As String

        'initialise
        Dim SQL As String = "tblResourceCategory"
        If Me.UseMasterDatabase Then SQL &= "Master"

        'sql statement
        LookupSQL = "Select * from " & SQL & ""
    End Function

    ''' <summary>
    ''' return list of lookup values for a ResourceCategory
    ''' </summary>
    ''' <param name="Predicate">optional parameter to filter records</param>
    ''' <returns>List of lookup values for ResourceCategory</returns>
    Public Async Function ResourceCategoryLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKResourceCategoryModel))

        'initialise
        Dim ror As New ServerLKModelListReplyContext(Of LKResourceCategoryModel)
        Dim ResourceCategoryList As New List(Of LKResourceCategoryModel)
        Dim TableName As String = "tblResourceCategory"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Dim SQL As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        ' With no configured sort order, rows are sorted by description.
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".ResourceCategoryDsc"

        SQL = LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The predicate is raw SQL and is wrapped in parentheses, so an OR inside it cannot
            ' bypass the RecordDeleted filter. Its column names must be qualified with the table
            ' name, the same way the filter is.
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using Conn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, Conn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        Do While sdr.Read
                            ResourceCategoryList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' No matching rows leave the list empty rather than Nothing.
                    ror.ModelList = ResourceCategoryList
                    Return ror
                Catch ex As Exception
                    ror.Success = False
                    ror.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ror.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ror
                End Try
            End Using
        End Using

    End Function

    Public Async Function ResourceCategoryLookupItemAsync(ByVal ResourceCategory As Guid) As Task(Of ServerLKModelReplyContext(Of LKResourceCategoryModel))

        'initialise
        Dim ror As New ServerLKModelReplyContext(Of LKResourceCategoryModel)
        Dim TableName As String = If(Me.UseMasterDatabase, "tblResourceCategoryMaster", "tblResourceCategory")

        ' The Guid is quoted into the predicate in the same text form used when rows are written.
        Dim rol As ServerLKModelListReplyContext(Of LKResourceCategoryModel) = Await ResourceCategoryLookupAsync(String.Format(TableName & ".ResourceCategory = '{0}'", ResourceCategory))
        If rol.Success Then
            ' The model is Nothing when the key is not found or the row is flagged as deleted.
            ror.Model = rol.ModelList.FirstOrDefault()
        Else
            ' On failure the Model is left unset and the lookup's error is passed on.
            ror.SetError(rol.ErrorContext, "")
        End If

        Return ror

    End Function

    Public Async Function GetResourceCategoryModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ResourceCategoryModel))
        ' The Boolean is formatted as True or False in the query string. Take defaults to 10000
        ' rows per page.
        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ResourceCategoryModel)("ResourceCategory/GetResourceCategoryModelList", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceCategoryModelAsync(ByVal ResourceCategory As Guid) As Task(Of ServerModelReplyContext(Of ResourceCategoryModel))
        Dim Parameters As String = String.Format("ResourceCategory={0}", ResourceCategory)
        Return Await GetModelAsync(Of ResourceCategoryModel)("ResourceCategory", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function UpdateResourceCategoryModelAsync(ByVal ResourceCategoryModel As ResourceCategoryModel) As Task(Of ServerReplyContext)
        Dim ror As ServerReplyContext = Await UpdateModelAsync(Of ResourceCategoryModel)("ResourceCategory", ResourceCategoryModel).ConfigureAwait(False)
        ' Changes are accepted only after the server succeeds, so a failed save keeps the model's
        ' change state for a retry.
        If ror.Success Then ResourceCategoryModel.AcceptAllChanges()
        Return ror
    End Function

    Public Async Function UpdateResourceCategoryModelListAsync(ByVal ResourceCategoryModels As List(Of ResourceCategoryModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new reply without calling the server.
        If ResourceCategoryModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. When none have changed, the server
            ' is still called with an empty list.
            Dim ChangedModels As List(Of ResourceCategoryModel) = ResourceCategoryModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim ror As ServerReplyContext = Await UpdateModelListAsync(Of ResourceCategoryModel)("ResourceCategory", ChangedModels).ConfigureAwait(False)
            If ror.Success Then
                For Each rModel As ResourceCategoryModel In ChangedModels
                    rModel.AcceptAllChanges()
                Next
            End If
            Return ror
        End If
        Return New ServerReplyContext
    End Function

    Public Async Function GetResourceCategoryToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ResourceCategoryModel))
        Return Await GetToSyncAsync(Of ResourceCategoryModel)("ResourceCategory", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateResourceCategoryToSyncAsync(ByVal RecordInSync As Boolean, ByVal ResourceCategoryModel As ResourceCategoryModel) As Task(Of ServerReplyContext)
        ' A single model goes through the list path, so it follows the same transaction and
        ' timestamp rules.
        Return Await UpdateResourceCategoryListToSyncAsync(RecordInSync, New List(Of ResourceCategoryModel) From {ResourceCategoryModel})
    End Function

#End Region

End Class
