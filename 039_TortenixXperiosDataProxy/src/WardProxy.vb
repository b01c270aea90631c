' Keeps a local SQLite copy of ward records and passes ward model reads and writes to a remote API
' through the inherited base-proxy helpers. Every local method rebuilds the table name from
' UseMasterDatabase, choosing "tblWard" or "tblWardMaster", so one instance always works against a
' single table. ValidateLocalTable creates or rebuilds that table and must run before the sync and
' lookup methods can succeed. The sync methods upsert or delete rows inside one transaction and
' stamp modified and last-sync times, while the lookup methods read only rows whose RecordDeleted
' is 0 and map each row through ReadLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The ward proxy.
''' </summary>
Public Class WardProxy
    Inherits TortenixBaseProxy

#Region " --- Proxy Class Init --- "

    ''' <summary>
    ''' Create a new instance of the <see cref="WardProxy"/> Class.
    ''' </summary>
    Public Sub New()
        'Leave APIKey empty
    End Sub

    ''' <summary>
    ''' Create a new instance of the <see cref="WardProxy"/> Class.
    ''' </summary>
    ''' <param name="APIKey"></param>
    ''' <param name="UseMaster"></param>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' In this overload the unauthorised API service defaults to True, unlike the
        ' UseMaster-only overload below, where it defaults to False.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Create a new instance of the <see cref="WardProxy"/> Class. 
    ''' </summary>
    ''' <param name="UseMaster"></param>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' No API key is assigned here, so APIKey keeps the value the base class gives it.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

    ''' <summary>
    ''' Validates the local Ward table, recreating it when it is missing or out of date.
    ''' </summary>
    ''' <returns>True when the table was valid, False when it has been recreated.</returns>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True, meaning the table was already valid, and is set to False
        ' only after a successful rebuild.
        Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The table name doubles as the key for the stored version number and the table-exists
        ' check.
        Dim SQL As String = "tblWard"
        If Me.UseMasterDatabase Then SQL &= "Master"

        Using SQLConnection As New DatabaseConnection
            ' Expected schema version of the local table. Any other stored number, for example 0,
            ' forces the table to be dropped and recreated.
            Dim VersionNo As Integer = 1

            ' If reading the stored version fails, the error is carried into a Boolean reply with
            ' ReplyObject False and nothing is changed.
            Dim VersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(SQL, SQLConnection.Connection)
            If Not VersionReply.Success Then
                Reply = VersionReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return Reply
            End If

            Dim TableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(SQL, SQLConnection.Connection)
            ' The TableExists reply is already the right type and carries its own error, so it is
            ' returned unchanged.
            If Not TableExistsReply.Success Then Return TableExistsReply

            ' A rebuild happens when the version differs or the table is missing. With stored
            ' version 1 and an existing table, both tests are false and the method returns True
            ' without touching the table.
            If VersionReply.ReplyObject <> VersionNo OrElse Not TableExistsReply.ReplyObject Then
                Dim CreateSQL As List(Of String)

                ' The drop runs only when the table exists, because dropping a missing table would
                ' fail and stop the rebuild.
                If TableExistsReply.ReplyObject Then
                    Dim DropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & SQL & "", SQLConnection.Connection)
                    If Not DropReply.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = DropReply.ErrorContext
                        Return Reply
                    End If
                End If

                ' WardModel supplies the create statements for the chosen table. They run in list
                ' order, and the first failing statement ends the method with that statement's
                ' error.
                CreateSQL = WardModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each CreateLine As String In CreateSQL
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(CreateLine, SQLConnection.Connection)
                    If Not CreateReply.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = CreateReply.ErrorContext
                        Return Reply
                    End If
                Next

                ' False tells the caller the table was recreated, so any earlier local rows are
                ' gone.
                Reply.ReplyObject = False
            End If
        End Using

        ' Reaches here only when every step succeeded. The reply is True if no rebuild was needed
        ' and False after a rebuild.
        Return Reply
    End Function

    ''' <summary>
    ''' Returns the LookupSQL.
    ''' </summary>
    ''' <returns></returns>
    Public Function LookupSQL() As String
        ' Uses the same table-name rule as the other methods, so the "tblWard." or
        ' "tblWardMaster." column prefixes added by WardLookupAsync resolve against this select.
        Dim SQL As String = "tblWard"
        If Me.UseMasterDatabase Then SQL &= "Master"

        ' Returns an unfiltered select. WardLookupAsync appends the where clause, the
        ' RecordDeleted filter and the sort.
        Return "Select * from " & SQL & ""
    End Function


#Region " --- Lookup --- "

    ''' <summary>
    ''' Reads a <see cref="LKWardModel"/> Lookup.
    ''' </summary>
    ''' <param name="sdr"></param>
    ''' <returns>A <see cref="LKWardModel"/>.</returns>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKWardModel
        Dim Lookup As New LKWardModel
        ' Ward is stored as text, so it is parsed back to a Guid. Guid.Parse throws on text that
        ' is not a valid Guid.
        Lookup.Ward = Guid.Parse(CType(sdr.Item("Ward"), String))
        Lookup.WardDsc = CType(sdr.Item("WardDsc"), String)
        ' LocalAuthority may be null in the table, so it is read through the nullable helper with
        ' the "Guid" type hint instead of a direct cast.
        Lookup.LocalAuthority = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("LocalAuthority"), "Guid")
        ' Archive is cast straight to Boolean, so the column is expected to hold a non-null value.
        Lookup.Archive = CType(sdr.Item("Archive"), Boolean)
        Return Lookup
    End Function

