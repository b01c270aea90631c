' Keeps dashboard part records in step between the remote Xperios API and a local SQLite table,
' which is tblDashboardPart or tblDashboardPartMaster depending on UseMasterDatabase.
' ValidateLocalTable should run before any local read or write: it checks the table's recorded
' version and existence and rebuilds the table when either is off. The sync methods upsert or
' delete local rows inside one transaction per call, and the lookup methods read non-deleted rows
' back as LKDashboardPartModel through LookupSQL and ReadLookup. The remaining methods pass keys
' or models to base-class helpers that call named API routes, and on a successful upload they
' accept the models' tracked changes.
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class DashboardPartProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base
    ''' constructor sets, so callers using this overload set them afterwards if needed.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Instantiates a new instance with the specified APIKey
    ''' </summary>
    ''' <param name="APIKey">An API Key used to access Xperois API Service</param>
    ''' <param name="UseMaster">Flag if access the master or non-master database table</param>
    ''' <param name="UseUnauthorisedAPIService">Instructs the proxy to send the Xperios API the SetAuthorisedAPIService
    ''' header. Only the Xperios API will validate this header when </param>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' UseUnauthorisedAPIService defaults to True in this overload but to False in the
        ' UseMaster-only overload below, so the choice of constructor changes the header flag sent
        ' when the argument is omitted.
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Initialises and configures a new instance of the DashboardPartProxy class.
    ''' </summary>
    ''' <param name="UseMaster">Flag if access the master or non-master database table</param>
    ''' <param name="UseUnauthorisedAPIService">Instructs the proxy to send the Xperios API the SetAuthorisedAPIService
    ''' header. Only the Xperios API will validate this header when </param>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' APIKey is not assigned here, so it keeps the base-class value.
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns True when the local table already exists at version 1 and was left as it is. Returns
    ''' False when it was dropped (if present) and recreated from
    ''' DashboardPartModel.GetCreateSQLite, which tells the caller the local data is gone and a full
    ''' sync is needed. A failure in any step gives Success = False and stops at once.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ServerReplyContext As New ServerObjectReplyContext(Of Boolean)

        ServerReplyContext.ReplyObject = True

        Dim TableName As String
        TableName = "tblDashboardPart"
        ' The table name must agree with every other method in this class, because each one builds
        ' the same name on its own from UseMasterDatabase.
        If UseMasterDatabase = True Then TableName &= "Master"

        Using DBConn = New DatabaseConnection

            ' The schema version this code expects. Raising it makes every existing local table
            ' with the old version be dropped and rebuilt on the next call.
            Const IntendVersionno As Integer = 1

            Dim ReplyContext = LocalDatabase.GetLocalObjectVersionNo(TableName, DBConn.Connection)
            If ReplyContext.Success = False Then
                ServerReplyContext = ReplyContext.AsServerObjectReplyContext(False)
                Return ServerReplyContext
            End If

            Dim vReplyContext = LocalDatabase.TableExists(TableName, DBConn.Connection)
            If vReplyContext.Success = False Then
                Return vReplyContext
            End If

            ' Rebuild when the stored version differs, for example 0 against 1, or when the table
            ' is missing even though the version matches.
            If Not ReplyContext.ReplyObject = IntendVersionno OrElse vReplyContext.ReplyObject = False Then
                'Drop the table
                If vReplyContext.ReplyObject Then
                    Dim rReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DBConn.Connection)
                    If Not rReplyContext.Success Then
                        ServerReplyContext.Success = False
                        ServerReplyContext.ErrorContext = rReplyContext.ErrorContext
                        Return ServerReplyContext
                    End If

                End If

                Dim sCommands As List(Of String) = DashboardPartModel.GetCreateSQLite(UseMasterDatabase)

                ' The create commands run in list order and stop at the first failure, which can
                ' leave the table partly built until the next call repeats the rebuild.
                For Each Sql In sCommands
                    Dim cReplyContext = LocalDatabase.ExecuteLocalSQL(Sql, DBConn.Connection)
                    If Not cReplyContext.Success Then
                        ServerReplyContext.Success = False
                        ServerReplyContext.ErrorContext = cReplyContext.ErrorContext
                        Return ServerReplyContext
                    End If
                Next

                ' False signals that the table was rebuilt rather than an error, because Success
                ' stays at its default.
                ServerReplyContext.ReplyObject = False

            End If

        End Using

        Return ServerReplyContext

    End Function


    ''' <summary>
    ''' Maps one reader row to a lookup model. The GUID columns hold text, so they are parsed back
    ''' with Guid.Parse, which throws on NULL or malformed text. ChartType goes through CInt. Column
    ''' names must match the ones LookupSQL selects.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDashboardPartModel
        Dim Model As New LKDashboardPartModel
        Model.DashboardPart = Guid.Parse(CStr(sdr("DashboardPart")))
        Model.DashboardPartDsc = CStr(sdr("DashboardPartDsc"))
        Model.DashboardItem = Guid.Parse(CStr(sdr("DashboardItem")))
        Model.UserID = Guid.Parse(CStr(sdr("UserID")))
        Model.ChartType = CInt(sdr("ChartType"))
        Return Model
    End Function

    ''' <summary>
    ''' Returns only the SELECT and FROM part. DashboardPartLookupAsync appends the WHERE and ORDER
    ''' BY text, so nothing that ends the statement should be added here.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName As String = "tblDashboardPart"
        If UseMasterDatabase = True Then TableName &= "Master"
        Return "Select * from " & TableName

    End Function

    ''' <summary>
    ''' Set a local model to be in sync
    ''' </summary>
    ''' <param name="RecordInSync">Flags if the data is a result of a synchronisation table</param>
    ''' <param name="DashboardPartModel">Model to be written</param>
    Public Async Function UpdateDashboardPartToSyncAsync(RecordInSync As Boolean, DashboardPartModel As DashboardPartModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list so that single and batch writes share the same
        ' upsert and timestamp rules.
        Return Await UpdateDashboardPartListToSyncAsync(RecordInSync, New List(Of DashboardPartModel) From {DashboardPartModel})

    End Function


    ''' <summary>
    ''' Updates a list of models directly into the local database
    ''' Only use this if the context of the data being supplied is syncing down from the cloud
    ''' </summary>
    ''' <param name="RecordInSync">Flag if the record is directly result from a sync of the remote server</param>
    ''' <param name="DashboardPartModels">List of models to be updated</param>
    Public Async Function UpdateDashboardPartListToSyncAsync(RecordInSync As Boolean, DashboardPartModels As List(Of DashboardPartModel)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext

        Dim TableName As String = "tblDashboardPart"

        If UseMasterDatabase = True Then TableName &= "Master"

        Using dbConn = New DatabaseConnection

            ' Microsoft.Data.Sqlite's BeginTransaction(True) opens a deferred transaction, which
            ' takes no lock until the first statement runs.
            Using transaction = dbConn.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every item, which is why each
                ' use clears and re-adds its parameters before running.
                Dim sqlSelectCmd As New SqliteCommand("Select [DashboardPart] from " & TableName & " where DashboardPart = @DashboardPart", dbConn.Connection, transaction)
                sqlSelectCmd.CommandType = CommandType.Text

                Dim sqlUpdateCmd As New SqliteCommand("Update " & TableName & " Set [DashboardPart] = @DashboardPart,[DashboardPartDsc] = @DashboardPartDsc,[DashboardItem] = @DashboardItem,[UserID] = @UserID,[ChartType] = @ChartType,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" & " Where  [DashboardPart]= @DashboardPart", dbConn.Connection, transaction)
                sqlUpdateCmd.CommandType = CommandType.Text

                Dim sqlInsertCmd As New SqliteCommand("Insert into " & TableName & "([DashboardPart],[DashboardPartDsc],[DashboardItem],[UserID],[ChartType],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DashboardPart,@DashboardPartDsc,@DashboardItem,@UserID,@ChartType,@ModifiedDateTime,@LastSyncDateTime,0)", dbConn.Connection, transaction)
                sqlInsertCmd.CommandType = CommandType.Text

                Try

                    For Each Item In DashboardPartModels
                        Dim RecordFound As Boolean = False

                        sqlSelectCmd.Parameters.Clear()
                        ' GUIDs are stored as Guid.ToString text, the same form the lookups later
                        ' compare against, so key matching depends on this format staying the
                        ' same.
                        sqlSelectCmd.Parameters.AddWithValue("@DashboardPart", Item.DashboardPart.ToString)

                        Try
                            Dim sdr As SqliteDataReader = Await sqlSelectCmd.ExecuteReaderAsync
                            Using sdr
                                ' Drains the reader only to learn whether any row matched. The
                                ' reader must be closed before the UPDATE or INSERT runs on the
                                ' same connection, and the Using block handles that.
                                Do While sdr.Read
                                    RecordFound = True
                                Loop

                            End Using

                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlSelectCmd)
                            Return ReplyContext
                        End Try

                        If RecordFound = True Then

                            sqlUpdateCmd.Parameters.Clear()
                            Try

                                sqlUpdateCmd.Parameters.AddWithValue("@DashboardPart", Item.DashboardPart.ToString)
                                sqlUpdateCmd.Parameters.AddWithValue("@DashboardPartDsc", Item.DashboardPartDsc)
                                sqlUpdateCmd.Parameters.AddWithValue("@DashboardItem", Item.DashboardItem.ToString)
                                sqlUpdateCmd.Parameters.AddWithValue("@UserID", Item.UserID.ToString)
                                sqlUpdateCmd.Parameters.AddWithValue("@ChartType", Item.ChartType)
                                ' A record coming from the server is marked clean by clearing
                                ' ModifiedDateTime and stamping LastSyncDateTime with the local
                                ' time now. A local edit instead stamps ModifiedDateTime now and
                                ' keeps the model's own LastSyncDateTime. Both are written as text
                                ' such as year-month-day hour:minute:second.milliseconds.
                                If RecordInSync = True Then
                                    sqlUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    sqlUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Item.LastSyncDateTime))
                                End If

                                ' The WHERE clause matches on the same key it sets, so the key
                                ' column keeps its value and only the other columns change.
                                Await sqlUpdateCmd.ExecuteNonQueryAsync

                            Catch ex As Exception

                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlUpdateCmd)
                                Return ReplyContext
                            End Try
                        Else

                            Try

                                sqlInsertCmd.Parameters.Clear()
                                sqlInsertCmd.Parameters.AddWithValue("@DashboardPart", Item.DashboardPart.ToString)
                                sqlInsertCmd.Parameters.AddWithValue("@DashboardPartDsc", Item.DashboardPartDsc)
                                sqlInsertCmd.Parameters.AddWithValue("@DashboardItem", Item.DashboardItem.ToString)
                                sqlInsertCmd.Parameters.AddWithValue("@UserID", Item.UserID.ToString)
                                sqlInsertCmd.Parameters.AddWithValue("@ChartType", Item.ChartType)

                                ' Applies the same timestamp rule as the update branch, so a row's
                                ' in-sync state does not depend on whether it already existed.
                                If RecordInSync = True Then
                                    sqlInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    sqlInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))

                                Else
                                    sqlInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Item.LastSyncDateTime))
                                End If
                                Await sqlInsertCmd.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlInsertCmd)
                                Return ReplyContext

                            End Try
                        End If

                    Next

                Catch ex As Exception
                    ' This catches failures outside the per-statement handlers, such as a fault
                    ' while walking the list, and reports the connection string instead of a SQL
                    ' text.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString
                    Return ReplyContext
                End Try

                ' Reached only when every item succeeded, because each failure path returns
                ' earlier.
                transaction.Commit()
            End Using

        End Using

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Deletes an item based on the primary key (and tenant id if this is on the model) into the local database
    ''' Only use this if the context of the data being supplied is syncing down from the cloud
    ''' </summary>
    ''' <param name="RecordInSync">Flag record is being called from a record in sync</param>
    ''' <param name="DashboardPart">DashboardPart to be deleted</param>
    Public Async Function DeleteDashboardPartToSyncAsync(RecordInSync As Boolean, DashboardPart As Guid) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext

        Dim TableName As String = "tblDashboardPart"

        If UseMasterDatabase = True Then TableName &= "Master"

        Using dbConn = New DatabaseConnection

            Using transaction = dbConn.Connection.BeginTransaction(True)

                Try

                    If RecordInSync = True Then

                        Dim sqlCmd As New SqliteCommand("Delete from " & TableName & " where [DashboardPart] = @DashboardPart", dbConn.Connection, transaction)

                        Using sqlCmd

                            sqlCmd.CommandType = CommandType.Text
                            sqlCmd.Parameters.AddWithValue("@DashboardPart", DashboardPart.ToString)
                            Try
                                Await sqlCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' The error is recorded but not returned, so execution continues
                                ' to Commit and the caller sees the failure only through
                                ' ReplyContext.
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)

                            End Try

                        End Using

                    Else

                        Dim sqlCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DashboardPart] = @DashboardPart", dbConn.Connection, transaction)
                        Using sqlCmd

                            sqlCmd.CommandType = CommandType.Text
                            sqlCmd.Parameters.AddWithValue("@DashboardPart", DashboardPart.ToString)
                            Try
                                Await sqlCmd.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)

                            End Try

                        End Using

                    End If

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString
                End Try

                ' Commit runs on both the success and error paths of this method.
                transaction.Commit()
            End Using

        End Using

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Deletes a list of items based on the primary key (and tenant id if this is on the model) into the local database
    ''' Only use this if the context of the data being supplied is syncing down from the cloud
    ''' </summary>
    ''' <param name="RecordInSync">Flag record is being called from a record in sync</param>
    ''' <param name="syncDashboardPartGuids">DashboardPartGuids to be deleted</param>
    Public Async Function DeleteDashboardPartListToSyncAsync(RecordInSync As Boolean, syncDashboardPartGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        ' Batch form of DeleteDashboardPartToSyncAsync that handles every key in one IN statement,
        ' using the same hard-delete or soft-delete choice based on RecordInSync.
        Dim ReplyContext As New ServerReplyContext

        Dim TableName As String = "tblDashboardPart"

        If UseMasterDatabase = True Then TableName &= "Master"

        ' Builds a quoted, comma-separated list. For two keys a and b it produces 'a','b', giving
        ' the clause In ('a','b'). The keys are inlined with Guid.ToString, so they match the
        ' stored text form. An empty list yields In (), which SQLite accepts and which matches no
        ' rows.
        Dim ColumnData As String = ""
        For Each DataGuid In syncDashboardPartGuids
            If ColumnData <> "" Then
                ColumnData &= ","
            End If
            ColumnData &= "'" & DataGuid.ToString & "'"
        Next

        Using dbConn = New DatabaseConnection

            Using transaction = dbConn.Connection.BeginTransaction(True)

                Try

                    If RecordInSync = True Then

                        Dim sqlCmd As New SqliteCommand("Delete from " & TableName & " where [DashboardPart] In (" & ColumnData & ")", dbConn.Connection, transaction)

                        Using sqlCmd

                            sqlCmd.CommandType = CommandType.Text
                            Try
                                ' One statement covers all keys, so either the whole batch applies
                                ' or the error is recorded. As in the single-key method, Commit
                                ' still follows.
                                Await sqlCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)

                            End Try

                        End Using

                    Else

                        Dim sqlCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DashboardPart] In (" & ColumnData & ")", dbConn.Connection, transaction)
                        Using sqlCmd

                            sqlCmd.CommandType = CommandType.Text
                            Try
                                Await sqlCmd.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)

                            End Try

                        End Using

                    End If

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString
                End Try

                transaction.Commit()
            End Using

        End Using

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Reads non-deleted local rows into lookup models, optionally filtered by a raw SQL predicate.
    ''' For example, Predicate "x or y" produces "Select * from tblDashboardPart where (x or y) and
    ''' tblDashboardPart.RecordDeleted = 0 order by tblDashboardPart.DashboardPartDsc". The
    ''' parentheses keep an OR inside the predicate from bypassing the RecordDeleted filter.
    ''' </summary>
    Public Async Function DashboardPartLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDashboardPartModel))

        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKDashboardPartModel)

        Dim sList As New List(Of LKDashboardPartModel)
        Dim TableName As String = "tblDashboardPart"

        If UseMasterDatabase = True Then TableName &= "Master"
        Dim SQL As String = ""
        ' A sort clause from the base class takes priority. Only an empty result falls back to
        ' ordering by description. Any value returned must be a full ORDER BY clause, because it
        ' is appended as is.
        Dim Sort = GetLookupListSortOrder()
        If Sort = "" Then Sort = "order by " & TableName & ".DashboardPartDsc"
        SQL = LookupSQL()
        If Predicate = "" Then
            ' The predicate text is spliced in without parameters, so it must use the same table
            ' name that UseMasterDatabase selects here.
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & Sort
        Else
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & Sort
        End If

        Using DBConn = New DatabaseConnection

            Using sqlCmd As New SqliteCommand(SQL, DBConn.Connection)

                Try
                    sqlCmd.CommandType = CommandType.Text

                    Dim sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                    Using sdr
                        Do While sdr.Read

                            sList.Add(ReadLookup(sdr))

                        Loop
                    End Using
                    ' ModelList is set only on success, so an empty table gives an empty list
                    ' rather than Nothing. On error ModelList stays unset and Success is False.
                    ReplyContext.ModelList = sList
                    Return ReplyContext
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                    Return ReplyContext
                End Try

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Formatting a Guid with {0} gives the same hyphenated text as Guid.ToString, so the
    ''' comparison matches the stored keys. Model is Nothing when no row exists or the row is
    ''' soft-deleted.
    ''' </summary>
    Public Async Function DashboardPartLookupItemAsync(DashboardPart As Guid) As Task(Of ServerLKModelReplyContext(Of LKDashboardPartModel))
        Dim ReplyContext As New ServerLKModelReplyContext(Of LKDashboardPartModel)

        Dim TableName As String = "tblDashboardPart"
        If UseMasterDatabase = True Then TableName &= "Master"
        Dim Predicate As String = String.Format(TableName & ".DashboardPart = '{0}'", DashboardPart)
        Dim sReplyContext = Await DashboardPartLookupAsync(Predicate)

        If sReplyContext.Success = True Then
            ReplyContext.Model = sReplyContext.ModelList.FirstOrDefault
        Else
            ' Copies the list call's error into the single-item reply so callers can check Success
            ' the same way for both.
            ReplyContext.SetError(sReplyContext.ErrorContext, "")
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Returns every non-deleted local part for one DashboardItem, ordered the same way as the
    ''' general lookup.
    ''' </summary>
    Public Async Function DashboardPartLookupByDashboardItemAsync(DashboardItem As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDashboardPartModel))
        Dim TableName As String = "tblDashboardPart"
        If UseMasterDatabase = True Then TableName &= "Master"
        Dim Predicate As String = String.Format("{0}.DashboardItem = '{1}'", TableName, DashboardItem)
        Return Await DashboardPartLookupAsync(Predicate)
    End Function

    ''' <summary>
    ''' Same as the DashboardItem variant but filters on the UserID column.
    ''' </summary>
    Public Async Function DashboardPartLookupByUserIDAsync(UserID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDashboardPartModel))
        Dim TableName As String = "tblDashboardPart"
        If UseMasterDatabase = True Then TableName &= "Master"
        Dim Predicate As String = String.Format("{0}.UserID = '{1}'", TableName, UserID)
        Return Await DashboardPartLookupAsync(Predicate)
    End Function

    ''' <summary>
    ''' Returns a list of DashboardPart
    ''' </summary>
    ''' <param name="Offset">Starting Offset Number to be return </param>
    ''' <param name="Take">Total number of DashboardParts to be return </param>
    Public Async Function GetDashboardPartModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))

        Dim QueryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) resumes on a thread-pool thread, so callers must not rely on
        ' returning to a UI context after these API methods.
        Return Await GetModelListAsync(Of DashboardPartModel)("DashboardPart/GetDashboardPartModelList", QueryString).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Returns a model based on the key data
    ''' </summary>
    Public Async Function GetDashboardPartModelAsync(DashboardPart As Guid) As Task(Of ServerModelReplyContext(Of DashboardPartModel))
        ' The key goes into the query string in the same hyphenated Guid format used everywhere
        ' else in this class.
        Dim QueryString As String = String.Format("DashboardPart={0}", DashboardPart)
        Return Await GetModelAsync(Of DashboardPartModel)("DashboardPart", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list of DashboardPart based on a parent key
    ''' </summary>
    ''' <param name="DashboardItem">The parent key this query is being invoked from </param>
    Public Async Function GetDashboardPartModelListByDashboardItemAsync(DashboardItem As Guid) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))
        Dim QueryString As String = String.Format("DashboardItem={0}", DashboardItem)
        Return Await GetModelListAsync(Of DashboardPartModel)("DashboardPart/GetDashboardPartModelListByDashboardItem", QueryString).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Returns a list of DashboardPart based on a parent key
    ''' </summary>
    ''' <param name="UserID">The parent key this query is being invoked from </param>
    Public Async Function GetDashboardPartModelListByUserIDAsync(UserID As Guid) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))
        Dim QueryString As String = String.Format("UserID={0}", UserID)
        Return Await GetModelListAsync(Of DashboardPartModel)("DashboardPart/GetDashboardPartModelListByUserID", QueryString).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Updates a model directly into the cloud database
    ''' Only use this if the context of the data being supplied is from the client to the cloud
    ''' </summary>
    ''' <param name="DashboardPartModel">The model to be updated</param>
    Public Async Function UpdateDashboardPartModelAsync(DashboardPartModel As DashboardPartModel) As Task(Of ServerReplyContext)
        ' Sends one model to the API's DashboardPart route through the base-class helper.
        Dim ReplyContext = Await UpdateModelAsync(Of DashboardPartModel)("DashboardPart", DashboardPartModel).ConfigureAwait(False)

        ' Change tracking is cleared only after the server accepts the model. On failure the model
        ' stays marked as modified, so a retry sends it again.
        If ReplyContext.Success Then DashboardPartModel.AcceptAllChanges()

        Return ReplyContext
    End Function

    ''' <summary>
    ''' Updates a list of models directly into the cloud database
    ''' Only use this if the context of the data being supplied is from the client to the cloud
    ''' </summary>
    ''' <param name="DashboardPartModels">List of models to be updated</param>
    Public Async Function UpdateDashboardPartModelListAsync(DashboardPartModels As List(Of DashboardPartModel)) As Task(Of ServerReplyContext)

        ' An empty input list returns a new ServerReplyContext without calling the server.
        If DashboardPartModels.Count > 0 Then

            ' Only added, modified or deleted models are uploaded, so unchanged items in the list
            ' cost nothing. A non-empty list with no changes still calls the server with an empty
            ' list.
            Dim OutboundModels = DashboardPartModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList

            Dim ServerReplyContext = Await UpdateModelListAsync(Of DashboardPartModel)("DashboardPart", OutboundModels).ConfigureAwait(False)


            If ServerReplyContext.Success Then

                ' Only the uploaded models have their changes accepted. Unchanged models already
                ' had none to accept.
                For Each Model In OutboundModels
                    Model.AcceptAllChanges()
                Next
            End If

            Return ServerReplyContext
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Fetches one page of records changed since LastSyncDateTime, scoped by CustomerID, Owner and
    ''' SyncSplitMode through the base helper. The results are meant to be written locally with
    ''' UpdateDashboardPartListToSyncAsync and RecordInSync set to True.
    ''' </summary>
    Public Async Function GetDashboardPartToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DashboardPartModel))

        Return Await GetToSyncAsync(Of DashboardPartModel)("DashboardPart", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function


End Class
