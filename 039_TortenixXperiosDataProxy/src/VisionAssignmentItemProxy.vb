' Keeps a local SQLite copy of vision assignment item records and reaches the matching remote API,
' with the table chosen by UseMasterDatabase: "tblVisionAssignmentItem", or the same name with
' "Master" appended. ValidateLocalTable should run before the other local methods, because it
' creates the table or rebuilds it when the stored schema version differs from the one the code
' expects. The sync methods write batches of models in one transaction, either upserting them or
' deleting them outright or by setting RecordDeleted. The lookup methods add a caller's predicate
' to LookupSQL, hide rows with RecordDeleted set, and map each row through ReadLookup. The API
' methods pass query strings to the TortenixBaseProxy helpers and accept tracked changes only when
' the server reports success.
Imports System.Data.Common
Imports System.Net.Http
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Partial Class VisionAssignmentItemProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Sets no flags or key here, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever the base constructor leaves.
    ''' </summary>
    Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' In this overload UseUnauthorisedAPIService defaults to True, but in the UseMaster-only
    ''' overload below it defaults to False, so choosing an overload changes the default.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No APIKey is assigned here, so only the local database methods and any API calls the base
    ''' class can make without a key are usable.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = false)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Create "
    ''' <summary>
    ''' ReplyObject is True when the table already exists at the expected version, and False when it
    ''' was just created or rebuilt. Success is False with an ErrorContext when a step fails. For
    ''' example, if stored version 0 differs from LocalDatabaseVersionNo 1 and the table exists, the
    ''' table is dropped, the create statements run, and ReplyObject comes back False.
    ''' </summary>
    Public Function ValidateLocalTable() as ServerObjectReplyContext(Of Boolean)
        dim Reply as New ServerObjectReplyContext(of Boolean) With {
            .ReplyObject = true
        }

        Dim TableName As String = "tblVisionAssignmentItem"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        using db as new DatabaseConnection
            ' This is the schema version the code expects, so raising it makes the next call drop
            ' and rebuild the table.
            dim LocalDatabaseVersionNo as integer = 1
            
            ' The stored version is read before the existence check, and a failure is turned into
            ' a Boolean reply carrying False.
            dim DatabaseModelVersionNo As ServerObjectReplyContext(of integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, Db.Connection)
            if DatabaseModelVersionNo.Success = False Then
                Reply = DatabaseModelVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
                Return Reply
            End If

            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, Db.Connection)
            if TableExists.Success = False Then
                ' TableExists is already a Boolean reply, so it can be returned as it is, error
                ' context included.
                Return TableExists
            End If

            ' Either condition on its own triggers the rebuild, so a missing table is created even
            ' when the stored version matches.
            if DatabaseModelVersionNo.ReplyObject <> LocalDatabaseVersionNo OrElse TableExists.ReplyObject = False Then
                ' The drop runs only when the table exists, because a plain DROP TABLE without IF
                ' EXISTS fails in SQLite on a missing table.
                if TableExists.ReplyObject Then
                    'Drop the table
                    Dim ResultDrop As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", Db.Connection)
                    if ResultDrop.Success = False Then
                        Reply.Success = False
                        Reply.ErrorContext = ResultDrop.ErrorContext
                        Return Reply
                    End If
                End If

                ' The create statements run in the order returned, and the first failure returns
                ' at once without running the later ones.
                Dim SQLs = Models.VisionAssignmentItemModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each SQL In SQLs
                    Dim ResultCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, Db.Connection)
                    if ResultCreate.Success = False Then
                        Reply.Success = False
                        Reply.ErrorContext = ResultCreate.ErrorContext
                        Return Reply
                    End If
                Next
                ' False tells the caller the table was newly built, and no rows from the dropped
                ' table are carried into it.
                Reply.ReplyObject = false
             End If
        End Using

        Return Reply
    End Function
#End Region
#Region "Read "
    ''' <summary>
    ''' Maps one row of LookupSQL's result set into a lookup model, so it expects the column names
    ''' of that table. The three id columns must hold GUID text, because a NULL or malformed value
    ''' throws from CType or Guid.Parse, and VisionAssignmentItemLookupAsync catches that as a
    ''' failed lookup.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKVisionAssignmentItemModel
        Dim Model As New LKVisionAssignmentItemModel

        Model.VisionAssignmentItem = Guid.Parse(Ctype(sdr("VisionAssignmentItem"), string))
        Model.VisionAssignment = Guid.Parse(Ctype(sdr("VisionAssignment"), string))
        Model.VisionWorkflowItem = Guid.Parse(Ctype(sdr("VisionWorkflowItem"), string))
        Model.TortenixFormXML = Ctype(sdr("TortenixFormXML"), String)
        Model.Venue = Ctype(sdr("Venue"), String)
        Model.Complete = Ctype(sdr("Complete"), Boolean)
        ' AssignmentDate is the only field read as nullable, through the helper that pairs with
        ' SetSQLiteNullable used on the write side.
        Model.AssignmentDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("AssignmentDate"), "DateTime")
        Return Model
    End Function

    ''' <summary>
    ''' Returns a query with no WHERE clause, so callers append their own. With UseMasterDatabase
    ''' set it yields "Select * from tblVisionAssignmentItemMaster".
    ''' </summary>
    Public Function LookupSQL() As String
        Dim luSQL As String = "tblVisionAssignmentItem"
        If Me.UseMasterDatabase Then
            luSQL &= "Master"
        End If

        Return "Select * from " & luSQL & ""
    End Function

