' Keeps a local SQLite department table in step with a remote API and serves lookups from it. The
' table is "tblDepartment", or "tblDepartmentMaster" when UseMasterDatabase is set, and every
' local method rebuilds that name from the flag. ValidateLocalTable is meant to run before the
' other local methods, because it creates or rebuilds the table from DepartmentModel's create
' statements. Sync methods write or delete rows inside one transaction per call. Lookups read
' non-deleted rows into LKDepartmentModel objects, and the API region forwards calls to the
' inherited remote helpers. Every method reports failure through a reply context instead of
' throwing.
Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums

Imports Tortenix.Xperios.Models


Partial Public Class DepartmentProxy
    Inherits TortenixBaseProxy

#Region "Construction"
    ''' <summary>
    ''' Keeps every setting the base constructor gives, so no API key or database choice is set
    ''' here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The unauthorised API service defaults to True in this overload but to False in the
    ''' UseMaster-only overload below, so which constructor is picked changes that setting.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so anything that needs one must set APIKey afterwards.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Database"
    'Check that the local table exists, and that it is the correct version. Create / Recreate as required.
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        'Assume True
        Dim RC As New ServerObjectReplyContext(Of Boolean)
        ' True means the table was already valid. It is set to False at the end only when the
        ' table had to be created or rebuilt, and Success carries any error.
        RC.ReplyObject = True

        'Assume Object Name and Version
        Dim LocalObjectName As String = "tblDepartment"
        ' The master variant lives in a separate table with the same columns, e.g.
        ' "tblDepartmentMaster".
        If Me.UseMasterDatabase Then LocalObjectName = LocalObjectName & "Master"

        Using Conn As New DatabaseConnection
            ' The schema version this code expects. If the table's layout changes, raising this
            ' number makes every existing local table be dropped and recreated on the next call.
            Dim CurrentSchemaVersion As Integer = 1
            Dim LocalVersionSrc As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalObjectName, Conn.Connection)
            If LocalVersionSrc.Success = False Then
                ' A failed version lookup is turned into a Boolean reply carrying False plus the
                ' original error, so callers see one reply type.
                RC = LocalVersionSrc.AsServerObjectReplyContext(False)
                Return RC
            End If

            'If no version stored, the it must need creating or recreating
            Dim TableExistsSrc As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalObjectName, Conn.Connection)
            If TableExistsSrc.Success = False Then
                ' Both replies are Boolean contexts, so the failed existence check can be returned
                ' unchanged.
                Return TableExistsSrc
            End If

            ' Rebuild when the stored version differs or the table is missing. For example, a
            ' stored version of 0 with the table present leads to a drop and then a create.
            If LocalVersionSrc.ReplyObject <> CurrentSchemaVersion OrElse TableExistsSrc.ReplyObject = False Then

                If TableExistsSrc.ReplyObject = True Then
                    ' Dropping throws away any local rows, including unsynced changes, because the
                    ' create statements below start an empty table.
                    Dim DropSrc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalObjectName & "", Conn.Connection)
                    If DropSrc.Success = False Then
                        RC.Success = False
                        RC.ErrorContext = DropSrc.ErrorContext
                        Return RC
                    End If
                End If

                ' The model supplies one or more statements, such as the table and any indexes,
                ' for the chosen variant. They run in order and stop at the first failure.
                Dim CreateSQL As List(Of String) = DepartmentModel.GetCreateSQLite(UseMasterDatabase)
                For Each s As String In CreateSQL
                    Dim CreateSrc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, Conn.Connection)
                    If CreateSrc.Success = False Then
                        RC.Success = False
                        RC.ErrorContext = CreateSrc.ErrorContext
                        Return RC
                    End If
                Next

                ' Tells the caller the table is new and empty, so it may need a full sync.
                RC.ReplyObject = False ' Was rebuilt
            End If
        End Using

        Return RC

    End Function

    ''' <summary>
    ''' Department is stored as text and parsed back into a Guid, so a stored value that is not a
    ''' valid Guid makes Guid.Parse throw. The caller's catch then turns that into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDepartmentModel

        ReadLookup = New LKDepartmentModel
        ReadLookup.Department = Guid.Parse(CStr(sdr("Department")))
        ReadLookup.DepartmentDsc = CType(sdr("DepartmentDsc"), String)
        ReadLookup.Archive = CType(sdr("Archive"), Boolean)

    End Function

    ''' <summary>
    ''' Returns the bare select without a where clause. DepartmentLookupAsync appends the filter and
    ''' the sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblDepartment"
        If Me.UseMasterDatabase Then TableName = TableName & "Master"
        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Upserts each model into the local table within one transaction. For each model a select by
    ''' key decides whether to update or insert. RecordInSync True marks rows as matching the
    ''' server: ModifiedDateTime is null and LastSyncDateTime is now. False marks them as changed
    ''' locally: ModifiedDateTime is now and the model's own LastSyncDateTime is kept. Nothing is
    ''' committed unless every step succeeded.
    ''' </summary>
    Public Async Function UpdateDepartmentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal DepartmentModels As List(Of DepartmentModel)) As Task(Of ServerReplyContext)

        Dim RC As New ServerReplyContext()
        Dim ObjectName As String = "tblDepartment"
        If Me.UseMasterDatabase Then ObjectName = ObjectName & "Master"

        'DepartmentModels have come from the server already - so only update those that need updating.
        Using Conn As New DatabaseConnection 'Connect to local database
            ' Everything below runs inside this one transaction, so a failure part way through
            ' leaves none of the list's changes committed.
            Using tfn = Conn.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for every model. Only their
                    ' parameters are cleared and refilled on each pass.
                    Using uCmdFetch As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Select [Department] from " & ObjectName & " where Department = @Department" & "", Conn.Connection, tfn)
                    uCmdFetch.CommandType = System.Data.CommandType.Text
                    Using uCmdUpdate As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & ObjectName & " Set [Department] = @Department,[DepartmentDsc] = @DepartmentDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Department]= @Department", Conn.Connection, tfn)
                    uCmdUpdate.CommandType = System.Data.CommandType.Text

                    Using iCmdInsert As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & ObjectName & "([Department],[DepartmentDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Department,@DepartmentDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Conn.Connection, tfn)
                    iCmdInsert.CommandType = System.Data.CommandType.Text

                    ' With an empty list no command runs and an empty transaction is committed.
                    For Each DepartmentModel As DepartmentModel In DepartmentModels
                        'Determine if local SQLiteInsert required...
                        Dim Insert As Boolean = False
                        uCmdFetch.Parameters.Clear()
                        ' The key is bound as the Guid's string form, which matches how ReadLookup
                        ' and the lookup predicate expect it to be stored.
                        uCmdFetch.Parameters.AddWithValue("@Department", DepartmentModel.Department.ToString())

                        Try
                            Dim sdr As SqliteDataReader = Await uCmdFetch.ExecuteReaderAsync
                            Using sdr
                                ' The flag becomes True when a row with this key already exists.
                                ' Despite its name, that choice leads to the Update branch below.
                                While sdr.Read()
                                    Insert = True
                                End While
                            End Using
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(uCmdFetch)
                            ' A fetch failure returns at once. The Using blocks dispose the
                            ' transaction uncommitted, so earlier rows in the list are not saved.
                            Return RC
                        End Try

                        If Insert = True Then
                            'Update
                            uCmdUpdate.Parameters.Clear()
                            Try
                                uCmdUpdate.Parameters.AddWithValue("@Department", DepartmentModel.Department.ToString())
                                uCmdUpdate.Parameters.AddWithValue("@DepartmentDsc", DepartmentModel.DepartmentDsc)
                                uCmdUpdate.Parameters.AddWithValue("@Archive", DepartmentModel.Archive)
                                If RecordInSync Then
                                    uCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    ' Timestamps are stored as local-time text in year-month-day
                                    ' hour:minute:second.millisecond order, so text comparison
                                    ' follows time order.
                                    uCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    uCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    uCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DepartmentModel.LastSyncDateTime))
                                End If

                                ' The update leaves RecordDeleted unchanged, so a row marked
                                ' deleted locally stays marked even when the server sends it
                                ' again.
                                Await uCmdUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                RC.Success = False
                                RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                                RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(uCmdUpdate)
                                Return RC
                            End Try

                        Else
                            'Insert
                            Try
                                iCmdInsert.Parameters.Clear()
                                iCmdInsert.Parameters.AddWithValue("@Department", DepartmentModel.Department.ToString())
                                iCmdInsert.Parameters.AddWithValue("@DepartmentDsc", DepartmentModel.DepartmentDsc)
                                iCmdInsert.Parameters.AddWithValue("@Archive", DepartmentModel.Archive)
                                If RecordInSync Then
                                    iCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    iCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    iCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' The model's LastSyncDateTime is formatted as given, so a
                                    ' default DateTime is stored as that default value's text.
                                    iCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DepartmentModel.LastSyncDateTime))
                                End If

                                ' New rows always start with RecordDeleted 0.
                                Await iCmdInsert.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                RC.Success = False
                                RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                                RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(iCmdInsert)
                                ' Unlike the fetch and update paths, an insert failure leaves the
                                ' loop instead of returning. RC.Success is then False, so the
                                ' commit below is skipped.
                                Exit For
                            End Try

                        End If

                    Next
                    End Using
                    End Using
                    End Using
                Catch ex As Exception
                    RC.Success = False
                    RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                    ' Errors raised outside the per-row handlers, such as while building the
                    ' commands, are recorded with the connection string for context.
                    RC.ErrorContext.AdditionalInformation = "Connection String : " & Conn.Connection.ConnectionString
                End Try
                ' Commit only on full success. Otherwise disposing the transaction discards the
                ' work.
                If RC.Success Then tfn.Commit()
            End Using
        End Using

        Return RC

    End Function

    ''' <summary>
    ''' Removes one department locally. A row in sync with the server is deleted outright. Otherwise
    ''' it is only flagged with RecordDeleted = 1, so lookups hide it while the row still exists for
    ''' a later sync.
    ''' </summary>
    Public Async Function DeleteDepartmentToSyncAsync(ByVal RecordInSync As Boolean, ByVal Department As Guid) As Task(Of ServerReplyContext)

        Dim RC As New ServerReplyContext()
        Dim ObjectName As String = "tblDepartment"
        If Me.UseMasterDatabase Then ObjectName = ObjectName & "Master"

        'DepartmentModels have come from the server already - so only update those that need updating.
        Using Conn As New DatabaseConnection
            Using tfn = Conn.Connection.BeginTransaction(True)
                ' RecordInSync picks a hard delete here, while False keeps the row and sets the
                ' deletion flag.
                If RecordInSync Then
                    'Not added locally - so delete is just delete.
                    Using uCmdDel As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & ObjectName & " where [Department] = @Department", Conn.Connection, tfn)
                        uCmdDel.CommandType = System.Data.CommandType.Text
                        Try
                            uCmdDel.Parameters.AddWithValue("@Department", Department.ToString())

                            Await uCmdDel.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(uCmdDel)
                        End Try
                    End Using

                Else
                    'mark record as deleted
                    Using uCmdDel As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [Department] = @Department", Conn.Connection, tfn)
                        uCmdDel.CommandType = System.Data.CommandType.Text
                        Try
                            uCmdDel.Parameters.AddWithValue("@Department", Department.ToString())

                            Await uCmdDel.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(uCmdDel)
                        End Try
                    End Using
                End If
                ' The commit runs on both branches. A key that matches no row changes nothing and
                ' still returns success.
                tfn.Commit()
            End Using
        End Using

        Return RC

    End Function

    ''' <summary>
    ''' List form of DeleteDepartmentToSyncAsync. It uses one statement with an In list instead of
    ''' one command per Guid.
    ''' </summary>
    Public Async Function DeleteDepartmentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDepartmentGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim RC As New ServerReplyContext()
        Dim ObjectName As String = "tblDepartment"
        If Me.UseMasterDatabase Then ObjectName = ObjectName & "Master"
        ' Builds a quoted, comma-separated list. Two Guids produce "'<first>','<second>'". Guid
        ' strings contain only hex digits and hyphens. With an empty list sqlIn stays empty and
        ' the statement gets an empty In list.
        Dim sqlIn As String = ""
        For Each DepartmentGuid In syncDepartmentGuids
            If sqlIn <> "" Then sqlIn &= ","
            sqlIn &= "'" & DepartmentGuid.ToString & "'"
        Next
        'DepartmentModels have come from the server already - so only update those that need updating.
        Using Conn As New DatabaseConnection
            Using tfn = Conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    'Not added locally - so delete is just delete.
                    Using uCmdDel As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & ObjectName & " where [Department] In (" & sqlIn & ")", Conn.Connection, tfn)
                        uCmdDel.CommandType = System.Data.CommandType.Text
                        Try
                            Await uCmdDel.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(uCmdDel)
                        End Try
                    End Using

                Else
                    'mark record as deleted
                    Using uCmdDel As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [Department] In (" & sqlIn & ")", Conn.Connection, tfn)
                        uCmdDel.CommandType = System.Data.CommandType.Text
                        Try
                            Await uCmdDel.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(uCmdDel)
                        End Try
                    End Using
                End If
                ' Both branches share this commit, so the whole list is deleted or flagged in one
                ' transaction.
                tfn.Commit()
            End Using
        End Using

        Return RC

    End Function

    ''' <summary>
    ''' Returns non-deleted rows as lookup models. Predicate is optional SQL that is placed directly
    ''' into the where clause.
    ''' </summary>
    Public Async Function DepartmentLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDepartmentModel))

        Dim RC As New ServerLKModelListReplyContext(Of LKDepartmentModel)
        Dim ObjectList As New List(Of LKDepartmentModel)
        Dim TableName = "tblDepartment"
        If Me.UseMasterDatabase Then TableName = TableName & "Master"

        Dim SelSQL As String = ""
        Dim SortBy As String = Me.GetLookupListSortOrder()
        ' The base sort order wins when it gives one. Otherwise rows sort by description, e.g.
        ' "order by tblDepartment.DepartmentDsc".
        If SortBy = "" Then SortBy = "order by " & TableName & ".DepartmentDsc"
        SelSQL = Me.LookupSQL
        If Predicate = "" Then
            ' With no predicate and no master flag the final SQL is "Select * from tblDepartment
            ' where tblDepartment.RecordDeleted = 0 order by tblDepartment.DepartmentDsc".
            SelSQL &= " where " & TableName & ".RecordDeleted = 0 " & SortBy
        Else
            ' Parentheses keep an Or inside the predicate from bypassing the RecordDeleted filter.
            SelSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortBy
        End If

        Using Conn As New DatabaseConnection
            Using SqLiteCmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand(SelSQL, Conn.Connection)
                Try
                    SqLiteCmd.CommandType = System.Data.CommandType.Text
                    Dim sdr As SqliteDataReader = Await SqLiteCmd.ExecuteReaderAsync
                    Using sdr
                        While sdr.Read()
                            ObjectList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' ModelList is set only on success. After an error it keeps whatever the reply
                    ' context was created with.
                    RC.ModelList = ObjectList
                Catch ex As Exception
                    RC.Success = False
                    RC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                    RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqLiteCmd)
                End Try
            End Using
        End Using

        Return RC

    End Function

    ''' <summary>
    ''' Looks up one department through the list lookup, so rows flagged as deleted are not
    ''' returned.
    ''' </summary>
    Public Async Function DepartmentLookupItemAsync(ByVal Department As Guid) As Task(Of ServerLKModelReplyContext(Of LKDepartmentModel))

        Dim RC As New ServerLKModelReplyContext(Of LKDepartmentModel)
        Dim LocalObjectName As String = If(Me.UseMasterDatabase, "tblDepartmentMaster", "tblDepartment")

        ' The column is qualified with the table name, matching the qualified names
        ' DepartmentLookupAsync adds to the where clause.
        Dim ListReplyContext = Await DepartmentLookupAsync(String.Format(LocalObjectName & ".Department = '{0}'", Department))

        If ListReplyContext.Success Then
            ' FirstOrDefault gives Nothing when no row matches, and the reply still counts as a
            ' success.
            RC.Model = ListReplyContext.ModelList.FirstOrDefault()
        Else
            RC.SetError(ListReplyContext.ErrorContext, "")
        End If

        Return RC

    End Function
