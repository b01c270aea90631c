Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core

Partial Public Class PaymentScheduleLineProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' This overload turns UseUnauthorisedAPIService on by default. The overload that takes only a
    ''' Boolean turns it off by default.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' Initializes the proxy with specific settings. It sets UseMasterDatabase based on the UseMaster flag and the APIKey.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No APIKey is set here, and UseUnauthorisedAPIService defaults to False, unlike the overload
    ''' that takes a key.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        ' Constructor with a boolean flag to use the master database.
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Local Database"
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        'Set the Table Name based on whether we are using the Master Database or not
        Dim TableName As String = "tblPaymentScheduleLine"
        ' The master database keeps its own cache table with the suffix "Master". Every method
        ' here builds the name the same way, so they all read the same table.
        If (Me.UseMasterDatabase) Then
            TableName &= "Master"
        End If

        'Establish a connection to the local database
        Using dbc As New DatabaseConnection()
            'Hard Code The Version Number 
            Dim Version As Integer = 1
            ' The version is read before the table check because a version mismatch alone forces a
            ' rebuild.
            Dim VersionRC As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbc.Connection)
            If Not VersionRC.Success Then
                rc = VersionRC.AsServerObjectReplyContext(Of Boolean)(False)
                Return rc
            End If

            'Check if the table exists in the local database
            Dim TableExistsRC As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbc.Connection)
            If Not TableExistsRC.Success Then
                Return TableExistsRC
            End If

            ' If the Table Version of the Model is newer than the Version in the Database OR the table does not exist 
            If VersionRC.ReplyObject <> Version OrElse Not TableExistsRC.ReplyObject Then
                ' A table that exists but has the wrong version is dropped before the create
                ' statements run, so it is never created over a live table.
                If TableExistsRC.ReplyObject Then
                    ' Drop the Table if it exists 
                    Dim LocalDatabaseRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbc.Connection)
                    If Not LocalDatabaseRC.Success Then
                        rc.Success = False
                        rc.ErrorContext = LocalDatabaseRC.ErrorContext
                        Return rc
                    End If
                End If
                'Get SQL Create Statements for the table by getting the SQL Server Model 
                Dim SQLStatements As List(Of String) = Models.PaymentScheduleLineModel.GetCreateSQLite(Me.UseMasterDatabase)

                'Execute the SQL statements to create the table
                For Each SQLString As String In SQLStatements
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQLString, dbc.Connection)
                    If Not CreateReply.Success Then
                        rc.Success = False
                        rc.ErrorContext = CreateReply.ErrorContext
                        Return rc
                    End If
                Next

                'Set the ReplyObject to indicate an error or a change that requires a refresh
                rc.ReplyObject = False
            End If
        End Using
        ' Return the result of the operation, either success or failure
        Return rc
    End Function

    ' Shared or static method to read a lookup model from a SQLite data reader
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As Models.LKPaymentScheduleLineModel
        ' Only ProcessDate and NotificationEmailSent may be NULL. The other columns are converted
        ' directly, and Guid.Parse throws if the stored key text is not a Guid.
        Return New Models.LKPaymentScheduleLineModel With {.PaymentScheduleLine = Guid.Parse(sdr("PaymentScheduleLine")),
                                    .PaymentSchedule = Guid.Parse(sdr("PaymentSchedule")),
                                    .DueDate = sdr("DueDate"),
                                    .ScheduleDate = sdr("ScheduleDate"),
                                    .ProcessDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ProcessDate"), "DateTime"),
                                    .Amount = sdr("Amount"),
                                    .Status = sdr("Status"),
                                    .Notes = sdr("Notes"),
                                    .Attempts = sdr("Attempts"),
                                    .NotificationEmailSent = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("NotificationEmailSent"), "DateTime")
               }
    End Function

    ' Method to generate the SQL query used for looking up data, customized by whether it uses a master database
    Public Function LookupSQL() As String
        'Set the Table Name based on whether we are using the Master Database or not
        Dim TableName As String = "tblPaymentScheduleLine"
        If (Me.UseMasterDatabase) Then
            TableName &= "Master"
        End If
        'Build the complete SQL query with the selected select fields
        Return "Select * from " & TableName & ""
    End Function

#End Region

