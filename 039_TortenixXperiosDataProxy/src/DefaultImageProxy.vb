' Keeps a local SQLite table of default-image records in step with a remote service, and passes
' remote reads, updates and sync fetches to base-class helpers under the "DefaultImage" route.
' Every local method picks tblDefaultImage or tblDefaultImageMaster from UseMasterDatabase, which
' the constructors set, so one proxy instance always works on one table. ValidateLocalTable checks
' the table against schema version 2 and drops and recreates it when the version differs or the
' table is missing. Sync writes insert or update rows inside one transaction and stamp
' ModifiedDateTime or LastSyncDateTime according to RecordInSync. Deletes either remove rows or
' set RecordDeleted = 1, and lookups return only rows whose RecordDeleted is 0.
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DefaultImageProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets none of UseMasterDatabase, UseUnauthorisedAPIService or APIKey, so they keep whatever
    ''' values the base class starts them with.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload
    ''' below, so the two constructors differ when the argument is left out.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub


    ''' <summary>
    ''' Leaves APIKey unset, so it only chooses the table and the API-service flag.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' The reply object is True when the table was already present at version 2 and False when it
    ''' was just rebuilt. Any failure returns with Success False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim Result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String

        TableName = "tblDefaultImage"
        If UseMasterDatabase = True Then
            TableName &= "Master"

        End If


        Using conn As New DatabaseConnection()
            ' A stored version that differs from this number forces the table to be dropped and
            ' recreated. For example, a stored version of 1 gives 1 <> 2, so the table is rebuilt
            ' and its local rows are lost.
            Dim TableVersion As Integer = 2
            Dim TableVersionResult = LocalDatabase.GetLocalObjectVersionNo(TableName, conn.Connection)
            If TableVersionResult.Success = False Then
                ' The version lookup's failure is passed on with False as the reply object.
                Return TableVersionResult.AsServerObjectReplyContext(False)
            End If
            Dim TableExistsResult = LocalDatabase.TableExists(TableName, conn.Connection)
            If TableExistsResult.Success = False Then
                ' A failed existence check is returned as it stands.
                Return TableExistsResult
            End If

            ' Tracing the cases: if the table exists at version 2, both tests are false, nothing
            ' runs and the reply stays True. If the table exists at another version, it is dropped
            ' and then created. If the table is missing, it is only created.
            If TableVersionResult.ReplyObject <> TableVersion OrElse TableExistsResult.ReplyObject = False Then
                ' The drop runs only when the table exists, because a plain DROP TABLE fails in
                ' SQLite when the table is absent.
                If TableExistsResult.ReplyObject = True Then
                    Dim DropResult = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", conn.Connection)
                    If DropResult.Success = False Then
                        Result.Success = False
                        Result.ErrorContext = DropResult.ErrorContext
                        Return Result
                    End If

                End If


                ' The create statements run one at a time on the same connection. The first one
                ' that fails ends the loop, and its error becomes the reply.
                Dim SQLs = DefaultImageModel.GetCreateSQLite(UseMasterDatabase)
                For Each SQL In SQLs
                    Dim CreateResult = LocalDatabase.ExecuteLocalSQL(SQL, conn.Connection)
                    If CreateResult.Success = False Then
                        Result.Success = False
                        Result.ErrorContext = CreateResult.ErrorContext
                        Return Result
                    End If

                Next
                ' False tells the caller that the table was created fresh and holds no rows.
                Result.ReplyObject = False

            End If

        End Using

        Return Result

    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name. DefaultImage is stored as text
    ''' and parsed back to a Guid, so text that is not a Guid throws a FormatException. A NULL in
    ''' any of the four columns fails its CType cast.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDefaultImageModel
        Return New LKDefaultImageModel With {
            .DefaultImage = Guid.Parse(CType(sdr.Item("DefaultImage"), String)),
            .DefaultImageName = CType(sdr.Item("DefaultImageName"), String),
             .DefaultImageType = CType(sdr.Item("DefaultImageType"), Integer),
                 .Archive = CType(sdr.Item("Archive"), Boolean)
                                }
    End Function

    ''' <summary>
    ''' Returns the bare select with no clause. DefaultImageLookupAsync appends its own where and
    ''' order-by text, so the table chosen here must match the one that method uses to qualify its
    ''' columns.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String

        TableName = "tblDefaultImage"
        If UseMasterDatabase = True Then
            TableName &= "Master"

        End If
        Return "Select * from " & TableName & ""
    End Function

#Region "Updating Local Table"

    ''' <summary>
    ''' Wraps the single model in a one-item list, so single and batch writes share the same
    ''' transaction and upsert logic.
    ''' </summary>
    Public Async Function UpdateDefaultImageToSyncAsync(RecordInSync As Boolean, DefaultImageModel As DefaultImageModel) As Task(Of ServerReplyContext)
        Return Await UpdateDefaultImageListToSyncAsync(RecordInSync, New List(Of DefaultImageModel) From {DefaultImageModel})
    End Function

    ''' <summary>
    ''' For each model, the method looks up the key and then runs either the UPDATE or the INSERT.
    ''' The whole batch is one transaction, and any failure returns at once with only the
    ''' explanatory error. An empty list writes nothing and commits an empty transaction.
    ''' </summary>
    Public Async Function UpdateDefaultImageListToSyncAsync(RecordInSync As Boolean, DefaultImageModels As List(Of DefaultImageModel)) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext
        Dim TableName As String = "tblDefaultImage"

        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' The key is compared as the Guid's string form, which is the same form the update and
        ' insert use. Rows written here are therefore found again by this check.
        Dim ExistsSQL As String = "Select [DefaultImage] from " & TableName & " where DefaultImage = @DefaultImage"
        ' RecordDeleted is not in the SET list, so a row that was soft-deleted keeps RecordDeleted
        ' = 1 after an update and stays hidden from lookups.
        Dim UpdateSQL As String = "Update " & TableName & " Set " &
                                            "[DefaultImage] = @DefaultImage," &
                                    "[DefaultImageName] = @DefaultImageName," &
                                    "[DefaultImageType] = @DefaultImageType," &
                                    "[Archive] = @Archive," &
                                            "[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime " &
                                            "Where  [DefaultImage]= @DefaultImage"


        ' New rows get RecordDeleted as the literal 0, so they appear in lookups at once.
        Dim InsertSQL As String = "Insert into " & TableName & "(" &
                                            "[DefaultImage]," &
                                            "[DefaultImageName]," &
                                            "[DefaultImageType]," &
                                            "[Archive]," &
                                            "[ModifiedDateTime]," &
                                            "[LastSyncDateTime]," &
                                    "[RecordDeleted]) " &
                                            "values (@DefaultImage,@DefaultImageName,@DefaultImageType,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"

        Using Conn As New DatabaseConnection

            ' In Microsoft.Data.Sqlite, passing True asks for a deferred transaction, which takes
            ' no database lock until the first read or write.
            Using Trans As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                ' All three commands are built once and reused for every model. Each must name
                ' Trans, because Microsoft.Data.Sqlite refuses to run a command on a connection
                ' with a pending transaction unless the command is attached to it.
                Dim ExistsCMD As New SqliteCommand(ExistsSQL, Conn.Connection, Trans)
                ExistsCMD.CommandType = CommandType.Text

                Dim UpdateCMD As New SqliteCommand(UpdateSQL, Conn.Connection, Trans)
                UpdateCMD.CommandType = CommandType.Text

                Dim InsertCMD As New SqliteCommand(InsertSQL, Conn.Connection, Trans)
                InsertCMD.CommandType = CommandType.Text

                Try
                    For Each DefaultImageModel In DefaultImageModels
                        Dim Exists As Boolean = False
                        ' The parameters are cleared on each pass; otherwise AddWithValue would
                        ' add a second @DefaultImage to the reused command.
                        ExistsCMD.Parameters.Clear()
                        ExistsCMD.Parameters.AddWithValue("@DefaultImage", DefaultImageModel.DefaultImage.ToString)

                        Try
                            ' The reader is disposed before the UPDATE or INSERT runs on the same
                            ' connection.
                            Using sdr As SqliteDataReader = Await ExistsCMD.ExecuteReaderAsync()
                                Do While sdr.Read = True
                                    ' Any returned row marks the key as present, and the loop
                                    ' drains the reader.
                                    Exists = True

                                Loop
                            End Using

                        Catch Ex As Exception
                            Result.Success = False
                            Result.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ' The error keeps the output of DocumentSQLiteCommand for the failing
                            ' command, which already holds this model's parameters.
                            Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(ExistsCMD)
                            Return Result
                        End Try

                        If Exists = True Then
                            UpdateCMD.Parameters.Clear()
                            Try
                                UpdateCMD.Parameters.AddWithValue("@DefaultImage", DefaultImageModel.DefaultImage.ToString)
                                UpdateCMD.Parameters.AddWithValue("@DefaultImageName", DefaultImageModel.DefaultImageName)
                                UpdateCMD.Parameters.AddWithValue("@DefaultImageType", DefaultImageModel.DefaultImageType)
                                UpdateCMD.Parameters.AddWithValue("@Archive", DefaultImageModel.Archive)

                                ' With RecordInSync True, ModifiedDateTime is set to NULL and
                                ' LastSyncDateTime to the current local time. With False,
                                ' ModifiedDateTime gets the current time and LastSyncDateTime
                                ' keeps the model's own value. Both are written as fixed-width
                                ' text in the form yyyy-MM-dd HH:mm:ss.fff.
                                If RecordInSync = True Then
                                    UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")

                                Else
                                    UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{DefaultImageModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")

                                End If

                                Await UpdateCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Result.Success = False
                                Result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                                Return Result
                            End Try


                        Else
                            ' Uses the same timestamp rules as the update branch, so a new row and
                            ' an updated row are stamped alike.
                            Try
                                InsertCMD.Parameters.Clear()
                                InsertCMD.Parameters.AddWithValue("@DefaultImage", DefaultImageModel.DefaultImage.ToString)
                                InsertCMD.Parameters.AddWithValue("@DefaultImageName", DefaultImageModel.DefaultImageName)
                                InsertCMD.Parameters.AddWithValue("@DefaultImageType", DefaultImageModel.DefaultImageType)
                                InsertCMD.Parameters.AddWithValue("@Archive", DefaultImageModel.Archive)

                                ' This is the same choice as at the update: NULL modified time and
                                ' sync time set to now when in sync, otherwise modified time set
                                ' to now and the model's sync time kept.
                                If RecordInSync = True Then
                                    InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")

                                Else
                                    InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{DefaultImageModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")

                                End If


                                Await InsertCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Result.Success = False
                                Result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCMD)
                                Return Result
                            End Try
                        End If
                    Next
                Catch Ex As Exception
                    ' Catches errors raised outside the inner Try blocks, such as while building
                    ' the existence parameters. It records the connection string in place of a
                    ' command dump.
                    Result.Success = False
                    Result.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Result.ErrorContext.AdditionalInformation = "Connection String : " & Conn.Connection.ConnectionString
                    Return Result
                End Try

                ' Rows written by the loop are committed here once it completes.
                ' The early Return paths for exists, update and insert failures and the outer catch leave the Using without a
                ' commit, so the transaction is rolled back on dispose.
                Trans.Commit()

            End Using

        End Using

        ' Reached only after the commit, so the reply here reflects a batch that was fully
        ' written.
        Return Result
    End Function

    ''' <summary>
    ''' With RecordInSync True, the row is removed outright. With False, it is soft-deleted by
    ''' setting RecordDeleted = 1, which the lookups filter out. A Guid with no matching row affects
    ''' zero rows and raises no error.
    ''' </summary>
    Public Async Function DeleteDefaultImageToSyncAsync(RecordInSync As Boolean, DefaultImage As Guid) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext

        Dim TableName = "tblDefaultImage"

        If UseMasterDatabase = True Then
            TableName = "tblDefaultImageMaster"
        End If

        Using Conn As New DatabaseConnection

            Using Trans As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using DeleteCMD As New SqliteCommand("Delete from " & TableName & " where [DefaultImage] = @DefaultImage", Conn.Connection, Trans)
                        DeleteCMD.CommandType = CommandType.Text

                        Try
                            ' The key is bound as the Guid's string form, matching how the sync
                            ' write stores it.
                            DeleteCMD.Parameters.AddWithValue("@DefaultImage", DefaultImage.ToString)
                            Await DeleteCMD.ExecuteNonQueryAsync
                        Catch Ex As Exception
                            ' A caught error marks the reply failed, but execution goes on to the
                            ' commit below.
                            Result.Success = False
                            Result.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCMD)
                        End Try
                    End Using
                Else
                    Using UpdateCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DefaultImage] = @DefaultImage", Conn.Connection, Trans)
                        UpdateCMD.CommandType = CommandType.Text

                        Try
                            UpdateCMD.Parameters.AddWithValue("@DefaultImage", DefaultImage.ToString)
                            Await UpdateCMD.ExecuteNonQueryAsync
                        Catch Ex As Exception
                            Result.Success = False
                            Result.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                        End Try
                    End Using
                End If


                ' The commit runs on both the success path and the caught-error path.
                Trans.Commit()

            End Using

        End Using

        Return Result
    End Function

    ''' <summary>
    ''' Builds one IN list from every Guid, so the whole list is removed or flagged by a single
    ''' statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteDefaultImageListToSyncAsync(RecordInSync As Boolean, syncDefaultImageGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext

        Dim TableName = "tblDefaultImage"

        If UseMasterDatabase = True Then
            TableName = "tblDefaultImageMaster"
        End If


        Dim Predicate = ""
        For Each defaultImageGuid In syncDefaultImageGuids
            If Predicate <> "" Then
                Predicate &= ","
            End If
            Predicate &= "'" & defaultImageGuid.ToString & "'"
        Next

        ' An empty list gives In (), which SQLite accepts as matching no rows, so the statement
        ' changes nothing.
        Predicate = "In (" & Predicate & ")"

        Using Conn As New DatabaseConnection

            Using Trans As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                ' The RecordInSync branches work as in the single delete: a hard delete when in
                ' sync, otherwise RecordDeleted = 1.
                If RecordInSync = True Then
                    Using DeleteCMD As New SqliteCommand("Delete from " & TableName & " where [DefaultImage] " & Predicate, Conn.Connection, Trans)
                        DeleteCMD.CommandType = CommandType.Text

                        Try
                            Await DeleteCMD.ExecuteNonQueryAsync
                        Catch Ex As Exception
                            Result.Success = False
                            Result.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCMD)
                        End Try
                    End Using
                Else
                    Using UpdateCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DefaultImage] " & Predicate, Conn.Connection, Trans)
                        UpdateCMD.CommandType = CommandType.Text

                        Try
                            Await UpdateCMD.ExecuteNonQueryAsync
                        Catch Ex As Exception
                            ' As with the single delete, a failure is recorded and the method
                            ' still reaches the commit.
                            Result.Success = False
                            Result.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                        End Try
                    End Using
                End If


                Trans.Commit()

            End Using

        End Using

        Return Result
    End Function

