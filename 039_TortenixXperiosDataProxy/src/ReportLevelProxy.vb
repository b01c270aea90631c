' Keeps report level records in a local SQLite table and exchanges them with a web API through the
' helpers of TortenixBaseProxy. Each local method works on tblReportLevel, or on
' tblReportLevelMaster when UseMasterDatabase is True. ValidateLocalTable checks the table's
' version and rebuilds the table when it is missing or out of date. The sync methods then insert,
' update, delete or flag rows, and the lookup methods read the rows that are not flagged as
' deleted through LookupSQL and ReadLookup. The web API methods hand their arguments to the base
' class's generic calls and mark models as unchanged once a save succeeds.
Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ReportLevelProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Sets none of the connection properties, so UseMasterDatabase, UseUnauthorisedAPIService and
    ''' APIKey keep whatever values the base class gives them.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Creates a ReportLevelProxy object with an APIKey, WebAPIService defaults to unauthorised service
    ''' </summary>
    ''' <param name="APIKey"></param>
    ''' <param name="UseMaster"></param>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey. Unlike the APIKey overload, this overload defaults UseUnauthorisedAPIService
    ''' to False.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Local Database Invocations"
    ''' <summary>
    ''' ReplyObject True means the table already existed at the expected version and nothing
    ''' changed. False means it was dropped and recreated, or that an error occurred. Callers must
    ''' check Success first, because a failed drop or create returns Success False while ReplyObject
    ''' may still be True.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblReportLevel"
        ' The same suffix rule appears in every local method and must match the table that
        ' ReportLevelModel.GetCreateSQLite builds for the same UseMasterDatabase flag.
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        ' For example, a stored version of 0 on an existing table leads to a drop, then the create
        ' statements, then ReplyObject False. A stored version of 1 on an existing table returns
        ' True untouched.
        Using db As New DatabaseConnection
            ' Expected Version No
            Dim ExpectedVersionNo As Integer = 1
            ' Get Local Table Version No
            Dim versionNoResult As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
            ' The Integer reply is converted to a Boolean reply with False, so the caller gets the
            ' original error context without getting a misleading True.
            If versionNoResult.Success = False Then
                ' An error was encountered while trying to get the local table data
                result = versionNoResult.AsServerObjectReplyContext(False)
                Return result
            End If
            ' Check table exists
            Dim tableExistsResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, db.Connection)
            If tableExistsResult.Success = False Then
                ' An error was encountered while trying to see if the table exists
                Return tableExistsResult
            End If
            ' Version No OK
            If versionNoResult.ReplyObject <> ExpectedVersionNo OrElse tableExistsResult.ReplyObject = False Then
                ' Need to drop/create the table
                ' Check for table existence
                If tableExistsResult.ReplyObject = True Then
                    ' Need to drop the table
                    Dim dropResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", db.Connection)
                    ' The drop runs only when the table existed. If the drop fails, the method
                    ' returns before any create statement, so the old table is left in place.
                    If dropResult.Success = False Then
                        ' Drop failed, return to caller
                        result.Success = False
                        result.ErrorContext = dropResult.ErrorContext
                        Return result
                    End If
                End If
                ' Create required table
                Dim sqlList As List(Of String) = ReportLevelModel.GetCreateSQLite(Me.UseMasterDatabase)
                ' Process the list of SQL commands
                For Each sqlCmd As String In sqlList
                    ' Execute the command and return on failure
                    Dim createResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sqlCmd, db.Connection)
                    ' The create statements run one at a time, in list order, outside any
                    ' transaction. A failure partway through leaves the statements that already
                    ' ran applied and skips the rest.
                    If createResult.Success = False Then
                        result.Success = False
                        result.ErrorContext = createResult.ErrorContext
                        Return result
                    End If
                Next
                ' Return false as we've had to amend the database structure
                result.ReplyObject = False
            End If
        End Using
        ' The result reaches this point with ReplyObject True only when the version matched and
        ' the table existed.
        Return result
    End Function

    ''' <summary>
    ''' Reads the current row of a reader that returned all the columns of the lookup table, such as
    ''' a reader from LookupSQL. ReportLevel is stored as text and parsed back into a Guid. The
    ''' other columns are converted implicitly from the reader's Object values.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKReportLevelModel
        Dim result As New LKReportLevelModel
        result.ReportLevel = Guid.Parse(sdr("ReportLevel"))
        result.LevelDsc = sdr("LevelDsc")
        result.Position = sdr("Position")
        result.NumericValue = sdr("NumericValue")
        result.ColourHex = sdr("ColourHex")
        result.Archive = sdr("Archive")
        Return result
    End Function

    ''' <summary>
    ''' Returns only the select statement, with no where or order clause, because
    ''' ReportLevelLookupAsync appends both directly after it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblReportLevel"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Inserts or updates every model inside one transaction. The commit is reached only when every
    ''' row succeeds. Any early return disposes the transaction without committing, so none of the
    ''' batch's changes are kept.
    ''' </summary>
    Public Async Function UpdateReportLevelListToSyncAsync(RecordInSync As Boolean, ReportLevelModels As List(Of ReportLevelModel)) As Task(Of ServerReplyContext)
        Dim Insert As SqliteCommand
        Dim CheckExist As SqliteCommand
        Dim Update As SqliteCommand
        Dim result As New ServerReplyContext
        Dim TableName As String = "tblReportLevel"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Using db As New DatabaseConnection
            ' Create transaction
            Using CurrentTransaction As SqliteTransaction = db.Connection.BeginTransaction(True)
                ' Create insert command
                CheckExist = New SqliteCommand("Select [ReportLevel] from " & TableName & " where ReportLevel = @ReportLevel", db.Connection, CurrentTransaction)
                CheckExist.CommandType = CommandType.Text
                ' The three commands are built once and reused for every model. Update does not
                ' touch RecordDeleted, so a row that was flagged as deleted stays flagged after an
                ' update, while Insert always writes RecordDeleted as 0.
                Update = New SqliteCommand("Update " & TableName & " Set [ReportLevel] = @ReportLevel,[LevelDsc] = @LevelDsc,[Position] = @Position,[NumericValue] = @NumericValue,[ColourHex] = @ColourHex,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportLevel]= @ReportLevel", db.Connection, CurrentTransaction)
                Update.CommandType = CommandType.Text
                Insert = New SqliteCommand("Insert into " & TableName & "([ReportLevel],[LevelDsc],[Position],[NumericValue],[ColourHex],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportLevel,@LevelDsc,@Position,@NumericValue,@ColourHex,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, CurrentTransaction)
                Insert.CommandType = CommandType.Text
                Try
                    For Each u As ReportLevelModel In ReportLevelModels
                        'check exists
                        Dim exists As Boolean = False
                        ' Clearing is required because the command is reused. Without it, each
                        ' pass would add another @ReportLevel parameter to the same command.
                        CheckExist.Parameters.Clear()
                        ' Guids are stored in their default string form. The delete and lookup
                        ' methods compare against the same form, so all of them must keep
                        ' formatting Guids the same way.
                        CheckExist.Parameters.AddWithValue("@ReportLevel", u.ReportLevel.ToString())
                        Try
                            Using exist_reader As SqliteDataReader = Await CheckExist.ExecuteReaderAsync()
                                ' Any returned row counts as a match. The row's contents are never
                                ' read.
                                Do While exist_reader.Read()
                                    exists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CheckExist)
                            Return result
                        End Try
                        ' update
                        If exists = True Then
                            Update.Parameters.Clear()
                            Try
                                Update.Parameters.AddWithValue("@ReportLevel", u.ReportLevel.ToString())
                                Update.Parameters.AddWithValue("@LevelDsc", u.LevelDsc)
                                Update.Parameters.AddWithValue("@Position", u.Position)
                                Update.Parameters.AddWithValue("@NumericValue", u.NumericValue)
                                Update.Parameters.AddWithValue("@ColourHex", u.ColourHex)
                                Update.Parameters.AddWithValue("@Archive", u.Archive)
                                ' RecordInSync True treats the record as already matching the
                                ' server: ModifiedDateTime is set to null and LastSyncDateTime is
                                ' stamped with the local time now. False marks a local edit:
                                ' ModifiedDateTime gets the time now and the model's own
                                ' LastSyncDateTime is kept. Times are written as text to the
                                ' millisecond.
                                If RecordInSync = True Then
                                    Update.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    Update.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", u.LastSyncDateTime))
                                End If
                                Await Update.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Update)
                                Return result
                            End Try
                        Else
                            ' insert
                            Try
                                ' The timestamps follow the same RecordInSync rules as the update
                                ' branch. RecordDeleted is written as the literal 0 in the SQL, so
                                ' it takes no parameter.
                                Insert.Parameters.Clear()
                                Insert.Parameters.AddWithValue("@ReportLevel", u.ReportLevel.ToString())
                                Insert.Parameters.AddWithValue("@LevelDsc", u.LevelDsc)
                                Insert.Parameters.AddWithValue("@Position", u.Position)
                                Insert.Parameters.AddWithValue("@NumericValue", u.NumericValue)
                                Insert.Parameters.AddWithValue("@ColourHex", u.ColourHex)
                                Insert.Parameters.AddWithValue("@Archive", u.Archive)
                                If RecordInSync = True Then
                                    Insert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    Insert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", u.LastSyncDateTime))
                                End If
                                Await Insert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Insert)
                                Return result
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures that happen outside the per-command try blocks, such as
                    ' while enumerating the model list. Because no command is involved, it reports
                    ' the connection string instead of the command text.
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return result
                End Try
                ' Reached only after every model has been written, which makes the batch
                ' all-or-nothing.
                CurrentTransaction.Commit()
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. With False, RecordDeleted is set to 1,
    ''' so the lookups hide the row while it is kept for a later sync. A command error is stored in
    ''' result, but execution still continues to the commit below.
    ''' </summary>
    Public Async Function DeleteReportLevelToSyncAsync(RecordInSync As Boolean, ReportLevel As Guid) As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext
        Dim TableName As String = "tblReportLevel"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Using db As New DatabaseConnection
            ' Create transaction
            Using CurrentTransaction As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [ReportLevel] = @ReportLevel", db.Connection, CurrentTransaction)
                        cmd.CommandType = CommandType.Text
                        Try
                            ' Uses the same Guid string form that the upsert stores, so the where
                            ' clause can match.
                            cmd.Parameters.AddWithValue("@ReportLevel", ReportLevel.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportLevel] = @ReportLevel", db.Connection, CurrentTransaction)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@ReportLevel", ReportLevel.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' Runs whether or not the command succeeded. Callers learn about a failure only
                ' from result.Success.
                CurrentTransaction.Commit()
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Deletes or flags, in one statement, every row whose ReportLevel appears in the list. The
    ''' RecordInSync switch works as in DeleteReportLevelToSyncAsync, and a command error likewise
    ''' does not stop the commit.
    ''' </summary>
    Public Async Function DeleteReportLevelListToSyncAsync(RecordInSync As Boolean, syncReportLevelGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext
        Dim TableName As String = "tblReportLevel"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim exclusionList As String = ""
        ' Each Guid is quoted as text and joined with commas. For two Guids the list reads
        ' '<first>','<second>', which is placed inside In ( ). It is built as SQL text rather than
        ' as parameters.
        For Each g As Guid In syncReportLevelGuids
            ' A comma is added before every item except the first.
            If exclusionList <> "" Then exclusionList &= ","
            exclusionList &= "'" & g.ToString & "'"
        Next
        Using db As New DatabaseConnection
            ' Create transaction
            Using CurrentTransaction As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [ReportLevel] In (" & exclusionList & ")", db.Connection, CurrentTransaction)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ReportLevel] In (" & exclusionList & ")", db.Connection, CurrentTransaction)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                CurrentTransaction.Commit()
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Predicate is a raw SQL fragment. It is wrapped in parentheses before being ANDed with the
    ''' RecordDeleted filter, so an OR inside it cannot bring back deleted rows. For example,
    ''' Predicate "x" on the non-master table gives "Select * from tblReportLevel where (x) and
    ''' tblReportLevel.RecordDeleted = 0 order by tblReportLevel.LevelDsc".
    ''' </summary>
    Public Async Function ReportLevelLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportLevelModel))
        Dim result As New ServerLKModelListReplyContext(Of LKReportLevelModel)
        Dim resultList As New List(Of LKReportLevelModel)
        Dim TableName As String = "tblReportLevel"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim SQL As String = ""
        ' The base class's sort order is appended as is, so it must already contain the "order by"
        ' keywords. An empty value falls back to sorting by LevelDsc.
        Dim OrderBy As String = GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = "order by " & TableName & ".LevelDsc"
        SQL = LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If
        Using db As New DatabaseConnection
            ' A plain read with no transaction. Each row is mapped through ReadLookup, so the
            ' select must keep returning every column that ReadLookup reads.
            Using cmd As New SqliteCommand(SQL, db.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        Do While sdr.Read()
                            resultList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' When no rows match, ModelList is set to an empty list rather than left
                    ' unset.
                    result.ModelList = resultList
                    Return result
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return result
                End Try
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Builds a predicate on the table-qualified ReportLevel column, compared as quoted text, and
    ''' passes it through the full lookup. The deleted filter and sort order therefore apply here
    ''' too.
    ''' </summary>
    Public Async Function ReportLevelLookupItemAsync(ByVal ReportLevel As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportLevelModel))
        Dim result As New ServerLKModelReplyContext(Of LKReportLevelModel)
        Dim listResult As ServerLKModelListReplyContext(Of LKReportLevelModel)
        Dim TableName As String = ""
        ' Must produce the same table name as ReportLevelLookupAsync, or the qualified column in
        ' the predicate would not exist in the query.
        TableName = If(Me.UseMasterDatabase = True, "tblReportLevelMaster", "tblReportLevel")
        listResult = Await ReportLevelLookupAsync(String.Format(TableName & ".ReportLevel = '{0}'", ReportLevel))
        If listResult.Success = True Then
            ' Takes the first match, or the default value when no row matches or the row is
            ' flagged as deleted.
            result.Model = listResult.ModelList.FirstOrDefault
        Else
            ' Copies the lookup's error context into this single-item reply.
            result.SetError(listResult.ErrorContext, "")
        End If
        Return result
    End Function

#End Region

#Region "Web API Invocations"
#Region "Single Model Proxy Web API Methods"
    Public Async Function GetReportLevelModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportLevelModel))
        ' Booleans format as "True" or "False", so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000". Offset and Take let the caller page through
        ' large lists.
        Dim Args = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of ReportLevelModel)("ReportLevel/GetReportLevelModelList", Args).ConfigureAwait(False)
    End Function

    Public Async Function GetReportLevelModelAsync(ByVal ReportLevel As Guid) As Task(Of ServerModelReplyContext(Of ReportLevelModel))
        ' The Guid is formatted in its default string form.
        Dim Args = String.Format("ReportLevel={0}", ReportLevel)
        Return Await Me.GetModelAsync(Of ReportLevelModel)("ReportLevel", Args).ConfigureAwait(False)
    End Function

    Public Async Function UpdateReportLevelModelAsync(ByVal ReportLevelModel As ReportLevelModel) As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext = Await Me.UpdateModelAsync(Of ReportLevelModel)("ReportLevel", ReportLevelModel).ConfigureAwait(False)
        ' Changes are accepted only after a successful save, so a failed model keeps its added,
        ' modified or deleted state and can be sent again.
        If result.Success = True Then ReportLevelModel.AcceptAllChanges()
        Return result
    End Function

    Public Async Function UpdateReportLevelModelListAsync(ByVal ReportLevelModels As List(Of ReportLevelModel)) As Task(Of ServerReplyContext)
        If ReportLevelModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If the list has items but none of
            ' them changed, the API is still called with an empty list.
            Dim modelList As List(Of ReportLevelModel) = ReportLevelModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim result As ServerReplyContext = Await Me.UpdateModelListAsync(Of ReportLevelModel)("ReportLevel", modelList).ConfigureAwait(False)
            If result.Success = True Then
                ' Only the models that were sent are marked as accepted. Unchanged models in the
                ' input list are left as they are.
                For Each mdl As ReportLevelModel In modelList
                    mdl.AcceptAllChanges()
                Next
            End If
            Return result
        Else
            ' An empty input list returns a fresh reply without calling the API.
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetReportLevelToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportLevelModel))
        ' The base call takes the sync window, paging and ownership arguments. Its reply is a
        ' lookup-list reply type, but it carries full ReportLevelModel objects.
        Return Await Me.GetToSyncAsync(Of ReportLevelModel)("ReportLevel", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateReportLevelToSyncAsync(RecordInSync As Boolean, ReportLevelModel As ReportLevelModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a list, so a single-record sync uses the same transaction and
        ' insert-or-update logic as a batch.
        Return Await UpdateReportLevelListToSyncAsync(RecordInSync, New List(Of ReportLevelModel) From {ReportLevelModel})
    End Function

#End Region
#End Region
End Class