#End Region

#Region " --- Synchronisation --- "

    ''' <summary>
    ''' Update Ward To Sync Table
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="WardModel"></param>
    ''' <returns></returns>
    Public Async Function UpdateWardToSyncAsync(RecordInSync As Boolean, WardModel As WardModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so it gets the same existence check, upsert
        ' and transaction as a batch.
        Return Await Me.UpdateWardListToSyncAsync(RecordInSync, New List(Of WardModel) From {WardModel})
    End Function

    ''' <summary>
    ''' Update List of Ward To Sync.
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="WardModels"></param>
    ''' <returns></returns>
    Public Async Function UpdateWardListToSyncAsync(RecordInSync As Boolean, WardModels As List(Of WardModel)) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim SQL As String = "tblWard"
        If Me.UseMasterDatabase Then SQL &= "Master"

        ' One connection and one transaction cover the whole batch. The select, update and insert
        ' commands are built once and reused for every model.
        Using SQLConnection As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, which takes
            ' its lock only when the first statement runs.
            Using SQLTransaction As Microsoft.Data.Sqlite.SqliteTransaction = SQLConnection.Connection.BeginTransaction(True)
                ' This select only detects whether a row with the ward's Guid already exists,
                ' which decides between update and insert.
                Using SelectCommand As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Select [Ward] from " & SQL & " where Ward = @Ward", SQLConnection.Connection, SQLTransaction)
                    SelectCommand.CommandType = CommandType.Text

                    Using UpdateCommand As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & SQL & " Set [Ward] = @Ward,[WardDsc] = @WardDsc,[LocalAuthority] = @LocalAuthority,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Ward]= @Ward", SQLConnection.Connection, SQLTransaction)
                        UpdateCommand.CommandType = CommandType.Text

                        ' New rows always start with RecordDeleted 0, so they appear in lookups
                        ' straight away.
                        Using InsertCommand As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & SQL & "([Ward],[WardDsc],[LocalAuthority],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Ward,@WardDsc,@LocalAuthority,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", SQLConnection.Connection, SQLTransaction)
                            InsertCommand.CommandType = CommandType.Text

                            Try
                                ' If any step fails, the method returns before Commit, and
                                ' disposing the uncommitted transaction rolls back the rows
                                ' already written in this batch.
                                For Each Ward As WardModel In WardModels
                                    Dim RecordExists As Boolean = False

                                    ' Parameters are cleared on each pass because the command is
                                    ' reused, and AddWithValue would otherwise add duplicate
                                    ' "@Ward" entries.
                                    SelectCommand.Parameters.Clear()
                                    SelectCommand.Parameters.AddWithValue("@Ward", Ward.Ward.ToString)

                                    Try
                                        Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await SelectCommand.ExecuteReaderAsync
                                            ' The reader is drained only to set the flag. Any
                                            ' returned row means the ward is already stored
                                            ' locally.
                                            Do While sdr.Read
                                                RecordExists = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        Reply.Success = False
                                        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
                                        Return Reply
                                    End Try

                                    ' An existing row is updated in place, and otherwise a new row
                                    ' is inserted with the same column values.
                                    If RecordExists Then

                                        UpdateCommand.Parameters.Clear()
                                        Try
                                            UpdateCommand.Parameters.AddWithValue("@Ward", Ward.Ward.ToString)
                                            UpdateCommand.Parameters.AddWithValue("@WardDsc", Ward.WardDsc)
                                            ' The optional LocalAuthority is converted by the
                                            ' nullable helper, so a missing value can be written
                                            ' as a database null.
                                            UpdateCommand.Parameters.AddWithValue("@LocalAuthority", CoreFunctions.SetSQLiteNullable(Ward.LocalAuthority, "Guid"))
                                            UpdateCommand.Parameters.AddWithValue("@Archive", Ward.Archive)

                                            ' RecordInSync means the data came from the server:
                                            ' ModifiedDateTime is cleared and LastSyncDateTime
                                            ' becomes now, so the row counts as matching the
                                            ' server.
                                            If RecordInSync Then
                                                UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                ' For a local change, ModifiedDateTime is set to now
                                                ' to mark the row as pending upload, and the model's
                                                ' own LastSyncDateTime is kept. Both are written as
                                                ' local-time text with millisecond precision.
                                                UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Ward.LastSyncDateTime))
                                            End If

                                            Await UpdateCommand.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            Reply.Success = False
                                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                            Return Reply
                                        End Try
                                    Else
                                        Try
                                            InsertCommand.Parameters.Clear()
                                            InsertCommand.Parameters.AddWithValue("@Ward", Ward.Ward.ToString)
                                            InsertCommand.Parameters.AddWithValue("@WardDsc", Ward.WardDsc)
                                            InsertCommand.Parameters.AddWithValue("@LocalAuthority", CoreFunctions.SetSQLiteNullable(Ward.LocalAuthority, "Guid"))
                                            InsertCommand.Parameters.AddWithValue("@Archive", Ward.Archive)

                                            ' Uses the same timestamp rule as the update branch,
                                            ' so an inserted row is marked as synced or as pending
                                            ' in the same way.
                                            If RecordInSync Then
                                                InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Ward.LastSyncDateTime))
                                            End If

                                            Await InsertCommand.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            Reply.Success = False
                                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                            Return Reply
                                        End Try

                                    End If
                                Next
                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ' The outer catch handles failures outside the per-command
                                ' handlers and records the connection string as additional
                                ' information.
                                Reply.ErrorContext.AdditionalInformation = "Connection String : " & SQLConnection.Connection.ConnectionString
                                Return Reply
                            End Try

                            ' The commit runs only after every model in the list was written, so a
                            ' successful batch is applied as a whole.
                            SQLTransaction.Commit()
                        End Using
                    End Using
                End Using
            End Using
        End Using

        Return Reply
    End Function

    ''' <summary>
    ''' Delete Ward To Sync.
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="Ward"></param>
    ''' <returns></returns>
    Public Async Function DeleteWardToSyncAsync(RecordInSync As Boolean, Ward As Guid) As Task(Of ServerReplyContext)

        ' Errors are reported through Reply rather than thrown, and Reply stays at its default
        ' when the command runs without error.
        Dim Reply As New ServerReplyContext
        Dim SQL As String = "tblWard"
        If Me.UseMasterDatabase Then SQL &= "Master"

        Using SqlConn As New DatabaseConnection
            Using sql_Trans As Microsoft.Data.Sqlite.SqliteTransaction = SqlConn.Connection.BeginTransaction(True)
                ' A record already in sync with the server is removed outright, because nothing is
                ' left to upload.
                If RecordInSync Then

                    Using sql_cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & SQL & " where [Ward] = @Ward", SqlConn.Connection, sql_Trans)
                        sql_cmd.CommandType = CommandType.Text

                        Try
                            sql_cmd.Parameters.AddWithValue("@Ward", Ward.ToString)
                            Await sql_cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql_cmd)
                        End Try
                    End Using
                Else

                    ' Otherwise the row is soft-deleted with RecordDeleted = 1. It stays in the
                    ' table but is excluded from WardLookupAsync, which filters on RecordDeleted =
                    ' 0.
                    Using sql_cmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & SQL & " Set RecordDeleted = 1 where [Ward] = @Ward", SqlConn.Connection, sql_Trans)
                        sql_cmd.CommandType = CommandType.Text

                        Try
                            sql_cmd.Parameters.AddWithValue("@Ward", Ward.ToString)
                            Await sql_cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql_cmd)
                        End Try
                    End Using

                End If
                ' Commit is called after the single statement has run, and any command error has
                ' already been stored in Reply.
                sql_Trans.Commit()
            End Using
        End Using

        Return Reply
    End Function

    ''' <summary>
    ''' Delete List of Ward To Sync.
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="syncWardGuids"></param>
    ''' <returns></returns>
    Public Async Function DeleteWardListToSyncAsync(RecordInSync As Boolean, syncWardGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext
        Dim SQL As String = "tblWard"
        If Me.UseMasterDatabase Then SQL &= "Master"

        ' Builds a quoted, comma-separated list from the Guids. For two Guids g1 and g2 the result
        ' is 'g1','g2', which is placed inside the IN clause below.
        Dim GuidString As String = ""
        For Each gd In syncWardGuids
            If Not GuidString = "" Then GuidString &= ","
            ' Each Guid is written in its default ToString form, the same form the sync methods
            ' store in the Ward column, so the IN comparison matches stored rows.
            GuidString &= "'" & gd.ToString & "'"
        Next

        Using SqlConn As New DatabaseConnection
            Using sql_Trans As Microsoft.Data.Sqlite.SqliteTransaction = SqlConn.Connection.BeginTransaction(True)

                ' Follows the same rule as DeleteWardToSyncAsync: hard delete when in sync, soft
                ' delete otherwise, applied to every listed ward in one statement.
                If RecordInSync Then

                    Using sql_cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & SQL & " where [Ward] In (" & GuidString & ")", SqlConn.Connection, sql_Trans)
                        sql_cmd.CommandType = CommandType.Text

                        Try
                            Await sql_cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql_cmd)
                        End Try
                    End Using
                Else

                    Using sql_cmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & SQL & " Set RecordDeleted = 1 where [Ward] In (" & GuidString & ")", SqlConn.Connection, sql_Trans)
                        sql_cmd.CommandType = CommandType.Text

                        Try
                            Await sql_cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql_cmd)
                        End Try
                    End Using

                End If
                ' One commit covers the whole list, and any command error is reported only through
                ' Reply.
                sql_Trans.Commit()
            End Using
        End Using

        Return Reply
    End Function

