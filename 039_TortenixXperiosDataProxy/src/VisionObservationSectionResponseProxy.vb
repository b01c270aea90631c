' Keeps a local SQLite copy of vision observation section response records in step with a remote
' API, with a parallel "Master" table chosen by UseMasterDatabase. ValidateLocalTable must run
' before the other local calls, because it drops and recreates the table whenever its stored
' version or existence check fails. Server data fetched through the API and sync requests is
' written locally with the update-to-sync methods, which upsert rows inside one transaction. Local
' edits are stamped with ModifiedDateTime and deleted rows are flagged with RecordDeleted. The
' lookup methods filter those flagged rows out, and the update-to-API methods send changed models
' back and accept their changes on success.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Every local method opens its own DatabaseConnection. Each one builds its table name from
''' UseMasterDatabase at call time, so changing that flag after construction switches which table
''' later calls touch.
''' </summary>
Public Class VisionObservationSectionResponseProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key and both flags at whatever the base class sets.
    ''' </summary>
    Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The API key is stored for the base class request methods. In this overload the unauthorised
    ''' service defaults to True, while the master-only overload below defaults it to False.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is set here, so any API call relies on whatever key the base class already holds.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.new()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


#Region "Local Database Table Definition"


    ''' <summary>
    ''' ReplyObject reports True when the table already matched the expected version and False when
    ''' it was created or rebuilt. Success False with an ErrorContext means a check, drop or create
    ''' step failed partway.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim rVal As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tbl = "tblVisionObservationSectionResponse"
        ' With UseMasterDatabase set, the name becomes tblVisionObservationSectionResponseMaster,
        ' and the master and normal tables are versioned and rebuilt independently.
        If UseMasterDatabase Then tbl &= "Master"
        Using dbc As New DatabaseConnection
            ' The schema version this code expects. Raising it forces every existing local table
            ' to be dropped and recreated, which loses its rows, on the next validation.
            Dim LocalLatestVersion = 1
            Dim tableVersionCheck = LocalDatabase.GetLocalObjectVersionNo(tbl, dbc.Connection)
            If Not tableVersionCheck.Success Then
                ' The failed version reply is converted to a Boolean reply carrying False, so the
                ' caller still gets the original error details.
                rVal = tableVersionCheck.AsServerObjectReplyContext(Of Boolean)(False)
                Return rVal
            End If
            Dim tableExists = LocalDatabase.TableExists(tbl, dbc.Connection)
            If Not tableExists.Success Then
                ' TableExists already returns the same reply type, so a failed existence check is
                ' passed back unchanged.
                Return tableExists
            End If
            ' A rebuild happens when the stored version differs from 1 or the table is missing.
            ' For example, stored version 0 with an existing table leads to a drop followed by a
            ' create.
            If tableVersionCheck.ReplyObject <> LocalLatestVersion OrElse Not tableExists.ReplyObject Then

                ' The table is only dropped when it exists, so a first-time install goes straight
                ' to creation.
                If tableExists.ReplyObject Then
                    Dim dropTable = LocalDatabase.ExecuteLocalSQL("Drop table " & tbl & "", dbc.Connection)
                    If Not dropTable.Success Then
                        rVal.Success = False
                        rVal.ErrorContext = dropTable.ErrorContext
                        Return rVal
                    End If
                End If


                ' The model supplies the create script as a sequence of statements, for example
                ' the table plus any extra objects. They run in order, and the first failure stops
                ' the rest and leaves the table partly built.
                Dim createSQL = VisionObservationSectionResponseModel.GetCreateSQLite(UseMasterDatabase)
                For Each stmt In createSQL

                    Dim createTable = LocalDatabase.ExecuteLocalSQL(stmt, dbc.Connection)
                    If Not createTable.Success Then
                        rVal.Success = False
                        rVal.ErrorContext = createTable.ErrorContext
                        Return rVal
                    End If

                Next
                ' Tells the caller the table is freshly created and therefore empty.
                rVal.ReplyObject = False
            End If
        End Using
        Return rVal

    End Function

    ''' <summary>
    ''' Column values are read by name and the three key columns are parsed from their stored text
    ''' form with Guid.Parse. The reader must therefore come from a query that returns these
    ''' columns, such as LookupSQL.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKVisionObservationSectionResponseModel
        Return New LKVisionObservationSectionResponseModel With {.VisionObservationSectionResponse = Guid.Parse(sdr("VisionObservationSectionResponse")), .VisionAssignmentItem = Guid.Parse(sdr("VisionAssignmentItem")), .VisionObservationSection = Guid.Parse(sdr("VisionObservationSection")), .Target = sdr("Target"), .CPD = sdr("CPD")}
    End Function


    ''' <summary>
    ''' Returns the bare select with no where clause. VisionObservationSectionResponseLookupAsync
    ''' appends the RecordDeleted filter, the optional predicate and the sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tbl = "tblVisionObservationSectionResponse"
        If UseMasterDatabase Then tbl &= "Master"
        Return "Select * from " & tbl & ""
    End Function