#Region "Sync From API Service - This is the call that receives the record from the API Service"
    Public Async Function UpdatePaymentScheduleLineToSyncAsync(RecordInSync As Boolean, PaymentScheduleLineModel As Models.PaymentScheduleLineModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        ' This call modifies the input collection by setting the LocalDBID to that in the local database
        rc = Await UpdatePaymentScheduleLineListToSyncAsync(RecordInSync, New List(Of Models.PaymentScheduleLineModel) From {PaymentScheduleLineModel})
        Return rc
    End Function

    Public Async Function UpdatePaymentScheduleLineListToSyncAsync(RecordInSync As Boolean, PaymentScheduleLineModels As List(Of Models.PaymentScheduleLineModel)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext

        Dim table As String = "tblPaymentScheduleLine"
        If (Me.UseMasterDatabase = True) Then
            table = table & "Master"
        End If

        Using dbc As New DatabaseConnection()
            'Use the same transaction for all updates
            Using trans As SqliteTransaction = dbc.Connection.BeginTransaction(True)
                'Command to check if record exists
                Dim checkCommand As New SqliteCommand("Select [PaymentScheduleLine] from " & table & " where PaymentScheduleLine = @PaymentScheduleLine", dbc.Connection, trans)
                checkCommand.CommandType = CommandType.Text

                'Update Command
                Dim updateCommand As New SqliteCommand("Update " & table & " Set [PaymentScheduleLine] = @PaymentScheduleLine,[PaymentSchedule] = @PaymentSchedule,[DueDate] = @DueDate,[ScheduleDate] = @ScheduleDate,[ProcessDate] = @ProcessDate,[Amount] = @Amount,[Status] = @Status,[Notes] = @Notes,[Attempts] = @Attempts,[NotificationEmailSent] = @NotificationEmailSent,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PaymentScheduleLine]= @PaymentScheduleLine", dbc.Connection, trans)
                updateCommand.CommandType = CommandType.Text

                'Insert Command
                Dim insertCommand As New SqliteCommand("Insert into " & table & "([PaymentScheduleLine],[PaymentSchedule],[DueDate],[ScheduleDate],[ProcessDate],[Amount],[Status],[Notes],[Attempts],[NotificationEmailSent],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PaymentScheduleLine,@PaymentSchedule,@DueDate,@ScheduleDate,@ProcessDate,@Amount,@Status,@Notes,@Attempts,@NotificationEmailSent,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, trans)
                insertCommand.CommandType = CommandType.Text

                Try
                    ' Records are handled one at a time inside one transaction. For each one, the
                    ' code checks whether the key already exists and then runs an update or an
                    ' insert, so the method acts as an upsert.
                    For Each Record As Models.PaymentScheduleLineModel In PaymentScheduleLineModels
                        'Determine if record exists
                        Dim RecordExists As Boolean = False
                        ' The three commands are reused for every record, so their parameters must
                        ' be cleared before they are added again.
                        checkCommand.Parameters.Clear()
                        checkCommand.Parameters.AddWithValue("@PaymentScheduleLine", Record.PaymentScheduleLine.ToString)
                        ' Only the presence of a row matters here. The loop just records whether
                        ' any row came back.
                        Using sdr As SqliteDataReader = Await checkCommand.ExecuteReaderAsync()
                            While sdr.Read
                                RecordExists = True
                            End While
                        End Using

                        If RecordExists Then
                            'Record Exists - Update
                            updateCommand.Parameters.Clear()
                            updateCommand.Parameters.AddWithValue("@PaymentScheduleLine", Record.PaymentScheduleLine.ToString)
                            updateCommand.Parameters.AddWithValue("@PaymentSchedule", Record.PaymentSchedule.ToString)
                            ' Dates are stored as local-time text in the form yyyy-MM-dd
                            ' HH:mm:ss.fff, for example 2024-03-05 14:07:09.120. The lookups
                            ' compare against this exact form, so the layout must not change.
                            updateCommand.Parameters.AddWithValue("@DueDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Record.DueDate.ToLocalTime()))
                            updateCommand.Parameters.AddWithValue("@ScheduleDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Record.ScheduleDate.ToLocalTime()))
                            updateCommand.Parameters.AddWithValue("@ProcessDate", CoreFunctions.SetSQLiteNullable(Record.ProcessDate, "DateTime"))
                            updateCommand.Parameters.AddWithValue("@Amount", Record.Amount)
                            updateCommand.Parameters.AddWithValue("@Status", Record.Status)
                            updateCommand.Parameters.AddWithValue("@Notes", Record.Notes)
                            updateCommand.Parameters.AddWithValue("@Attempts", Record.Attempts)
                            updateCommand.Parameters.AddWithValue("@NotificationEmailSent", CoreFunctions.SetSQLiteNullable(Record.NotificationEmailSent, "DateTime"))
                            ' When the record came from the server, ModifiedDateTime is cleared
                            ' and LastSyncDateTime is set to now, so the row counts as matching
                            ' the server. Otherwise ModifiedDateTime is set to now, which marks
                            ' the row as a local change still to be sent, and the record's own
                            ' LastSyncDateTime is kept.
                            If (RecordInSync) Then
                                updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                            Else
                                updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Record.LastSyncDateTime))
                            End If
                            Await updateCommand.ExecuteNonQueryAsync()
                        Else
                            'Record Doesn't Exist - Insert
                            insertCommand.Parameters.Clear()
                            ' A new row always starts with RecordDeleted = 0; the insert statement
                            ' sets this value directly.
                            insertCommand.Parameters.AddWithValue("@PaymentScheduleLine", Record.PaymentScheduleLine.ToString)
                            insertCommand.Parameters.AddWithValue("@PaymentSchedule", Record.PaymentSchedule.ToString)
                            insertCommand.Parameters.AddWithValue("@DueDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Record.DueDate.ToLocalTime()))
                            insertCommand.Parameters.AddWithValue("@ScheduleDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Record.ScheduleDate.ToLocalTime()))
                            insertCommand.Parameters.AddWithValue("@ProcessDate", CoreFunctions.SetSQLiteNullable(Record.ProcessDate, "DateTime"))
                            insertCommand.Parameters.AddWithValue("@Amount", Record.Amount)
                            insertCommand.Parameters.AddWithValue("@Status", Record.Status)
                            insertCommand.Parameters.AddWithValue("@Notes", Record.Notes)
                            insertCommand.Parameters.AddWithValue("@Attempts", Record.Attempts)
                            insertCommand.Parameters.AddWithValue("@NotificationEmailSent", CoreFunctions.SetSQLiteNullable(Record.NotificationEmailSent, "DateTime"))
                            ' This follows the same rule as the update branch: a record from the
                            ' server gets a null ModifiedDateTime and a fresh LastSyncDateTime,
                            ' while a local change gets ModifiedDateTime set to now.
                            If (RecordInSync) Then
                                insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                            Else
                                insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Record.LastSyncDateTime))
                            End If
                            Await insertCommand.ExecuteNonQueryAsync()
                        End If
                    Next
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ' The connection string is added to the error details so it shows which local
                    ' database file was being used.
                    rc.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                    Return rc
                Finally
                    checkCommand.Dispose()
                    updateCommand.Dispose()
                    insertCommand.Dispose()
                End Try
                'Commit the transaction
                trans.Commit()
            End Using
        End Using
        Return rc
    End Function

    Public Async Function DeletePaymentScheduleLineToSyncAsync(RecordInSync As Boolean, PaymentScheduleLine As Guid) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext

        Dim table As String = "tblPaymentScheduleLine"
        If (Me.UseMasterDatabase = True) Then
            table = table & "Master"
        End If

        Using dbc As New DatabaseConnection()
            'Use the same transaction for all updates
            Using trans As SqliteTransaction = dbc.Connection.BeginTransaction(True)

                ' A deletion already known to the server removes the row outright. A local
                ' deletion only sets RecordDeleted = 1, so the row stays in the table for a later
                ' sync, and the lookups hide it because they filter on RecordDeleted = 0.
                If RecordInSync = True Then
                    Dim DeleteLocalCommand As New SqliteCommand("Delete from " & table & " where [PaymentScheduleLine] = @PaymentScheduleLine", dbc.Connection, trans)
                    Try
                        DeleteLocalCommand.CommandType = CommandType.Text
                        DeleteLocalCommand.Parameters.AddWithValue("@PaymentScheduleLine", PaymentScheduleLine.ToString)
                        Await DeleteLocalCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteLocalCommand)
                    Finally
                        If DeleteLocalCommand IsNot Nothing Then DeleteLocalCommand.Dispose()
                    End Try
                Else
                    Dim UpdateDeletedCommand As New SqliteCommand("Update " & table & " Set RecordDeleted = 1 where [PaymentScheduleLine] = @PaymentScheduleLine", dbc.Connection, trans)
                    Try
                        UpdateDeletedCommand.CommandType = CommandType.Text
                        UpdateDeletedCommand.Parameters.AddWithValue("@PaymentScheduleLine", PaymentScheduleLine.ToString)
                        Await UpdateDeletedCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateDeletedCommand)
                    Finally
                        If UpdateDeletedCommand IsNot Nothing Then UpdateDeletedCommand.Dispose()
                    End Try
                End If
                'Commit the transaction
                trans.Commit()
            End Using
        End Using

        Return rc
    End Function

    Public Async Function DeletePaymentScheduleLineListToSyncAsync(RecordInSync As Boolean, syncPaymentScheduleLineGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext

        Dim table As String = "tblPaymentScheduleLine"
        If (Me.UseMasterDatabase = True) Then
            table = table & "Master"
        End If

        'Create the List String
        Dim GuidList As String = ""
        For Each syncPaymentScheduleLine As Guid In syncPaymentScheduleLineGuids
            ' An empty input list gives "In ()", which SQLite accepts, so no row matches.
            If GuidList <> "" Then GuidList &= ","
            GuidList &= "'" & syncPaymentScheduleLine.ToString & "'"
        Next

        Using dbc As New DatabaseConnection()
            'Use the same transaction for all updates
            Using trans As SqliteTransaction = dbc.Connection.BeginTransaction(True)
                ' The whole list is changed in one statement, using the same hard-delete or
                ' soft-delete rule as the single-record version.
                If RecordInSync = True Then
                    Dim DeleteLocalCommand As New SqliteCommand("Delete from " & table & " where [PaymentScheduleLine] In (" & GuidList & ")", dbc.Connection, trans)
                    Try
                        DeleteLocalCommand.CommandType = CommandType.Text
                        Await DeleteLocalCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteLocalCommand)
                    Finally
                        If DeleteLocalCommand IsNot Nothing Then DeleteLocalCommand.Dispose()
                    End Try
                Else
                    Dim UpdateDeletedCommand As New SqliteCommand("Update " & table & " Set RecordDeleted = 1 where [PaymentScheduleLine] In (" & GuidList & ")", dbc.Connection, trans)
                    Try
                        UpdateDeletedCommand.CommandType = CommandType.Text
                        Await UpdateDeletedCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateDeletedCommand)
                    Finally
                        If UpdateDeletedCommand IsNot Nothing Then UpdateDeletedCommand.Dispose()
                    End Try
                End If
                'Commit the transaction
                trans.Commit()
            End Using
        End Using

        Return rc
    End Function
