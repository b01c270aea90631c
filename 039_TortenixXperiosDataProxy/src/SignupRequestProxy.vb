' Reads and writes signup request records in two places: a local SQLite table and a remote service
' reached through the inherited generic model calls. The local table is tblSignupRequest, or
' tblSignupRequestMaster when UseMasterDatabase is set, and every local method here builds that
' same name. ValidateLocalTable creates or rebuilds the table. The sync methods then upsert,
' hard-delete or soft-delete rows inside one SQLite transaction per call, and the lookup methods
' read the rows not marked deleted through LookupSQL and ReadLookup. The remote update methods
' call AcceptAllChanges on the models only after the server reports success, so models that failed
' to save keep their change flags.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Relies on the TortenixBaseProxy members UseMasterDatabase, APIKey, UseUnauthorisedAPIService and
''' GetLookupListSortOrder, and on its generic remote helpers such as GetModelListAsync and
''' UpdateModelListAsync.
''' </summary>
Public Class SignupRequestProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key, master-database and unauthorised-service settings at whatever the base
    ''' constructor gives them.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the UseMaster-only overload defaults
    ''' it to False. The parameterless base constructor still runs implicitly before these
    ''' assignments.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub


    ''' <summary>
    ''' Sets no API key, so APIKey keeps the value the base constructor leaves.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


#Region "Local Database"

    ''' <summary>
    ''' Sets ReplyObject to True when the table already existed at the expected version and nothing
    ''' changed. Sets it to False when the table was created or dropped and recreated. Any failure
    ''' from the helper calls comes back with Success False. For example, a stored version of 0 on
    ''' an existing table drops the table, runs the create scripts and returns False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim lobjReplyContext As New ServerObjectReplyContext(Of Boolean) With
        {
            .ReplyObject = True
        }

        Dim lstrTableName As String = "tblSignupRequest"

        ' The same "Master" suffix rule appears in every local method, so these methods and the
        ' create scripts always point at one table.
        If Me.UseMasterDatabase Then lstrTableName &= "Master"

        Using larrConn As New DatabaseConnection

            ' This is the schema version the code expects. Raising it makes the next validation
            ' drop and recreate the table, which discards its local rows.
            Dim currentVersionNo As Integer = 1

            Dim lobjVersionNoResult = LocalDatabase.GetLocalObjectVersionNo(lstrTableName, larrConn.Connection)

            If Not lobjVersionNoResult.Success Then
                ' A failed version read ends the method before the table check, so no drop or
                ' create runs.
                lobjReplyContext = lobjVersionNoResult.AsServerObjectReplyContext(False)
                Return lobjReplyContext
            End If

            Dim lobjTableExistsResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(lstrTableName, larrConn.Connection)
            If Not lobjTableExistsResult.Success Then
                Return lobjTableExistsResult
            End If

            ' A rebuild happens when the version differs from currentVersionNo or when the table
            ' is missing. A missing table with a matching version still gets created.
            If lobjVersionNoResult.ReplyObject <> currentVersionNo OrElse Not lobjTableExistsResult.ReplyObject Then
                ' The drop is only attempted when the table exists, because a plain SQLite DROP
                ' TABLE on a missing table raises an error.
                If lobjTableExistsResult.ReplyObject Then
                    Dim lobjResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & lstrTableName & "", larrConn.Connection)
                    If Not lobjResult.Success Then
                        lobjReplyContext.Success = False
                        lobjReplyContext.ErrorContext = lobjResult.ErrorContext
                        Return lobjReplyContext
                    End If
                End If

                ' GetCreateSQLite returns a list of statements, run one by one on the same
                ' connection. The first one that fails stops the loop, and its error is copied
                ' into the reply.
                Dim larrSQL As List(Of String) = SignupRequestModel.GetCreateSQLite(UseMasterDatabase)

                For Each lstrSQL In larrSQL
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(lstrSQL, larrConn.Connection)
                    If Not createReply.Success Then
                        lobjReplyContext.Success = False
                        lobjReplyContext.ErrorContext = createReply.ErrorContext
                        Return lobjReplyContext
                    End If
                Next

                ' False tells the caller that the table was rebuilt and so holds no rows.
                lobjReplyContext.ReplyObject = False

            End If

        End Using

        Return lobjReplyContext

    End Function


    ''' <summary>
    ''' Shared so that it can map a row from any open reader positioned on a tblSignupRequest row.
    ''' The GUID columns are stored as text and parsed with Guid.Parse, which throws on NULL or
    ''' malformed text. CustomerID is the only column read through ReadSQLiteNullable, so it is the
    ''' only one allowed to be NULL. RequestDate is assigned from the raw column value by implicit
    ''' conversion.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKSignupRequestModel


        Return New LKSignupRequestModel With
         {
               .SignupRequest = Guid.Parse(sdr("SignupRequest")),
               .BusinessName = sdr("BusinessName"),
               .InterestSource = Guid.Parse(sdr("InterestSource")),
               .SignupOption = Guid.Parse(sdr("SignupOption")),
               .RequestDate = sdr("RequestDate"),
               .CustomerID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("CustomerID"), "Guid"),
               .ContactID = Guid.Parse(sdr("ContactID"))
         }


    End Function


    ''' <summary>
    ''' Returns the unfiltered select. SignupRequestLookupAsync appends the where and order by
    ''' clauses, so this text must end without either.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim lstrSQL As String
        Dim lstrTableName As String = "tblSignupRequest"

        If Me.UseMasterDatabase Then lstrTableName &= "Master"
        lstrSQL = "Select * from " & lstrTableName & ""

        Return lstrSQL

    End Function