#End Region

#Region "Update Records in-sync"

    ''' <summary>
    ''' Wraps the single model in a one-item list so that it follows exactly the same upsert and
    ''' timestamp rules as a batch.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionResponseToSyncAsync(RecordInSync As Boolean, VisionObservationSectionResponseModel As VisionObservationSectionResponseModel) As Task(Of ServerReplyContext)
        'takes a model you want to update to sqlite that is currently in sync with the server and updates the sqlite record, setting the modified date to nothing and updating the LastSync Field to now
        Return Await UpdateVisionObservationSectionResponseListToSyncAsync(RecordInSync, New List(Of VisionObservationSectionResponseModel) From {VisionObservationSectionResponseModel})
    End Function

    Public Async Function UpdateVisionObservationSectionResponseListToSyncAsync(RecordInSync As Boolean, VisionObservationSectionResponseModels As List(Of VisionObservationSectionResponseModel)) As Task(Of ServerReplyContext)
        'takes models you want to update to sqlite that are currently in sync with the server and updates the sqlite record, setting the modified date to nothing and updating the LastSync Field to now
        Dim rVal As New ServerReplyContext
        Dim tbl = "tblVisionObservationSectionResponse"
        If UseMasterDatabase Then tbl &= "Master"
        Using dbc As New DatabaseConnection
            ' The whole batch runs in one deferred transaction. Every early Return below disposes
            ' the transaction without reaching Commit, so rows already written in that batch are
            ' rolled back.
            Using tran = dbc.Connection.BeginTransaction(True)
                ' The existence check, update and insert commands are prepared once and reused for
                ' every model. That is why each loop pass clears and re-adds its parameters.
                Using checkCMD = New SqliteCommand("Select [VisionObservationSectionResponse] from " & tbl & " where VisionObservationSectionResponse = @VisionObservationSectionResponse", dbc.Connection, tran)
                    checkCMD.CommandType = CommandType.Text
                    Using updateCMD = New SqliteCommand("Update " & tbl & " Set [VisionObservationSectionResponse] = @VisionObservationSectionResponse,[VisionAssignmentItem] = @VisionAssignmentItem,[VisionObservationSection] = @VisionObservationSection,[Target] = @Target,[CPD] = @CPD,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservationSectionResponse]= @VisionObservationSectionResponse", dbc.Connection, tran)
                        updateCMD.CommandType = CommandType.Text
                        Using insertCMD = New SqliteCommand("Insert into " & tbl & "([VisionObservationSectionResponse],[VisionAssignmentItem],[VisionObservationSection],[Target],[CPD],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservationSectionResponse,@VisionAssignmentItem,@VisionObservationSection,@Target,@CPD,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, tran)
                            insertCMD.CommandType = CommandType.Text
                            Try
                                For Each r In VisionObservationSectionResponseModels
                                    Dim hasRecord = False
                                    checkCMD.Parameters.Clear()
                                    ' Keys are bound as Guid text, matching how ReadLookup parses
                                    ' them back.
                                    checkCMD.Parameters.AddWithValue("@VisionObservationSectionResponse", r.VisionObservationSectionResponse.ToString)
                                    Try
                                        Using sdr = Await checkCMD.ExecuteReaderAsync
                                            ' The loop drains the reader, and any returned row
                                            ' marks the record as present. An update is then
                                            ' chosen instead of an insert.
                                            Do While sdr.Read
                                                hasRecord = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        rVal.Success = False
                                        rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                        rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkCMD)
                                        Return rVal
                                    End Try
                                    If hasRecord = True Then
                                        'update
                                        updateCMD.Parameters.Clear()
                                        Try
                                            updateCMD.Parameters.AddWithValue("@VisionObservationSectionResponse", r.VisionObservationSectionResponse.ToString)
                                            updateCMD.Parameters.AddWithValue("@VisionAssignmentItem", r.VisionAssignmentItem.ToString)
                                            updateCMD.Parameters.AddWithValue("@VisionObservationSection", r.VisionObservationSection.ToString)
                                            updateCMD.Parameters.AddWithValue("@Target", r.Target)
                                            updateCMD.Parameters.AddWithValue("@CPD", r.CPD)
                                            ' RecordInSync True means the row now matches the
                                            ' server, so ModifiedDateTime is cleared and
                                            ' LastSyncDateTime is set to now. False marks a local
                                            ' change: ModifiedDateTime becomes now and the model's
                                            ' own LastSyncDateTime is kept.
                                            If RecordInSync Then
                                                updateCMD.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                                ' Timestamps are written as text with millisecond
                                                ' precision, for example 2:05:09.042 PM becomes
                                                ' "14:05:09.042" after the date part, and local time
                                                ' is used rather than UTC.
                                                updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                updateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                ' Keeping the model's previous sync time lets later
                                                ' sync logic compare it against ModifiedDateTime to
                                                ' find unsent edits.
                                                updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", r.LastSyncDateTime))
                                            End If
                                            Await updateCMD.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            rVal.Success = False
                                            rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                            rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                                            Return rVal
                                        End Try
                                    Else
                                        'insert
                                        Try
                                            ' New rows always start with RecordDeleted 0, because
                                            ' that value is fixed in the insert text rather than
                                            ' taken from the model.
                                            insertCMD.Parameters.Clear()
                                            insertCMD.Parameters.AddWithValue("@VisionObservationSectionResponse", r.VisionObservationSectionResponse.ToString)
                                            insertCMD.Parameters.AddWithValue("@VisionAssignmentItem", r.VisionAssignmentItem.ToString)
                                            insertCMD.Parameters.AddWithValue("@VisionObservationSection", r.VisionObservationSection.ToString)
                                            insertCMD.Parameters.AddWithValue("@Target", r.Target)
                                            insertCMD.Parameters.AddWithValue("@CPD", r.CPD)
                                            If RecordInSync Then
                                                insertCMD.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                                insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                insertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", r.LastSyncDateTime))
                                            End If
                                            ' The other columns follow the same RecordInSync rule
                                            ' as the update branch, so inserting and updating
                                            ' leave identical timestamps.
                                            Await insertCMD.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            rVal.Success = False
                                            rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                            rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCMD)
                                            Return rVal
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                ' This outer catch handles failures outside the per-command
                                ' handlers, such as reading the model list. It records the
                                ' connection string instead of a command dump.
                                rVal.Success = False
                                rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                rVal.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                                Return rVal
                            End Try
                        End Using
                    End Using
                End Using
                ' Reached only when every model was written, so a batch is saved entirely or not
                ' at all.
                tran.Commit()
            End Using
        End Using
        Return rVal
    End Function

#End Region

#Region "Delete Records in-sync"

    ''' <summary>
    ''' RecordInSync True removes the row outright because the server already knows of the deletion.
    ''' False only sets RecordDeleted so the deletion can still be sent. A Guid with no matching row
    ''' changes nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteVisionObservationSectionResponseToSyncAsync(RecordInSync As Boolean, VisionObservationSectionResponse As Guid) As Task(Of ServerReplyContext)
        'takes a single record you want to delete from sqlite that is currently in sync with the server and removes the record from the table
        Dim rVal As New ServerReplyContext
        Dim tbl = "tblVisionObservationSectionResponse"
        If UseMasterDatabase Then tbl &= "Master"

        Using dbc As New DatabaseConnection
            Using tran = dbc.Connection.BeginTransaction(True)
                ' Each branch catches its own error into rVal without returning. The transaction
                ' is therefore still committed, and the caller must check Success.
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & tbl & " where [VisionObservationSectionResponse] = @VisionObservationSectionResponse", dbc.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@VisionObservationSectionResponse", VisionObservationSectionResponse.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rVal.Success = False
                            rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    ' Soft-deleted rows stay in the table but
                    ' VisionObservationSectionResponseLookupAsync excludes them through its
                    ' RecordDeleted = 0 filter.
                    Using cmd As New SqliteCommand("Update " & tbl & " Set RecordDeleted = 1 where [VisionObservationSectionResponse] = @VisionObservationSectionResponse", dbc.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@VisionObservationSectionResponse", VisionObservationSectionResponse.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rVal.Success = False
                            rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                tran.Commit()
            End Using
        End Using
        Return rVal
    End Function

    ''' <summary>
    ''' The same hard-or-soft delete rule as the single-record version is applied to many keys in
    ''' one statement.
    ''' </summary>
    Public Async Function DeleteVisionObservationSectionResponseListToSyncAsync(RecordInSync As Boolean, syncVisionObservationSectionResponseGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        'takes a list of lookup models you want to delete from sqlite that is currently in sync with the server and removes the record from the table
        Dim rVal As New ServerReplyContext
        Dim tbl = "tblVisionObservationSectionResponse"
        If UseMasterDatabase Then tbl &= "Master"
        Dim strDelete = ""
        ' Builds a quoted, comma-separated list of Guid text. Two keys give 'g1','g2', which fills
        ' the IN clause directly because there are no parameters.
        For Each item In syncVisionObservationSectionResponseGuids
            If strDelete <> "" Then strDelete &= ","
            strDelete = strDelete + "'" + item.ToString + "'"
        Next

        Using dbc As New DatabaseConnection
            Using tran = dbc.Connection.BeginTransaction(True)
                ' One statement covers every key, so the rows are removed or flagged together and
                ' keys with no row are ignored.
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & tbl & " where [VisionObservationSectionResponse] In (" & strDelete & ")", dbc.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rVal.Success = False
                            rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & tbl & " Set RecordDeleted = 1 where [VisionObservationSectionResponse] In (" & strDelete & ")", dbc.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            ' As with the single delete, a failure is recorded in rVal but Commit
                            ' still runs afterwards.
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rVal.Success = False
                            rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                tran.Commit()
            End Using
        End Using
        Return rVal
    End Function

#End Region

#Region "Visiibility Functions"

    'These are examples of anticipatory logic, they may or maynot be used by your app, but the functionality is added here for consistency
    Public Async Function VisionObservationSectionResponseLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel))
        ' Returns all non-deleted rows as lookup models, optionally narrowed by a raw SQL
        ' predicate that is inserted into the where clause as text. On failure ModelList is left
        ' unset and Success is False.
        Dim rVal As New ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel)
        Dim items As New List(Of LKVisionObservationSectionResponseModel)
        Dim tbl = "tblVisionObservationSectionResponse"
        If UseMasterDatabase Then tbl &= "Master"
        Dim sql As String = ""

        ' A sort order from the base class takes priority. Only when it is empty are results
        ' ordered by VisionAssignmentItem.
        Dim sortOrder = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = "order by " & tbl & ".VisionAssignmentItem"

        sql = LookupSQL()
        If Predicate = "" Then
            ' With no predicate the query reads: select from the table where RecordDeleted = 0,
            ' followed by the sort order.
            sql = sql & " where " & tbl & ".RecordDeleted = 0 " & sortOrder
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
            ' RecordDeleted filter. For example "a OR b" becomes "(a OR b) and ... RecordDeleted =
            ' 0".
            sql = sql & " where (" & Predicate & ") and " & tbl & ".RecordDeleted = 0 " & sortOrder
        End If
        Using dbc As New DatabaseConnection
            Using cmd As New SqliteCommand(sql, dbc.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ' ReadLookup maps each row, so a key column that does not parse as a
                            ' Guid throws here and is reported by the catch below.
                            items.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' Only assigned after the reader finishes, so callers never see a partly
                    ' filled list on error.
                    rVal.ModelList = items
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return rVal
    End Function

    Public Async Function VisionObservationSectionResponseLookupItemAsync(VisionObservationSectionResponse As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationSectionResponseModel))
        'returns the lookup model in the table for the lookup model passed.
        Dim rVal As New ServerLKModelReplyContext(Of LKVisionObservationSectionResponseModel)
        ' The predicate is qualified with the same table name the lookup query uses, so it stays
        ' in step with UseMasterDatabase.
        Dim tbl = If(UseMasterDatabase, "tblVisionObservationSectionResponseMaster", "tblVisionObservationSectionResponse")

        ' The Guid is formatted into a quoted text comparison, for example
        ' tbl.VisionObservationSectionResponse = 'guid-text', matching how keys are stored.
        Dim lkList = Await (VisionObservationSectionResponseLookupAsync(String.Format(tbl & ".VisionObservationSectionResponse = '{0}'", VisionObservationSectionResponse)))

        If lkList.Success Then
            ' FirstOrDefault leaves Model as Nothing when the key is absent or soft-deleted, and
            ' that case still counts as a success.
            rVal.Model = lkList.ModelList.FirstOrDefault
        Else
            ' The error context is copied from the list lookup onto the single-item reply, with an
            ' empty message.
            rVal.SetError(lkList.ErrorContext, "")
        End If

        Return rVal
    End Function

    Public Async Function VisionObservationSectionResponseLookupByVisionAssignmentItemAsync(VisionAssignmentItem As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel))
        'returns the lookup models in the table for the assignment item passed.
        Dim tbl = If(UseMasterDatabase, "tblVisionObservationSectionResponseMaster", "tblVisionObservationSectionResponse")
        ' All non-deleted responses for one assignment item are returned, using the default or
        ' configured sort order.
        Return Await (VisionObservationSectionResponseLookupAsync(String.Format("{0}.VisionAssignmentItem = '{1}'", tbl, VisionAssignmentItem)))
    End Function

    Public Async Function VisionObservationSectionResponseLookupByVisionObservationSectionAsync(VisionObservationSection As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel))
        'returns the lookup models in the table for the observation section passed.
        Dim tbl = If(UseMasterDatabase, "tblVisionObservationSectionResponseMaster", "tblVisionObservationSectionResponse")
        ' All non-deleted responses for one observation section are returned, in the same way as
        ' the assignment-item lookup.
        Return Await (VisionObservationSectionResponseLookupAsync(String.Format("{0}.VisionObservationSection = '{1}'", tbl, VisionObservationSection)))
    End Function


#End Region

#Region "API Requests"

    Public Async Function GetVisionObservationSectionResponseModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        ' Paging goes into the query string. The defaults give
        ' IncludeArchive=False&Offset=0&Take=10000, so larger sets need repeated calls with a
        ' growing Offset.
        Dim predicate = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await (GetModelListAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse/GetVisionObservationSectionResponseModelList", predicate)).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationSectionResponseModelAsync(VisionObservationSectionResponse As Guid) As Task(Of ServerModelReplyContext(Of VisionObservationSectionResponseModel))
        Dim predicate = $"VisionObservationSectionResponse={VisionObservationSectionResponse}"
        ' Unlike the list calls, only the bare controller name is passed here, with the key as the
        ' single query value.
        Return Await (GetModelAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse", predicate)).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationSectionResponseModelListByVisionAssignmentItemAsync(VisionAssignmentItem As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        Dim predicate = $"VisionAssignmentItem={VisionAssignmentItem}"
        ' The server filters by assignment item, while the local equivalent is
        ' VisionObservationSectionResponseLookupByVisionAssignmentItemAsync.
        Return Await (GetModelListAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse/GetVisionObservationSectionResponseModelListByVisionAssignmentItem", predicate)).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationSectionResponseModelListByVisionObservationSectionAsync(VisionObservationSection As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        Dim predicate = $"VisionObservationSection={VisionObservationSection}"
        ' The server filters by observation section, mirroring the local lookup by section.
        Return Await (GetModelListAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse/GetVisionObservationSectionResponseModelListByVisionObservationSection", predicate)).ConfigureAwait(False)
    End Function

#End Region

#Region "Update to API"

    Public Async Function UpdateVisionObservationSectionResponseModelAsync(VisionObservationSectionResponseModel As VisionObservationSectionResponseModel) As Task(Of ServerReplyContext)
        ' The model is sent to the API through the base class helper under the
        ' VisionObservationSectionResponse controller.
        Dim rVal = Await UpdateModelAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse", VisionObservationSectionResponseModel).ConfigureAwait(False)
        If rVal.Success Then
            ' Changes are accepted only after the server confirms, so a failed send leaves the
            ' model marked as changed for a later retry.
            VisionObservationSectionResponseModel.AcceptAllChanges()
        End If
        Return rVal
    End Function

    Public Async Function UpdateVisionObservationSectionResponseModelListAsync(VisionObservationSectionResponseModels As List(Of VisionObservationSectionResponseModel)) As Task(Of ServerReplyContext)
        If VisionObservationSectionResponseModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. The list may still be empty, and it
            ' is then sent as is.
            Dim targetList = VisionObservationSectionResponseModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim rVal = Await UpdateModelListAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse", targetList).ConfigureAwait(False)
            If rVal.Success Then
                For Each item In targetList
                    ' Every sent item has its changes accepted only when the whole list call
                    ' succeeds.
                    item.AcceptAllChanges()
                Next
            End If
            Return rVal
        End If
        ' An empty input makes no server call and returns a default reply.
        Return New ServerReplyContext
    End Function

#End Region

#Region "Sync with Server"

    Public Async Function GetVisionObservationSectionResponseToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionObservationSectionResponseModel))
        ' The server is asked for records changed since LastSyncDateTime, one page at a time
        ' through Offset and Take, scoped by customer, owner and split mode. The results are meant
        ' to be passed to UpdateVisionObservationSectionResponseListToSyncAsync with RecordInSync
        ' True.
        Return Await GetToSyncAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region


End Class