#End Region

#Region "Lookup"
    ' This asynchronous function fetches a list of PaymentScheduleLine models based on a given SQL query.
    Public Async Function PaymentScheduleLineLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of Models.LKPaymentScheduleLineModel))
        ' Initialize the reply context to hold the response data.
        Dim rc As New ServerLKModelListReplyContext(Of Models.LKPaymentScheduleLineModel)
        ' Initialize an empty list to hold the results.
        Dim Models As New List(Of Models.LKPaymentScheduleLineModel)
        'Declare the TABLE Variable
        Dim TableName As String = "tblPaymentScheduleLine"
        If (Me.UseMasterDatabase = True) Then
            TableName = TableName & "Master"
        End If

        'Set the sort order, defaulting to PaymentSchedule
        Dim Orderby As String = ""
        Dim strSQL As String = ""
        Orderby = Me.GetLookupListSortOrder
        ' GetLookupListSortOrder must return a full clause that starts with "order by", because it
        ' is appended as it is. An empty result falls back to ordering by PaymentSchedule.
        If (Orderby = "") Then
            Orderby = "order by " & TableName & ".PaymentSchedule"
        End If
        'Build the complete SQL query with the selected fields as well as the where clause, group by and order by statements passed in
        strSQL = LookupSQL()

        If Predicate = "" Then
            ' Soft-deleted rows are always excluded, whether or not a predicate is given.
            strSQL = strSQL & " where " & TableName & ".RecordDeleted = 0 " & Orderby
        Else
            ' The caller's predicate is raw SQL and is wrapped in brackets, so an "or" inside it
            ' cannot get past the RecordDeleted filter. Any literal text in it must already be
            ' quoted and escaped by the caller.
            strSQL = strSQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & Orderby
        End If
        ' Establish a connection to the local database
        Using dbc As New DatabaseConnection
            'Create the SQLiteCommand Object
            Using cmd As New SqliteCommand(strSQL, dbc.Connection)
                Try
                    ' Set the command type.
                    cmd.CommandType = CommandType.Text
                    ' Execute the command and asynchronously read the data.
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        ' Read each record and add it to the list of models.
                        While sdr.Read
                            Models.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' Assign the populated list of models to the reply context.
                    rc.ModelList = Models
                    Return rc
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rc
                End Try
            End Using
        End Using
    End Function

    ' Asynchronously fetches a single PaymentScheduleLine model based on its unique identifier.
    Public Async Function PaymentScheduleLineLookupItemAsync(PaymentScheduleLine As Guid) As Task(Of ServerLKModelReplyContext(Of Models.LKPaymentScheduleLineModel))
        ' Initialize the reply context.
        Dim rc As New ServerLKModelReplyContext(Of Models.LKPaymentScheduleLineModel)

        ' Set the Table Name based on whether we are using the Master Database or not
        Dim TableName As String = "tblPaymentScheduleLine"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Use the list fetching method to retrieve the model that matches the given unique identifier.
        Dim rcList As ServerLKModelListReplyContext(Of Models.LKPaymentScheduleLineModel) = Await PaymentScheduleLineLookupAsync($"{TableName}.PaymentScheduleLine = '{PaymentScheduleLine}'")

        ' Check if the list retrieval was successful.
        If rcList.Success Then
            ' Assign the first item in the list to the model property of the reply context.
            rc.Model = rcList.ModelList.FirstOrDefault
        Else
            ' If unsuccessful, set the error context and indicate failure in the reply context.
            rc.SetError(rcList.ErrorContext, "")
        End If
        ' Return the reply context.
        Return rc
    End Function

    ' Asynchronously fetches a list of PaymentScheduleLine models filtered by a specific PaymentSchedule identifier.
    Public Async Function PaymentScheduleLineLookupByPaymentScheduleAsync(PaymentSchedule As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKPaymentScheduleLineModel))
        ' Set the Table Name based on whether we are using the Master Database or not
        Dim TableName As String = "tblPaymentScheduleLine"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' Use the list fetching method with a filter by PaymentSchedule.
        Return Await PaymentScheduleLineLookupAsync($"{TableName}.PaymentSchedule = '{PaymentSchedule}'")
    End Function

    Public Async Function PaymentScheduleLineLookupByPaymentScheduleScheduleDateStatusNotificationEmailSentDueDateAmountAttemptsAsync(PaymentSchedule As Guid, ScheduleDate As DateTime, Status As String, NotificationEmailSent As DateTime, DueDate As DateTime, Amount As Decimal, Attempts As Byte) As Task(Of ServerLKModelListReplyContext(Of Models.LKPaymentScheduleLineModel))
        ' Set the Table Name based on whether we are using the Master Database or not
        Dim TableName As String = "tblPaymentScheduleLine"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' Use the list fetching method with a filter by PaymentSchedule.
        Return Await PaymentScheduleLineLookupAsync($"{TableName}.PaymentSchedule = '{PaymentSchedule}' And {TableName}.ScheduleDate = '{ScheduleDate:yyyy-MM-dd HH:mm:ss.fff}' And {TableName}.Status = '{Replace(Status, "'", "''")}' And {TableName}.NotificationEmailSent = '{NotificationEmailSent:yyyy-MM-dd HH:mm:ss.fff}' And {TableName}.DueDate = '{DueDate:yyyy-MM-dd HH:mm:ss.fff}' And {TableName}.Amount = '{Amount}' And {TableName}.Attempts = '{Attempts}'")
    End Function

#End Region

#Region "Model Functions - This call connects the customer to the server and retrieves the models from the API Service"
    ''' <summary>
    ''' The results are paged by Offset and Take, and Take defaults to 10000 rows per call.
    ''' IncludeArchive is passed to the server as it is.
    ''' </summary>
    Public Async Function GetPaymentScheduleLineModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Models.PaymentScheduleLineModel))
        Dim Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
            Return Await GetModelListAsync(Of Models.PaymentScheduleLineModel)("PaymentScheduleLine/GetPaymentScheduleLineModelList", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetPaymentScheduleLineModelAsync(PaymentScheduleLine As Guid) As Task(Of ServerModelReplyContext(Of Models.PaymentScheduleLineModel))
        Dim Params As String = $"PaymentScheduleLine={PaymentScheduleLine}"
            Return Await GetModelAsync(Of Models.PaymentScheduleLineModel)("PaymentScheduleLine", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetPaymentScheduleLineModelListByPaymentScheduleAsync(PaymentSchedule As Guid) As Task(Of ServerModelListReplyContext(Of Models.PaymentScheduleLineModel))
        'Create a Parameter string to pass in 
        Dim Params As String = $"PaymentSchedule={PaymentSchedule}"
            Return Await GetModelListAsync(Of Models.PaymentScheduleLineModel)("PaymentScheduleLine/GetPaymentScheduleLineModelListByPaymentSchedule", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetPaymentScheduleLineModelListByPaymentScheduleScheduleDateStatusNotificationEmailSentDueDateAmountAttemptsAsync(PaymentSchedule As Guid, ScheduleDate As DateTime, Status As String, NotificationEmailSent As Date?, DueDate As DateTime, Amount As Decimal, Attempts As Byte) As Task(Of ServerModelListReplyContext(Of Models.PaymentScheduleLineModel))
        'Create a Parameter string to pass in 
        Dim Params As String = $"PaymentSchedule={PaymentSchedule}&ScheduleDate={ScheduleDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&Status={Uri.EscapeDataString(If(Status, ""))}&NotificationEmailSent={If(Not NotificationEmailSent.HasValue, "", NotificationEmailSent.Value.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))}&DueDate={DueDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&Amount={Amount}&Attempts={Attempts}"
            Return Await GetModelListAsync(Of Models.PaymentScheduleLineModel)("PaymentScheduleLine/GetPaymentScheduleLineModelListByPaymentScheduleScheduleDateStatusNotificationEmailSentDueDateAmountAttempts", Params).ConfigureAwait(False)
    End Function


    Public Async Function UpdatePaymentScheduleLineModelAsync(PaymentScheduleLineModel As Models.PaymentScheduleLineModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
            rc = Await UpdateModelAsync(Of Models.PaymentScheduleLineModel)("PaymentScheduleLine", PaymentScheduleLineModel).ConfigureAwait(False)
        ' When successful update the model/list to indicate that is is now unchanged.
        If rc.Success Then PaymentScheduleLineModel.AcceptAllChanges()
        Return rc
    End Function

    Public Async Function UpdatePaymentScheduleLineModelListAsync(PaymentScheduleLineModels As List(Of Models.PaymentScheduleLineModel)) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        ' An empty list returns a new reply without calling the server.
        If (PaymentScheduleLineModels.Count > 0) Then
            ' Only lines that were added, modified or deleted are sent. Unchanged lines are
            ' skipped, but they still take part in the empty-list check above.
            Dim UpdateModels As List(Of Models.PaymentScheduleLineModel) = PaymentScheduleLineModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            rc = Await UpdateModelListAsync(Of Models.PaymentScheduleLineModel)("PaymentScheduleLine", UpdateModels)
            ' When successful update the model/list to indicate that is is now unchanged.
            If rc.Success Then
                ' Only the models that were actually sent are reset. Unchanged ones are already in
                ' the accepted state.
                For Each m In UpdateModels
                    m.AcceptAllChanges()
                Next
            End If
        Else
            rc = New ServerReplyContext
        End If
        Return rc
    End Function
#End Region

#Region "Data Cleanse Calls"

#End Region

#Region "Sync to API Service"
    Public Async Function GetPaymentScheduleLineToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Tortenix.Xperios.Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.PaymentScheduleLineModel))

        ' Sync reads are paged by Offset and Take from LastSyncDateTime, split according to
        ' SyncSplitMode, and scoped to CustomerID and Owner.
        Return Await GetToSyncAsync(Of Models.PaymentScheduleLineModel)("PaymentScheduleLine", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region

End Class