#End Region

    ''' <summary>
    ''' An empty input list returns a fresh ServerReplyContext without calling the server. A
    ''' non-empty list is filtered down to added, modified or deleted models, and that filtered list
    ''' is sent even if it ends up empty. AcceptAllChanges runs only on the models actually sent,
    ''' and only after a successful reply, so a failed save leaves their flags set for a later
    ''' retry.
    ''' </summary>
    Public Async Function UpdateSignupRequestModelListAsync(SignupRequestModels As List(Of SignupRequestModel)) As Task(Of ServerReplyContext)

        If SignupRequestModels.Count > 0 Then
            Dim larrChangedModels As List(Of SignupRequestModel) = SignupRequestModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim lobjServerReplyContext As ServerReplyContext = Await UpdateModelListAsync(Of SignupRequestModel)("SignupRequest", larrChangedModels).ConfigureAwait(False)
            If lobjServerReplyContext.Success Then
                For Each lobjModel In larrChangedModels
                    lobjModel.AcceptAllChanges()
                Next
            End If
            Return lobjServerReplyContext
        End If

        Return New ServerReplyContext

    End Function


#Region "Sync Functions"


    Public Async Function GetSignupRequestToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer,
                            CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SignupRequestModel))

        ' Passes "SignupRequest" as the entity name to the base GetToSyncAsync. Paging with Offset
        ' and Take, and the customer, owner and split-mode filtering, all happen there.
        Return Await GetToSyncAsync(Of SignupRequestModel)("SignupRequest", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function


    Public Async Function UpdateSignupRequestToSyncAsync(RecordInSync As Boolean, SignupRequestModel As SignupRequestModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list so the single and batch paths share the same
        ' transaction and upsert code.
        Return Await UpdateSignupRequestListToSyncAsync(RecordInSync, New List(Of SignupRequestModel) From {SignupRequestModel})

    End Function


    ''' <summary>
    ''' Upserts each model: a key lookup decides between UPDATE and INSERT, all on one connection
    ''' inside one transaction. The commit happens only after every model succeeds. Any Return taken
    ''' earlier disposes the uncommitted transaction, which Microsoft.Data.Sqlite rolls back, so a
    ''' failing batch writes no rows at all.
    ''' </summary>
    Public Async Function UpdateSignupRequestListToSyncAsync(RecordInSync As Boolean, SignupRequestModels As List(Of SignupRequestModel)) As Task(Of ServerReplyContext)

        Dim lobjServerContext As New ServerReplyContext
        Dim lstrTableName As String = "tblSignupRequest"

        If Me.UseMasterDatabase Then lstrTableName &= "Master"

        Using lobjDBConnection As New DatabaseConnection

            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so SQLite
            ' takes its lock at the first read or write rather than at BEGIN.
            Using SyncTransaction As SqliteTransaction = lobjDBConnection.Connection.BeginTransaction(True)

                ' The check, update and insert commands are each created once and then reused for
                ' every model, with their parameters cleared on each pass.
                Using Checksqlite As New SqliteCommand("Select [SignupRequest] from " & lstrTableName & " where SignupRequest = @SignupRequest", lobjDBConnection.Connection, SyncTransaction)
                    Checksqlite.CommandType = System.Data.CommandType.Text
                    Using Updatesqlite As New SqliteCommand("Update " & lstrTableName & " Set [SignupRequest] = @SignupRequest,[BusinessName] = @BusinessName,[InterestSource] = @InterestSource,[SignupOption] = @SignupOption,[RequestDate] = @RequestDate,[CustomerID] = @CustomerID,[ContactID] = @ContactID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SignupRequest]= @SignupRequest", lobjDBConnection.Connection, SyncTransaction)
                        Updatesqlite.CommandType = System.Data.CommandType.Text
                        Using InsertSQLite As New SqliteCommand("Insert into " & lstrTableName & "([SignupRequest],[BusinessName],[InterestSource],[SignupOption],[RequestDate],[CustomerID],[ContactID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SignupRequest,@BusinessName,@InterestSource,@SignupOption,@RequestDate,@CustomerID,@ContactID,@ModifiedDateTime,@LastSyncDateTime,0)", lobjDBConnection.Connection, SyncTransaction)
                            InsertSQLite.CommandType = System.Data.CommandType.Text

                            Try
                                For Each lobjSignupRequestModel As SignupRequestModel In SignupRequestModels


                                    Dim lblnRecordFound As Boolean = False

                                    ' The check command is reused across iterations, so clearing
                                    ' it stops the previous model's key value from staying
                                    ' attached.
                                    Checksqlite.Parameters.Clear()

                                    ' Keys are bound as Guid.ToString() text, the same form the
                                    ' insert writes, so that the text comparison in the where
                                    ' clause matches.
                                    Checksqlite.Parameters.AddWithValue("@SignupRequest", lobjSignupRequestModel.SignupRequest.ToString())

                                    Try
                                        Using sdr As SqliteDataReader = Await Checksqlite.ExecuteReaderAsync()

                                            ' Any returned row counts as a match. The loop drains
                                            ' the reader so it is closed before the update or
                                            ' insert runs on the same connection.
                                            While sdr.Read()
                                                lblnRecordFound = True
                                            End While

                                        End Using
                                    Catch ex As Exception
                                        lobjServerContext.Success = False
                                        lobjServerContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                        lobjServerContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Checksqlite)
                                        Return lobjServerContext
                                    End Try

                                    If lblnRecordFound Then
                                        Updatesqlite.Parameters.Clear()
                                        Updatesqlite.Parameters.AddWithValue("@SignupRequest", lobjSignupRequestModel.SignupRequest.ToString())
                                        Updatesqlite.Parameters.AddWithValue("@BusinessName", lobjSignupRequestModel.BusinessName)
                                        Updatesqlite.Parameters.AddWithValue("@InterestSource", lobjSignupRequestModel.InterestSource.ToString())
                                        Updatesqlite.Parameters.AddWithValue("@SignupOption", lobjSignupRequestModel.SignupOption.ToString())
                                        ' RequestDate is converted to local time and stored as
                                        ' text with millisecond precision. ReadLookup later reads
                                        ' this text back into the model's date.
                                        Updatesqlite.Parameters.AddWithValue("@RequestDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", lobjSignupRequestModel.RequestDate.ToLocalTime))
                                        ' SetSQLiteNullable turns the optional CustomerID into a
                                        ' database value, so a model without a customer can still
                                        ' be stored.
                                        Updatesqlite.Parameters.AddWithValue("@CustomerID", CoreFunctions.SetSQLiteNullable(lobjSignupRequestModel.CustomerID, "Guid"))
                                        Updatesqlite.Parameters.AddWithValue("@ContactID", lobjSignupRequestModel.ContactID.ToString())

                                        ' When RecordInSync is True, the row is marked as matching
                                        ' the server: ModifiedDateTime is cleared and
                                        ' LastSyncDateTime is set to now. When it is False, the
                                        ' write is a local edit: ModifiedDateTime is set to now
                                        ' and the model's own LastSyncDateTime is kept.
                                        If RecordInSync Then
                                            Updatesqlite.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            Updatesqlite.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        Else
                                            Updatesqlite.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Updatesqlite.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", lobjSignupRequestModel.LastSyncDateTime))
                                        End If

                                        Try
                                            ' A failing update returns at once with the command
                                            ' text and parameters documented, leaving the
                                            ' transaction uncommitted.
                                            Await Updatesqlite.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            lobjServerContext.Success = False
                                            lobjServerContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                            lobjServerContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Updatesqlite)
                                            Return lobjServerContext
                                        End Try

                                    Else
                                        ' The insert path runs only when no row with this key
                                        ' exists. It writes RecordDeleted as 0 in the SQL itself,
                                        ' so new rows are always visible to the lookups.
                                        InsertSQLite.Parameters.Clear()
                                        InsertSQLite.Parameters.AddWithValue("@SignupRequest", lobjSignupRequestModel.SignupRequest.ToString())
                                        InsertSQLite.Parameters.AddWithValue("@BusinessName", lobjSignupRequestModel.BusinessName)
                                        InsertSQLite.Parameters.AddWithValue("@InterestSource", lobjSignupRequestModel.InterestSource.ToString())
                                        InsertSQLite.Parameters.AddWithValue("@SignupOption", lobjSignupRequestModel.SignupOption.ToString())
                                        InsertSQLite.Parameters.AddWithValue("@RequestDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", lobjSignupRequestModel.RequestDate.ToLocalTime))
                                        InsertSQLite.Parameters.AddWithValue("@CustomerID", CoreFunctions.SetSQLiteNullable(lobjSignupRequestModel.CustomerID, "Guid"))
                                        InsertSQLite.Parameters.AddWithValue("@ContactID", lobjSignupRequestModel.ContactID.ToString())

                                        ' Follows the same RecordInSync rule as the update branch,
                                        ' so inserted and updated rows get identical timestamp
                                        ' handling.
                                        If RecordInSync Then
                                            InsertSQLite.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            InsertSQLite.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        Else
                                            InsertSQLite.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            InsertSQLite.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", lobjSignupRequestModel.LastSyncDateTime))
                                        End If

                                        Try
                                            Await InsertSQLite.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            lobjServerContext.Success = False
                                            lobjServerContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                            lobjServerContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQLite)
                                            Return lobjServerContext
                                        End Try

                                    End If


                                Next

                            Catch ex As Exception
                                ' Catches errors raised outside the per-command Try blocks, such
                                ' as while building parameters from a model. No single command is
                                ' to blame there, so the data source path is recorded instead.
                                lobjServerContext.Success = False
                                lobjServerContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                lobjServerContext.ErrorContext.AdditionalInformation = "Data Source : " & lobjDBConnection.Connection.DataSource
                                Return lobjServerContext
                            End Try

                            ' Reached only after the loop completes. The Returns inside the loop and in the
                            ' outer Catch never get here.
                            SyncTransaction.Commit()

                        End Using

                    End Using

                End Using

            End Using

        End Using

        ' When nothing failed, this is the context created at the start with its default values.
        Return lobjServerContext

    End Function


    ''' <summary>
    ''' When RecordInSync is True the row is physically deleted. Otherwise it is soft-deleted by
    ''' setting RecordDeleted to 1, which hides it from every lookup here, since they all filter on
    ''' RecordDeleted = 0. A key that matches no row changes nothing and reports no error.
    ''' </summary>
    Public Async Function DeleteSignupRequestToSyncAsync(RecordInSync As Boolean, SignupRequest As Guid) As Task(Of ServerReplyContext)
        Dim lobjServerContext As New ServerReplyContext
        Dim lstrTableName As String = "tblSignupRequest"

        If Me.UseMasterDatabase Then lstrTableName &= "Master"
        Using lobjDBConnection As New DatabaseConnection

            Using SyncTransaction As SqliteTransaction = lobjDBConnection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using Deletesqlite As New SqliteCommand("Delete from " & lstrTableName & " where [SignupRequest] = @SignupRequest", lobjDBConnection.Connection, SyncTransaction)
                        Deletesqlite.CommandType = System.Data.CommandType.Text

                        Try
                            Deletesqlite.Parameters.AddWithValue("@SignupRequest", SignupRequest.ToString())

                            ' Only the key is parameterised here; the table name comes from the
                            ' fixed prefix and the optional "Master" suffix.
                            Await Deletesqlite.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lobjServerContext.Success = False
                            lobjServerContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            lobjServerContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Deletesqlite)
                        End Try

                    End Using
                Else
                    Using Updatesqlite As New SqliteCommand("Update " & lstrTableName & " Set RecordDeleted = 1 where [SignupRequest] = @SignupRequest", lobjDBConnection.Connection, SyncTransaction)
                        Updatesqlite.CommandType = System.Data.CommandType.Text
                        Try
                            Updatesqlite.Parameters.AddWithValue("@SignupRequest", SignupRequest.ToString())

                            Await Updatesqlite.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lobjServerContext.Success = False
                            lobjServerContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            lobjServerContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Updatesqlite)
                        End Try

                    End Using
                End If



                ' Runs after either branch. Any error caught above is passed back through
                ' lobjServerContext rather than thrown.
                SyncTransaction.Commit()

            End Using

        End Using

        Return lobjServerContext

    End Function

    ''' <summary>
    ''' Works like DeleteSignupRequestToSyncAsync but for many keys at once. It builds a single IN
    ''' list, so one statement covers every key in one transaction.
    ''' </summary>
    Public Async Function DeleteSignupRequestListToSyncAsync(RecordInSync As Boolean, syncSignupRequestGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim lobjServerContext As New ServerReplyContext
        Dim lstrTableName As String = "tblSignupRequest"

        If Me.UseMasterDatabase Then lstrTableName &= "Master"
        Dim lstrSignupRequestguiditem As String = ""
        For Each signupRequestGuid As Guid In syncSignupRequestGuids
            ' A comma goes before every item except the first. For two GUIDs a and b, the result
            ' is 'a','b' in their default hyphenated text form, matching how keys are stored.
            If lstrSignupRequestguiditem <> "" Then lstrSignupRequestguiditem += ","
            lstrSignupRequestguiditem += "'" + signupRequestGuid.ToString + "'"
        Next

        Using lobjDBConnection As New DatabaseConnection

            Using SyncTransaction As SqliteTransaction = lobjDBConnection.Connection.BeginTransaction(True)
                ' The same hard-delete versus soft-delete rule as in the single-key method applies
                ' to every key in the list.
                If RecordInSync Then
                    Using Deletesqlite As New SqliteCommand("Delete from " & lstrTableName & " where [SignupRequest] In (" + lstrSignupRequestguiditem + ")", lobjDBConnection.Connection, SyncTransaction)
                        Deletesqlite.CommandType = System.Data.CommandType.Text

                        Try
                            Await Deletesqlite.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lobjServerContext.Success = False
                            lobjServerContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            lobjServerContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Deletesqlite)
                        End Try

                    End Using
                Else
                    Using Updatesqlite As New SqliteCommand("Update " & lstrTableName & " Set RecordDeleted = 1 where [SignupRequest] In (" + lstrSignupRequestguiditem + ")", lobjDBConnection.Connection, SyncTransaction)
                        Updatesqlite.CommandType = System.Data.CommandType.Text
                        Try
                            Await Updatesqlite.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lobjServerContext.Success = False
                            lobjServerContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            lobjServerContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Updatesqlite)
                        End Try

                    End Using
                End If

                SyncTransaction.Commit()

            End Using

        End Using

        Return lobjServerContext

    End Function