#End Region

#Region " --- Lookups --- "

    ''' <summary>
    ''' Ward Lookup
    ''' </summary>
    ''' <param name="Predicate">SQLite predicate.</param>
    ''' <returns></returns>
    Public Async Function WardLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKWardModel))
        Dim Reply As New ServerLKModelListReplyContext(Of LKWardModel)
        Dim Lookups As New List(Of LKWardModel)
        Dim SQL As String = "tblWard"
        If Me.UseMasterDatabase Then SQL &= "Master"
        Dim SQLWhere As String = ""
        ' A sort order from the base class takes priority. When it is empty, rows are sorted by
        ' ward description.
        Dim Sort As String = Me.GetLookupListSortOrder
        If Sort = "" Then Sort = "order by " & SQL & ".WardDsc"

        SQLWhere = LookupSQL()
        ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot bypass
        ' the RecordDeleted filter. For example, "a or b" becomes "where (a or b) and
        ' tblWard.RecordDeleted = 0 order by tblWard.WardDsc".
        If Predicate <> "" Then
            SQLWhere &= " where (" & Predicate & ") and " & SQL & ".RecordDeleted = 0 " & Sort
        Else
            SQLWhere &= " where " & SQL & ".RecordDeleted = 0 " & Sort
        End If

        Using SqlConn As New DatabaseConnection
            Using sql_cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQLWhere, SqlConn.Connection)
                Try
                    sql_cmd.CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await sql_cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ' Every row is mapped by ReadLookup, so a row that fails to parse
                            ' sends control to the catch and fails the whole lookup.
                            Lookups.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' ModelList is assigned only after the reader finished without error. On
                    ' failure it keeps its default and Success is False.
                    Reply.ModelList = Lookups
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql_cmd)
                End Try
            End Using
        End Using

        Return Reply
    End Function

    ''' <summary>
    ''' Returns Ward Lookup Item.
    ''' </summary>
    ''' <param name="Ward"></param>
    ''' <returns></returns>
    Public Async Function WardLookupItemAsync(Ward As Guid) As Task(Of ServerLKModelReplyContext(Of LKWardModel))
        Dim Reply As New ServerLKModelReplyContext(Of LKWardModel)
        ' The prefix must match the table chosen by LookupSQL, or the qualified column name would
        ' not resolve.
        Dim SQL As String = If(Me.UseMasterDatabase, "tblWardMaster", "tblWard")

        ' The Guid is formatted in its default form, the same form the sync methods store, so the
        ' text comparison on Ward matches.
        Dim Lookup = Await WardLookupAsync(String.Format(SQL & ".Ward = '{0}'", Ward))
        If Not Lookup.Success Then
            Reply.SetError(Lookup.ErrorContext, "")
        Else
            ' FirstOrDefault returns Nothing when no non-deleted row matches. The reply is then
            ' still successful, but Model is empty.
            Reply.Model = Lookup.ModelList.FirstOrDefault
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Returns Ward Lookup Item list By Local Authority.
    ''' </summary>
    ''' <param name="LocalAuthority"></param>
    ''' <returns></returns>
    Public Async Function WardLookupByLocalAuthorityAsync(LocalAuthority As Guid) As Task(Of ServerLKModelListReplyContext(Of LKWardModel))
        Dim SQL As String = If(Me.UseMasterDatabase, "tblWardMaster", "tblWard")
        ' Reuses the general lookup with a LocalAuthority filter, so deleted rows are excluded and
        ' the usual sort applies.
        Return Await WardLookupAsync(String.Format("{0}.LocalAuthority = '{1}'", SQL, LocalAuthority))
    End Function

#End Region

#Region " --- Models --- "

    ''' <summary>
    ''' Returns a list of Ward Models.
    ''' </summary>
    ''' <param name="IncludeArchive">Boolean indicating if the API should filter returned values based on the Archive flag.</param>
    ''' <param name="Offset">Integer for the number of records to skip before taking any records. Useful in paging.</param>
    ''' <param name="Take">Integer indicating the maximum number of records to retrieve. Useful when paging.</param>
    ''' <returns>A list of Ward Models</returns>
    Public Async Function GetWardModelListAsync(Optional IncludeArchive As Boolean = False,
                                                Optional Offset As Integer = 0,
                                                Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of WardModel))
        ' Booleans format as "True" or "False", so the default call sends
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
                                             IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronisation context.
        Return Await GetModelListAsync(Of WardModel)("Ward/GetWardModelList", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Gets a single Ward Model from the API.
    ''' </summary>
    ''' <param name="Ward">Guid identifier of the Ward</param>
    ''' <returns>A Ward Model.</returns>
    Public Async Function GetWardModelAsync(Ward As Guid) As Task(Of ServerModelReplyContext(Of WardModel))
        ' The query is just "Ward=" followed by the Guid in its default text form, sent to the
        ' "Ward" endpoint.
        Dim Params As String = String.Format("Ward={0}", Ward)
        Return Await GetModelAsync(Of WardModel)("Ward", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Gets a list of Ward Models by local authority.
    ''' </summary>
    ''' <param name="LocalAuthority">Guid representing the LocalAuthority.</param>
    ''' <returns>A list of Ward Models.</returns>
    Public Async Function GetWardModelListByLocalAuthorityAsync(LocalAuthority As Guid) As Task(Of ServerModelListReplyContext(Of WardModel))
        Dim Params As String = String.Format("LocalAuthority={0}", LocalAuthority)
        Return Await GetModelListAsync(Of WardModel)("Ward/GetWardModelListByLocalAuthority", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Uses the API to update a Ward
    ''' </summary>
    ''' <param name="WardModel">A populated Ward Model.</param>
    ''' <returns>A ServerReplyContext object indicating the API's success or failure to update the Ward 
    ''' and in the event of failure, the error context.</returns>
    Public Async Function UpdateWardModelAsync(WardModel As WardModel) As Task(Of ServerReplyContext)
        ' Changes are accepted only when the API reports success, so a failed update keeps the
        ' model's change tracking and can be sent again.
        Dim Reply = Await UpdateModelAsync("Ward", WardModel).ConfigureAwait(False)
        If Reply.Success Then WardModel.AcceptAllChanges()
        Return Reply
    End Function

    ''' <summary>
    ''' Uses the API to update a list of Ward
    ''' </summary>
    ''' <param name="WardModels">A list of populated Ward Models.</param>
    ''' <returns>A ServerReplyContext object indicating the API's success or failure to update the list 
    ''' and in the event of failure, the error context.</returns>
    Public Async Function UpdateWardModelListAsync(WardModels As List(Of WardModel)) As Task(Of ServerReplyContext)
        If WardModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none qualify, an empty list is
            ' still passed to UpdateModelListAsync.
            Dim modifiedModels As List(Of WardModel) = WardModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim Reply = Await UpdateModelListAsync("Ward", modifiedModels).ConfigureAwait(False)
            If Reply.Success Then
                ' Only the models that were sent have their changes accepted. Unchanged models in
                ' the input are left alone.
                For Each model In modifiedModels
                    model.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If
        ' An empty input list makes no API call and returns a default reply.
        Return New ServerReplyContext()
    End Function
#End Region

#Region " --- Synchonisation --- "

    ''' <summary>
    ''' Returns a list of Ward Model.
    ''' </summary>
    ''' <param name="LastSyncDateTime">Datetime variable used to filter returned values and return only records modified since this date and time. Used as part of the synchronisation process.</param>
    ''' <param name="Offset">Integer for the number of records to skip before taking any records. Useful in paging.</param>
    ''' <param name="Take">Integer indicating the maximum number of records to retrieve. Useful when paging.</param>
    ''' <param name="CustomerID">Guid identifying the customer database.</param>
    ''' <param name="Owner">Guid idenitying the owner of the data.</param>
    ''' <param name="SyncSplitMode">Enumeration used in syncing data. Value based on if sync originated from a handheld device or a Web Portal instance.</param>
    ''' <returns>A list of Ward Model</returns>
    Public Async Function GetWardToSyncAsync(LastSyncDateTime As DateTime,
                                     Offset As Integer,
                                     Take As Integer,
                                     CustomerID As Guid,
                                     Owner As Guid,
                                     SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of WardModel))

        ' All filtering and paging are handled by the base-class sync helper. This method only
        ' supplies the "Ward" entity name and the WardModel type.
        Return Await GetToSyncAsync(Of WardModel)("Ward",
                                                          LastSyncDateTime,
                                                          Offset,
                                                          Take,
                                                          CustomerID,
                                                          Owner,
                                                          SyncSplitMode).ConfigureAwait(False)

    End Function

#End Region


End Class
