' Keeps a local SQLite pay scale table in step with a remote API service, and passes remote model
' reads and saves through to inherited helpers. Every local method works on tblPayScale, or on
' tblPayScaleMaster when UseMasterDatabase is set, so one instance always uses a single table.
' ValidateLocalTable creates that table when it is missing or at the wrong version. The sync
' methods write or delete rows and stamp ModifiedDateTime and LastSyncDateTime. The lookup methods
' read rows not flagged RecordDeleted and map them through ReadLookup into LKPayScaleModel
' objects.
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models

Public Class PayScaleProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no flags, so UseMasterDatabase, APIKey and UseUnauthorisedAPIService keep whatever
    ''' values the base constructor gives them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Consctructor with User Tenant APIKey
    ''' </summary>
    ''' <param name="APIKey"></param>
    ''' <param name="UseMaster"></param>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Consctructor with User ID and Password
    ''' </summary>
    ''' <param name="UseMaster"></param>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

    ''' <summary>
    ''' Returns True in ReplyObject when the table already exists at the expected version. Returns
    ''' False when it had to be created or rebuilt, and Success False when any step fails. The
    ''' caller can use False to tell that the local table now starts empty.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}
        Dim TableName As String = "tblPayScale"
        If Me.UseMasterDatabase Then
            TableName += "Master"
        End If
        Using connection As New DatabaseConnection()
            ' The version this code expects. Any other stored version number forces the
            ' drop-and-create path below.
            Dim TableVersionNo As Integer = 1 'requirement of the code
            ' A failed version read ends the check at once. The error is carried over into a
            ' Boolean reply whose value is False.
            Dim VersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, connection.Connection)
            If VersionReply.Success = False Then
                ReplyContext = VersionReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return ReplyContext
            End If

            ' Existence is checked separately because the version read and the table itself can
            ' disagree. For example, a version may be recorded while the table is gone.
            Dim TableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, connection.Connection)
            If TableExistsReply.Success = False Then
                Return TableExistsReply
            End If

            ' Example: a stored version of 0 with the table present gives 0 <> 1, so the table is
            ' dropped and recreated. A stored version of 1 with no table still goes through
            ' creation, and the drop is skipped.
            If VersionReply.ReplyObject <> TableVersionNo OrElse TableExistsReply.ReplyObject = False Then
                'Drop table exists 
                If TableExistsReply.ReplyObject Then

                    ' Dropping discards every local row of this table. The rows are not copied
                    ' anywhere first.
                    Dim DropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", connection.Connection)
                    If DropReply.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = DropReply.ErrorContext
                        Return ReplyContext
                    End If
                End If

                ' GetCreateSQLite can return several statements. They run in list order, and the
                ' first failure returns its error without running the rest.
                Dim SQLCreateds As List(Of String) = PayScaleModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each SQL In SQLCreateds
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, connection.Connection)
                    If CreateReply.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CreateReply.ErrorContext
                        Return ReplyContext
                    End If
                Next
                ' False tells the caller the table was just created rather than found current.
                ReplyContext.ReplyObject = False
            End If
        End Using
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Maps the current reader row only and does not advance the reader. PayScale is stored as
    ''' text, so Guid.Parse throws on text that is not a GUID. Inside PayScaleLookupAsync that
    ''' exception becomes an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKPayScaleModel
        Return New LKPayScaleModel() With {
            .PayScale = Guid.Parse(sdr.Item("PayScale")),
            .PayScaleDsc = sdr.Item("PayScaleDsc"),
            .Archive = sdr.Item("Archive")
        }
    End Function
    ''' <summary>
    ''' Returns an unfiltered select. Callers append their own where and order by clauses to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblPayScale"
        If Me.UseMasterDatabase Then
            TableName += "Master"
        End If
        Return "Select * from " & TableName & ""


    End Function

    ''' <summary>
    ''' Writes each model into one transaction, updating the row when its PayScale already exists
    ''' and inserting it otherwise. A failed check, update or insert returns before Commit, so
    ''' nothing from the batch is committed.
    ''' </summary>
    Public Async Function UpdatePayScaleListToSyncAsync(RecordInSync As Boolean, PayScaleModels As List(Of PayScaleModel)) As Task(Of ServerReplyContext)
        ' Success stays at its default unless a catch block below sets it to False.
        Dim ReplyContext As New ServerReplyContext()
        Dim TableName As String = "tblPayScale"
        If Me.UseMasterDatabase Then
            TableName += "Master"
        End If

        Using connection As New DatabaseConnection()
            ' Passing True to Microsoft.Data.Sqlite's BeginTransaction asks for a deferred
            ' transaction, so locks are taken only when the first statement runs.
            Using Transaction As SqliteTransaction = connection.Connection.BeginTransaction(True)

            ' The check, update and insert commands are built once and reused for every model.
            ' That is why each iteration clears and re-adds their parameters.
            Using CheckCmd As SqliteCommand = New SqliteCommand("Select [PayScale] from " & TableName & " where PayScale = @PayScale", connection.Connection, Transaction)
                CheckCmd.CommandType = Data.CommandType.Text

                Using UpdateCmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [PayScale] = @PayScale,[PayScaleDsc] = @PayScaleDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PayScale]= @PayScale", connection.Connection, Transaction)
                    UpdateCmd.CommandType = Data.CommandType.Text

                    ' New rows always start with RecordDeleted 0. The update statement does not
                    ' set RecordDeleted, so an existing row keeps whatever flag it already has.
                    Using InsertCmd As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([PayScale],[PayScaleDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values " &
                                                                      "(@PayScale,@PayScaleDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", connection.Connection, Transaction)
                        InsertCmd.CommandType = Data.CommandType.Text


                        ' An empty model list runs no statements and goes straight to Commit.
                        For Each PayScaleModel In PayScaleModels
                            Dim bExists As Boolean = False

                            CheckCmd.Parameters.Clear()
                            ' The GUID is bound as its default string form, the same text that
                            ' inserts store and lookups compare against.
                            CheckCmd.Parameters.AddWithValue("@PayScale", PayScaleModel.PayScale.ToString)

                            Try
                                ' Reading any row at all marks the key as existing. The row's
                                ' contents are never read.
                                Using sdr As SqliteDataReader = Await CheckCmd.ExecuteReaderAsync
                                    While sdr.Read()
                                        bExists = True

                                    End While
                                End Using
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCmd)
                                Return ReplyContext
                            End Try

                            If bExists Then
                                UpdateCmd.Parameters.Clear()

                                UpdateCmd.Parameters.AddWithValue("@PayScale", PayScaleModel.PayScale.ToString)
                                UpdateCmd.Parameters.AddWithValue("@PayScaleDsc", PayScaleModel.PayScaleDsc)
                                UpdateCmd.Parameters.AddWithValue("@Archive", PayScaleModel.Archive)

                                ' Sync-origin writes clear ModifiedDateTime and stamp
                                ' LastSyncDateTime with the current local time. Local edits stamp
                                ' ModifiedDateTime with now and keep the model's own
                                ' LastSyncDateTime. Both are stored as text to millisecond
                                ' precision.
                                If RecordInSync Then
                                    'Updating from Sync Mix
                                    UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{PayScaleModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Try
                                    Await UpdateCmd.ExecuteNonQueryAsync()
                                Catch ex As Exception
                                    ReplyContext.Success = False
                                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                                    Return ReplyContext
                                End Try

                                ' Skips the insert branch for a model that was just updated.
                                Continue For
                            End If
                            ' Reached only when the check found no row with this PayScale.
                            InsertCmd.Parameters.Clear()

                            InsertCmd.Parameters.AddWithValue("@PayScale", PayScaleModel.PayScale.ToString)
                            InsertCmd.Parameters.AddWithValue("@PayScaleDsc", PayScaleModel.PayScaleDsc)
                            InsertCmd.Parameters.AddWithValue("@Archive", PayScaleModel.Archive)

                            If RecordInSync Then
                                'Updating from Sync Mix
                                InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                            Else
                                InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{PayScaleModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                            End If

                            Try
                                Await InsertCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                                Return ReplyContext
                            End Try
                        Next
                    End Using
                End Using
            End Using
            Try
                ' Commit runs only after every model succeeded, because each failure returns
                ' earlier. Disposing an uncommitted SqliteTransaction rolls it back.
                Transaction.Commit()
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' When the commit fails, the connection string is recorded here instead of a
                ' command dump, because no command is involved in the commit.
                ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & connection.Connection.ConnectionString

            End Try
            End Using
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed outright. Otherwise it is only flagged RecordDeleted =
    ''' 1, and the lookup queries then hide it.
    ''' </summary>
    Public Async Function DeletePayScaleToSyncAsync(RecordInSync As Boolean, PayScale As Guid) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext()
        Dim TableName As String = "tblPayScale"
        If Me.UseMasterDatabase Then
            TableName += "Master"
        End If
        Using connection As New DatabaseConnection()
            Using Transaction As SqliteTransaction = connection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    'Updating from Sync
                    Using Cmd As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [PayScale] = @PayScale", connection.Connection, Transaction)
                        Cmd.CommandType = Data.CommandType.Text
                        Try
                            ' The key is bound in the same string form that
                            ' UpdatePayScaleListToSyncAsync stores.
                            Cmd.Parameters.AddWithValue("@PayScale", PayScale.ToString)
                            Await Cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                        End Try

                    End Using
                Else
                    'This is from outbox
                    Using Cmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [PayScale] = @PayScale", connection.Connection, Transaction)
                        Cmd.CommandType = Data.CommandType.Text
                        Try
                            Cmd.Parameters.AddWithValue("@PayScale", PayScale.ToString)
                            Await Cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                        End Try

                    End Using
                End If
                Transaction.Commit()
            End Using
        End Using

        Return ReplyContext
    End Function

    ''' <summary>
    ''' Handles many keys in one statement by writing them into an IN list, instead of running one
    ''' command per key.
    ''' </summary>
    Public Async Function DeletePayScaleListToSyncAsync(RecordInSync As Boolean, syncPayScaleGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext()
        Dim TableName As String = "tblPayScale"
        If Me.UseMasterDatabase Then
            TableName += "Master"
        End If

        ' Example: two GUIDs a and b produce 'a','b'. Each value is quoted, and a comma is added
        ' only between values.
        Dim GuidList As String = ""
        For Each guid As Guid In syncPayScaleGuids
            If GuidList <> "" Then
                GuidList &= ","
            End If
            GuidList &= $"'{guid.ToString}'"
        Next

        Using connection As New DatabaseConnection()
            Dim Transaction As SqliteTransaction = connection.Connection.BeginTransaction(True)
            If RecordInSync Then
                'Updating from Sync
                Using Cmd As SqliteCommand = New SqliteCommand($"Delete from {TableName} where [PayScale] In ({GuidList})", connection.Connection, Transaction)
                    If Cmd.CommandType Then
                        Cmd.CommandType = Data.CommandType.Text
                    End If
                    Try
                        Await Cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                    End Try
                End Using
            Else
                'This is from outbox
                Using Cmd As SqliteCommand = New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [PayScale] In ({GuidList})", connection.Connection, Transaction)
                    If Cmd.CommandType Then
                        Cmd.CommandType = Data.CommandType.Text
                    End If
                    Try
                        Await Cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                    End Try
                End Using
            End If
            Transaction.Commit()
        End Using

        Return ReplyContext
    End Function
    ''' <summary>
    ''' Get records from the Local Database, store in a Lookup class
    ''' </summary>
    ''' <param name="Predicate"></param>
    ''' <returns></returns>
    Public Async Function PayScaleLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKPayScaleModel))
        ' Success keeps its default on the normal path. Only the catch block below sets it to
        ' False.
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKPayScaleModel)
        Dim returnList As New List(Of LKPayScaleModel)
        Dim TableName As String = "tblPayScale"
        If Me.UseMasterDatabase Then
            TableName += "Master"
        End If
        Dim strSQL As String = ""

        ' A non-empty sort order from GetLookupListSortOrder replaces the default order by
        ' PayScaleDsc.
        Dim OrderBy As String = Me.GetLookupListSortOrder

        If OrderBy = "" Then OrderBy = "order by " + TableName + ".PayScaleDsc"
        strSQL = LookupSQL()

        If Predicate = "" Then
            strSQL += " where " & TableName & ".RecordDeleted = 0 " & OrderBy

        Else
            ' Example: the predicate "X" gives "Select * from tblPayScale where (X) and
            ' tblPayScale.RecordDeleted = 0 order by tblPayScale.PayScaleDsc". The parentheses
            ' stop an OR inside X from bypassing the RecordDeleted filter.
            strSQL += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using connection As New DatabaseConnection()
            Using cmd As SqliteCommand = New SqliteCommand(strSQL, connection.Connection)

                Try
                    cmd.CommandType = Data.CommandType.Text
                    ' Rows are added in the query's order, so ModelList follows the order by
                    ' clause.
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            returnList.Add(PayScaleProxy.ReadLookup(sdr))
                        End While
                    End Using
                    ' No matching rows still gives a successful reply with an empty list.
                    ReplyContext.ModelList = returnList

                    Return ReplyContext

                Catch ex As Exception
                    ' Any error, including a Guid.Parse failure inside ReadLookup, replaces the
                    ' partly built list with an error reply.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                    Return (ReplyContext)
                End Try
            End Using
        End Using

    End Function
    ''' <summary>
    ''' Get records from the Local Database, store in a Lookup class
    ''' </summary>
    ''' <returns></returns>
    Public Async Function PayScaleLookupItemAsync(PayScale As Guid) As Task(Of ServerLKModelReplyContext(Of LKPayScaleModel))
        ' Reuses PayScaleLookupAsync with a key predicate, so soft-deleted rows are excluded here
        ' as well.
        Dim ReplyContext As New ServerLKModelReplyContext(Of LKPayScaleModel)

        Dim TableName As String = "tblPayScale"
        If Me.UseMasterDatabase Then
            TableName += "Master"
        End If
        ' String.Format renders the Guid in its default hyphenated form, which matches the text
        ' written by the sync methods.
        Dim lookupReply As ServerLKModelListReplyContext(Of LKPayScaleModel) = Await PayScaleLookupAsync(String.Format("" & TableName & ".PayScale = '{0}'", PayScale))
        If lookupReply.Success = False Then
            ReplyContext.SetError(lookupReply.ErrorContext, "")
        Else
            ' Model is Nothing when no undeleted row matches. Missing or deleted rows are not
            ' reported as errors.
            ReplyContext.Model = lookupReply.ModelList.FirstOrDefault
        End If

        Return ReplyContext
    End Function
    ''' <summary>
    ''' Get records from the Local Database, Call the API Service for records we do not have
    ''' </summary>
    ''' <param name="IncludeArchive"></param>
    ''' <returns></returns>
    Public Async Function GetPayScaleModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of PayScaleModel))
        ' The Boolean interpolates as True or False in the query string. Offset and Take page the
        ' result, with up to 10000 rows by default.
        Dim filter$ = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of PayScaleModel)("PayScale/GetPayScaleModelList", filter).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get records from the Local Database, Call the API Service for records we do not have
    ''' </summary>
    ''' <param name="PayScale"></param>
    ''' <returns></returns>
    Public Async Function GetPayScaleModelAsync(PayScale As Guid, PayScaleDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of PayScaleModel))
        ' Both values go to the service as query parameters. This method does not use or check the
        ' dependants mask itself.
        Dim filter$ = $"PayScale={PayScale}&PayScaleDependantsMask={PayScaleDependantsMask}"
        Return Await GetModelAsync(Of PayScaleModel)("PayScale", filter).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful save, so a failed save leaves the model's
    ''' change tracking in place.
    ''' </summary>
    Public Async Function UpdatePayScaleModelAsync(PayScaleModel As PayScaleModel) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await UpdateModelAsync(Of PayScaleModel)("PayScale", PayScaleModel).ConfigureAwait(False)
        If ReplyContext.Success Then PayScaleModel.AcceptAllChanges()
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Only models flagged as added, modified or deleted are sent. An empty input list returns a
    ''' new ServerReplyContext without calling the service.
    ''' </summary>
    Public Async Function UpdatePayScaleModelListAsync(PayScaleModels As List(Of PayScaleModel)) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext
        If PayScaleModels.Count > 0 Then
            ' When the input has models but none of them are changed, the service is still called,
            ' with an empty list.
            Dim updateList As List(Of PayScaleModel) = (From m In PayScaleModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList

            ReplyContext = Await UpdateModelListAsync(Of PayScaleModel)("PayScale", updateList)
            If ReplyContext.Success Then
                ' Only the models that were sent get their changes accepted. Unchanged models are
                ' left untouched.
                For Each Model As PayScaleModel In updateList
                    Model.AcceptAllChanges()
                Next
            End If

        Else
            ReplyContext = New ServerReplyContext
        End If

        Return ReplyContext
    End Function

    ''' <summary>
    ''' Passes every paging and filter argument straight through to GetToSyncAsync under the
    ''' "PayScale" route.
    ''' </summary>
    Public Async Function GetPayScaleToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of PayScaleModel))
        Return Await GetToSyncAsync(Of PayScaleModel)("PayScale", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps one model in a list so it gets the same single-transaction upsert and the same
    ''' timestamp rules as a batch.
    ''' </summary>
    Public Async Function UpdatePayScaleToSyncAsync(RecordInSync As Boolean, PayScaleModel As PayScaleModel) As Task(Of ServerReplyContext)
        Return Await UpdatePayScaleListToSyncAsync(RecordInSync, New List(Of PayScaleModel) From {PayScaleModel})
    End Function

End Class