#End Region


#Region "Lookup Functions"

    ''' <summary>
    ''' Builds LookupSQL + where + RecordDeleted filter + order by. For example, the predicate
    ''' tblSignupRequest.ContactID = 'x' becomes: Select * from tblSignupRequest where
    ''' (tblSignupRequest.ContactID = 'x') and tblSignupRequest.RecordDeleted = 0 order by
    ''' tblSignupRequest.BusinessName. The predicate is inserted as raw SQL, so callers must qualify
    ''' columns with the same table name.
    ''' </summary>
    Public Async Function SignupRequestLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSignupRequestModel))

        Dim lobjServerContext As New ServerLKModelListReplyContext(Of LKSignupRequestModel)
        Dim larrModels As New List(Of LKSignupRequestModel)
        Dim lstrTableName As String = "tblSignupRequest"
        Dim lstrSQL As String = ""


        If Me.UseMasterDatabase Then lstrTableName &= "Master"

        ' A non-empty sort order is appended verbatim after the filter, so it has to include its
        ' own order by keyword, as the default below does.
        Dim lstrOrderBy As String = Me.GetLookupListSortOrder

        If lstrOrderBy = "" Then lstrOrderBy = "order by " & lstrTableName & ".BusinessName"
        lstrSQL = LookupSQL()

        If Predicate = "" Then
            lstrSQL &= " where " & lstrTableName & ".RecordDeleted = 0 " & lstrOrderBy
        Else
            ' The parentheses keep an OR inside the predicate from bypassing the RecordDeleted
            ' filter.
            lstrSQL &= " where (" & Predicate & ") and " & lstrTableName & ".RecordDeleted = 0 " & lstrOrderBy
        End If


        Using lobjDBConnection As New DatabaseConnection

            ' No transaction is used here, because this method only reads.
            Using SQLcmd As New SqliteCommand(lstrSQL, lobjDBConnection.Connection)

                Try
                    SQLcmd.CommandType = System.Data.CommandType.Text

                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync()
                        While sdr.Read()

                            larrModels.Add(ReadLookup(sdr))

                        End While
                        ' ModelList is assigned only after every row has been read. If reading
                        ' fails, ModelList is left unset and Success is False.
                        lobjServerContext.ModelList = larrModels
                    End Using
                Catch ex As Exception
                    lobjServerContext.Success = False
                    lobjServerContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lobjServerContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
                End Try

            End Using

        End Using

        Return lobjServerContext

    End Function

    ''' <summary>
    ''' Looks up one record by its key through SignupRequestLookupAsync. When no live row matches,
    ''' Model comes back as Nothing with Success still True. Soft-deleted rows are also not found.
    ''' </summary>
    Public Async Function SignupRequestLookupItemAsync(SignupRequest As Guid) As Task(Of ServerLKModelReplyContext(Of LKSignupRequestModel))

        Dim lobjReplyContext As New ServerLKModelReplyContext(Of LKSignupRequestModel)

        ' The predicate is qualified with this table name, so it must match the name
        ' SignupRequestLookupAsync picks for the same UseMasterDatabase setting.
        Dim lstrTableName As String = If(Me.UseMasterDatabase, "tblSignupRequestMaster", "tblSignupRequest")

        Dim lobjServerContext As ServerLKModelListReplyContext(Of LKSignupRequestModel) = Await SignupRequestLookupAsync(String.Format(lstrTableName & ".SignupRequest = '{0}'", SignupRequest))

        If lobjServerContext.Success Then
            lobjReplyContext.Model = lobjServerContext.ModelList.FirstOrDefault
        Else
            lobjReplyContext.SetError(lobjServerContext.ErrorContext, "")
        End If
        Return lobjReplyContext

    End Function

    Public Async Function SignupRequestLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSignupRequestModel))

        Dim lstrTableName As String = If(Me.UseMasterDatabase, "tblSignupRequestMaster", "tblSignupRequest")

        ' The GUID is formatted in its default hyphenated form, the same text the upsert stores,
        ' so the text equality can match. The other By lookups below follow the same pattern for
        ' their own columns.
        Return Await SignupRequestLookupAsync(String.Format("{0}.ContactID = '{1}'", lstrTableName, ContactID))

    End Function

    Public Async Function SignupRequestLookupByCustomerIDAsync(CustomerID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSignupRequestModel))

        Dim lstrTableName As String = If(Me.UseMasterDatabase, "tblSignupRequestMaster", "tblSignupRequest")

        ' Rows whose CustomerID is NULL never match this equality, so they are not returned.
        Return Await SignupRequestLookupAsync(String.Format("{0}.CustomerID = '{1}'", lstrTableName, CustomerID))

    End Function

    Public Async Function SignupRequestLookupByInterestSourceAsync(InterestSource As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSignupRequestModel))

        Dim lstrTableName As String = If(Me.UseMasterDatabase, "tblSignupRequestMaster", "tblSignupRequest")

        ' Returns every live row with this InterestSource, ordered like any other lookup.
        Return Await SignupRequestLookupAsync(String.Format("{0}.InterestSource = '{1}'", lstrTableName, InterestSource))

    End Function

    Public Async Function SignupRequestLookupBySignupOptionAsync(SignupOption As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSignupRequestModel))

        Dim lstrTableName As String = If(Me.UseMasterDatabase, "tblSignupRequestMaster", "tblSignupRequest")

        ' Returns every live row with this SignupOption, ordered like any other lookup.
        Return Await SignupRequestLookupAsync(String.Format("{0}.SignupOption = '{1}'", lstrTableName, SignupOption))

    End Function

#End Region

    ' Details Objects

#Region "SignupRequest Functions"

    ''' <summary>
    ''' Sends the paging options as a query string; the defaults produce
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000. The request goes to the
    ''' GetSignupRequestModelList action through the base GetModelListAsync.
    ''' </summary>
    Public Async Function GetSignupRequestModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SignupRequestModel))
        Dim lstrParams As String
        Dim lobjReply As ServerModelListReplyContext(Of SignupRequestModel)

        lstrParams = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        lobjReply = Await GetModelListAsync(Of SignupRequestModel)("SignupRequest/GetSignupRequestModelList", lstrParams).ConfigureAwait(False)

        Return lobjReply
    End Function

    Public Async Function GetSignupRequestModelAsync(SignupRequest As Guid) As Task(Of ServerModelReplyContext(Of SignupRequestModel))
        Dim lstrParams As String
        Dim lobjReply As ServerModelReplyContext(Of SignupRequestModel)

        ' The key is sent as SignupRequest=<guid> to the plain "SignupRequest" endpoint, which
        ' returns a single model rather than a list.
        lstrParams = $"SignupRequest={SignupRequest}"

        lobjReply = Await GetModelAsync(Of SignupRequestModel)("SignupRequest", lstrParams).ConfigureAwait(False)

        Return lobjReply
    End Function

    Public Async Function GetSignupRequestModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of SignupRequestModel))
        Dim lstrParams As String
        Dim lobjReply As ServerModelListReplyContext(Of SignupRequestModel)
        ' Each By method sends one GUID filter to its own named server action. Any filtering or
        ' ordering happens on the server.
        lstrParams = $"ContactID={ContactID}"
        lobjReply = Await GetModelListAsync(Of SignupRequestModel)("SignupRequest/GetSignupRequestModelListByContactID", lstrParams).ConfigureAwait(False)
        Return lobjReply

    End Function

    Public Async Function GetSignupRequestModelListByCustomerIDAsync(CustomerID As Guid) As Task(Of ServerModelListReplyContext(Of SignupRequestModel))
        Dim lstrParams As String
        Dim lobjReply As ServerModelListReplyContext(Of SignupRequestModel)
        ' Works like the ContactID method but filters on CustomerID through the
        ' GetSignupRequestModelListByCustomerID action.
        lstrParams = $"CustomerID={CustomerID}"
        lobjReply = Await GetModelListAsync(Of SignupRequestModel)("SignupRequest/GetSignupRequestModelListByCustomerID", lstrParams).ConfigureAwait(False)
        Return lobjReply

    End Function

    Public Async Function GetSignupRequestModelListByInterestSourceAsync(InterestSource As Guid) As Task(Of ServerModelListReplyContext(Of SignupRequestModel))
        Dim lstrParams As String
        Dim lobjReply As ServerModelListReplyContext(Of SignupRequestModel)
        ' Works like the ContactID method but filters on InterestSource through its own named
        ' action.
        lstrParams = $"InterestSource={InterestSource}"
        lobjReply = Await GetModelListAsync(Of SignupRequestModel)("SignupRequest/GetSignupRequestModelListByInterestSource", lstrParams).ConfigureAwait(False)
        Return lobjReply

    End Function

    Public Async Function GetSignupRequestModelListBySignupOptionAsync(SignupOption As Guid) As Task(Of ServerModelListReplyContext(Of SignupRequestModel))
        Dim lstrParams As String
        Dim lobjReply As ServerModelListReplyContext(Of SignupRequestModel)
        ' Works like the ContactID method but filters on SignupOption through its own named
        ' action.
        lstrParams = $"SignupOption={SignupOption}"
        lobjReply = Await GetModelListAsync(Of SignupRequestModel)("SignupRequest/GetSignupRequestModelListBySignupOption", lstrParams).ConfigureAwait(False)
        Return lobjReply

    End Function

    ''' <summary>
    ''' Sends the model whether or not it has changes. Its change flags are cleared only after the
    ''' server reports success, so a failed save can be retried with the same model.
    ''' </summary>
    Public Async Function UpdateSignupRequestModelAsync(SignupRequestModel As SignupRequestModel) As Task(Of ServerReplyContext)
        Dim lobjReply As ServerReplyContext

        lobjReply = Await UpdateModelAsync("SignupRequest", SignupRequestModel).ConfigureAwait(False)
        If lobjReply.Success Then
            SignupRequestModel.AcceptAllChanges()
        End If
        Return lobjReply

    End Function

#End Region
End Class
