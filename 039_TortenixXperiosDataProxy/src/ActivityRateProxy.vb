' Keeps a local SQLite table of activity rates in step with a remote service and reads that table
' back for lookups. ValidateLocalTable has to run before the local methods, because it drops and
' rebuilds the table when the stored schema version differs from the one expected here or the
' table is missing. The ToSync methods write rows inside a transaction and set ModifiedDateTime
' and LastSyncDateTime to show whether a row still has local changes; the lookup methods return
' only rows whose RecordDeleted is 0. UseMasterDatabase, set by the constructors, chooses between
' the plain and the Master table in every local statement. The other async methods pass a route
' and a query string to inherited proxy calls.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ActivityRateProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every setting to the base constructor, so UseMasterDatabase and
    ''' UseUnauthorisedAPIService keep whatever values the base class gives them.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Sets UseUnauthorisedAPIService to True when the caller leaves it out. The Boolean-only
    ''' overload below defaults the same flag to False, so which constructor is chosen decides this
    ''' setting.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is set here, so APIKey keeps whatever value the base class gives it.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Reply value True means the existing table matched the expected version and was kept. False
    ''' means the table was just created, or it failed, and Success tells the two apart. For
    ''' example, with a stored version of 2 and an existing table, the method drops the table, runs
    ''' the create commands and returns False with Success unchanged.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim myReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim mySQLQuery As String

        ' Each local method builds the table name the same way, so the Master flag must agree
        ' between the call that creates the table and the calls that use it later.
        mySQLQuery = "tblActivityRate"
        If (UseMasterDatabase) Then
            mySQLQuery = mySQLQuery & "Master"
        End If

        Using myDBConnection As New DatabaseConnection
            ' The schema version this code expects. A stored number that differs, higher or lower,
            ' forces a drop and rebuild and discards every row held locally.
            Dim myVersion As Integer = 3
            Dim myCurrentVersion = LocalDatabase.GetLocalObjectVersionNo(mySQLQuery, myDBConnection.Connection)
            If Not myCurrentVersion.Success Then
                ' A failed version lookup turns into a Boolean reply holding False, so the caller
                ' sees the lookup's error and not a table state.
                Return myCurrentVersion.AsServerObjectReplyContext(False)
            End If

            Dim tableExists = LocalDatabase.TableExists(mySQLQuery, myDBConnection.Connection)
            If Not tableExists.Success Then
                Return tableExists
            End If

            Dim myCommands As List(Of String)

            ' The plain Or evaluates both sides. Any version mismatch, or a missing table, takes
            ' the rebuild path.
            If (Not myCurrentVersion.ReplyObject = myVersion) Or (Not tableExists.ReplyObject) Then
                If tableExists.ReplyObject Then
                    ' The drop runs only when the table exists, because dropping a missing table
                    ' would fail and end the method before the create commands run.
                    Dim myDeleteTableCommandReply = LocalDatabase.ExecuteLocalSQL("Drop table " & mySQLQuery & "", myDBConnection.Connection)
                    If Not myDeleteTableCommandReply.Success Then
                        myReply.Success = False
                        myReply.ErrorContext = myDeleteTableCommandReply.ErrorContext
                        Return myReply
                    End If
                End If

                ' The model supplies the create statements for the table variant chosen by the
                ' Master flag, and they run in order. The first failure stops the loop and returns
                ' that command's error, so the statements after it never run.
                myCommands = ActivityRateModel.GetCreateSQLite(UseMasterDatabase)
                For Each myCommand In myCommands
                    ' Create the table if it does not exists
                    Dim createTableSQLite = LocalDatabase.ExecuteLocalSQL(myCommand, myDBConnection.Connection)
                    If Not createTableSQLite.Success Then
                        myReply.Success = False
                        myReply.ErrorContext = createTableSQLite.ErrorContext
                        Return myReply
                    End If
                Next
                ' Tells the caller that the table holds no rows yet, so it can load all of them
                ' again and not only the changes.
                myReply.ReplyObject = False ' No previous data
            End If

        End Using
        Return myReply
    End Function

    ''' <summary>
    ''' Maps the current reader row onto a lookup model by column name, so the column order of
    ''' Select * does not matter. The key is stored as text and parsed back with Guid.Parse. A NULL
    ''' in any column reaches CType as DBNull and throws, so every mapped column needs a value.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKActivityRateModel
        Return New LKActivityRateModel With
        {
        .ActivityRate = Guid.Parse(CType(sdr.Item("ActivityRate"), String)),
        .ActivityRateDsc = CType(sdr.Item("ActivityRateDsc"), String),
        .ActivityRateType = CType(sdr.Item("ActivityRateType"), String),
        .ActivityRateChargeBasis = CType(sdr.Item("ActivityRateChargeBasis"), String),
        .ActivityPlanType = CType(sdr.Item("ActivityPlanType"), String),
        .Duration = CType(sdr.Item("Duration"), Integer),
        .BandTimeEquivType = CType(sdr.Item("BandTimeEquivType"), Boolean),
        .ContactTimeEquiv = CType(sdr.Item("ContactTimeEquiv"), Single),
        .ContactTimeBand1Pupils = CType(sdr.Item("ContactTimeBand1Pupils"), Integer),
        .ContactTimeBand1Duration = CType(sdr.Item("ContactTimeBand1Duration"), Single),
        .ContactTimeBand2Duration = CType(sdr.Item("ContactTimeBand2Duration"), Single),
        .OfferInstallments = CType(sdr.Item("OfferInstallments"), Boolean),
        .FreePeriods = CType(sdr.Item("FreePeriods"), String),
        .OfferTermBreakStart = CType(sdr.Item("OfferTermBreakStart"), Boolean),
        .OfferDelivery = CType(sdr.Item("OfferDelivery"), Boolean),
        .RequestDeposit = CType(sdr.Item("RequestDeposit"), Boolean),
        .DiscountIfPupilInCentreTuition = CType(sdr.Item("DiscountIfPupilInCentreTuition"), Single),
        .DiscountIfPupilInDirectSchoolTuition = CType(sdr.Item("DiscountIfPupilInDirectSchoolTuition"), Single),
        .DiscountIfPupilInIndirectSchoolTuition = CType(sdr.Item("DiscountIfPupilInIndirectSchoolTuition"), Single),
        .DiscountIfPupilInGroup = CType(sdr.Item("DiscountIfPupilInGroup"), Single),
        .BillingMethod = CType(sdr.Item("BillingMethod"), String),
        .Archive = CType(sdr.Item("Archive"), Boolean)
        }
    End Function

    ''' <summary>
    ''' Returns only the unfiltered select on the chosen table. ActivityRateLookupAsync appends the
    ''' where clause and the sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim querySQL As String

        querySQL = "tblActivityRate"
        If (UseMasterDatabase) Then
            querySQL = querySQL & "Master"
        End If

        Return "Select * from " & querySQL & ""
    End Function

    ''' <summary>
    ''' The Guid is formatted into the query string in its default hyphenated form, and the
    ''' inherited list call sends it to the given route.
    ''' </summary>
    Public Async Function SelectByProspectusItemAsync(ByVal ProspectusItem As Guid) As Task(Of ServerModelListReplyContext(Of ActivityRate_SelectByProspectusItemModel))
        Dim myRemoteServiceEndPoint = $"ProspectusItem={ProspectusItem}"
        Return Await Me.GetModelListAsync(Of ActivityRate_SelectByProspectusItemModel)("ActivityRate/SelectByProspectusItem", myRemoteServiceEndPoint).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so a single row gets the same existence check,
    ''' timestamps and transaction as a batch.
    ''' </summary>
    Public Async Function UpdateActivityRateToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityRateModel As ActivityRateModel) As Task(Of ServerReplyContext)
        Return Await UpdateActivityRateListToSyncAsync(RecordInSync, New List(Of ActivityRateModel) From {ActivityRateModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. For every model a select on
    ''' the key decides between update and insert. Any failure returns before Commit, so disposing
    ''' the transaction discards the rows already written in this batch. An empty list commits an
    ''' empty transaction and returns the reply untouched.
    ''' </summary>
    Public Async Function UpdateActivityRateListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityRateModels As List(Of ActivityRateModel)) As Task(Of ServerReplyContext)
        Dim myReply As New ServerReplyContext
        Dim mySQLQuery As String

        mySQLQuery = "tblActivityRate"
        If (UseMasterDatabase) Then
            mySQLQuery = mySQLQuery & "Master"
        End If

        Using mydb As New DatabaseConnection
            ' The transaction wraps all three commands, so a batch is written completely or not at
            ' all.
            Using myTransaction = mydb.Connection.BeginTransaction(True)

                ' The three commands are built once, outside the loop, and reused for every model.
                ' That is why each pass clears their parameters before adding new ones.
                Using myRecordExistsCommand As New SqliteCommand("Select [ActivityRate] from " & mySQLQuery & " where ActivityRate = @ActivityRate", mydb.Connection, myTransaction)
                    myRecordExistsCommand.CommandType = CommandType.Text

                    ' The update does not set RecordDeleted, so a row marked deleted locally stays
                    ' marked after its values are overwritten.
                    Using myUpdateCommand As New SqliteCommand("Update " & mySQLQuery & " Set [ActivityRate] = @ActivityRate,[ActivityRateDsc] = @ActivityRateDsc,[ActivityRateType] = @ActivityRateType,[ActivityRateChargeBasis] = @ActivityRateChargeBasis,[ActivityPlanType] = @ActivityPlanType,[Duration] = @Duration,[BandTimeEquivType] = @BandTimeEquivType,[ContactTimeEquiv] = @ContactTimeEquiv,[ContactTimeBand1Pupils] = @ContactTimeBand1Pupils,[ContactTimeBand1Duration] = @ContactTimeBand1Duration,[ContactTimeBand2Duration] = @ContactTimeBand2Duration,[OfferInstallments] = @OfferInstallments,[FreePeriods] = @FreePeriods,[OfferTermBreakStart] = @OfferTermBreakStart,[OfferDelivery] = @OfferDelivery,[RequestDeposit] = @RequestDeposit,[DiscountIfPupilInCentreTuition] = @DiscountIfPupilInCentreTuition,[DiscountIfPupilInDirectSchoolTuition] = @DiscountIfPupilInDirectSchoolTuition,[DiscountIfPupilInIndirectSchoolTuition] = @DiscountIfPupilInIndirectSchoolTuition,[DiscountIfPupilInGroup] = @DiscountIfPupilInGroup,[BillingMethod] = @BillingMethod,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityRate]= @ActivityRate", mydb.Connection, myTransaction)
                        myUpdateCommand.CommandType = CommandType.Text

                        ' New rows always start with RecordDeleted 0, so they show up in lookups
                        ' at once.
                        Using myInsertCommand As New SqliteCommand("Insert into " & mySQLQuery & "([ActivityRate],[ActivityRateDsc],[ActivityRateType],[ActivityRateChargeBasis],[ActivityPlanType],[Duration],[BandTimeEquivType],[ContactTimeEquiv],[ContactTimeBand1Pupils],[ContactTimeBand1Duration],[ContactTimeBand2Duration],[OfferInstallments],[FreePeriods],[OfferTermBreakStart],[OfferDelivery],[RequestDeposit],[DiscountIfPupilInCentreTuition],[DiscountIfPupilInDirectSchoolTuition],[DiscountIfPupilInIndirectSchoolTuition],[DiscountIfPupilInGroup],[BillingMethod],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityRate,@ActivityRateDsc,@ActivityRateType,@ActivityRateChargeBasis,@ActivityPlanType,@Duration,@BandTimeEquivType,@ContactTimeEquiv,@ContactTimeBand1Pupils,@ContactTimeBand1Duration,@ContactTimeBand2Duration,@OfferInstallments,@FreePeriods,@OfferTermBreakStart,@OfferDelivery,@RequestDeposit,@DiscountIfPupilInCentreTuition,@DiscountIfPupilInDirectSchoolTuition,@DiscountIfPupilInIndirectSchoolTuition,@DiscountIfPupilInGroup,@BillingMethod,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", mydb.Connection, myTransaction)
                            myInsertCommand.CommandType = CommandType.Text

                            Try
                                For Each ActivityRateModel In ActivityRateModels

                                    'Check if record exists

                                    Dim recordExists As Boolean = False
                                    myRecordExistsCommand.Parameters.Clear()
                                    ' The key is bound as its string form, matching how the insert
                                    ' stores it. Comparison in SQLite is by text, so both sides
                                    ' must use the same Guid format.
                                    myRecordExistsCommand.Parameters.AddWithValue("@ActivityRate", ActivityRateModel.ActivityRate.ToString)

                                    Try
                                        Using mysdr = Await myRecordExistsCommand.ExecuteReaderAsync()
                                            ' Any row returned counts as a match. Reading all the
                                            ' rows also closes the reader before the next command
                                            ' runs on the same connection.
                                            While mysdr.Read()
                                                recordExists = True
                                            End While
                                        End Using

                                    Catch ex As Exception
                                        myReply.Success = False
                                        ' The error reply records the current method and a dump of
                                        ' the failing command with its parameters, so the values
                                        ' in the failing row can be seen.
                                        myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                        myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(myRecordExistsCommand)
                                        Return myReply
                                    End Try

                                    If recordExists Then

                                        ' Update record as record has been changed

                                        myUpdateCommand.Parameters.Clear()

                                        Try
                                            myUpdateCommand.Parameters.AddWithValue("@ActivityRate", ActivityRateModel.ActivityRate.ToString)
                                            myUpdateCommand.Parameters.AddWithValue("@ActivityRateDsc", ActivityRateModel.ActivityRateDsc)
                                            myUpdateCommand.Parameters.AddWithValue("@ActivityRateType", ActivityRateModel.ActivityRateType)
                                            myUpdateCommand.Parameters.AddWithValue("@ActivityRateChargeBasis", ActivityRateModel.ActivityRateChargeBasis)
                                            myUpdateCommand.Parameters.AddWithValue("@ActivityPlanType", ActivityRateModel.ActivityPlanType)
                                            myUpdateCommand.Parameters.AddWithValue("@Duration", ActivityRateModel.Duration)
                                            myUpdateCommand.Parameters.AddWithValue("@BandTimeEquivType", ActivityRateModel.BandTimeEquivType)
                                            myUpdateCommand.Parameters.AddWithValue("@ContactTimeEquiv", ActivityRateModel.ContactTimeEquiv)
                                            myUpdateCommand.Parameters.AddWithValue("@ContactTimeBand1Pupils", ActivityRateModel.ContactTimeBand1Pupils)
                                            myUpdateCommand.Parameters.AddWithValue("@ContactTimeBand1Duration", ActivityRateModel.ContactTimeBand1Duration)
                                            myUpdateCommand.Parameters.AddWithValue("@ContactTimeBand2Duration", ActivityRateModel.ContactTimeBand2Duration)
                                            myUpdateCommand.Parameters.AddWithValue("@OfferInstallments", ActivityRateModel.OfferInstallments)
                                            myUpdateCommand.Parameters.AddWithValue("@FreePeriods", ActivityRateModel.FreePeriods)
                                            myUpdateCommand.Parameters.AddWithValue("@OfferTermBreakStart", ActivityRateModel.OfferTermBreakStart)
                                            myUpdateCommand.Parameters.AddWithValue("@OfferDelivery", ActivityRateModel.OfferDelivery)
                                            myUpdateCommand.Parameters.AddWithValue("@RequestDeposit", ActivityRateModel.RequestDeposit)
                                            myUpdateCommand.Parameters.AddWithValue("@DiscountIfPupilInCentreTuition", ActivityRateModel.DiscountIfPupilInCentreTuition)
                                            myUpdateCommand.Parameters.AddWithValue("@DiscountIfPupilInDirectSchoolTuition", ActivityRateModel.DiscountIfPupilInDirectSchoolTuition)
                                            myUpdateCommand.Parameters.AddWithValue("@DiscountIfPupilInIndirectSchoolTuition", ActivityRateModel.DiscountIfPupilInIndirectSchoolTuition)
                                            myUpdateCommand.Parameters.AddWithValue("@DiscountIfPupilInGroup", ActivityRateModel.DiscountIfPupilInGroup)
                                            myUpdateCommand.Parameters.AddWithValue("@BillingMethod", ActivityRateModel.BillingMethod)
                                            myUpdateCommand.Parameters.AddWithValue("@Archive", ActivityRateModel.Archive)

                                            ' A RecordInSync of True means the data came from the
                                            ' server. ModifiedDateTime is cleared to show there
                                            ' are no pending local changes, and LastSyncDateTime
                                            ' becomes the current local time. A value of False
                                            ' marks a local edit: ModifiedDateTime is set to now,
                                            ' and the model's own LastSyncDateTime is kept.
                                            If RecordInSync Then
                                                myUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Timestamps are stored as text with millisecond
                                                ' precision in year-month-day order, so string
                                                ' comparisons in SQLite sort them by time.
                                                myUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                myUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                myUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRateModel.LastSyncDateTime))
                                            End If

                                            ' The await finishes each write before the next
                                            ' model's parameters are cleared and filled again.
                                            Await myUpdateCommand.ExecuteNonQueryAsync()

                                        Catch ex As Exception
                                            myReply.Success = False
                                            myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                            myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(myUpdateCommand)
                                            Return myReply
                                        End Try

                                    Else
                                        ' Insert as Record does not exists

                                        Try
                                            ' Clearing the parameters comes first, inside the Try,
                                            ' so a failure while binding values is reported with
                                            ' this command's dump.
                                            myInsertCommand.Parameters.Clear()
                                            myInsertCommand.Parameters.AddWithValue("@ActivityRate", ActivityRateModel.ActivityRate.ToString)
                                            myInsertCommand.Parameters.AddWithValue("@ActivityRateDsc", ActivityRateModel.ActivityRateDsc)
                                            myInsertCommand.Parameters.AddWithValue("@ActivityRateType", ActivityRateModel.ActivityRateType)
                                            myInsertCommand.Parameters.AddWithValue("@ActivityRateChargeBasis", ActivityRateModel.ActivityRateChargeBasis)
                                            myInsertCommand.Parameters.AddWithValue("@ActivityPlanType", ActivityRateModel.ActivityPlanType)
                                            myInsertCommand.Parameters.AddWithValue("@Duration", ActivityRateModel.Duration)
                                            myInsertCommand.Parameters.AddWithValue("@BandTimeEquivType", ActivityRateModel.BandTimeEquivType)
                                            myInsertCommand.Parameters.AddWithValue("@ContactTimeEquiv", ActivityRateModel.ContactTimeEquiv)
                                            myInsertCommand.Parameters.AddWithValue("@ContactTimeBand1Pupils", ActivityRateModel.ContactTimeBand1Pupils)
                                            myInsertCommand.Parameters.AddWithValue("@ContactTimeBand1Duration", ActivityRateModel.ContactTimeBand1Duration)
                                            myInsertCommand.Parameters.AddWithValue("@ContactTimeBand2Duration", ActivityRateModel.ContactTimeBand2Duration)
                                            myInsertCommand.Parameters.AddWithValue("@OfferInstallments", ActivityRateModel.OfferInstallments)
                                            myInsertCommand.Parameters.AddWithValue("@FreePeriods", ActivityRateModel.FreePeriods)
                                            myInsertCommand.Parameters.AddWithValue("@OfferTermBreakStart", ActivityRateModel.OfferTermBreakStart)
                                            myInsertCommand.Parameters.AddWithValue("@OfferDelivery", ActivityRateModel.OfferDelivery)
                                            myInsertCommand.Parameters.AddWithValue("@RequestDeposit", ActivityRateModel.RequestDeposit)
                                            myInsertCommand.Parameters.AddWithValue("@DiscountIfPupilInCentreTuition", ActivityRateModel.DiscountIfPupilInCentreTuition)
                                            myInsertCommand.Parameters.AddWithValue("@DiscountIfPupilInDirectSchoolTuition", ActivityRateModel.DiscountIfPupilInDirectSchoolTuition)
                                            myInsertCommand.Parameters.AddWithValue("@DiscountIfPupilInIndirectSchoolTuition", ActivityRateModel.DiscountIfPupilInIndirectSchoolTuition)
                                            myInsertCommand.Parameters.AddWithValue("@DiscountIfPupilInGroup", ActivityRateModel.DiscountIfPupilInGroup)
                                            myInsertCommand.Parameters.AddWithValue("@BillingMethod", ActivityRateModel.BillingMethod)
                                            myInsertCommand.Parameters.AddWithValue("@Archive", ActivityRateModel.Archive)

                                            ' This uses the same timestamp rule as the update
                                            ' branch, so a row gets identical sync markers whether
                                            ' it was inserted or updated.
                                            If RecordInSync Then
                                                myInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                myInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                myInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                myInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityRateModel.LastSyncDateTime))
                                            End If

                                            Await myInsertCommand.ExecuteNonQueryAsync()

                                        Catch ex As Exception
                                            myReply.Success = False
                                            myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                            myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(myInsertCommand)
                                            Return myReply
                                        End Try

                                    End If

                                Next

                            Catch ex As Exception
                                ' This outer handler catches failures outside the per-command
                                ' handlers, such as enumerating the list. It records the
                                ' connection string in place of a command dump.
                                myReply.Success = False
                                myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                myReply.ErrorContext.AdditionalInformation = ("Connection String : " & mydb.Connection.ConnectionString)
                                Return myReply
                            End Try

                            ' The commit is reached only after every model was written, since each
                            ' failure path returns first.
                            myTransaction.Commit()

                        End Using

                    End Using

                End Using

            End Using
        End Using

        Return myReply
    End Function

    ''' <summary>
    ''' A RecordInSync of True deletes the row outright. A value of False only sets RecordDeleted to
    ''' 1, which hides the row from ActivityRateLookupAsync while keeping it in the table. A key
    ''' that matches no row changes nothing and still returns the reply with Success unchanged.
    ''' </summary>
    Public Async Function DeleteActivityRateToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityRate As Guid) As Task(Of ServerReplyContext)
        Dim myReply As New ServerReplyContext
        Dim mySQLQuery As String

        mySQLQuery = "tblActivityRate"
        If (UseMasterDatabase) Then
            mySQLQuery = mySQLQuery & "Master"
        End If

        Using mydb As New DatabaseConnection
            Using myTransaction = mydb.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using myDeleteCommand As New SqliteCommand("Delete from " & mySQLQuery & " where [ActivityRate] = @ActivityRate", mydb.Connection, myTransaction)
                        myDeleteCommand.CommandType = CommandType.Text
                        Try
                            ' The key is bound as text, in the same format the upsert stores, so
                            ' the where clause can match.
                            myDeleteCommand.Parameters.AddWithValue("@ActivityRate", ActivityRate.ToString)

                            Await myDeleteCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            myReply.Success = False
                            myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ' A failure here fills the reply's error but does not leave the
                            ' method. Control moves on to Commit below.
                            myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(myDeleteCommand)
                        End Try
                    End Using

                Else

                    ' A soft delete leaves every other column as it was, including
                    ' ModifiedDateTime.
                    Using myDeleteCommand As New SqliteCommand("Update " & mySQLQuery & " Set RecordDeleted = 1 where [ActivityRate] = @ActivityRate", mydb.Connection, myTransaction)
                        myDeleteCommand.CommandType = CommandType.Text
                        Try
                            myDeleteCommand.Parameters.AddWithValue("@ActivityRate", ActivityRate.ToString)

                            Await myDeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            myReply.Success = False
                            myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(myDeleteCommand)
                        End Try
                    End Using

                End If

                ' The commit runs after either branch, whether or not the command raised an error.
                myTransaction.Commit()
            End Using
        End Using

        Return myReply
    End Function

    ''' <summary>
    ''' Does the same as the single-key delete for many keys in one statement, building a quoted,
    ''' comma-separated IN list from the Guids. For example, keys g1 and g2 give 'g1','g2'.
    ''' </summary>
    Public Async Function DeleteActivityRateListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityRateGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim myReply As New ServerReplyContext
        Dim mySQLQuery, syncActivityRateGuidsString As String

        mySQLQuery = "tblActivityRate"
        If (UseMasterDatabase) Then
            mySQLQuery = mySQLQuery & "Master"
        End If

        ' Starts empty so that the first key gets no leading comma. Each later key is preceded by
        ' exactly one comma.
        syncActivityRateGuidsString = ""
        For Each ActivityRate In syncActivityRateGuids
            If syncActivityRateGuidsString <> "" Then syncActivityRateGuidsString += ","
            ' Each Guid becomes its default hyphenated string in single quotes, which matches the
            ' text form the upsert stores. An empty key list leaves the string empty, and SQLite
            ' accepts an empty IN list, which matches no rows.
            syncActivityRateGuidsString = syncActivityRateGuidsString & "'" & ActivityRate.ToString() & "'"
        Next

        Using mydb As New DatabaseConnection
            Using myTransaction = mydb.Connection.BeginTransaction(True)

                If RecordInSync Then

                    ' The key list is written into the statement text itself and not bound as
                    ' parameters, so the command carries no parameters for the error dump to show.
                    Using myDeleteCommand As New SqliteCommand("Delete from " & mySQLQuery & " where [ActivityRate] In (" & syncActivityRateGuidsString & ")", mydb.Connection, myTransaction)
                        myDeleteCommand.CommandType = CommandType.Text
                        Try
                            Await myDeleteCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            myReply.Success = False
                            myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(myDeleteCommand)
                        End Try
                    End Using

                Else

                    ' In the soft-delete branch every listed row gets RecordDeleted 1 in one
                    ' statement, and rows not in the table are ignored.
                    Using myDeleteCommand As New SqliteCommand("Update " & mySQLQuery & " Set RecordDeleted = 1 where [ActivityRate] In (" & syncActivityRateGuidsString & ")", mydb.Connection, myTransaction)
                        myDeleteCommand.CommandType = CommandType.Text
                        Try
                            Await myDeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            myReply.Success = False
                            myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(myDeleteCommand)
                        End Try
                    End Using

                End If

                ' As in the single-key delete, the commit runs after either branch, whatever the
                ' command's outcome.
                myTransaction.Commit()
            End Using
        End Using

        Return myReply
    End Function

    ''' <summary>
    ''' Reads the rows that are not deleted, filtered by an optional predicate given as SQL text,
    ''' and maps each one through ReadLookup. A sort clause from the inherited
    ''' GetLookupListSortOrder wins over the default, which is ascending description.
    ''' </summary>
    Public Async Function ActivityRateLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivityRateModel))
        Dim myReply As New ServerLKModelListReplyContext(Of LKActivityRateModel)()
        Dim myReplyList As New List(Of LKActivityRateModel)
        Dim mySQL, mySort As String

        Dim myTableName = "tblActivityRate"
        If UseMasterDatabase Then myTableName += "Master"
        mySQL = ""
        ' An empty string from the inherited sort lookup means no custom order, so the description
        ' order below is used.
        mySort = GetLookupListSortOrder()
        If mySort = "" Then mySort = "order by " & myTableName & ".ActivityRateDsc"
        mySQL = LookupSQL()
        If Predicate = "" Then
            mySQL &= " where " & myTableName & ".RecordDeleted = 0 " & mySort
        Else
            ' The predicate is wrapped in parentheses so that an Or inside it cannot get around
            ' the RecordDeleted filter. For example, a predicate of A or B gives where (A or B)
            ' and tblActivityRate.RecordDeleted = 0 order by tblActivityRate.ActivityRateDsc.
            mySQL &= " where (" & Predicate & ") and " & myTableName & ".RecordDeleted = 0 " & mySort
        End If

        Using myDB As New DatabaseConnection
            ' The read runs on its own connection with no transaction, so it sees only committed
            ' rows.
            Using mycmd As SqliteCommand = New SqliteCommand(mySQL, myDB.Connection)
                Try
                    mycmd.CommandType = CommandType.Text
                    Using mysdr = Await mycmd.ExecuteReaderAsync()
                        While mysdr.Read()
                            myReplyList.Add(ReadLookup(mysdr))
                        End While
                    End Using
                    ' On success the list is attached and returned, even when it is empty. An
                    ' empty list means no row matched, not that something failed.
                    myReply.ModelList = myReplyList
                    Return myReply

                Catch ex As Exception
                    myReply.Success = False
                    myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(mycmd)
                    Return myReply
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Looks up one rate by building a predicate on the table-qualified key and taking the first
    ''' match from ActivityRateLookupAsync. A missing or soft-deleted rate leaves Model as Nothing,
    ''' with no error set.
    ''' </summary>
    Public Async Function ActivityRateLookupItemAsync(ByVal ActivityRate As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivityRateModel))
        Dim myReply As New ServerLKModelReplyContext(Of LKActivityRateModel)
        Dim myListReply As ServerLKModelListReplyContext(Of LKActivityRateModel)
        Dim mySQLTableName As String

        mySQLTableName = If(UseMasterDatabase, "tblActivityRateMaster", "tblActivityRate")

        ' String.Format writes the Guid in its default hyphenated form, which is the text form the
        ' upsert stores, so the comparison can match.
        myListReply = Await Me.ActivityRateLookupAsync(String.Format(mySQLTableName & ".ActivityRate = '{0}'", ActivityRate))

        If myListReply.Success Then
            myReply.Model = myListReply.ModelList.FirstOrDefault
        Else
            ' Only the error context is copied over from the list reply. Model stays unset.
            myReply.SetError(myListReply.ErrorContext, "")
        End If

        Return myReply

    End Function

    ''' <summary>
    ''' Fetches one page of models from the remote service. With the defaults, the query string is
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, because Visual Basic interpolates a
    ''' Boolean as True or False.
    ''' </summary>
    Public Async Function GetActivityRateModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ActivityRateModel))
        Dim myRemoteServiceEndPoint = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of ActivityRateModel)("ActivityRate/GetActivityRateModelList", myRemoteServiceEndPoint).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The dependants mask is passed on as a plain integer. Its meaning is left to the remote side.
    ''' </summary>
    Public Async Function GetActivityRateModelAsync(ByVal ActivityRate As Guid, ByVal ActivityRateDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ActivityRateModel))
        Dim myRemoteServiceEndPoint = $"ActivityRate={ActivityRate}&ActivityRateDependantsMask={ActivityRateDependantsMask}"
        Return Await Me.GetModelAsync(Of ActivityRateModel)("ActivityRate", myRemoteServiceEndPoint).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is accepted only after a successful save, so after a failure the model still
    ''' reports its changes and can be sent again.
    ''' </summary>
    Public Async Function UpdateActivityRateModelAsync(ByVal ActivityRateModel As ActivityRateModel) As Task(Of ServerReplyContext)
        Dim myReply = Await Me.UpdateModelAsync(Of ActivityRateModel)("ActivityRate", ActivityRateModel).ConfigureAwait(False)
        If myReply.Success Then ActivityRateModel.AcceptAllChanges()
        Return myReply
    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted. After a successful save each sent
    ''' model accepts its changes, while the unchanged models are never touched. An empty input list
    ''' returns a fresh reply without any call.
    ''' </summary>
    Public Async Function UpdateActivityRateModelListAsync(ByVal ActivityRateModels As List(Of ActivityRateModel)) As Task(Of ServerReplyContext)
        If ActivityRateModels.Count > 0 Then
            ' The Count check above looks at the input list, so a list holding only unchanged
            ' models still makes the call with an empty filtered list.
            Dim modifiedActivityRateModels = (From m In ActivityRateModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim myReply = Await Me.UpdateModelListAsync(Of ActivityRateModel)("ActivityRate", modifiedActivityRateModels).ConfigureAwait(False)
            If myReply.Success Then
                For Each myActivityRateModel In modifiedActivityRateModels
                    myActivityRateModel.AcceptAllChanges()
                Next
            End If
            Return myReply
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Passes the sync window, the paging values, the customer and owner Guids and the split mode
    ''' unchanged to the inherited sync fetch for the ActivityRate route.
    ''' </summary>
    Public Async Function GetActivityRateToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivityRateModel))
        Return Await Me.GetToSyncAsync(Of ActivityRateModel)("ActivityRate", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