#End Region
#Region "Sync "
    ''' <summary>
    ''' Hands the whole job to the base GetToSyncAsync under the entity name "VisionAssignmentItem",
    ''' paging with Offset and Take.
    ''' </summary>
    Public Async Function GetVisionAssignmentItemToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer,
                                              CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionAssignmentItemModel))
        Return Await Me.GetToSyncAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list, so single and batch writes share the same
    ''' transaction and timestamp rules.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentItemToSyncAsync(RecordInSync As Boolean, VisionAssignmentItemModel As VisionAssignmentItemModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateVisionAssignmentItemListToSyncAsync(RecordInSync, New List(Of VisionAssignmentItemModel) From {VisionAssignmentItemModel})
    End Function
    ''' <summary>
    ''' Upserts every model in one transaction, checking each key first and then updating or
    ''' inserting, and any failure returns before the commit. RecordInSync True writes a NULL
    ''' ModifiedDateTime and the current time as LastSyncDateTime, marking the row as synced. False
    ''' writes the current time as ModifiedDateTime and keeps the model's own LastSyncDateTime,
    ''' marking the row as changed locally. Updates leave RecordDeleted as it is, and inserts set it
    ''' to 0. An empty list commits an empty transaction and returns the default reply.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentItemListToSyncAsync(RecordInSync As Boolean, VisionAssignmentItemModels As List(Of VisionAssignmentItemModel)) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim TableName As String = "tblVisionAssignmentItem"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using Db As New DatabaseConnection
            ' Microsoft.Data.Sqlite requires every command on the connection to carry its active
            ' transaction, so all three commands below are built with trn.
            Using trn As SqliteTransaction = Db.Connection.BeginTransaction(True)
            ' The check, update and insert commands are built once per batch and reused for each
            ' model, which is why each use starts by clearing the parameters.
            Using sqlCheck As New SqliteCommand("Select [VisionAssignmentItem] from " & TableName & " where VisionAssignmentItem = @VisionAssignmentItem", Db.Connection, trn)
                sqlCheck.CommandType = CommandType.Text

                Using SqlUpdate As New SqliteCommand(
"Update " & TableName & " Set [VisionAssignmentItem] = @VisionAssignmentItem,[VisionAssignment] = @VisionAssignment,[VisionWorkflowItem] = @VisionWorkflowItem,[TortenixFormXML] = @TortenixFormXML,[Venue] = @Venue,[Complete] = @Complete,[AssignmentDate] = @AssignmentDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionAssignmentItem]= @VisionAssignmentItem", Db.Connection, trn)
                    SqlUpdate.CommandType = CommandType.Text

                    Using SqlInsert As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([VisionAssignmentItem],[VisionAssignment],[VisionWorkflowItem],[TortenixFormXML],[Venue],[Complete],[AssignmentDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionAssignmentItem,@VisionAssignment,@VisionWorkflowItem,@TortenixFormXML,@Venue,@Complete,@AssignmentDate,@ModifiedDateTime,@LastSyncDateTime,0)", Db.Connection, trn)
                        SqlInsert.CommandType = CommandType.Text
                        Try
                            For Each ModitemJob As VisionAssignmentItemModel In VisionAssignmentItemModels
                                'Check jobitem exists, if so update, if not create
                                Dim CheckExists As Boolean = False

                                sqlCheck.Parameters.Clear()
                                ' The key is bound as the Guid's default hyphenated text, the same
                                ' form ReadLookup parses back with Guid.Parse.
                                sqlCheck.Parameters.AddWithValue("@VisionAssignmentItem", ModitemJob.VisionAssignmentItem.ToString)
                                Try
                                    Using sdr As SqliteDataReader = Await sqlCheck.ExecuteReaderAsync
                                        ' The loop only sets the flag, so one or more matching
                                        ' rows count as existing.
                                        While sdr.Read
                                            CheckExists = True
                                        End While
                                    End Using
                                Catch ex As Exception
                                    ' A failed existence check returns at once, before trn.Commit
                                    ' is reached, like the other failure paths below.
                                    Reply.Success = False
                                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCheck)
                                    Return Reply
                                End Try

                                If CheckExists Then
                                    SqlUpdate.Parameters.Clear()
                                    Try
                                        SqlUpdate.Parameters.AddWithValue("@VisionAssignmentItem", ModitemJob.VisionAssignmentItem.ToString)
                                        SqlUpdate.Parameters.AddWithValue("@VisionAssignment", ModitemJob.VisionAssignment.ToString)
                                        SqlUpdate.Parameters.AddWithValue("@VisionWorkflowItem", ModitemJob.VisionWorkflowItem.ToString)
                                        ' A Nothing string is bound as DBNull.Value so the column
                                        ' is stored as SQL NULL rather than failing to bind.
                                        SqlUpdate.Parameters.AddWithValue("@TortenixFormXML", If(ModitemJob.TortenixFormXML Is Nothing, DBNull.Value, ModitemJob.TortenixFormXML))
                                        SqlUpdate.Parameters.AddWithValue("@Venue", If(ModitemJob.Venue Is Nothing, DBNull.Value, ModitemJob.Venue))
                                        SqlUpdate.Parameters.AddWithValue("@Complete", ModitemJob.Complete)
                                        SqlUpdate.Parameters.AddWithValue("@AssignmentDate", CoreFunctions.SetSQLiteNullable(ModitemJob.AssignmentDate, "DateTime"))
                                        ' Both timestamps use local time in the text form
                                        ' yyyy-MM-dd HH:mm:ss.fff, which is fixed-width and so
                                        ' sorts in the same order as the times it represents.
                                        If RecordInSync Then
                                            SqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            SqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                                        Else
                                            SqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                                            SqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ModitemJob.LastSyncDateTime))
                                        End If

                                        ' The WHERE clause and the SET clause both use
                                        ' @VisionAssignmentItem, so the key column is rewritten
                                        ' with its own value.
                                        Await SqlUpdate.ExecuteNonQueryAsync

                                    Catch ex As Exception
                                        Reply.Success = False
                                        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlUpdate)
                                        Return Reply
                                    End Try
                                Else
                                    'Insert New
                                    Try
                                        ' Parameters are cleared before binding because the same
                                        ' command object may have served an earlier model in this
                                        ' batch.
                                        SqlInsert.Parameters.Clear()
                                        SqlInsert.Parameters.AddWithValue("@VisionAssignmentItem", ModitemJob.VisionAssignmentItem.ToString)
                                        SqlInsert.Parameters.AddWithValue("@VisionAssignment", ModitemJob.VisionAssignment.ToString)
                                        SqlInsert.Parameters.AddWithValue("@VisionWorkflowItem", ModitemJob.VisionWorkflowItem.ToString)
                                        SqlInsert.Parameters.AddWithValue("@TortenixFormXML", If(ModitemJob.TortenixFormXML Is Nothing, DBNull.Value, ModitemJob.TortenixFormXML))
                                        SqlInsert.Parameters.AddWithValue("@Venue", If(ModitemJob.Venue Is Nothing, DBNull.Value, ModitemJob.Venue))
                                        SqlInsert.Parameters.AddWithValue("@Complete", ModitemJob.Complete)
                                        SqlInsert.Parameters.AddWithValue("@AssignmentDate", CoreFunctions.SetSQLiteNullable(ModitemJob.AssignmentDate, "DateTime"))
                                        If RecordInSync Then
                                            SqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            SqlInsert.Parameters.AddWithValue("@LastSyncDateTime", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                                        Else
                                            SqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                                            SqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ModitemJob.LastSyncDateTime))
                                        End If

                                        ' RecordDeleted is written as the literal 0 in the insert
                                        ' text, so a new row is always visible to the lookups.
                                        Await SqlInsert.ExecuteNonQueryAsync

                                    Catch ex As Exception
                                        Reply.Success = False
                                        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlInsert)
                                        ' Returning before the commit rolls back the rows written earlier in this batch.
                                        Return Reply
                                    End Try
                                End If
                            Next
                        Catch ex As Exception
                            ' This catch covers failures outside the per-command handlers and
                            ' attaches the connection string for diagnosis, then returns before
                            ' trn.Commit.
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = "Connection String : " & Db.Connection.ConnectionString
                            Return Reply
                        End Try
                        'Insert or Update records as required
                    End Using
                End Using
            End Using
            ' The commit sits outside the command Using blocks, so it runs once per batch and only
            ' when the loop finished without returning.
            trn.Commit()
            End Using
        End Using

        Return Reply
    End Function
    ''' <summary>
    ''' RecordInSync True removes the row. False sets RecordDeleted = 1, so the row stays in the
    ''' table, but the lookups, which filter on RecordDeleted = 0, no longer return it.
    ''' </summary>
    Public Async Function DeleteVisionAssignmentItemToSyncAsync(RecordInSync As Boolean, VisionAssignmentItem As Guid) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim TableName As String = "tblVisionAssignmentItem"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using Db As New DatabaseConnection
            Using trn As SqliteTransaction = Db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using sqlDelete As New SqliteCommand("Delete from " & TableName & " where [VisionAssignmentItem] = @VisionAssignmentItem", Db.Connection, trn)

                        sqlDelete.CommandType = CommandType.Text

                        Try
                            sqlDelete.Parameters.AddWithValue("@VisionAssignmentItem", VisionAssignmentItem.ToString)
                            Await sqlDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ' The catch records the error without returning, so control still
                            ' reaches trn.Commit and the caller learns of the failure only from
                            ' the reply.
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using
                Else
                    'Mark as not to be synced
                    Using sqlDelete As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionAssignmentItem] = @VisionAssignmentItem", Db.Connection, trn)
                        sqlDelete.CommandType = CommandType.Text

                        Try
                            sqlDelete.Parameters.AddWithValue("@VisionAssignmentItem", VisionAssignmentItem.ToString)
                            Await sqlDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using
                End If
                ' The commit covers whichever single statement ran in the branch above.
                trn.Commit()
            End Using
        End Using

        Return Reply
    End Function
    ''' <summary>
    ''' Applies the same delete-or-flag rule as DeleteVisionAssignmentItemToSyncAsync to many keys
    ''' in one statement, using an IN list.
    ''' </summary>
    Public Async Function DeleteVisionAssignmentItemListToSyncAsync(RecordInSync As Boolean, syncVisionAssignmentItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim TableName As String = "tblVisionAssignmentItem"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim CSVGuids As String = ""
        For Each itemGuid As Guid In syncVisionAssignmentItemGuids
            If CSVGuids <> "" Then
                CSVGuids &= ","
            End If

            ' Each Guid is quoted and the items are joined by commas, so two keys give
            ' 'a-guid','b-guid' in their hyphenated text form.
            CSVGuids &= "'" & itemGuid.ToString & "'"
        Next

        Using Db As New DatabaseConnection
            Dim trn As SqliteTransaction = Db.Connection.BeginTransaction(True)
            If RecordInSync Then
                ' The key list is built into the SQL text rather than bound as parameters, which
                ' is why this command adds no parameters.
                Using sqlDelete As New SqliteCommand("Delete from " & TableName & " where [VisionAssignmentItem] In (" & CSVGuids & ")", Db.Connection, trn)
                    sqlDelete.CommandType = CommandType.Text

                    Try
                        Await sqlDelete.ExecuteNonQueryAsync

                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                    End Try
                End Using
            Else
                'Mark as not to be synced
                Using sqlDelete As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionAssignmentItem] In (" & CSVGuids & ")", Db.Connection, trn)
                    sqlDelete.CommandType = CommandType.Text

                    Try
                        ' As in the single-key method, an error is recorded in the reply without
                        ' returning, and the commit below still runs.
                        Await sqlDelete.ExecuteNonQueryAsync

                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                    End Try
                End Using
            End If
            trn.Commit()
        End Using

        Return Reply
    End Function