#End Region

#Region "Lookup (Select) Methods"

    ''' <summary>
    ''' Predicate is raw SQL placed in parentheses and joined with AND to the soft-delete filter.
    ''' For example, Predicate "tblDefaultImage.DefaultImageType = '3'" with the default sort
    ''' builds: Select * from tblDefaultImage where (tblDefaultImage.DefaultImageType = '3') and
    ''' tblDefaultImage.RecordDeleted = 0 order by tblDefaultImage.DefaultImageName.
    ''' </summary>
    Public Async Function DefaultImageLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDefaultImageModel))
        Dim Result As New ServerLKModelListReplyContext(Of LKDefaultImageModel)
        Dim records As New List(Of LKDefaultImageModel)
        Dim TableName = "tblDefaultImage"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim SearchSQL As String = ""

        'If the sort order is Nothing we just give it a standard sort
        Dim sortOrder As String = GetLookupListSortOrder()

        ' The sort text is appended directly after the filter, so a non-empty value from
        ' GetLookupListSortOrder must include its own "order by".
        If sortOrder = "" Then
            sortOrder = "order by " & TableName & ".DefaultImageName"
        End If

        ' LookupSQL picks its table from the same flag, so the qualified column names below refer
        ' to the table in the FROM clause.
        SearchSQL = LookupSQL()

        If Predicate = "" Then
            SearchSQL = SearchSQL & " where " & TableName & ".RecordDeleted = 0 " & sortOrder
        Else
            SearchSQL = SearchSQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortOrder
        End If

        Using Connection As New DatabaseConnection

            Using Command As New SqliteCommand(SearchSQL, Connection.Connection)

                Try

                    Command.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync

                        Do While sdr.Read = True

                            ' A row that ReadLookup cannot map throws into the catch, and the rows
                            ' read so far are discarded.
                            records.Add(ReadLookup(sdr))
                        Loop

                    End Using

                    ' ModelList is set only on success; the failure path returns the reply without
                    ' it.
                    Result.ModelList = records
                    Return Result
                Catch ex As Exception
                    Result.Success = False
                    Result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
                    Return Result
                End Try

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate. The result is the first match, or Nothing when
    ''' the Guid is absent or soft-deleted.
    ''' </summary>
    Public Async Function DefaultImageLookupItemAsync(DefaultImage As Guid) As Task(Of ServerLKModelReplyContext(Of LKDefaultImageModel))
        Dim Result As New ServerLKModelReplyContext(Of LKDefaultImageModel)

        Dim Table = If(UseMasterDatabase, "tblDefaultImageMaster", "tblDefaultImage")
        ' String.Format writes the Guid in its default hyphenated form, the same form the sync
        ' writes store, so the quoted literal can match the stored key.
        Dim Predicate = String.Format(Table & ".DefaultImage = '{0}'", DefaultImage)
        Dim Reply As ServerLKModelListReplyContext(Of LKDefaultImageModel) = Await DefaultImageLookupAsync(Predicate)

        If Reply.Success = True Then
            Result.Model = Reply.ModelList.FirstOrDefault
        Else
            ' A failed lookup passes its error context on, and Model stays unset.
            Result.SetError(Reply.ErrorContext, "")
        End If

        Return Result


    End Function

    ''' <summary>
    ''' Returns the list lookup's reply as it stands, including a failure. The type number is
    ''' written into the predicate inside quotes.
    ''' </summary>
    Public Async Function DefaultImageLookupByDefaultImageTypeAsync(DefaultImageType As Integer) As Task(Of ServerLKModelListReplyContext(Of LKDefaultImageModel))

        Dim Table = If(UseMasterDatabase, "tblDefaultImageMaster", "tblDefaultImage")
        Dim Predicate = String.Format(Table & ".DefaultImageType = '{0}'", DefaultImageType)
        Dim Result As ServerLKModelListReplyContext(Of LKDefaultImageModel) = Await DefaultImageLookupAsync(Predicate)

        Return Result

    End Function

    ''' <summary>
    ''' Calls the remote service, not the local table. With the defaults, the query string becomes
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000. Offset and Take page through the list.
    ''' </summary>
    Public Async Function GetDefaultImageModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DefaultImageModel))

        Dim URLParamString = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetModelListAsync(Of DefaultImageModel)("DefaultImage/GetDefaultImageModelList", URLParamString).ConfigureAwait(False)

    End Function

    Public Async Function GetDefaultImageModelAsync(DefaultImage As Guid) As Task(Of ServerModelReplyContext(Of DefaultImageModel))
        ' The Guid is written into the query string in its default hyphenated form.
        Dim URLParamString = $"DefaultImage={DefaultImage}"
        Return Await GetModelAsync(Of DefaultImageModel)("DefaultImage", URLParamString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Remote counterpart of the local type lookup; the number is sent as a plain query parameter.
    ''' </summary>
    Public Async Function GetDefaultImageModelListByDefaultImageTypeAsync(DefaultImageType As Integer) As Task(Of ServerModelListReplyContext(Of DefaultImageModel))
        Dim URLParamString = $"DefaultImageType={DefaultImageType}"
        Return Await GetModelListAsync(Of DefaultImageModel)("DefaultImage/GetDefaultImageModelListByDefaultImageType", URLParamString).ConfigureAwait(False)

    End Function