#End Region

#Region "API"
    ''' <summary>
    ''' With defaults the parameter string is "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' Offset and Take page through the server list.
    ''' </summary>
    Public Async Function GetDepartmentModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DepartmentModel))
        Dim APIParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of DepartmentModel)("Department/GetDepartmentModelList", APIParams).ConfigureAwait(False)
    End Function

    Public Async Function GetDepartmentModelAsync(ByVal Department As Guid) As Task(Of ServerModelReplyContext(Of DepartmentModel))
        Dim APIParams As String = String.Format("Department={0}", Department)
        ' ConfigureAwait(False) lets the continuation run on any thread, so callers should not
        ' rely on returning to a UI context.
        Return Await GetModelAsync(Of DepartmentModel)("Department", APIParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the server. AcceptAllChanges runs only on success, so a failed model
    ''' keeps its change state and can be sent again.
    ''' </summary>
    Public Async Function UpdateDepartmentModelAsync(ByVal DepartmentModel As DepartmentModel) As Task(Of ServerReplyContext)
        Dim RC = Await UpdateModelAsync(Of DepartmentModel)("Department", DepartmentModel).ConfigureAwait(False)
        If RC.Success Then
            DepartmentModel.AcceptAllChanges()
        End If
        Return RC
    End Function

    Public Async Function UpdateDepartmentModelListAsync(ByVal DepartmentModels As List(Of DepartmentModel)) As Task(Of ServerReplyContext)
        If DepartmentModels.Count > 0 Then

            ' Only added, modified or deleted models are sent. Unchanged ones are left out and
            ' their state is not touched.
            Dim DepartmentModelsToUpdate As List(Of DepartmentModel) = DepartmentModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim ReplyContext As ServerReplyContext = Await UpdateModelListAsync(Of DepartmentModel)("Department", DepartmentModelsToUpdate).ConfigureAwait(False)
            If ReplyContext.Success Then
                For Each Model In DepartmentModelsToUpdate
                    Model.AcceptAllChanges()
                Next
            End If

            Return ReplyContext
        End If
        ' An empty input list skips the server call and returns a fresh default reply.
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Passes the sync window and paging values straight to the inherited sync fetch for the
    ''' "Department" route.
    ''' </summary>
    Public Async Function GetDepartmentToSyncAsync(ByVal LastSyncDateTime As DateTime,
                                                                   ByVal Offset As Integer,
                                                                   ByVal Take As Integer,
                                                                   ByVal CustomerID As Guid,
                                                                   ByVal Owner As Guid,
                                                                   ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DepartmentModel))

        Return Await GetToSyncAsync(Of DepartmentModel)("Department", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so it follows the same upsert and transaction
    ''' rules as the list method.
    ''' </summary>
    Public Async Function UpdateDepartmentToSyncAsync(ByVal RecordInSync As Boolean, ByVal DepartmentModel As DepartmentModel) As Task(Of ServerReplyContext)

        Return Await UpdateDepartmentListToSyncAsync(RecordInSync, New List(Of DepartmentModel)({DepartmentModel}))

    End Function

#End Region

End Class
