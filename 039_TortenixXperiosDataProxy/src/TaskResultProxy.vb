#Region " Imports "

' Generic Imports
Imports Newtonsoft.Json
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#End Region

''' <summary>
''' Reads and writes task-result records in a local SQLite table, and forwards model-level reads and
''' writes to remote routes through methods inherited from TortenixBaseProxy. The UseMasterDatabase
''' flag picks the local table, tblTaskResult or tblTaskResultMaster, in every local method, so all
''' local calls on one instance work on the same table. ValidateLocalTable drops and rebuilds that
''' table when its stored version differs from 1 or the table is missing, so it belongs before any
''' lookup or sync call. Lookups build a SELECT from LookupSQL plus a predicate that hides
''' soft-deleted rows, and map each row through ReadLookup. The sync methods upsert, soft-delete or
''' hard-delete rows inside one transaction, and RecordInSync decides whether a row is stamped as
''' matching the server or as changed locally.
''' </summary>
Public Class TaskResultProxy
    Inherits TortenixBaseProxy

#Region " Constructors "

    ''' <summary>
    ''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at whatever TortenixBaseProxy
    ''' gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the UseMaster-only overload,
    ''' so choosing an overload changes which API service is used when the argument is left out.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so remote calls rely on whatever key the base class holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region " Validate Local Database "

    ''' <summary>
    ''' ReplyObject is True when the table was already current and False when it was rebuilt; any
    ''' failure returns Success False with the error. For example, a stored version of 0 on an
    ''' existing table gives a drop, then the create statements, then ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        ' Define a reply that confirms that the table has been updated.
        Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' Get the table name.
        Dim LocalTableName As String = "tblTaskResult"
        ' Every local method builds the table name the same way, so a Master instance never
        ' touches the plain table.
        If UseMasterDatabase = True Then LocalTableName &= "Master"

        ' Read the model.
        Using Connection As New DatabaseConnection

            ' Setup the Local Table version
            Dim LocalTableVersionNo As Integer = 1
            ' A failed version read is converted to a Boolean reply carrying False, so callers see
            ' the error rather than a stale True.
            Dim LocalServerReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName, Connection.Connection)
            If LocalServerReply.Success = False Then
                Reply = LocalServerReply.AsServerObjectReplyContext(False)
                Return Reply
            End If
            Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName, Connection.Connection)
            ' This reply already has the Boolean type, so it is returned as it is.
            If LocalTableExists.Success = False Then Return LocalTableExists

            ' Check if the table needs to be updated.
            If LocalServerReply.ReplyObject <> LocalTableVersionNo Or LocalTableExists.ReplyObject = False Then

                ' Update the table, delete it and create it again.
                If LocalTableExists.ReplyObject = True Then
                    ' The drop runs only when the table exists, because a plain DROP TABLE on a
                    ' missing table fails in SQLite. No transaction wraps the drop and the
                    ' creates, so a failure below can leave the table missing; a later call then
                    ' sees TableExists False and rebuilds it.
                    Dim ServerReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "", Connection.Connection)
                    If ServerReply.Success = False Then
                        Reply.Success = False
                        Reply.ErrorContext = ServerReply.ErrorContext
                        Return Reply
                    End If
                End If

                ' Recreate table.
                Dim TableSQLStatements As List(Of String) = TaskResultModel.GetCreateSQLite(UseMasterDatabase)
                ' The create statements run in list order; the first failure is returned.
                For Each SQLStatement As String In TableSQLStatements
                    ' GetCreateSQLite receives the same flag, so the created table name matches
                    ' LocalTableName.
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQLStatement, Connection.Connection)
                    If CreateReply.Success = False Then
                        Reply.Success = False
                        Reply.ErrorContext = CreateReply.ErrorContext
                        Return Reply
                    End If
                Next

                ' Update reply to show table has been updated.
                Reply.ReplyObject = False

            End If

        End Using

        ' Return the results.
        Return Reply

    End Function

#End Region

