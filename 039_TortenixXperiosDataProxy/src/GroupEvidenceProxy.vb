' Keeps a local SQLite table of group evidence records in step with a remote service, and reaches
' both sides through one proxy. ValidateLocalTable rebuilds the local table when its recorded
' version differs from the one expected here. The local write methods then upsert, soft-delete or
' remove rows, marking each as pending or as synced according to RecordInSync. Local lookups read
' non-deleted rows into lookup models, while the remote methods pass a route and query string to
' base-class calls. Each local method adds the "Master" suffix to the table name when
' UseMasterDatabase is set, so the constructor's choice decides which table they all touch.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Class GroupEvidenceProxy
    Inherits TortenixBaseProxy


    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Unlike the overload without an API key, this one defaults UseUnauthorisedAPIService to True,
    ''' so the two constructors differ in which service they reach when the flag is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.new()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is set here, and UseUnauthorisedAPIService defaults to False.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.new()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Makes sure the local table exists at the version this code expects, currently 1. ReplyObject
    ''' stays True when nothing had to change and becomes False after a drop and rebuild, so callers
    ''' can tell the table was rebuilt. Success is False when any database step fails.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Get Information in Local table structure 
        Dim TableVersion As Integer = 1
        Dim TableName As String
        Dim TableVersionResponse As ServerObjectReplyContext(Of Integer)
        Dim TableExists As ServerObjectReplyContext(Of Boolean)
        TableName = "tblGroupEvidence"
        ' The master and non-master tables have separate version records, so each is validated and
        ' rebuilt on its own.
        If UseMasterDatabase Then TableName = TableName & "Master"
        ' Check the table is there and if so what is versionno
        Using DbConnection As New DatabaseConnection
            ' The version is read before the existence check, and a failed read is turned into a
            ' Boolean reply with ReplyObject False.
            TableVersionResponse = LocalDatabase.GetLocalObjectVersionNo(TableName, DbConnection.Connection)
            If Not TableVersionResponse.Success Then
                Reply = TableVersionResponse.AsServerObjectReplyContext(False)
                Return Reply
            End If
            TableExists = LocalDatabase.TableExists(TableName, DbConnection.Connection)
            If Not TableExists.Success Then
                Return TableExists
            End If

            ' A rebuild happens when the table is missing or its recorded version differs. For
            ' example, a recorded version of 0 against the expected 1 drops the table and
            ' recreates it, which loses every local row it held.
            If TableVersionResponse.ReplyObject <> TableVersion OrElse Not TableExists.ReplyObject Then
                Dim CreateSQL As List(Of String)
                ' The table is dropped only when it exists, because a DROP on a missing table
                ' would fail and stop the rebuild.
                If TableExists.ReplyObject Then
                    'Drop table
                    Dim dtReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DbConnection.Connection)
                    If Not dtReply.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = dtReply.ErrorContext
                        Return Reply
                    End If
                End If
                ' The create script can hold several statements, and they run in list order. The
                ' first one that fails ends the method with its error, and the statements after it
                ' are not run.
                CreateSQL = GroupEvidenceModel.GetCreateSQLite(UseMasterDatabase)
                For Each Cmd As String In CreateSQL
                    Dim crReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(Cmd, DbConnection.Connection)
                    If Not crReply.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = crReply.ErrorContext
                        Return Reply
                    End If
                Next
                ' Success stays True here. Only ReplyObject reports that the table was recreated.
                Reply.ReplyObject = False ' Table was Recreated
            End If
        End Using
        Return Reply

    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. GUID columns are stored as text and parsed
    ''' back. DateEvidenceProvided is stored as formatted text and converted to DateTime by the VB
    ''' cast. The column names must match the ones LookupSQL returns through its SELECT *.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKGroupEvidenceModel

        ReadLookup = New LKGroupEvidenceModel With {
            .GroupEvidence = Guid.Parse(CType(sdr("GroupEvidence"), String)),
            .GroupMemberID = Guid.Parse(CType(sdr("GroupMemberID"), String)),
            .GroupEvidenceDsc = CType(sdr("GroupEvidenceDsc"), String),
            .MediaType = CType(sdr("MediaType"), String),
            .FileExtension = CType(sdr("FileExtension"), String),
            .LinkURL = CType(sdr("LinkURL"), String),
            .DateEvidenceProvided = CType(sdr("DateEvidenceProvided"), DateTime)
        }

    End Function


    ''' <summary>
    ''' Returns an unfiltered SELECT. Callers append the WHERE and ORDER BY clauses themselves.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblGroupEvidence"
        If UseMasterDatabase Then TableName = TableName & "Master"
        LookupSQL = "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Wraps the single model in a list so that one record goes through the same transaction and
    ''' upsert path as a batch.
    ''' </summary>
    Public Async Function UpdateGroupEvidenceToSyncAsync(RecordInSync As Boolean, GroupEvidenceModel As GroupEvidenceModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateGroupEvidenceListToSyncAsync(RecordInSync, New List(Of GroupEvidenceModel) From {GroupEvidenceModel})
    End Function

    ''' <summary>
    ''' Upserts each model inside a single transaction. The check, update and insert commands are
    ''' built once and reused, with their parameters cleared before each record. The reply keeps its
    ''' default success only when every record was written and the transaction committed.
    ''' </summary>
    Public Async Function UpdateGroupEvidenceListToSyncAsync(RecordInSync As Boolean, GroupEvidenceModels As List(Of GroupEvidenceModel)) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext
        Dim TableName As String = "tblGroupEvidence"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Using DbConnection As New DatabaseConnection
            ' The True argument asks for a deferred SQLite transaction, so the database lock is
            ' taken at the first read or write and not when the transaction begins.
            Using tn = DbConnection.Connection.BeginTransaction(True)

                Dim CheckRecordCmd As SqliteCommand = Nothing
                Dim UpdateRecordCmd As SqliteCommand = Nothing
                Dim InsertRecordCmd As SqliteCommand = Nothing

                Try

                    ' Only the key column is selected, because existence is all the check needs.
                    ' Reading any row sets RecordFound.
                    CheckRecordCmd = New SqliteCommand("Select [GroupEvidence] from " & TableName & " where GroupEvidence = @GroupEvidence", DbConnection.Connection, tn)
                    CheckRecordCmd.CommandType = CommandType.Text

                    ' The key is also written back to itself, so @GroupEvidence serves as both the
                    ' SET value and the WHERE match.
                    UpdateRecordCmd = New SqliteCommand(
                    $"Update {TableName} Set [GroupEvidence] = @GroupEvidence,[GroupMemberID] = @GroupMemberID,[GroupEvidenceDsc] = @GroupEvidenceDsc,[MediaType] = @MediaType,[FileExtension] = @FileExtension,[LinkURL] = @LinkURL,[DateEvidenceProvided] = @DateEvidenceProvided,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [GroupEvidence]= @GroupEvidence",
                    DbConnection.Connection,
                    tn)

                    UpdateRecordCmd.CommandType = CommandType.Text

                    ' New rows always start with RecordDeleted = 0, so they show up in
                    ' GroupEvidenceLookupAsync straight away.
                    InsertRecordCmd = New SqliteCommand(
                    $"Insert into {TableName}([GroupEvidence],[GroupMemberID],[GroupEvidenceDsc],[MediaType],[FileExtension],[LinkURL],[DateEvidenceProvided],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@GroupEvidence,@GroupMemberID,@GroupEvidenceDsc,@MediaType,@FileExtension,@LinkURL,@DateEvidenceProvided,@ModifiedDateTime,@LastSyncDateTime,0)",
                    DbConnection.Connection,
                    tn)

                    InsertRecordCmd.CommandType = CommandType.Text

                    For Each GroupEvidenceModel In GroupEvidenceModels

                        Dim RecordFound As Boolean = False
                        'Check if record already in database.
                        CheckRecordCmd.Parameters.Clear()
                        ' Keys are bound as Guid.ToString text, the same form used by the delete
                        ' and lookup methods, so matches depend on that exact text format.
                        CheckRecordCmd.Parameters.AddWithValue("@GroupEvidence", GroupEvidenceModel.GroupEvidence.ToString)

                        Try
                            Using DbReader As SqliteDataReader = Await CheckRecordCmd.ExecuteReaderAsync
                                While DbReader.Read
                                    RecordFound = True
                                End While
                            End Using
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CheckRecordCmd)
                            Return Reply
                        End Try

                        ' An existing key takes the UPDATE path and a new key takes the INSERT
                        ' path. For example, a model whose GroupEvidence is already in the table
                        ' overwrites that row's fields and does not add a duplicate.
                        If RecordFound Then
                            ' Update Record
                            UpdateRecordCmd.Parameters.Clear()
                            Try
                                UpdateRecordCmd.Parameters.AddWithValue("@GroupEvidence", GroupEvidenceModel.GroupEvidence.ToString)
                                UpdateRecordCmd.Parameters.AddWithValue("@GroupMemberID", GroupEvidenceModel.GroupMemberID.ToString)
                                UpdateRecordCmd.Parameters.AddWithValue("@GroupEvidenceDsc", GroupEvidenceModel.GroupEvidenceDsc)
                                UpdateRecordCmd.Parameters.AddWithValue("@MediaType", GroupEvidenceModel.MediaType)
                                UpdateRecordCmd.Parameters.AddWithValue("@FileExtension", GroupEvidenceModel.FileExtension)
                                UpdateRecordCmd.Parameters.AddWithValue("@LinkURL", GroupEvidenceModel.LinkURL)
                                ' The evidence date is converted to local time and written as text
                                ' with millisecond precision. The text form lets ReadLookup cast
                                ' it back to DateTime.
                                UpdateRecordCmd.Parameters.AddWithValue("@DateEvidenceProvided", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupEvidenceModel.DateEvidenceProvided.ToLocalTime))
                                ' When RecordInSync is True, the record comes from the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime becomes now.
                                ' When it is False, ModifiedDateTime becomes now to mark a pending
                                ' local change, and the model's own LastSyncDateTime is kept
                                ' without conversion to local time.
                                If RecordInSync Then
                                    'Accept Changes on Item
                                    UpdateRecordCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateRecordCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    'Set Pending Change
                                    UpdateRecordCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    UpdateRecordCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupEvidenceModel.LastSyncDateTime))
                                End If

                                Await UpdateRecordCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateRecordCmd)
                                Return Reply
                            End Try

                        Else
                            ' Insert Record
                            Try
                                InsertRecordCmd.Parameters.Clear()
                                InsertRecordCmd.Parameters.AddWithValue("@GroupEvidence", GroupEvidenceModel.GroupEvidence.ToString)
                                InsertRecordCmd.Parameters.AddWithValue("@GroupMemberID", GroupEvidenceModel.GroupMemberID.ToString)
                                InsertRecordCmd.Parameters.AddWithValue("@GroupEvidenceDsc", GroupEvidenceModel.GroupEvidenceDsc)
                                InsertRecordCmd.Parameters.AddWithValue("@MediaType", GroupEvidenceModel.MediaType)
                                InsertRecordCmd.Parameters.AddWithValue("@FileExtension", GroupEvidenceModel.FileExtension)
                                InsertRecordCmd.Parameters.AddWithValue("@LinkURL", GroupEvidenceModel.LinkURL)
                                ' The insert binds the same values, in the same way, as the update
                                ' branch above.
                                InsertRecordCmd.Parameters.AddWithValue("@DateEvidenceProvided", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupEvidenceModel.DateEvidenceProvided.ToLocalTime))

                                ' Same pending-versus-synced rule as in the update branch.
                                If RecordInSync Then
                                    'Accept Changes on Item
                                    InsertRecordCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertRecordCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    'Set Pending Change
                                    InsertRecordCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    InsertRecordCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupEvidenceModel.LastSyncDateTime))
                                End If

                                Await InsertRecordCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertRecordCmd)
                                Return Reply
                            End Try

                        End If
                    Next
                Catch ex As Exception
                    ' This outer handler catches failures outside the per-record handlers, such as
                    ' building the commands. It attaches the connection string, since no single
                    ' command text applies.
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = "Connection String : " & DbConnection.Connection.ConnectionString
                    Return Reply
                Finally
                    ' Disposal runs on every exit, including the early returns. The
                    ' null-conditional calls cover a failure that happened before all three
                    ' commands were built.
                    CheckRecordCmd?.Dispose()
                    UpdateRecordCmd?.Dispose()
                    InsertRecordCmd?.Dispose()
                End Try
                ' The early returns above leave the Using block without committing, so disposing
                ' the transaction rolls back every row written in this call.
                tn.Commit()
            End Using

        End Using

        Return Reply

    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is removed outright. Otherwise RecordDeleted is set to 1,
    ''' which hides the row from lookups but keeps it in the table. A key that matches no row
    ''' changes nothing and still reports success. An exception is captured into Reply instead of
    ''' being thrown to the caller.
    ''' </summary>
    Public Async Function DeleteGroupEvidenceToSyncAsync(RecordInSync As Boolean, GroupEvidence As Guid) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext
        Dim TableName As String = "tblGroupEvidence"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Using DbConnection As New DatabaseConnection
            Using tn = DbConnection.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using DeleteCmd As New SqliteCommand("Delete from " & TableName & " where [GroupEvidence] = @GroupEvidence", DbConnection.Connection, tn)
                        DeleteCmd.CommandType = CommandType.Text
                        Try

                            DeleteCmd.Parameters.AddWithValue("@GroupEvidence", GroupEvidence.ToString)
                            Await DeleteCmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
                        End Try
                    End Using
                Else
                    Using UpdateDeletedCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupEvidence] = @GroupEvidence", DbConnection.Connection, tn)
                        UpdateDeletedCmd.CommandType = CommandType.Text
                        Try

                            UpdateDeletedCmd.Parameters.AddWithValue("@GroupEvidence", GroupEvidence.ToString)
                            Await UpdateDeletedCmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateDeletedCmd)
                        End Try
                    End Using

                End If
                tn.Commit()
            End Using
        End Using

        Return Reply

    End Function

    ''' <summary>
    ''' Applies the same hard-delete or soft-delete rule as DeleteGroupEvidenceToSyncAsync to many
    ''' keys in one statement and one transaction.
    ''' </summary>
    Public Async Function DeleteGroupEvidenceListToSyncAsync(RecordInSync As Boolean, syncGroupEvidenceGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext
        Dim TableName As String = "tblGroupEvidence"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim GuidList As String = ""
        For Each MyGuid In syncGroupEvidenceGuids
            If GuidList <> "" Then GuidList &= ","
            ' Builds the IN list from quoted Guid.ToString values. For example, two GUIDs A and B
            ' give 'A','B', which matches the text form the upsert method stores.
            GuidList &= "'" & MyGuid.ToString & "'"
        Next

        Using DbConnection As New DatabaseConnection
            Using tn = DbConnection.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using DeleteCmd As New SqliteCommand("Delete from " & TableName & " where [GroupEvidence] In (" & GuidList & ")", DbConnection.Connection, tn)
                        DeleteCmd.CommandType = CommandType.Text
                        Try

                            Await DeleteCmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
                        End Try
                    End Using
                Else
                    Using UpdateDeletedCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupEvidence] In (" & GuidList & ")", DbConnection.Connection, tn)
                        UpdateDeletedCmd.CommandType = CommandType.Text
                        Try

                            Await UpdateDeletedCmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateDeletedCmd)
                        End Try
                    End Using

                End If
                tn.Commit()
            End Using
        End Using

        Return Reply

    End Function


    ''' <summary>
    ''' Reads the non-deleted rows, optionally narrowed by Predicate, which is a raw SQL fragment.
    ''' For example, Predicate x gives "Select * from tblGroupEvidence where (x) and
    ''' tblGroupEvidence.RecordDeleted = 0 order by tblGroupEvidence.GroupMemberID". The parentheses
    ''' keep an OR inside the predicate from bypassing the deleted filter.
    ''' </summary>
    Public Async Function GroupEvidenceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKGroupEvidenceModel))

        Dim Reply As New ServerLKModelListReplyContext(Of LKGroupEvidenceModel)
        Dim ModelList As New List(Of LKGroupEvidenceModel)
        Dim SQL As String
        Dim TableName As String = "tblGroupEvidence"

        If UseMasterDatabase Then TableName = TableName & "Master"

        SQL = ""
        ' The base class may supply a sort clause. When it returns an empty string, the rows are
        ' ordered by GroupMemberID.
        Dim OrderBy As String = GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = "order by " & TableName & ".GroupMemberID"

        SQL = LookupSQL()

        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using DbConnection As New DatabaseConnection

            Using DbCommand As New SqliteCommand(SQL, DbConnection.Connection)
                Try

                    DbCommand.CommandType = CommandType.Text

                    Using DbReader As SqliteDataReader = Await DbCommand.ExecuteReaderAsync()
                        While DbReader.Read()
                            ModelList.Add(ReadLookup(DbReader))
                        End While
                    End Using

                    ' A query that matches nothing still succeeds, with an empty ModelList.
                    Reply.ModelList = ModelList
                    Return Reply

                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DbCommand)
                    Return Reply
                End Try
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Looks up one record by key through the list lookup. When no non-deleted row matches, Model
    ''' is Nothing and the reply still succeeds.
    ''' </summary>
    Public Async Function GroupEvidenceLookupItemAsync(GroupEvidence As Guid) As Task(Of ServerLKModelReplyContext(Of LKGroupEvidenceModel))

        Dim Reply As New ServerLKModelReplyContext(Of LKGroupEvidenceModel)

        Dim TableName As String
        ' The predicate is qualified with the same table name that LookupSQL selects from, so the
        ' master and non-master choice must agree.
        TableName = If(UseMasterDatabase, "tblGroupEvidenceMaster", "tblGroupEvidence")

        Dim LKModelList = Await Me.GroupEvidenceLookupAsync(String.Format(TableName & ".GroupEvidence = '{0}'", GroupEvidence))

        If LKModelList.Success Then
            Reply.Model = LKModelList.ModelList.FirstOrDefault
        Else
            Reply.SetError(LKModelList.ErrorContext)
        End If

        Return Reply

    End Function


    Public Async Function GroupEvidenceLookupByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupEvidenceModel))
        Dim TableName As String
        TableName = If(UseMasterDatabase, "tblGroupEvidenceMaster", "tblGroupEvidence")
        ' Returns every non-deleted local row for one group member, in the lookup's sort order.
        Return Await Me.GroupEvidenceLookupAsync(String.Format("{0}.GroupMemberID = '{1}'", TableName, GroupMemberID))
    End Function

    ''' <summary>
    ''' Requests a page of models from the remote service. Offset and Take are sent as query
    ''' parameters, and Take defaults to 10000 rows. IncludeArchive is formatted as True or False
    ''' text.
    ''' </summary>
    Public Async Function GetGroupEvidenceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of GroupEvidenceModel))
        Dim QueryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of GroupEvidenceModel)("GroupEvidence/GetGroupEvidenceModelList", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one model from the remote service by its key.
    ''' </summary>
    Public Async Function GetGroupEvidenceModelAsync(GroupEvidence As Guid) As Task(Of ServerModelReplyContext(Of GroupEvidenceModel))
        Dim QueryString As String = String.Format("GroupEvidence={0}", GroupEvidence)
        Return Await GetModelAsync(Of GroupEvidenceModel)("GroupEvidence", QueryString).ConfigureAwait(False)
    End Function


    Public Async Function GetGroupEvidenceModelListByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerModelListReplyContext(Of GroupEvidenceModel))
        Dim QueryString As String = String.Format("GroupMemberID={0}", GroupMemberID)
        ' Fetches from the remote service all models that belong to one group member.
        Return Await GetModelListAsync(Of GroupEvidenceModel)("GroupEvidence/GetGroupEvidenceModelListByGroupMemberID", QueryString).ConfigureAwait(False)
    End Function

    Public Async Function UpdateGroupEvidenceModelAsync(GroupEvidenceModel As GroupEvidenceModel) As Task(Of ServerReplyContext)
        Dim UpdateReply = Await UpdateModelAsync(Of GroupEvidenceModel)("GroupEvidence", GroupEvidenceModel).ConfigureAwait(False)
        ' Change tracking is reset only after the server accepts the update. After a failure the
        ' model keeps its pending state and can be sent again.
        If UpdateReply.Success Then GroupEvidenceModel.AcceptAllChanges()
        Return UpdateReply
    End Function

    Public Async Function UpdateGroupEvidenceModelListAsync(GroupEvidenceModels As List(Of GroupEvidenceModel)) As Task(Of ServerReplyContext)

        ' An empty input list returns a default reply without calling the server.
        If GroupEvidenceModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, and only those have their changes
            ' accepted afterwards. Unchanged models in the list are left as they are.
            Dim ModifiedList As List(Of GroupEvidenceModel) = GroupEvidenceModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim UpdateReply = Await Me.UpdateModelListAsync(Of GroupEvidenceModel)("GroupEvidence", ModifiedList).ConfigureAwait(False)
            If UpdateReply.Success Then
                For Each GroupEvidenceModel In ModifiedList
                    GroupEvidenceModel.AcceptAllChanges()
                Next
            End If
            Return UpdateReply
        Else
            Return New ServerReplyContext
        End If

    End Function


    Public Async Function GetGroupEvidenceToSyncAsync(LastSyncDateTime As Date, Offset As Integer,
                                                         Take As Integer,
                                                         CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) _
                                                       As Task(Of ServerLKModelListReplyContext(Of GroupEvidenceModel))
        ' Sends the sync window, paging values, customer, owner and split mode to the base class's
        ' sync fetch for the GroupEvidence route. The reply carries full models in a lookup-style
        ' list.
        Return Await Me.GetToSyncAsync(Of GroupEvidenceModel)("GroupEvidence", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
