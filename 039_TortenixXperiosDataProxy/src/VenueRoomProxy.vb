' Keeps a local SQLite table of venue rooms in step with a remote service, choosing between a
' normal and a "Master" table from the UseMasterDatabase flag set at construction.
' ValidateLocalTable rebuilds the table when its stored version or existence is off. The local
' writers upsert rows or delete them inside one transaction, stamping sync times. The lookup
' methods read non-deleted rows into LKVenueRoomModel lists through a shared predicate-based
' query. The remaining methods pass query strings and models to the base class's generic HTTP
' helpers and clear change flags after successful server updates.
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Every local method works out the table name the same way: "tblVenueRoom", with "Master" appended
''' when UseMasterDatabase is set, so one instance always reads and writes a single table.
''' </summary>
Public Class VenueRoomProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base class
    ''' gives them.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' Note the differing defaults: this overload uses the unauthorised API service unless told
    ''' otherwise, while the Boolean-only overload below does not.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' No API key is set here, so any key the remote calls rely on comes from the base class
    ''' defaults.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Ensures the correct table is present locally and all fields are present. Includes data from Master Tables if applicable
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True, meaning "table already current"; it is set to False only after
        ' the table has been created, so callers can tell a rebuild happened.
        Dim OR0 As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        'NOTE: ONLY add to lists in appropriate ForMobile Tuple in TortenixBaseProxy 

        'Establish Table Name
        Dim TableName = "tblVenueRoom"
        ' The Master variant is a separate table, so the version check, drop and create below all
        ' apply only to the table this instance targets.
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        'Set Object Version No
        Dim ObjectVersionNo As Integer = 1

        'Get DB context
        Using DBC = New DatabaseConnection
            'Get Local Version No
            Dim SROLocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, DBC.Connection)
            ' A failed version lookup is passed straight back, turned into a Boolean reply with
            ' False as its object.
            If Not SROLocalVersionNo.Success Then
                Return SROLocalVersionNo.AsServerObjectReplyContext(False)
            End If
            Dim LocalVersionNo As Integer = SROLocalVersionNo.ReplyObject

            'Check Local table exists
            Dim SROTableExists = LocalDatabase.TableExists(TableName, DBC.Connection)
            ' The reply is already a Boolean reply, so on failure it is returned unchanged.
            If Not SROTableExists.Success Then
                Return SROTableExists
            End If
            Dim LocalTableExists As Boolean = SROTableExists.ReplyObject

            'Is Table up to date?
            If LocalVersionNo <> ObjectVersionNo OrElse Not LocalTableExists Then
                'No, table needs replacing

                'Does table exist?
                If LocalTableExists Then
                    'Yes - Drop Table
                    Dim SROExecuteLocalSQL As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DBC.Connection)
                    ' If the drop fails the method stops before creating anything, leaving the
                    ' existing table in place.
                    If Not SROExecuteLocalSQL.Success Then
                        OR0.Success = False
                        OR0.ErrorContext = SROExecuteLocalSQL.ErrorContext
                        Return OR0
                    End If
                End If

                'Create Table
                Dim SQLList = VenueRoomModel.GetCreateSQLite(UseMasterDatabase)
                ' GetCreateSQLite can return several statements; they run in order and the first
                ' failure ends the loop, so a later statement never runs against a half-built
                ' table.
                For Each SQL In SQLList
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, DBC.Connection)
                    If Not CreateReply.Success Then
                        OR0.Success = False
                        OR0.ErrorContext = CreateReply.ErrorContext
                        Return OR0
                    End If
                Next

                ' Example: stored version 0 against ObjectVersionNo 1 drops any existing table,
                ' recreates it, and reaches here, giving Success with ReplyObject False.
                OR0.ReplyObject = False

            Else
                'Local table is up to date 

            End If

        End Using

        ' Reached on the up-to-date path (ReplyObject True) and after a successful rebuild
        ' (ReplyObject False); every failure returned earlier.
        Return OR0
    End Function

    ''' <summary>
    ''' Maps one row from a LookupSQL query; Guid.Parse throws if VenueRoom or VenueID hold text
    ''' that is not a GUID, and callers catch that as a query failure.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVenueRoomModel
        Dim lkVenueRoomModel = New LKVenueRoomModel()
        lkVenueRoomModel.VenueRoom = Guid.Parse(sdr("VenueRoom"))
        lkVenueRoomModel.VenueID = Guid.Parse(sdr("VenueID"))
        lkVenueRoomModel.RoomDsc = sdr("RoomDsc")
        Return lkVenueRoomModel
    End Function
    ''' <summary>
    ''' Returns only the unfiltered select; VenueRoomLookupAsync appends the where clause and sort
    ''' order, so this text must stay free of its own where clause.
    ''' </summary>
    Public Function LookupSQL() As String
        'Establish Table Name
        Dim TableName = "tblVenueRoom"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim SQL As String = "Select * from " & TableName & ""

        Return SQL
    End Function


    ''' <summary>
    ''' This adds the venueRoom provided to the correct SQLite Table supplied in the instance and flags it as in sync when RecordInSync is True
    ''' </summary>
    Public Async Function UpdateVenueRoomToSyncAsync(RecordInSync As Boolean, ByVal VenueRoomModel As VenueRoomModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so single and batch writes go through the same
        ' transaction and timestamp logic.
        Return Await UpdateVenueRoomListToSyncAsync(RecordInSync, New List(Of VenueRoomModel) From {VenueRoomModel})
    End Function

    ''' <summary>
    ''' This adds the VenueRooms provided to the correct SQLite Table supplied in the instance and flags them as in sync when RecordInSync is True
    ''' </summary>
    Public Async Function UpdateVenueRoomListToSyncAsync(RecordInSync As Boolean, ByVal VenueRoomModels As List(Of VenueRoomModel)) As Task(Of ServerReplyContext)

        ' OR1 is returned untouched when every row succeeds; each failure path fills in Success
        ' and ErrorContext and returns at once.
        Dim OR1 As New ServerReplyContext

        '***************************************************************************
        'Build SQL
        '***************************************************************************

        Dim TableName = "tblVenueRoom"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        '***************************************************************************
        'Perform DB update
        '***************************************************************************

        Using DBC As New DatabaseConnection
            ' All rows of the batch share this one transaction, so a return before Commit leaves
            ' it uncommitted and disposal rolls back rows already written in this call.
            Using SqlTran = DBC.Connection.BeginTransaction(True)
                ' The check, update and insert commands are built once and reused for every model,
                ' with their parameters cleared and refilled on each pass.
                Using CommandCheck = New SqliteCommand("Select [VenueRoom] from " & TableName & " where VenueRoom = @VenueRoom", DBC.Connection, SqlTran)
                    CommandCheck.CommandType = CommandType.Text
                    ' VenueRoom appears both in the Set list and the Where clause with the same
                    ' value, so the key itself never changes; RecordDeleted is not touched, so a
                    ' soft-deleted row stays deleted when updated.
                    Using CommandUpdate = New SqliteCommand("Update " & TableName & " Set [VenueRoom] = @VenueRoom,[VenueID] = @VenueID,[RoomDsc] = @RoomDsc,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VenueRoom]= @VenueRoom", DBC.Connection, SqlTran)
                        CommandUpdate.CommandType = CommandType.Text
                        ' New rows always start with RecordDeleted = 0, so they show up in the
                        ' lookups straight away.
                        Using CommandInsert = New SqliteCommand("Insert into " & TableName & "([VenueRoom],[VenueID],[RoomDsc],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VenueRoom,@VenueID,@RoomDsc,@ModifiedDateTime,@LastSyncDateTime,0)", DBC.Connection, SqlTran)
                            CommandInsert.CommandType = CommandType.Text

                            ' This outer handler covers errors the per-command handlers do not,
                            ' and documents the connection string instead of a command.
                            Try
                                ' An empty list skips the loop and commits an empty transaction,
                                ' returning OR1 as created.
                                For Each VenueRoomModel In VenueRoomModels

                                    Dim RecordExists As Boolean = False

                                    '***************************************************************************
                                    'Check Value Exists
                                    '***************************************************************************

                                    CommandCheck.Parameters.Clear()
                                    ' GUIDs are stored and compared as their string form, so the
                                    ' same ToString format must be used everywhere this table is
                                    ' queried.
                                    CommandCheck.Parameters.AddWithValue("@VenueRoom", VenueRoomModel.VenueRoom.ToString)

                                    Try
                                        Using sdr = Await CommandCheck.ExecuteReaderAsync
                                            ' Any returned row marks the record as present; the
                                            ' row values themselves are not read.
                                            Do While sdr.Read = True
                                                RecordExists = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        OR1.Success = False
                                        OR1.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        ' The failing command text and parameters go into
                                        ' AdditionalInformation so the error can be reproduced.
                                        OR1.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CommandCheck)
                                        Return OR1
                                    End Try

                                    ' Choosing update or insert per row keeps the key unique
                                    ' without relying on an upsert statement in SQLite.
                                    If RecordExists Then
                                        '***************************************************************************
                                        'Update Value
                                        '***************************************************************************

                                        CommandUpdate.Parameters.Clear()

                                        Try
                                            CommandUpdate.Parameters.AddWithValue("@VenueRoom", VenueRoomModel.VenueRoom.ToString)
                                            CommandUpdate.Parameters.AddWithValue("@VenueID", VenueRoomModel.VenueID.ToString)
                                            CommandUpdate.Parameters.AddWithValue("@RoomDsc", VenueRoomModel.RoomDsc)

                                            ' A record arriving from the server is in sync: its
                                            ' ModifiedDateTime is cleared and LastSyncDateTime is
                                            ' set to now. A local edit instead gets
                                            ' ModifiedDateTime = now and keeps the model's own
                                            ' LastSyncDateTime.
                                            If RecordInSync Then
                                                CommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Times are written as local time in the text
                                                ' pattern "yyyy-MM-dd HH:mm:ss.fff", which sorts
                                                ' correctly as a string.
                                                CommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                CommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                ' The model's LastSyncDateTime is kept so a local
                                                ' edit does not hide when the row last came from the
                                                ' server.
                                                CommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", VenueRoomModel.LastSyncDateTime))
                                            End If

                                            ' The number of affected rows is not checked; the
                                            ' earlier existence check decides this path.
                                            Await CommandUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            OR1.Success = False
                                            OR1.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            OR1.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CommandUpdate)
                                            Return OR1
                                        End Try

                                    Else
                                        '***************************************************************************
                                        'Insert Value
                                        '***************************************************************************

                                        Try
                                            ' The insert branch clears its parameters inside the
                                            ' Try, unlike the update branch, but both start each
                                            ' row with an empty parameter set.
                                            CommandInsert.Parameters.Clear()

                                            CommandInsert.Parameters.AddWithValue("@VenueRoom", VenueRoomModel.VenueRoom.ToString)
                                            CommandInsert.Parameters.AddWithValue("@VenueID", VenueRoomModel.VenueID.ToString)
                                            CommandInsert.Parameters.AddWithValue("@RoomDsc", VenueRoomModel.RoomDsc)

                                            ' Same timestamp rule as the update branch, so a row
                                            ' ends up stamped the same way whether it was inserted
                                            ' or updated.
                                            If RecordInSync Then
                                                CommandInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                CommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                CommandInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                CommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", VenueRoomModel.LastSyncDateTime))
                                            End If

                                            ' A failure here, for example a constraint violation,
                                            ' returns before Commit, so no row of this batch is
                                            ' kept.
                                            Await CommandInsert.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            OR1.Success = False
                                            OR1.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            OR1.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CommandInsert)
                                            Return OR1
                                        End Try
                                    End If

                                Next

                            Catch ex As Exception
                                ' Here the connection string is documented instead of a command,
                                ' since the failing step is not known.
                                OR1.Success = False
                                OR1.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                OR1.ErrorContext.AdditionalInformation = "Connection String : " & DBC.Connection.ConnectionString
                                Return OR1
                            End Try

                            ' Reached only if every row was checked and written without error;
                            ' this is the single point where the batch becomes durable.
                            SqlTran.Commit()

                        End Using
                    End Using
                End Using
            End Using
        End Using

        ' Same OR1 the loop would have changed on failure; on this path it is still as
        ' constructed.
        Return OR1

    End Function

    ''' <summary>
    ''' This deletes the venueRoom record in the SQLite DB. If RecordInSync is false, the record will be marked as "RecordDeleted"
    ''' in the SQLite DB but will still exist physically.
    ''' </summary>
    Public Async Function DeleteVenueRoomToSyncAsync(RecordInSync As Boolean, ByVal VenueRoom As Guid) As Task(Of ServerReplyContext)

        ' OR1 carries any command error back to the caller; unlike the upsert, the error paths
        ' here do not return early.
        Dim OR1 As New ServerReplyContext

        '***************************************************************************
        'Build SQL
        '***************************************************************************

        Dim TableName = "tblVenueRoom"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        '***************************************************************************
        'Perform DB update
        '***************************************************************************

        Using DBC As New DatabaseConnection
            ' One transaction wraps whichever statement runs, and Commit below follows both
            ' branches.
            Using SqlTran = DBC.Connection.BeginTransaction(True)
                ' A record already in sync with the server can be removed outright; otherwise it
                ' is only flagged, so it can still be found and sent to the server as a deletion.
                If RecordInSync Then
                    Using Command = New SqliteCommand("Delete from " & TableName & " where [VenueRoom] = @VenueRoom", DBC.Connection, SqlTran)
                        Command.CommandType = CommandType.Text
                        Try
                            Command.Parameters.AddWithValue("@VenueRoom", VenueRoom.ToString)

                            Await Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            OR1.Success = False
                            OR1.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            OR1.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                Else
                    ' RecordDeleted = 1 hides the row from VenueRoomLookupAsync, which filters on
                    ' RecordDeleted = 0, while the row stays in the table.
                    Using Command = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VenueRoom] = @VenueRoom", DBC.Connection, SqlTran)
                        Command.CommandType = CommandType.Text
                        Try
                            Command.Parameters.AddWithValue("@VenueRoom", VenueRoom.ToString)

                            Await Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            OR1.Success = False
                            OR1.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            OR1.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                End If

                ' Commits whatever the chosen statement changed; a key that matches nothing simply
                ' changes zero rows.
                SqlTran.Commit()
            End Using
        End Using

        Return OR1

    End Function

    ''' <summary>
    ''' This deletes the venueRoom records in the SQLite DB. If RecordInSync is false, the records will be marked as "RecordDeleted"
    ''' in the SQLite DB but will still exist physically.
    ''' </summary>
    Public Async Function DeleteVenueRoomListToSyncAsync(RecordInSync As Boolean, ByVal syncVenueRoomGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        ' Same physical-or-flag delete rule as the single-key method, applied to many keys in one
        ' statement.
        Dim OR1 As New ServerReplyContext

        '***************************************************************************
        'Build SQL
        '***************************************************************************

        Dim TableName = "tblVenueRoom"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Builds a quoted, comma-separated list for the IN clause; for two GUIDs the result is
        ' 'first','second', with a comma only between entries because the first pass finds the
        ' list empty.
        Dim VenueRoomIDList = ""
        For Each VenueRoomGuid As Guid In syncVenueRoomGuids
            ' The empty-string check is what keeps a comma out of the first position.
            If Not VenueRoomIDList = "" Then
                VenueRoomIDList &= ","
            End If
            ' Guid.ToString gives the same text form the upsert stores, so these literals match
            ' stored keys.
            VenueRoomIDList &= "'" & VenueRoomGuid.ToString & "'"
        Next

        '***************************************************************************
        'Perform DB update
        '***************************************************************************

        Using DBC As New DatabaseConnection
            Using SqlTran = DBC.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The keys are written into the SQL text, so this command has no parameters
                    ' for DocumentSQLiteCommand to show; the full list appears in the command
                    ' text.
                    Using Command = New SqliteCommand("Delete from " & TableName & " where [VenueRoom] In (" & VenueRoomIDList & ")", DBC.Connection, SqlTran)
                        Command.CommandType = CommandType.Text
                        Try
                            Await Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            OR1.Success = False
                            OR1.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            OR1.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                Else
                    ' Flags every listed row as deleted in one statement, leaving the rows in
                    ' place.
                    Using Command = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VenueRoom] In (" & VenueRoomIDList & ")", DBC.Connection, SqlTran)
                        Command.CommandType = CommandType.Text
                        Try
                            Await Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            OR1.Success = False
                            OR1.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            OR1.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                End If

                ' Both branches reach this commit, including after a caught error recorded in OR1.
                SqlTran.Commit()
            End Using
        End Using

        Return OR1

    End Function

    ''' <summary>
    ''' Reads non-deleted rows as lookup models; Predicate is raw SQL added to the where clause, and
    ''' the other lookup methods build their filters through it.
    ''' </summary>
    Public Async Function VenueRoomLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVenueRoomModel))

        ' ModelList is only assigned after all rows are read, so on failure the caller sees the
        ' error rather than a partial list.
        Dim OR1 = New ServerLKModelListReplyContext(Of LKVenueRoomModel)
        Dim LKModelList = New List(Of LKVenueRoomModel)

        '***************************************************************************
        'Build SQL
        '***************************************************************************

        'Establish Table Name
        Dim TableName = "tblVenueRoom"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        'Aggregate SQL fields 
        Dim SQL = ""

        ' The sort order from GetLookupListSortOrder is used when it is not empty; otherwise rows
        ' are ordered by VenueID, giving rooms grouped by venue.
        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            ' The column is qualified with the table name to match the predicates built by the
            ' callers below.
            SortOrder = "order by " & TableName & ".VenueID"
        End If

        'Get base SQL for Model
        SQL = LookupSQL()

        ' With no predicate the query is LookupSQL plus only the deleted-row filter and sort
        ' order.
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot get around the
            ' deleted filter: "A or B" becomes "where (A or B) and tblVenueRoom.RecordDeleted = 0
            ' order by ...".
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If


        '***************************************************************************
        'Get Data from Data Base
        '***************************************************************************

        Using DBC As New DatabaseConnection
            ' This read runs without a transaction, unlike the writers.
            Using Command = New SqliteCommand(SQL, DBC.Connection)
                'Grab results
                Try
                    Command.CommandType = System.Data.CommandType.Text
                    Using sdr = Await Command.ExecuteReaderAsync
                        Do While sdr.Read = True
                            ' Each row goes through ReadLookup, so a bad GUID in any row fails the
                            ' whole lookup in the catch below.
                            LKModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using

                    ' An empty result still assigns an empty list, so callers can read ModelList
                    ' without a null check when Success holds.
                    OR1.ModelList = LKModelList

                Catch ex As Exception
                    ' On failure ModelList is left as the reply context created it, and the
                    ' failing SQL is documented for diagnosis.
                    OR1.Success = False
                    OR1.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    OR1.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try

            End Using
        End Using


        Return OR1

    End Function
    ''' <summary>
    ''' Reuses the list lookup with a single-key predicate, so the same deleted filter and row
    ''' mapping apply.
    ''' </summary>
    Public Async Function VenueRoomLookupItemAsync(VenueRoom As Guid) As Task(Of ServerLKModelReplyContext(Of LKVenueRoomModel))
        Dim OR1 = New ServerLKModelReplyContext(Of LKVenueRoomModel)

        '***************************************************************************
        'Get Data from Data Base
        '***************************************************************************

        'Establish Table Name
        Dim TableName = "tblVenueRoom"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Example: for key K on the normal table the predicate is "tblVenueRoom.VenueRoom = 'K'",
        ' with K in its standard Guid text form.
        Dim SROLKModelList As ServerLKModelListReplyContext(Of LKVenueRoomModel) = Await Me.VenueRoomLookupAsync(String.Format("" & TableName & ".VenueRoom = '{0}'", VenueRoom))

        If SROLKModelList.Success Then
            ' FirstOrDefault leaves Model as Nothing when no row matches, including when the row
            ' exists but is flagged deleted; a missing row is not an error.
            OR1.Model = SROLKModelList.ModelList.FirstOrDefault
        Else
            ' Only the error context is copied; any partial list from the failed lookup is
            ' dropped.
            OR1.SetError(SROLKModelList.ErrorContext, "")
        End If

        Return OR1

    End Function
    ''' <summary>
    ''' Lists the non-deleted rooms of one venue, in the default or configured lookup sort order.
    ''' </summary>
    Public Async Function VenueRoomLookupByVenueIDAsync(VenueID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVenueRoomModel))
        'Establish Table Name
        Dim TableName = "tblVenueRoom"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' String.Format puts the table name and the GUID text into "{table}.VenueID = '{id}'",
        ' matching how VenueID is stored by the upsert.
        Return Await Me.VenueRoomLookupAsync(String.Format("{0}.VenueID = '{1}'", TableName, VenueID))
    End Function

    ''' <summary>
    ''' Reads from the remote service, not the local table; the defaults ask for up to 10000 records
    ''' from offset 0 with archived ones left out.
    ''' </summary>
    Public Async Function GetVenueRoomModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VenueRoomModel))
        ' Booleans format as "True"/"False", so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim QueryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) lets the continuation run on any thread, so callers must not
        ' expect to resume on a UI thread inside this method.
        Return Await GetModelListAsync(Of VenueRoomModel)("VenueRoom/GetVenueRoomModelList", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one record from the server by key through the base class's generic GetModelAsync.
    ''' </summary>
    Public Async Function GetVenueRoomModelAsync(VenueRoom As Guid) As Task(Of ServerModelReplyContext(Of VenueRoomModel))
        ' Gives a query string such as "VenueRoom=" followed by the GUID in its standard text
        ' form.
        Dim QueryString As String = String.Format("VenueRoom={0}", VenueRoom)
        Return Await GetModelAsync(Of VenueRoomModel)("VenueRoom", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side counterpart of VenueRoomLookupByVenueIDAsync, returning full models rather than
    ''' lookup models.
    ''' </summary>
    Public Async Function GetVenueRoomModelListByVenueIDAsync(VenueID As Guid) As Task(Of ServerModelListReplyContext(Of VenueRoomModel))
        Dim QueryString As String = String.Format("VenueID={0}", VenueID)
        Return Await GetModelListAsync(Of VenueRoomModel)("VenueRoom/GetVenueRoomModelListByVenueID", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the server through the base class's generic update.
    ''' </summary>
    Public Async Function UpdateVenueRoomModelAsync(VenueRoomModel As VenueRoomModel) As Task(Of ServerReplyContext)
        Dim OR1 = Await UpdateModelAsync(Of VenueRoomModel)("VenueRoom", VenueRoomModel).ConfigureAwait(False)
        ' Change flags are cleared only on success, so a failed send leaves the model marked as
        ' changed and it will be picked up again next time.
        If OR1.Success Then
            VenueRoomModel.AcceptAllChanges()
        End If
        Return OR1
    End Function
    ''' <summary>
    ''' Sends only models that carry changes or a delete mark, in a single call.
    ''' </summary>
    Public Async Function UpdateVenueRoomModelListAsync(VenueRoomModels As List(Of VenueRoomModel)) As Task(Of ServerReplyContext)
        ' An empty input list makes no server call and returns a fresh reply context.
        If VenueRoomModels.Count > 0 Then
            ' A non-empty input with no changed models still calls the server, with an empty list.
            Dim mods = VenueRoomModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim OR1 = Await UpdateModelListAsync(Of VenueRoomModel)("VenueRoom", mods).ConfigureAwait(False)
            If OR1.Success Then
                ' Only the models that were sent have their change state accepted; unchanged ones
                ' were never modified.
                For Each model In mods
                    model.AcceptAllChanges()
                Next
            End If
            Return OR1
        End If
        ' Reached only for an empty input list.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Fetches a page of server records for a sync, passing the sync point, paging values,
    ''' customer, owner and split mode through unchanged; results are typically written locally with
    ''' UpdateVenueRoomListToSyncAsync.
    ''' </summary>
    Public Async Function GetVenueRoomToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VenueRoomModel))
        ' The route name "VenueRoom" is shared with the other remote calls, and the base helper
        ' builds the request from these arguments.
        Return Await GetToSyncAsync(Of VenueRoomModel)("VenueRoom", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