#End Region

#Region "To be implemented methods"

#Region "Client side updates"

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful remote update, so a failed call leaves the
    ''' model's pending change state as it was.
    ''' </summary>
    Public Async Function UpdateDefaultImageModelAsync(DefaultImageModel As DefaultImageModel) As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext = Await UpdateModelAsync("DefaultImage", DefaultImageModel).ConfigureAwait(False)
        If Result.Success Then
            DefaultImageModel.AcceptAllChanges()
        End If
        Return Result

    End Function

    ''' <summary>
    ''' An empty input list returns a fresh reply without calling the service.
    ''' </summary>
    Public Async Function UpdateDefaultImageModelListAsync(DefaultImageModels As List(Of DefaultImageModel)) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext

        If DefaultImageModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If the list has items but none have
            ' changed, the service is still called with an empty list.
            Dim UpdateModels As List(Of DefaultImageModel) = DefaultImageModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Result = Await UpdateModelListAsync("DefaultImage", UpdateModels).ConfigureAwait(False)
            If Result.Success Then
                ' The change state is cleared only on the models that were sent. Unchanged models
                ' are left as they were.
                For Each UpdateModel In UpdateModels
                    UpdateModel.AcceptAllChanges()
                Next
            End If


        End If

        Return Result

    End Function

#End Region

#Region "Sync Related Functions"

    Public Async Function GetDefaultImageToSyncAsync(LastSyncDateTime As DateTime,
                                                     Offset As Integer,
                                                     Take As Integer,
                                                     CustomerID As Guid,
                                                     Owner As Guid,
                                                     SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DefaultImageModel))
        ' Passes every argument unchanged to GetToSyncAsync under the "DefaultImage" route and
        ' returns its reply as it stands.
        Dim Result = Await GetToSyncAsync(Of DefaultImageModel)("DefaultImage", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return Result
    End Function

#End Region

#End Region

End Class