#Region " Lookup Model "

    ''' <summary>
    ''' Maps the reader's current row without advancing it. TaskResult is parsed from text because
    ''' the write methods store Guid.ToString; RegisterKey goes through ReadSQLiteNullable because
    ''' it is written with SetSQLiteNullable and can be NULL. The other columns are assigned
    ''' straight from the reader's object values and rely on Visual Basic's implicit conversion.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTaskResultModel

        ' Every column named here must be in LookupSQL's result, which selects all columns.
        Return New LKTaskResultModel With {
            .TaskResult = Guid.Parse(sdr("TaskResult")),
            .TaskResultDsc = sdr("TaskResultDsc"),
            .TaskResultFullDsc = sdr("TaskResultFullDsc"),
            .MarkAsDelivered = sdr("MarkAsDelivered"),
            .PayTeacher = sdr("PayTeacher"),
            .ChargeCustomer = sdr("ChargeCustomer"),
            .MakeupRequired = sdr("MakeupRequired"),
            .ColourHex = sdr("ColourHex"),
            .AvailableOnline = sdr("AvailableOnline"),
            .RegisterKey = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("RegisterKey"), "Guid"),
            .Archive = sdr("Archive")
        }

    End Function

    ''' <summary>
    ''' Returns the unfiltered SELECT; TaskResultLookupAsync appends the WHERE and ORDER BY clauses,
    ''' so the text must end with the table name.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblTaskResult"
        If UseMasterDatabase = True Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Predicate is raw SQL text placed inside parentheses, so an OR in it cannot escape the
    ''' RecordDeleted filter. With Predicate "tblTaskResult.Archive = 0" and no stored sort order,
    ''' the SQL becomes "Select * from tblTaskResult where (tblTaskResult.Archive = 0) and
    ''' tblTaskResult.RecordDeleted = 0 order by tblTaskResult.TaskResultDsc". An empty predicate
    ''' returns every row not soft-deleted.
    ''' </summary>
    Public Async Function TaskResultLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTaskResultModel))

        ' Local Reply Object
        Dim Reply As New ServerLKModelListReplyContext(Of LKTaskResultModel)
        Dim ModelList As New List(Of LKTaskResultModel)

        ' Lookup the records that exist.
        Dim TableName As String = "tblTaskResult"
        If UseMasterDatabase = True Then TableName &= "Master"
        ' The base class value is appended directly, so it must be a complete "order by" clause;
        ' an empty value falls back to ordering by description.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".TaskResultDsc"

        ' Define the SQL statement
        Dim SQL As String = ""
        SQL = LookupSQL()
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        ' Read the model.
        Using Connection As New DatabaseConnection
            ' Each call opens its own DatabaseConnection, so lookups share no connection with the
            ' sync methods.
            Using SqlCommand As New SqliteCommand(SQL, Connection.Connection)
                Try
                    SqlCommand.CommandType = CommandType.Text
                    ' Read model data from the local database.
                    Using DataReader As SqliteDataReader = Await SqlCommand.ExecuteReaderAsync
                        ' Rows go into a local list that is attached to the reply only after every
                        ' row is read, so an error partway returns the error and none of the rows.
                        Do While DataReader.Read
                            ModelList.Add(TaskResultProxy.ReadLookup(DataReader))
                        Loop
                    End Using
                    Reply.ModelList = ModelList
                    Return Reply
                Catch ex As Exception
                    Reply.Success = False
                    ' The error carries the method's signature and, below, the text of the failing
                    ' command.
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCommand)
                    Return Reply
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reuses TaskResultLookupAsync with an equality predicate, so a missing or soft-deleted record
    ''' gives Model Nothing with Success still true.
    ''' </summary>
    Public Async Function TaskResultLookupItemAsync(TaskResult As Guid) As Task(Of ServerLKModelReplyContext(Of LKTaskResultModel))

        ' Get the reply object
        Dim Reply As New ServerLKModelReplyContext(Of LKTaskResultModel)

        ' Read the Lookup Model.
        Dim TableName As String = If(UseMasterDatabase, "tblTaskResultMaster", "tblTaskResult")
        ' The GUID is formatted with its default hyphenated form, which matches the text that
        ' ToString wrote into the column.
        Dim ServerReply As ServerLKModelListReplyContext(Of LKTaskResultModel) = Await Me.TaskResultLookupAsync(String.Format(TableName & ".TaskResult = '{0}'", TaskResult))
        If ServerReply.Success Then
            Reply.Model = ServerReply.ModelList.FirstOrDefault
        Else
            Reply.SetError(ServerReply.ErrorContext)
        End If

        ' Return the Reply Object
        Return Reply

    End Function

    ''' <summary>
    ''' Returns every non-deleted row with this register key, in the same sort order as the general
    ''' lookup; no match gives an empty list.
    ''' </summary>
    Public Async Function TaskResultLookupByRegisterKeyAsync(RegisterKey As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTaskResultModel))

        ' Read the Lookup Model.
        Dim TableName As String = If(UseMasterDatabase, "tblTaskResultMaster", "tblTaskResult")
        Return Await TaskResultLookupAsync(String.Format("{0}.RegisterKey = '{1}'", TableName, RegisterKey))

    End Function

#End Region

#Region " Standard Commands - Update "

    ''' <summary>
    ''' Wraps the single model in a one-item list so it follows the same check, update-or-insert and
    ''' transaction path as a batch.
    ''' </summary>
    Public Async Function UpdateTaskResultToSyncAsync(RecordInSync As Boolean, TaskResultModel As TaskResultModel) As Task(Of ServerReplyContext)

        ' Update the Local Database
        Dim Reply As ServerReplyContext = Await UpdateTaskResultListToSyncAsync(RecordInSync, New List(Of TaskResultModel) From {TaskResultModel})

        ' Return the reply object
        Return Reply

    End Function

    ''' <summary>
    ''' Upserts every model in one transaction. RecordInSync True writes ModifiedDateTime as NULL
    ''' and LastSyncDateTime as now, marking the row as matching the server; False writes
    ''' ModifiedDateTime as now and keeps the model's own LastSyncDateTime, marking a pending local
    ''' change. The first failure returns before the commit.
    ''' </summary>
    Public Async Function UpdateTaskResultListToSyncAsync(RecordInSync As Boolean, TaskResultModels As List(Of TaskResultModel)) As Task(Of ServerReplyContext)

        ' Local Reply Object
        Dim Reply As New ServerReplyContext

        ' Get the table name.
        Dim TableName As String = "tblTaskResult"
        If UseMasterDatabase = True Then TableName &= "Master"

        ' Save the model.
        Using Connection As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so locks
            ' are taken on first read or write rather than at once.
            Using Transaction As SqliteTransaction = Connection.Connection.BeginTransaction(True)

                ' Define a check SQL command.
                Dim SqlCheckCommand As New SqliteCommand(
                    "Select [TaskResult] from " & TableName & " where TaskResult = @TaskResult" _
                    , Connection.Connection _
                    , Transaction
                )
                ' The check, update and insert commands are built once and reused for every model,
                ' with only their parameters replaced per iteration.
                SqlCheckCommand.CommandType = CommandType.Text

                ' Define an update SQL command.
                Dim SqlUpdateCommand As New SqliteCommand(
                    "Update " & TableName & " Set " &
                        "[TaskResult] = @TaskResult," &
                        "[TaskResultDsc] = @TaskResultDsc," &
                        "[TaskResultFullDsc] = @TaskResultFullDsc," &
                        "[MarkAsDelivered] = @MarkAsDelivered," &
                        "[PayTeacher] = @PayTeacher," &
                        "[ChargeCustomer] = @ChargeCustomer," &
                        "[MakeupRequired] = @MakeupRequired," &
                        "[ColourHex] = @ColourHex," &
                        "[AvailableOnline] = @AvailableOnline," &
                        "[RegisterKey] = @RegisterKey," &
                        "[Archive] = @Archive," &
                        "[ModifiedDateTime] = @ModifiedDateTime, " &
                        "[LastSyncDateTime] = @LastSyncDateTime " &
                        "Where  [TaskResult]= @TaskResult" _
                    , Connection.Connection _
                    , Transaction
                )
                SqlUpdateCommand.CommandType = CommandType.Text

                ' Define an Insert SQL command.
                Dim SqlInsertCommand As New SqliteCommand(
                    "Insert into " & TableName & "(" &
                        "[TaskResult]," &
                        "[TaskResultDsc]," &
                        "[TaskResultFullDsc]," &
                        "[MarkAsDelivered]," &
                        "[PayTeacher]," &
                        "[ChargeCustomer]," &
                        "[MakeupRequired]," &
                        "[ColourHex]," &
                        "[AvailableOnline]," &
                        "[RegisterKey]," &
                        "[Archive]," &
                        "[ModifiedDateTime]," &
                        "[LastSyncDateTime]," &
                        "[RecordDeleted]" &
                    ") values (" &
                        "@TaskResult," &
                        "@TaskResultDsc," &
                        "@TaskResultFullDsc," &
                        "@MarkAsDelivered," &
                        "@PayTeacher," &
                        "@ChargeCustomer," &
                        "@MakeupRequired," &
                        "@ColourHex," &
                        "@AvailableOnline," &
                        "@RegisterKey," &
                        "@Archive," &
                        "@ModifiedDateTime," &
                        "@LastSyncDateTime," &
                        "0" &
                    ")" _
                    , Connection.Connection _
                    , Transaction
                )
                ' RecordDeleted is written as the literal 0, so a newly inserted row is visible to
                ' the lookups straight away.
                SqlInsertCommand.CommandType = CommandType.Text

                ' Loop through each record and update it.
                Try
                    ' An empty list runs no statements and still reaches the commit, returning the
                    ' default reply.
                    For Each TaskResultModel As TaskResultModel In TaskResultModels

                        ' Check if the record exists.
                        Dim RecordExists As Boolean = False
                        ' AddWithValue appends, so without clearing, the second model would add a
                        ' second @TaskResult to the command.
                        SqlCheckCommand.Parameters.Clear()
                        SqlCheckCommand.Parameters.AddWithValue("@TaskResult", TaskResultModel.TaskResult.ToString)
                        Try
                            ' Any returned row marks the record as existing; the key is compared
                            ' as GUID text, matching how it is stored.
                            Using DataReader As SqliteDataReader = Await SqlCheckCommand.ExecuteReaderAsync
                                Do While DataReader.Read
                                    RecordExists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCheckCommand)
                            Return Reply
                        End Try

                        ' Update the record
                        If RecordExists = True Then
                            ' Cleared for the same reason as the check command, since this command
                            ' is reused for each existing record.
                            SqlUpdateCommand.Parameters.Clear()
                            Try
                                SqlUpdateCommand.Parameters.AddWithValue("@TaskResult", TaskResultModel.TaskResult.ToString)
                                SqlUpdateCommand.Parameters.AddWithValue("@TaskResultDsc", TaskResultModel.TaskResultDsc)
                                SqlUpdateCommand.Parameters.AddWithValue("@TaskResultFullDsc", TaskResultModel.TaskResultFullDsc)
                                SqlUpdateCommand.Parameters.AddWithValue("@MarkAsDelivered", TaskResultModel.MarkAsDelivered)
                                SqlUpdateCommand.Parameters.AddWithValue("@PayTeacher", TaskResultModel.PayTeacher)
                                SqlUpdateCommand.Parameters.AddWithValue("@ChargeCustomer", TaskResultModel.ChargeCustomer)
                                SqlUpdateCommand.Parameters.AddWithValue("@MakeupRequired", TaskResultModel.MakeupRequired)
                                SqlUpdateCommand.Parameters.AddWithValue("@ColourHex", TaskResultModel.ColourHex)
                                SqlUpdateCommand.Parameters.AddWithValue("@AvailableOnline", TaskResultModel.AvailableOnline)
                                ' A Nothing RegisterKey is turned by SetSQLiteNullable into a
                                ' value the column accepts as NULL, matching how ReadLookup reads
                                ' it back.
                                SqlUpdateCommand.Parameters.AddWithValue("@RegisterKey", CoreFunctions.SetSQLiteNullable(TaskResultModel.RegisterKey, "Guid"))
                                SqlUpdateCommand.Parameters.AddWithValue("@Archive", TaskResultModel.Archive)
                                ' Timestamps are local time as fixed-width "yyyy-MM-dd
                                ' HH:mm:ss.fff" text, which sorts as text in time order. A model
                                ' whose LastSyncDateTime was never set formats as "0001-01-01
                                ' 00:00:00.000".
                                If RecordInSync = True Then
                                    SqlUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SqlUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    SqlUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    SqlUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TaskResultModel.LastSyncDateTime))
                                End If
                                ' The update is matched on TaskResult, which is also set to
                                ' itself, so the key never changes.
                                Await SqlUpdateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlUpdateCommand)
                                Return Reply
                            End Try
                        Else

                            ' Insert the record
                            Try
                                ' Insert parameters mirror the update ones, so a new row and an
                                ' updated row get the same stored values for the same model.
                                SqlInsertCommand.Parameters.Clear()
                                SqlInsertCommand.Parameters.AddWithValue("@TaskResult", TaskResultModel.TaskResult.ToString)
                                SqlInsertCommand.Parameters.AddWithValue("@TaskResultDsc", TaskResultModel.TaskResultDsc)
                                SqlInsertCommand.Parameters.AddWithValue("@TaskResultFullDsc", TaskResultModel.TaskResultFullDsc)
                                SqlInsertCommand.Parameters.AddWithValue("@MarkAsDelivered", TaskResultModel.MarkAsDelivered)
                                SqlInsertCommand.Parameters.AddWithValue("@PayTeacher", TaskResultModel.PayTeacher)
                                SqlInsertCommand.Parameters.AddWithValue("@ChargeCustomer", TaskResultModel.ChargeCustomer)
                                SqlInsertCommand.Parameters.AddWithValue("@MakeupRequired", TaskResultModel.MakeupRequired)
                                SqlInsertCommand.Parameters.AddWithValue("@ColourHex", TaskResultModel.ColourHex)
                                SqlInsertCommand.Parameters.AddWithValue("@AvailableOnline", TaskResultModel.AvailableOnline)
                                SqlInsertCommand.Parameters.AddWithValue("@RegisterKey", CoreFunctions.SetSQLiteNullable(TaskResultModel.RegisterKey, "Guid"))
                                SqlInsertCommand.Parameters.AddWithValue("@Archive", TaskResultModel.Archive)
                                ' The same RecordInSync timestamp rule as the update branch, so
                                ' inserted and updated rows are stamped alike.
                                If RecordInSync = True Then
                                    SqlInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SqlInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    SqlInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    SqlInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TaskResultModel.LastSyncDateTime))
                                End If
                                Await SqlInsertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlInsertCommand)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return Reply
                            End Try

                        End If

                    Next
                Catch ex As Exception
                    ' Catches what the inner handlers do not, such as a Nothing model in the list
                    ' failing at the check parameters; the extra information here is the
                    ' connection string rather than the command.
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = "Connection String : " & Connection.Connection.ConnectionString
                    Return Reply
                End Try

                ' Reached only when every model was written, so a batch is stored whole or not at
                ' all.
                Transaction.Commit()
            End Using
        End Using

        ' Return the reply object
        Return Reply

    End Function

#End Region

#Region " Standard Commands - Delete "

    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted to 1, so the row
    ''' stays in the table while every lookup hides it. A missing record affects no rows and still
    ''' returns success.
    ''' </summary>
    Public Async Function DeleteTaskResultToSyncAsync(RecordInSync As Boolean, TaskResult As Guid) As Task(Of ServerReplyContext)

        ' Local reply object.
        Dim Reply As New ServerReplyContext

        ' Get the table name.
        Dim TableName As String = "tblTaskResult"
        If UseMasterDatabase = True Then TableName &= "Master"

        ' Save the model.
        Using Connection As New DatabaseConnection
            ' Deferred transaction, as in the update method.
            Using Transaction As SqliteTransaction = Connection.Connection.BeginTransaction(True)

                ' Check if the record exists locally.
                If RecordInSync = True Then

                    ' Define the SQL command.
                    Using SqlCommand As New SqliteCommand(
                        "Delete from " & TableName & " where [TaskResult] = @TaskResult" _
                        , Connection.Connection _
                        , Transaction
                    )

                        ' Define delete command
                        SqlCommand.CommandType = CommandType.Text
                        Try
                            ' The key is bound as GUID text, matching the stored format.
                            SqlCommand.Parameters.AddWithValue("@TaskResult", TaskResult.ToString)
                            Await SqlCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCommand)
                        End Try

                    End Using
                Else

                    ' Define the SQL command.
                    Using SqlCommand As New SqliteCommand(
                        "Update " & TableName & " Set RecordDeleted = 1 where [TaskResult] = @TaskResult" _
                        , Connection.Connection _
                        , Transaction
                    )

                        ' Define update command
                        SqlCommand.CommandType = CommandType.Text
                        ' On error the reply carries it, and the commit below still runs after the
                        ' caught exception.
                        Try
                            SqlCommand.Parameters.AddWithValue("@TaskResult", TaskResult.ToString)
                            Await SqlCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCommand)
                        End Try

                    End Using
                End If

                ' Commit the transaction.
                Transaction.Commit()

            End Using
        End Using

        ' Return the reply object
        Return Reply

    End Function

    ''' <summary>
    ''' The same hard-delete or soft-delete choice as the single-record method, applied to all keys
    ''' in one statement. An empty list gives "In ()", which SQLite accepts and which matches no
    ''' rows.
    ''' </summary>
    Public Async Function DeleteTaskResultListToSyncAsync(RecordInSync As Boolean, syncTaskResultGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        ' Set reply object.
        Dim Reply As New ServerReplyContext

        ' Get the table name.
        Dim TableName As String = "tblTaskResult"
        If UseMasterDatabase = True Then TableName &= "Master"

        ' Get the list.
        Dim TaskResultGuidList As String = ""
        ' The keys are joined into SQL text rather than bound as parameters; two keys a and b give
        ' "'a','b'".
        For Each TaskResultGuid As Guid In syncTaskResultGuids
            ' A comma goes before every key except the first.
            If TaskResultGuidList <> "" Then TaskResultGuidList &= ","
            ' Each key is quoted because the column holds GUID text from ToString.
            TaskResultGuidList &= "'" & TaskResultGuid.ToString & "'"
        Next

        ' Save the model.
        Using Connection As New DatabaseConnection
            Using Transaction As SqliteTransaction = Connection.Connection.BeginTransaction(True)

                ' Check if the record exists locally.
                If RecordInSync = True Then

                    ' Define the SQL command.
                    Using SqlCommand As New SqliteCommand(
                        "Delete from " & TableName & " where [TaskResult] In (" & TaskResultGuidList & ")" _
                        , Connection.Connection _
                        , Transaction
                    )

                        ' Define delete command
                        SqlCommand.CommandType = CommandType.Text
                        ' Any failure is recorded in the reply, and the transaction is still
                        ' committed afterwards.
                        Try
                            Await SqlCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCommand)
                        End Try

                    End Using
                Else

                    ' Define the SQL command.
                    Using SqlCommand As New SqliteCommand(
                        "Update " & TableName & " Set RecordDeleted = 1 where [TaskResult] In (" & TaskResultGuidList & ")" _
                        , Connection.Connection _
                        , Transaction
                    )

                        ' Define update command
                        SqlCommand.CommandType = CommandType.Text
                        Try
                            Await SqlCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCommand)
                        End Try

                    End Using
                End If

                ' Commit the transaction.
                Transaction.Commit()

            End Using
        End Using

        ' Return the reply object
        Return Reply

    End Function

#End Region

#Region " Model-level Handling "

    ''' <summary>
    ''' Sends the arguments as a query string to the TaskResult/GetTaskResultModelList route. With
    ''' the defaults the predicate is "IncludeArchive=False&amp;Offset=0&amp;Take=10000", since a
    ''' Boolean interpolates as "False" or "True".
    ''' </summary>
    Public Async Function GetTaskResultModelListAsync(
        Optional IncludeArchive As Boolean = False,
        Optional Offset As Integer = 0,
        Optional Take As Integer = 10000
    ) As Task(Of ServerModelListReplyContext(Of TaskResultModel))

        Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' captured context.
        Return Await GetModelListAsync(Of TaskResultModel)("TaskResult/GetTaskResultModelList", Predicate).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The GUID is interpolated in its default hyphenated form, for example "TaskResult=" followed
    ''' by the 36-character key.
    ''' </summary>
    Public Async Function GetTaskResultModelAsync(TaskResult As Guid) As Task(Of ServerModelReplyContext(Of TaskResultModel))

        Dim Predicate As String = $"TaskResult={TaskResult}"
        Return Await GetModelAsync(Of TaskResultModel)("TaskResult", Predicate).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Same query-string pattern as the other remote reads, keyed by register key on its own route.
    ''' </summary>
    Public Async Function GetTaskResultModelListByRegisterKeyAsync(RegisterKey As Guid) As Task(Of ServerModelListReplyContext(Of TaskResultModel))

        Dim Predicate As String = $"RegisterKey={RegisterKey}"
        Return Await GetModelListAsync(Of TaskResultModel)("TaskResult/GetTaskResultModelListByRegisterKey", Predicate).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Change tracking is cleared only after a successful call, so a failed send leaves the model
    ''' marked for a retry.
    ''' </summary>
    Public Async Function UpdateTaskResultModelAsync(TaskResultModel As TaskResultModel) As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext = Await UpdateModelAsync(Of TaskResultModel)("TaskResult", TaskResultModel).ConfigureAwait(False)
        If Reply.Success Then TaskResultModel.AcceptAllChanges()
        Return Reply

    End Function

    ''' <summary>
    ''' An empty input list returns a fresh reply without any remote call. A non-empty list whose
    ''' items have no changes is still sent, as an empty filtered list.
    ''' </summary>
    Public Async Function UpdateTaskResultModelListAsync(TaskResultModels As List(Of TaskResultModel)) As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext
        Dim Models As List(Of TaskResultModel)

        If TaskResultModels.Count > 0 Then

            ' Only Sync Items that have been addded, removed, or modified.
            Models = TaskResultModels.Where(Function(m As TaskResultModel) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList

            ' Update the List.
            Reply = Await UpdateModelListAsync(Of TaskResultModel)("TaskResult", Models).ConfigureAwait(False)
            ' Only the models that were sent have their changes accepted; unchanged models are
            ' left as they are.
            If Reply.Success Then
                ' Runs only on success, so after a failure every sent model keeps its added,
                ' modified or deleted state.
                For Each Model As TaskResultModel In Models
                    Model.AcceptAllChanges()
                Next
            End If
            Return Reply

        Else

            ' Nothing to update.
            Return New ServerReplyContext()

        End If

    End Function

    ''' <summary>
    ''' Passes the sync time, paging, customer, owner and split mode straight to the inherited
    ''' GetToSyncAsync under the TaskResult route. The returned TaskResultModel list is the type
    ''' UpdateTaskResultListToSyncAsync accepts.
    ''' </summary>
    Public Async Function GetTaskResultToSyncAsync(
        LastSyncDateTime As DateTime,
        Offset As Integer,
        Take As Integer,
        CustomerID As Guid,
        Owner As Guid,
        SyncSplitMode As Core.DataEnums.SyncSplitModeEnum
   ) As Task(Of ServerLKModelListReplyContext(Of TaskResultModel))

        Return Await GetToSyncAsync(Of TaskResultModel)("TaskResult", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

#End Region

End Class