#End Region
#Region "Lookups"
    'Lookups
    Public Async Function VisionAssignmentItemLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentItemModel))
        ' Builds the final SQL from LookupSQL, the caller's predicate and a sort order, then reads
        ' every row through ReadLookup. The predicate is raw SQLite text, so it should name
        ' columns with the table prefix. For example, with no sort set and a non-master predicate
        ' P, the text becomes "Select * from tblVisionAssignmentItem where (P) and
        ' tblVisionAssignmentItem.RecordDeleted = 0 order by
        ' tblVisionAssignmentItem.VisionAssignment".
        Dim Reply As New ServerLKModelListReplyContext(Of LKVisionAssignmentItemModel)
        Dim Models As New List(Of LKVisionAssignmentItemModel)

        Dim TableName As String = "tblVisionAssignmentItem"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        'Get the orderby statement

        Dim sql As String = ""
        ' The sort order comes from the base class, and an empty string means none was set.
        Dim OrderBy As String = Me.GetLookupListSortOrder

        If OrderBy = "" Then
            OrderBy = "order by " & TableName & ".VisionAssignment"
        End If

        sql = LookupSQL()
        If Predicate = "" Then
            sql &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot get around
            ' the RecordDeleted filter.
            sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using db As New DatabaseConnection
            ' The read runs without a transaction, on a connection of its own that the Using block
            ' closes.
            Using sqlCommand As SqliteCommand = New SqliteCommand(sql, db.Connection)
                Try
                    sqlCommand.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync
                        While sdr.Read()
                            Models.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' The list is assigned only after the reader has finished, so a failure
                    ' partway through does not hand back the rows read before it.
                    Reply.ModelList = Models
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCommand)
                    Return Reply
                End Try
            End Using
        End Using

        Return Reply
    End Function
    ''' <summary>
    ''' Builds a key predicate and returns the first match, or Nothing when no row matches or the
    ''' only match has RecordDeleted set.
    ''' </summary>
    Public Async Function VisionAssignmentItemLookupItemAsync(ByVal VisionAssignmentItem As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionAssignmentItemModel))
        Dim Reply As New ServerLKModelReplyContext(Of LKVisionAssignmentItemModel)

        Dim ProxyName As String = If(UseMasterDatabase, "tblVisionAssignmentItemMaster", "tblVisionAssignmentItem")
        dim LookupReply as ServerLKModelListReplyContext(of LKVisionAssignmentItemModel) = await VisionAssignmentItemLookupAsync(String.Format(ProxyName & ".VisionAssignmentItem = '{0}'", VisionAssignmentItem))
        If LookupReply.Success Then
            Reply.Model = LookupReply.ModelList.FirstOrDefault
        Else 
            ' The lookup's error context is copied across, so the caller sees the same failure in
            ' the single-model reply.
            Reply.SetError(LookupReply.ErrorContext, "")
        End If

        Return Reply
    End Function
    Public Async Function VisionAssignmentItemLookupByVisionAssignmentAsync(ByVal VisionAssignment As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentItemModel))
        Dim ProxyName As String = If(UseMasterDatabase, "tblVisionAssignmentItemMaster", "tblVisionAssignmentItem")
        ' Formats the Guid in its default hyphenated text, the same form the sync methods store in
        ' the column.
        Return Await VisionAssignmentItemLookupAsync(String.Format("{0}.VisionAssignment = '{1}'", ProxyName, VisionAssignment))
    End Function
    Public Async Function VisionAssignmentItemLookupByVisionWorkflowItemAsync(ByVal VisionWorkflowItem As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentItemModel))
        Dim ProxyName As String = If(UseMasterDatabase, "tblVisionAssignmentItemMaster", "tblVisionAssignmentItem")
        ' Formats the Guid in the same hyphenated text, this time matched against the
        ' VisionWorkflowItem column.
        Return Await VisionAssignmentItemLookupAsync(String.Format("{0}.VisionWorkflowItem = '{1}'", ProxyName, VisionWorkflowItem))
    End Function
    Public Async Function VisionAssignmentItemLookupByVisionAssignmentVisionWorkflowItemAsync(ByVal VisionAssignment As Guid, ByVal VisionWorkflowItem As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentItemModel))
        Dim ProxyName As String = If(UseMasterDatabase, "tblVisionAssignmentItemMaster", "tblVisionAssignmentItem")
        ' Both conditions are joined with And inside the predicate, and the lookup adds the
        ' RecordDeleted filter after them.
        Return Await VisionAssignmentItemLookupAsync(String.Format(ProxyName & ".VisionAssignment = '{0}' And " & ProxyName & ".VisionWorkflowItem = '{1}'", VisionAssignment, VisionWorkflowItem))
    End Function
