' Keeps a local SQLite table of vision observation category records in step with a remote service,
' and passes read and update requests through to that service. Every local method builds its table
' name the same way, adding "Master" to it when UseMasterDatabase is set, so one instance works on
' only one of the two tables. The sync methods write server records inside a transaction, choosing
' update or insert for each record; the delete methods either remove rows or set their
' RecordDeleted flag. The lookup methods read only rows whose RecordDeleted is 0, so soft-deleted
' rows disappear from lookups but stay in the table. ValidateLocalTable creates the table that
' every other local method reads and writes.
Imports System.Reflection
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Class VisionObservationCategoryProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Leaves the API key and both flags at their inherited defaults, so the caller must set them
    ''' before any remote call.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload,
    ''' so which constructor is picked changes how the remote service is called.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

#Region "Synconisation Functions"
    ''' <summary>
    ''' ReplyObject ends as True when the table already exists at schema version 1, and as False
    ''' when the table was created or rebuilt. For example, a stored version of 0 on an existing
    ''' table drops it, runs the create statements and returns False; any local rows are lost in
    ''' that case.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblVisionObservationCategory"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using Conn As New DatabaseConnection
            Dim SchemaVersion As Integer = 1

            ' The version is read before the existence check, so a failure to read it ends the
            ' method with that failure turned into a Boolean reply.
            Dim CheckVersion = LocalDatabase.GetLocalObjectVersionNo(TableName, Conn.Connection)
            If Not CheckVersion.Success Then
                result = CheckVersion.AsServerObjectReplyContext(False)
                Return result
            End If

            Dim CheckTableExists = LocalDatabase.TableExists(TableName, Conn.Connection)
            If Not CheckTableExists.Success Then
                ' The existence reply is already a Boolean reply, so it is returned as it stands
                ' on failure.
                Return CheckTableExists
            End If

            ' A table is rebuilt when its stored version differs from SchemaVersion or when it is
            ' missing; raising SchemaVersion therefore forces every device to rebuild the table
            ' the next time this runs.
            If (CheckVersion.ReplyObject <> SchemaVersion) OrElse (Not CheckTableExists.ReplyObject) Then

                ' A missing table needs no drop; dropping it would fail and end the method before
                ' the create step.
                If CheckTableExists.ReplyObject Then
                    Dim DropTable = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, Conn.Connection)
                    If Not DropTable.Success Then
                        result.Success = False
                        result.ErrorContext = DropTable.ErrorContext
                        Return result
                    End If
                End If


                ' The model supplies the create statements for whichever table is in use; they run
                ' in order and the first failure stops the method, which can leave only part of
                ' the schema in place.
                Dim CreateTable = VisionObservationCategoryModel.GetCreateSQLite(UseMasterDatabase)

                For Each sql As String In CreateTable
                    Dim CreateReply = LocalDatabase.ExecuteLocalSQL(sql, Conn.Connection)
                    If Not CreateReply.Success Then
                        result.Success = False
                        result.ErrorContext = CreateReply.ErrorContext
                        Return result
                    End If
                Next
                result.ReplyObject = False
            End If

        End Using
        Return result


    End Function


    ''' <summary>
    ''' Maps one row of the current reader position to a lookup model. Key columns are stored as
    ''' GUID text and parsed back; the number columns are cast to Byte, so a stored value above 255
    ''' raises an overflow, and a null in any column fails its cast. Exceptions are not caught here
    ''' and go to the caller.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionObservationCategoryModel

        Dim lookup As New LKVisionObservationCategoryModel With {
            .VisionObservationCategory = Guid.Parse(CType(sdr("VisionObservationCategory"), String)),
            .VisionObservationCategoryDsc = CType(sdr("VisionObservationCategoryDsc"), String),
            .VisionObservationCategoryNo = CType(sdr("VisionObservationCategoryNo"), Byte),
            .CategoryExplanation = CType(sdr("CategoryExplanation"), String),
            .NoOfQuestions = CType(sdr("NoOfQuestions"), Byte),
            .VisionObservationSection = Guid.Parse(CType(sdr("VisionObservationSection"), String)),
            .Archive = CType(sdr("Archive"), Boolean)
            }


        Return lookup
    End Function

    ''' <summary>
    ''' Returns the bare select with no where or order clause; callers append their own filter and
    ''' sort.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblVisionObservationCategory"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim sql As String = "Select * from " & TableName & ""

        Return sql

    End Function


    ''' <summary>
    ''' Both keys go into the query string in the default GUID format and the base class makes the
    ''' remote call; nothing local is touched.
    ''' </summary>
    Public Async Function SelectByVisionObservationSectionAsync(VisionObservationSection As Guid, VisionObservationSectionResponse As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationCategory_SelectByVisionObservationSectionModel))
        Dim Parameters As String = $"VisionObservationSection={VisionObservationSection}&VisionObservationSectionResponse={VisionObservationSectionResponse}"

        Return Await GetModelListAsync(Of VisionObservationCategory_SelectByVisionObservationSectionModel)("VisionObservationCategory/SelectByVisionObservationSection", Parameters).ConfigureAwait(False)
    End Function


    Public Async Function UpdateVisionObservationCategoryToSyncAsync(RecordInSync As Boolean, VisionObservationCategoryModel As VisionObservationCategoryModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so the list method does all the work,
        ' including its transaction and rollback on failure.
        Return Await UpdateVisionObservationCategoryListToSyncAsync(RecordInSync, New List(Of VisionObservationCategoryModel) From {VisionObservationCategoryModel})
    End Function

    ''' <summary>
    ''' Writes each model to the local table inside one transaction: a key lookup decides between
    ''' update and insert, and the batch is committed only after every record succeeds. Each failure
    ''' path returns from inside the transaction's Using block without a commit, and disposing an
    ''' uncommitted transaction rolls it back, so a failed record leaves none of the batch written.
    ''' An empty list commits an empty transaction and returns the reply unchanged.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryListToSyncAsync(RecordInSync As Boolean, VisionObservationCategoryModels As List(Of VisionObservationCategoryModel)) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext


        Dim TableName As String = "tblVisionObservationCategory"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If


        Using Conn As New DatabaseConnection
            Dim InStockCheck As SqliteCommand
            Dim UpdateSQL As SqliteCommand
            Dim InsertSQL As SqliteCommand


            ' True asks for a deferred transaction, so the write lock is taken at the first write
            ' rather than at the start.
            Using TRN As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every record; only their
                ' parameters are cleared and refilled on each pass.
                InStockCheck = New SqliteCommand("Select [VisionObservationCategory] from " & TableName & " where VisionObservationCategory = @VisionObservationCategory", Conn.Connection, TRN)
                InStockCheck.CommandType = CommandType.Text

                UpdateSQL = New SqliteCommand("Update " & TableName & " Set [VisionObservationCategory] = @VisionObservationCategory,[VisionObservationCategoryDsc] = @VisionObservationCategoryDsc,[VisionObservationCategoryNo] = @VisionObservationCategoryNo,[CategoryExplanation] = @CategoryExplanation,[NoOfQuestions] = @NoOfQuestions,[VisionObservationSection] = @VisionObservationSection,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservationCategory]= @VisionObservationCategory", Conn.Connection, TRN)
                UpdateSQL.CommandType = CommandType.Text

                InsertSQL = New SqliteCommand("Insert into " & TableName & "([VisionObservationCategory],[VisionObservationCategoryDsc],[VisionObservationCategoryNo],[CategoryExplanation],[NoOfQuestions],[VisionObservationSection],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservationCategory,@VisionObservationCategoryDsc,@VisionObservationCategoryNo,@CategoryExplanation,@NoOfQuestions,@VisionObservationSection,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Conn.Connection, TRN)
                InsertSQL.CommandType = CommandType.Text

                Try


                    For Each VisionObservationCategoryModel As VisionObservationCategoryModel In VisionObservationCategoryModels
                        Dim IsInStock As Boolean = False
                        InStockCheck.Parameters.Clear()
                        ' The key is written and compared as GUID text, the same form the insert
                        ' stores, so lookups of rows written by this class match.
                        InStockCheck.Parameters.AddWithValue("@VisionObservationCategory", VisionObservationCategoryModel.VisionObservationCategory.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await InStockCheck.ExecuteReaderAsync

                                While Await sdr.ReadAsync
                                    'Simples If its returned a row then it must be in stock
                                    IsInStock = True
                                End While

                            End Using

                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InStockCheck)
                            Return Result
                        End Try

                        ' Any returned row chooses the update; without one the insert runs, so a
                        ' key already present is never inserted twice.
                        If IsInStock Then
                            UpdateSQL.Parameters.Clear()
                            Try

                                ' The update also sets the key to the value it is matched on,
                                ' leaving the key unchanged; RecordDeleted is not in the update,
                                ' so a row already flagged as deleted stays hidden from lookups
                                ' after an update.
                                UpdateSQL.Parameters.AddWithValue("@VisionObservationCategory", VisionObservationCategoryModel.VisionObservationCategory.ToString)
                                UpdateSQL.Parameters.AddWithValue("@VisionObservationCategoryDsc", VisionObservationCategoryModel.VisionObservationCategoryDsc)
                                UpdateSQL.Parameters.AddWithValue("@VisionObservationCategoryNo", VisionObservationCategoryModel.VisionObservationCategoryNo)
                                UpdateSQL.Parameters.AddWithValue("@CategoryExplanation", VisionObservationCategoryModel.CategoryExplanation)
                                UpdateSQL.Parameters.AddWithValue("@NoOfQuestions", VisionObservationCategoryModel.NoOfQuestions)
                                UpdateSQL.Parameters.AddWithValue("@VisionObservationSection", VisionObservationCategoryModel.VisionObservationSection.ToString)
                                UpdateSQL.Parameters.AddWithValue("@Archive", VisionObservationCategoryModel.Archive)
                                ' True marks a record that came from the server as current: no
                                ' local change time, and a sync time of now. False marks a local
                                ' change: the change time is now and the sync time is kept at the
                                ' model's own value, so the record still shows a pending local
                                ' edit.
                                If RecordInSync Then
                                    UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' The fixed pattern with milliseconds gives text that sorts in
                                    ' time order, which matters if these columns are compared as
                                    ' strings.
                                    UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    'LastSyncDateTime gets set to the record version it is being synced too.
                                    UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{VisionObservationCategoryModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await UpdateSQL.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Result.Success = False
                                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQL)
                                Return Result
                            End Try


                        Else
                            Try

                                InsertSQL.Parameters.Clear()
                                InsertSQL.Parameters.AddWithValue("@VisionObservationCategory", VisionObservationCategoryModel.VisionObservationCategory.ToString)
                                InsertSQL.Parameters.AddWithValue("@VisionObservationCategoryDsc", VisionObservationCategoryModel.VisionObservationCategoryDsc)
                                InsertSQL.Parameters.AddWithValue("@VisionObservationCategoryNo", VisionObservationCategoryModel.VisionObservationCategoryNo)
                                InsertSQL.Parameters.AddWithValue("@CategoryExplanation", VisionObservationCategoryModel.CategoryExplanation)
                                InsertSQL.Parameters.AddWithValue("@NoOfQuestions", VisionObservationCategoryModel.NoOfQuestions)
                                InsertSQL.Parameters.AddWithValue("@VisionObservationSection", VisionObservationCategoryModel.VisionObservationSection.ToString)
                                InsertSQL.Parameters.AddWithValue("@Archive", VisionObservationCategoryModel.Archive)
                                If RecordInSync Then
                                    ' Same timestamp rule as the update branch, so an inserted row
                                    ' and an updated row carry the same sync state for the same
                                    ' RecordInSync value.
                                    InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{VisionObservationCategoryModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' New rows always start with RecordDeleted 0, written as a literal
                                ' in the insert text.
                                Await InsertSQL.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Result.Success = False
                                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQL)
                                Return Result
                            End Try

                        End If
                    Next

                Catch ex As Exception
                    Result.Success = False
                    Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    Result.ErrorContext.AdditionalInformation = "Connection String : " & Conn.Connection.ConnectionString
                    Return Result
                End Try
                ' Reached only when every record succeeded, since each failure path returns before
                ' this point.
                TRN.Commit()

            End Using
        End Using

        Return Result
    End Function

    ''' <summary>
    ''' Removes one record by key: True deletes the row outright, False only sets RecordDeleted to 1
    ''' so the row is hidden from lookups but kept in the table.
    ''' </summary>
    Public Async Function DeleteVisionObservationCategoryToSyncAsync(RecordInSync As Boolean, VisionObservationCategory As Guid) As Task(Of ServerReplyContext)

        Dim Result As New ServerReplyContext

        Dim TableName As String = "tblVisionObservationCategory"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If


        Using Conn As New DatabaseConnection

            Using TRN As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using CMD As New SqliteCommand("Delete from " & TableName & " where [VisionObservationCategory] = @VisionObservationCategory", Conn.Connection, TRN)
                        CMD.CommandType = CommandType.Text
                        Try
                            ' The key is compared as GUID text, matching the form the sync and
                            ' insert methods store.
                            CMD.Parameters.AddWithValue("@VisionObservationCategory", VisionObservationCategory.ToString)
                            Await CMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                        End Try
                    End Using
                Else
                    Using CMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationCategory] = @VisionObservationCategory", Conn.Connection, TRN)
                        CMD.CommandType = CommandType.Text
                        Try
                            CMD.Parameters.AddWithValue("@VisionObservationCategory", VisionObservationCategory.ToString)
                            Await CMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                        End Try
                    End Using
                End If
                ' The commit runs on both branches after the command; a key with no matching row
                ' affects nothing and still gives a plain reply.
                TRN.Commit()
            End Using
        End Using

        Return Result

    End Function

    ''' <summary>
    ''' Works like the single-record delete but for many keys in one statement, built as a quoted
    ''' list inside an IN clause.
    ''' </summary>
    Public Async Function DeleteVisionObservationCategoryListToSyncAsync(RecordInSync As Boolean, syncVisionObservationCategoryGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim Result As New ServerReplyContext

        Dim TableName As String = "tblVisionObservationCategory"
        Dim GuidString As String = ""

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Each GUID is wrapped in single quotes and separated by commas; two keys give text of the
        ' form 'first','second'. GUID text from ToString is the same form the insert stores, so
        ' the comparison matches those rows.
        For Each g As Guid In syncVisionObservationCategoryGuids
            If (GuidString <> "") Then
                GuidString &= ","
            End If
            GuidString &= $"'{g}'"
        Next

        Using Conn As New DatabaseConnection

            Using TRN As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' With an empty key list the clause becomes In (), which SQLite accepts and
                    ' which matches no rows.
                    Using CMD As New SqliteCommand("Delete from " & TableName & " where [VisionObservationCategory] In (" & GuidString & ")", Conn.Connection, TRN)
                        CMD.CommandType = CommandType.Text
                        Try
                            Await CMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                        End Try
                    End Using
                Else
                    Using CMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationCategory] In (" & GuidString & ")", Conn.Connection, TRN)
                        CMD.CommandType = CommandType.Text
                        Try
                            Await CMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                        End Try
                    End Using
                End If
                TRN.Commit()
            End Using
        End Using

        Return Result

    End Function

#End Region

    ''' <summary>
    ''' Returns every non-deleted row as a lookup model, filtered by an optional predicate and
    ''' sorted. The predicate is raw SQL placed inside parentheses, so a predicate such as "A = 1 or
    ''' B = 2" becomes "where (A = 1 or B = 2) and ...RecordDeleted = 0" and its or cannot bypass
    ''' the deleted-row filter.
    ''' </summary>
    Public Async Function VisionObservationCategoryLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel))

        Dim Result As New ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel)
        Dim returnList As New List(Of LKVisionObservationCategoryModel)



        Dim TableName As String = "tblVisionObservationCategory"
        Dim SQL As String = ""

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' A sort order from the base class wins; when it gives empty text, results are ordered by
        ' the description column.
        Dim Sort = GetLookupListSortOrder()
        If (Sort = "") Then
            ' The column is prefixed with the table name so it matches the table chosen above.
            Sort = "order by " & TableName & ".VisionObservationCategoryDsc"
        End If

        SQL = LookupSQL()
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & Sort
        Else
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & Sort
        End If

        Using Conn As New DatabaseConnection()
            Using CMD As New SqliteCommand(SQL, Conn.Connection)
                CMD.CommandType = CommandType.Text


                Try
                    ' Any failure while reading, including a failed cast in ReadLookup, is caught
                    ' below and returned as an error reply instead of a partial list, since
                    ' ModelList is set only after the whole read.
                    Using sdr As SqliteDataReader = Await CMD.ExecuteReaderAsync
                        While sdr.Read
                            returnList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Result.ModelList = returnList
                Catch ex As Exception
                    Result.Success = False
                    Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                End Try
            End Using
        End Using


        Return Result

    End Function


    ''' <summary>
    ''' Reuses the list lookup with a key filter; FirstOrDefault gives Nothing when no non-deleted
    ''' row matches, so a missing or soft-deleted key returns a successful reply with no model.
    ''' </summary>
    Public Async Function VisionObservationCategoryLookupItemAsync(VisionObservationCategory As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationCategoryModel))

        Dim Result As New ServerLKModelReplyContext(Of LKVisionObservationCategoryModel)
        Dim ServerResult As ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel)
        Dim TableName As String

        ' The table name must match the one the list lookup picks, or the qualified column in the
        ' predicate would not resolve.
        TableName = If(UseMasterDatabase, "tblVisionObservationCategoryMaster", "tblVisionObservationCategory")

        ServerResult = Await VisionObservationCategoryLookupAsync(String.Format(TableName & ".VisionObservationCategory = '{0}'", VisionObservationCategory))
        If ServerResult.Success Then
            Result.Model = ServerResult.ModelList.FirstOrDefault
        Else
            ' On failure only the error context is carried over, with empty extra text.
            Result.SetError(ServerResult.ErrorContext, "")
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Filters the list lookup by section key, returning the list reply as it comes, errors
    ''' included.
    ''' </summary>
    Public Async Function VisionObservationCategoryLookupByVisionObservationSectionAsync(VisionObservationSection As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel))

        Dim Result As ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel)
        Dim TableName As String


        TableName = If(UseMasterDatabase, "tblVisionObservationCategoryMaster", "tblVisionObservationCategory")

        Result = Await VisionObservationCategoryLookupAsync(String.Format("{0}.VisionObservationSection = '{1}'", TableName, VisionObservationSection.ToString))

        Return Result

    End Function

    ''' <summary>
    ''' Paging defaults read up to 10000 records from offset 0; the base class makes the remote call
    ''' and nothing local is touched.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryModel))

        Dim Parameters As String


        Parameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"


        Return Await GetModelListAsync(Of VisionObservationCategoryModel)("VisionObservationCategory/GetVisionObservationCategoryModelList", Parameters).ConfigureAwait(False)


    End Function

    ''' <summary>
    ''' The base route is used with the key as a query parameter to fetch a single model from the
    ''' service.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryModelAsync(VisionObservationCategory As Guid) As Task(Of ServerModelReplyContext(Of VisionObservationCategoryModel))

        Dim Parameters As String

        Parameters = $"VisionObservationCategory={VisionObservationCategory}"


        Return Await GetModelAsync(Of VisionObservationCategoryModel)("VisionObservationCategory", Parameters).ConfigureAwait(False)


    End Function

    ''' <summary>
    ''' Fetches every model for one section from the service; there is no paging here.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryModelListByVisionObservationSectionAsync(VisionObservationSection As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryModel))

        Dim Parameters As String

        Parameters = $"VisionObservationSection={VisionObservationSection}"


        Return Await GetModelListAsync(Of VisionObservationCategoryModel)("VisionObservationCategory/GetVisionObservationCategoryModelListByVisionObservationSection", Parameters).ConfigureAwait(False)


    End Function


    ''' <summary>
    ''' AcceptAllChanges runs only after the server reports success, so a failed save keeps the
    ''' model's change state for a later retry.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryModelAsync(VisionObservationCategoryModel As VisionObservationCategoryModel) As Task(Of ServerReplyContext)

        Dim Result As ServerReplyContext

        Result = Await UpdateModelAsync(Of VisionObservationCategoryModel)("VisionObservationCategory", VisionObservationCategoryModel).ConfigureAwait(False)
        If Result.Success Then
            VisionObservationCategoryModel.AcceptAllChanges()
        End If


        Return Result

    End Function

    ''' <summary>
    ''' An empty input list skips the server call and returns a new reply. Otherwise only added,
    ''' modified or deleted models are sent, and only those have their changes accepted on success;
    ''' if none qualify, an empty list is still sent.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryModelListAsync(VisionObservationCategoryModels As List(Of VisionObservationCategoryModel)) As Task(Of ServerReplyContext)

        Dim Result As ServerReplyContext
        Dim sList As List(Of VisionObservationCategoryModel)

        If VisionObservationCategoryModels.Count > 0 Then
            sList = VisionObservationCategoryModels.Where(Function(m As VisionObservationCategoryModel) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Result = Await UpdateModelListAsync(Of VisionObservationCategoryModel)("VisionObservationCategory", sList).ConfigureAwait(False)
            If Result.Success Then
                For Each m As VisionObservationCategoryModel In sList
                    m.AcceptAllChanges()
                Next
            End If
        Else
            Result = New ServerReplyContext
        End If


        Return Result

    End Function

    ''' <summary>
    ''' All sync arguments go straight to the base class, which fetches from the service the records
    ''' to be written locally, for example through the sync update methods above.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionObservationCategoryModel))

        Dim Result As ServerLKModelListReplyContext(Of VisionObservationCategoryModel)

        Result = Await GetToSyncAsync(Of VisionObservationCategoryModel)("VisionObservationCategory", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

        Return Result
    End Function


End Class