#End Region

#Region "API Methods"
    '' API Methods
    ' Get 
    Public Async Function GetVisionAssignmentItemModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        ' Booleans format as True or False, so the default call sends
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim Arguments = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem/GetVisionAssignmentItemModelList", Arguments).ConfigureAwait(False)
    End Function
    Public Async Function GetVisionAssignmentItemModelAsync(VisionAssignmentItem As Guid) As Task(Of ServerModelReplyContext(Of VisionAssignmentItemModel))
        Dim Arguments = String.Format("VisionAssignmentItem={0}", VisionAssignmentItem)
        ' Unlike the list calls, this one passes only the controller name "VisionAssignmentItem",
        ' and the key goes in the arguments.
        Return Await Me.GetModelAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem", Arguments).ConfigureAwait(False)
    End Function
    Public Async Function GetVisionAssignmentItemModelListByVisionAssignmentAsync(VisionAssignment As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        Dim Arguments = String.Format ("VisionAssignment={0}", VisionAssignment)
        ' The path names the server action, and the Guid travels in hyphenated form as the single
        ' query argument.
        Return Await Me.GetModelListAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem/GetVisionAssignmentItemModelListByVisionAssignment", Arguments).ConfigureAwait(False)
    End Function
    Public Async Function GetVisionAssignmentItemModelListByVisionWorkflowItemAsync(VisionWorkflowItem As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        Dim Arguments = String.Format ("VisionWorkflowItem={0}", VisionWorkflowItem)
        Return Await Me.GetModelListAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem/GetVisionAssignmentItemModelListByVisionWorkflowItem", Arguments).ConfigureAwait(False)
    End Function
    Public Async Function GetVisionAssignmentItemModelListByVisionAssignmentVisionWorkflowItemAsync(VisionAssignment As Guid, VisionWorkflowItem As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        Dim Arguments = String.Format("VisionAssignment={0}&VisionWorkflowItem={1}", VisionAssignment, VisionWorkflowItem)
        ' Both keys are sent as query arguments joined by an ampersand, in the same form as the
        ' list call above.
        Return Await Me.GetModelListAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem/GetVisionAssignmentItemModelListByVisionAssignmentVisionWorkflowItem", Arguments).ConfigureAwait(False)
    End Function

    ' Update
    Public Async Function UpdateVisionAssignmentItemModelAsync(VisionAssignmentItemModel As VisionAssignmentItemModel) As Task(Of ServerReplyContext)
        ' Change tracking is cleared only on success, so after a failed update the model still
        ' reports its changes and can be sent again.
        Dim Reply As ServerReplyContext = Await Me.UpdateModelAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem", VisionAssignmentItemModel).ConfigureAwait(False)
        If Reply.Success Then
            VisionAssignmentItemModel.AcceptAllChanges()
        End If
        Return Reply
    End Function
    Public Async Function UpdateVisionAssignmentItemModelListAsync(VisionAssignmentItemModels As List(Of VisionAssignmentItemModel)) As Task(Of ServerReplyContext)
        If VisionAssignmentItemModels.Count > 0 Then
            ' Only models that are added, modified or deleted are sent, but on success
            ' AcceptAllChanges runs on every model in the input list. If none of them has changes,
            ' the call still goes out with an empty list.
            Dim Reply As ServerReplyContext = Await Me.UpdateModelListAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem", (From m In VisionAssignmentItemModels where (m.IsAddedOrModified Or m.IsDeleted) ).ToList).ConfigureAwait(False)
            If Reply.Success Then
                For Each importer In VisionAssignmentItemModels
                    importer.AcceptAllChanges
                Next
            End If

            Return Reply
        Else
            ' An empty input makes no server call and returns a new reply with its default values.
            Return New ServerReplyContext
        End If
    End Function
#End Region
End Class
