' Keeps a local SQLite copy of vision observation questions in step with a remote service, and
' serves lookups from that copy. ValidateLocalTable runs before every local operation. It creates
' or rebuilds the plain or Master table when the version recorded in tblSyncTables differs, then
' caches the table name so later calls skip the check. The server methods turn their arguments
' into query-string predicates for the inherited GetListAsync, GetAsync, UpdateAsync and
' GetToSyncAsync. The sync methods insert, update or delete local rows, with RecordInSync choosing
' the timestamp handling and hard or soft deletion, while the lookup methods read rows with
' RecordDeleted = 0 back through ReadLookup.
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Every method derives its table name the same way: tblVisionObservationQuestion, with Master
''' appended when the Master flag is set. The plain and Master tables are therefore validated,
''' filled and queried independently of each other.
''' </summary>
Public Class VisionObservationQuestionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey at whatever default the base proxy gives it.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property, which the base class's server calls can
    ''' use.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local database actions "
    ''' <summary>
    ''' Makes sure the local table exists at schema version vcMinimumVersionNo. ReplyObject comes
    ''' back True when the table was already valid and False when it was just created or rebuilt. On
    ''' any failing step, Success is False and that step's ErrorContext is copied in.
    ''' </summary>
    Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        Dim Reply = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim sLocalTableName = "tblVisionObservationQuestion"
        If UseMasterDatabase Then
            sLocalTableName = sLocalTableName & "Master"
        End If

        ' The table was already checked against this LocalDatabase, so the version lookup and all
        ' DDL are skipped and True is returned. The name is added only after every step succeeds,
        ' so a failed validation is tried again on the next call.
        If LocalDatabase.ValidatedObjectList.Contains(sLocalTableName) Then Return Reply

        ' Schema version of the CREATE TABLE below. Any mismatch with the stored version drops and
        ' rebuilds the table, discarding its local rows. A column change needs this number raised
        ' together with the literal 1 written to tblSyncTables further down; otherwise the two
        ' disagree on every call after the cache is lost.
        Dim vcMinimumVersionNo = 1

        '  So,the table is there, but is it the correct version?
        Dim svrLocalTableVersionNoReply = LocalDatabase.GetLocalObjectVersionNo(sLocalTableName)
        ' Without a readable version number the table's state cannot be judged, so the failure is
        ' converted to a Boolean reply and returned.
        If Not svrLocalTableVersionNoReply.Success Then
            Reply = svrLocalTableVersionNoReply.asServerObjectReplyContext(False)
            Return Reply
        End If

        '  If the table does not exist.
        Dim svrTableExistsReply = LocalDatabase.TableExists(sLocalTableName)
        ' The existence reply already has the method's return type, so it is handed back unchanged
        ' when the check itself fails.
        If Not svrTableExistsReply.Success Then Return svrTableExistsReply

        ' Worked cases: a stored version of 0 with the table present drops and recreates the
        ' table, then updates tblSyncTables. A version of -1 with no table creates the table and
        ' inserts a tblSyncTables row. A version of 1 with the table present skips this whole
        ' block and leaves ReplyObject True.
        If (svrLocalTableVersionNoReply.ReplyObject <> vcMinimumVersionNo) OrElse (Not svrTableExistsReply.ReplyObject) Then
            If svrTableExistsReply.ReplyObject Then
                ' The drop runs only when the table exists, because dropping a missing table would
                ' fail the rebuild.
                Dim sqlDropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & sLocalTableName & "")
                If Not sqlDropReply.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = sqlDropReply.ErrorContext
                    Return Reply
                End If
            End If

            Dim sqlCreate = New StringBuilder
            sqlCreate.AppendLine("CREATE TABLE " & sLocalTableName & "(")
            ' GUID keys are stored as text. This matches the ToString calls in the sync writes and
            ' the Guid.Parse calls in ReadLookup.
            sqlCreate.AppendLine("  [VisionObservationQuestion] [text]  Not NULL Primary Key, ")
            sqlCreate.AppendLine("  [VisionObservationQuestionDsc] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [VisionObservationQuestionNo] [tinyint]  Not NULL, ")
            sqlCreate.AppendLine("  [VisionObservationCategory] [text]  Not NULL, ")
            sqlCreate.AppendLine("  [QuestionExplanation] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer1] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer2] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer3] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer4] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer5] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer6] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer7] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer8] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer1Points] [tinyint]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer2Points] [tinyint]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer3Points] [tinyint]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer4Points] [tinyint]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer5Points] [tinyint]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer6Points] [tinyint]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer7Points] [tinyint]  Not NULL, ")
            sqlCreate.AppendLine("  [Answer8Points] [tinyint]  Not NULL, ")
            sqlCreate.AppendLine("  [Archive] [bit]  Not NULL, ")
            ' Soft-delete flag. The delete methods set it to 1 when RecordInSync is False, and
            ' every lookup filters on RecordDeleted = 0.
            sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            ' Must allow NULL because the sync writes store DBNull here for records passed as
            ' already in sync.
            sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

            Dim sqlCreateReply = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not sqlCreateReply.Success Then
                Reply.Success = False
                Reply.ErrorContext = sqlCreateReply.ErrorContext
                Return Reply
            End If

            ' Added an appropriate Index based on the VisionObservationCategory field.
            sqlCreate = New StringBuilder
            ' Indexes the column that
            ' VisionObservationQuestionLookupByVisionObservationCategoryAsync filters on. The
            ' index name is built from the table name, for example
            ' tblVisionObservationQuestionMaster_VisionObservationCategory, so the plain and
            ' Master indexes do not clash.
            sqlCreate.AppendLine("CREATE INDEX " & sLocalTableName & "_VisionObservationCategory On " & sLocalTableName & " (VisionObservationCategory)")

            sqlCreateReply = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not sqlCreateReply.Success Then
                Reply.Success = False
                Reply.ErrorContext = sqlCreateReply.ErrorContext
                Return Reply
            End If

            ' A version of -1 is handled as no tblSyncTables row existing for this table, so one
            ' is inserted. Any other stored version is overwritten with 1.
            If svrLocalTableVersionNoReply.ReplyObject = -1 Then
                sqlCreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & sLocalTableName & "',1)")
                If Not sqlCreateReply.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = sqlCreateReply.ErrorContext
                    Return Reply
                End If
            Else
                sqlCreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & sLocalTableName & "'")
                If Not sqlCreateReply.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = sqlCreateReply.ErrorContext
                    Return Reply
                End If
            End If

            ' Tells callers that the table is freshly created and holds no local rows.
            Reply.ReplyObject = False
        End If

        ' Cached only once every step has succeeded, so later calls return True at the top without
        ' touching the database.
        LocalDatabase.ValidatedObjectList.Add(sLocalTableName)

        Return Reply
    End Function

    'Read into a properly typed modelobject
    Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKVisionObservationQuestionModel
        ' Maps the reader's current row to a lookup model. The two GUID columns are stored as text
        ' and parsed back, so malformed text throws a FormatException, which the calling lookup's
        ' Catch turns into an error reply. RecordDeleted, ModifiedDateTime and LastSyncDateTime
        ' are not read into the model.
        Dim ReturnObject = New LKVisionObservationQuestionModel With {
            .VisionObservationQuestion = Guid.Parse(sdr("VisionObservationQuestion")),
            .VisionObservationQuestionDsc = sdr("VisionObservationQuestionDsc"),
            .VisionObservationQuestionNo = sdr("VisionObservationQuestionNo"),
            .VisionObservationCategory = Guid.Parse(sdr("VisionObservationCategory")),
            .QuestionExplanation = sdr("QuestionExplanation"),
            .Answer1 = sdr("Answer1"),
            .Answer2 = sdr("Answer2"),
            .Answer3 = sdr("Answer3"),
            .Answer4 = sdr("Answer4"),
            .Answer5 = sdr("Answer5"),
            .Answer6 = sdr("Answer6"),
            .Answer7 = sdr("Answer7"),
            .Answer8 = sdr("Answer8"),
            .Answer1Points = sdr("Answer1Points"),
            .Answer2Points = sdr("Answer2Points"),
            .Answer3Points = sdr("Answer3Points"),
            .Answer4Points = sdr("Answer4Points"),
            .Answer5Points = sdr("Answer5Points"),
            .Answer6Points = sdr("Answer6Points"),
            .Answer7Points = sdr("Answer7Points"),
            .Answer8Points = sdr("Answer8Points"),
            .Archive = sdr("Archive")
        }
        Return ReturnObject
    End Function

    ''' <summary>
    ''' Unfiltered select of every column. Each lookup appends its own where clause, and each of
    ''' those clauses includes the RecordDeleted = 0 filter.
    ''' </summary>
    Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim sLocalTableName = "tblVisionObservationQuestion"
        If UseMasterDatabase Then
            sLocalTableName = sLocalTableName & "Master"
        End If
        Return "Select * from " & sLocalTableName & ""
    End Function

#End Region
#Region "Server communication"
    Public Async Function GetVisionObservationQuestionListAsync(IncludeArchive As Boolean,
                                           ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionModel))
        ' Offset and Take page the server list. For example, IncludeArchive False, Offset 40 and
        ' Take 20 give the predicate IncludeArchive=False&Offset=40&Take=20.
        Dim sPredicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion/GetVisionObservationQuestionListAsync", sPredicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationQuestionAsync(VisionObservationQuestion As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VisionObservationQuestionModel))
        Dim sPredicate = $"VisionObservationQuestion={VisionObservationQuestion}"
        ' Uses the bare "VisionObservationQuestion" route with the key as the predicate, while the
        ' list calls name a full action route.
        Return Await GetAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion", sPredicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationQuestionByVisionObservationCategoryAsync(ByVal VisionObservationCategory As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionModel))
        Dim sPredicate = $"VisionObservationCategory={VisionObservationCategory}"
        ' Filters on the server side by category; the local counterpart is
        ' VisionObservationQuestionLookupByVisionObservationCategoryAsync.
        Return Await GetListAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion/GetVisionObservationQuestionByVisionObservationCategoryAsync", sPredicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateVisionObservationQuestionAsync(VisionObservationQuestionModel As VisionObservationQuestionModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Cmd As ServerReplyContext
        Cmd = Await UpdateAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion", VisionObservationQuestionModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful update, so a failed save keeps the model's
        ' pending changes for a retry.
        If Cmd.Success Then
            VisionObservationQuestionModel.AcceptAllChanges()
        End If
        Return Cmd
    End Function

#End Region
#Region "Local Sync"
    ''' <summary>
    ''' Fetches server records changed since LastSyncDateTime, paged by Offset and Take, after
    ''' making sure the matching local table exists.
    ''' </summary>
    Public Async Function GetVisionObservationQuestionToSyncAsync(ByVal LastSyncDateTime As Date,
                                             ByVal Offset As Integer, ByVal Take As Integer,
                                             Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionObservationQuestionModel))

        Dim svrTableValidated = ValidateLocalTable(UseMasterDatabase)
        If svrTableValidated.Success Then
            ' Passes on whether the local table already existed at the right version (True) or was
            ' just created empty (False).
            Return Await GetToSyncAsync(Of syncVisionObservationQuestionModel)("VisionObservationQuestion", svrTableValidated.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            '  Something went wrong. Return the error.
            Dim sqlReply = New ServerLKModelListReplyContext(Of syncVisionObservationQuestionModel)
            ' Validation failed, so no server call is made and the validation error is returned in
            ' the list reply type.
            sqlReply.SetError(svrTableValidated.ErrorContext, "")
            Return sqlReply
        End If
    End Function


    ''' <summary>
    ''' Wraps the single model in a one-item list so the single-record and list paths share one
    ''' implementation.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionToSyncAsync(ByVal RecordInSync As Boolean,
                                                                     ByVal syncVisionObservationQuestionModel As syncVisionObservationQuestionModel,
                                                                     Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim syncList As New List(Of syncVisionObservationQuestionModel)
        syncList.Add(syncVisionObservationQuestionModel)
        Return Await UpdateVisionObservationQuestionListToSyncAsync(RecordInSync, syncList, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Writes each synced model into the local table, updating it when its key already exists and
    ''' inserting it otherwise. It returns on the first failing item with that command's text
    ''' attached. Items written before the failure stay written, because no transaction wraps the
    ''' loop.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionListToSyncAsync(ByVal RecordInSync As Boolean,
                                                                     ByVal syncVisionObservationQuestionModels As List(Of syncVisionObservationQuestionModel),
                                                            Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim svrTableValidated = ValidateLocalTable(UseMasterDatabase)
        ' Without a valid table none of the commands below could run, so the validation error is
        ' returned straight away.
        If Not svrTableValidated.Success Then Return svrTableValidated.ToServerReplyContext

        Dim sLocalTableName = "tblVisionObservationQuestion"
        If UseMasterDatabase Then
            sLocalTableName = sLocalTableName & "Master"
        End If

        ' Existence probe by primary key. It is prepared once and reused for each item after its
        ' parameters are cleared.
        Dim updateCmd As SqliteCommand = New SqliteCommand("Select [VisionObservationQuestion] from " & sLocalTableName & " where VisionObservationQuestion = @VisionObservationQuestion", LocalDatabase.LocalDatabaseConnection)
        updateCmd.CommandType = System.Data.CommandType.Text

        ' Rewrites every column, including the key itself with the same value. RecordDeleted is
        ' not in the Set list, so an update leaves it unchanged.
        Dim updateDetailCmd As SqliteCommand = New SqliteCommand("Update " & sLocalTableName & " Set [VisionObservationQuestion] = @VisionObservationQuestion,[VisionObservationQuestionDsc] = @VisionObservationQuestionDsc,[VisionObservationQuestionNo] = @VisionObservationQuestionNo,[VisionObservationCategory] = @VisionObservationCategory,[QuestionExplanation] = @QuestionExplanation,[Answer1] = @Answer1,[Answer2] = @Answer2,[Answer3] = @Answer3,[Answer4] = @Answer4,[Answer5] = @Answer5,[Answer6] = @Answer6,[Answer7] = @Answer7,[Answer8] = @Answer8,[Answer1Points] = @Answer1Points,[Answer2Points] = @Answer2Points,[Answer3Points] = @Answer3Points,[Answer4Points] = @Answer4Points,[Answer5Points] = @Answer5Points,[Answer6Points] = @Answer6Points,[Answer7Points] = @Answer7Points,[Answer8Points] = @Answer8Points,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservationQuestion]= @VisionObservationQuestion", LocalDatabase.LocalDatabaseConnection)
        updateDetailCmd.CommandType = System.Data.CommandType.Text

        ' New rows always start with RecordDeleted 0, so they are visible to the lookups.
        Dim insertCmd As SqliteCommand = New SqliteCommand("Insert into " & sLocalTableName & "([VisionObservationQuestion],[VisionObservationQuestionDsc],[VisionObservationQuestionNo],[VisionObservationCategory],[QuestionExplanation],[Answer1],[Answer2],[Answer3],[Answer4],[Answer5],[Answer6],[Answer7],[Answer8],[Answer1Points],[Answer2Points],[Answer3Points],[Answer4Points],[Answer5Points],[Answer6Points],[Answer7Points],[Answer8Points],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservationQuestion,@VisionObservationQuestionDsc,@VisionObservationQuestionNo,@VisionObservationCategory,@QuestionExplanation,@Answer1,@Answer2,@Answer3,@Answer4,@Answer5,@Answer6,@Answer7,@Answer8,@Answer1Points,@Answer2Points,@Answer3Points,@Answer4Points,@Answer5Points,@Answer6Points,@Answer7Points,@Answer8Points,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertCmd.CommandType = System.Data.CommandType.Text

        Dim sqlreply As New ServerReplyContext
        Try

            ' True when the probe found the item's key, which routes the item to the update
            ' command instead of the insert.
            Dim id As Boolean
            For Each uItem As syncVisionObservationQuestionModel In syncVisionObservationQuestionModels
                ' Reset for each item, so one existing record does not force the next item into
                ' the update branch.
                id = False
                'Make sure the data exists
                If Not LocalDatabase.IsNewDatabase Then
                    updateCmd.Parameters.Clear()
                    id = False
                    updateCmd.Parameters.AddWithValue("@VisionObservationQuestion", uItem.VisionObservationQuestion.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await updateCmd.ExecuteReaderAsync()
                            ' Any returned row marks the item as existing. The key is the primary
                            ' key, so at most one row can match.
                            Do While Await sdr.ReadAsync
                                id = True
                            Loop
                        End Using
                    Catch ex As Exception
                        sqlreply.Success = False
                        ' The probe failed, so the loop stops here. Finally still disposes all
                        ' three commands.
                        sqlreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        sqlreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                        Return sqlreply
                    End Try
                End If

                '  What method should we execute?
                If id Then
                    '  Updating the record.
                    updateDetailCmd.Parameters.Clear()
                    ' Update branch. Parameters are cleared first because the same command object
                    ' is reused for each item in the list.
                    Try
                        updateDetailCmd.Parameters.AddWithValue("@VisionObservationQuestion", uItem.VisionObservationQuestion.ToString)
                        updateDetailCmd.Parameters.AddWithValue("@VisionObservationQuestionDsc", uItem.VisionObservationQuestionDsc)
                        updateDetailCmd.Parameters.AddWithValue("@VisionObservationQuestionNo", uItem.VisionObservationQuestionNo)
                        updateDetailCmd.Parameters.AddWithValue("@VisionObservationCategory", uItem.VisionObservationCategory.ToString)
                        updateDetailCmd.Parameters.AddWithValue("@QuestionExplanation", uItem.QuestionExplanation)
                        updateDetailCmd.Parameters.AddWithValue("@Answer1", uItem.Answer1)
                        updateDetailCmd.Parameters.AddWithValue("@Answer2", uItem.Answer2)
                        updateDetailCmd.Parameters.AddWithValue("@Answer3", uItem.Answer3)
                        updateDetailCmd.Parameters.AddWithValue("@Answer4", uItem.Answer4)
                        updateDetailCmd.Parameters.AddWithValue("@Answer5", uItem.Answer5)
                        updateDetailCmd.Parameters.AddWithValue("@Answer6", uItem.Answer6)
                        updateDetailCmd.Parameters.AddWithValue("@Answer7", uItem.Answer7)
                        updateDetailCmd.Parameters.AddWithValue("@Answer8", uItem.Answer8)
                        updateDetailCmd.Parameters.AddWithValue("@Answer1Points", uItem.Answer1Points)
                        updateDetailCmd.Parameters.AddWithValue("@Answer2Points", uItem.Answer2Points)
                        updateDetailCmd.Parameters.AddWithValue("@Answer3Points", uItem.Answer3Points)
                        updateDetailCmd.Parameters.AddWithValue("@Answer4Points", uItem.Answer4Points)
                        updateDetailCmd.Parameters.AddWithValue("@Answer5Points", uItem.Answer5Points)
                        updateDetailCmd.Parameters.AddWithValue("@Answer6Points", uItem.Answer6Points)
                        updateDetailCmd.Parameters.AddWithValue("@Answer7Points", uItem.Answer7Points)
                        updateDetailCmd.Parameters.AddWithValue("@Answer8Points", uItem.Answer8Points)
                        updateDetailCmd.Parameters.AddWithValue("@Archive", uItem.Archive)
                        ' RecordInSync True means the row now matches the server: ModifiedDateTime
                        ' is cleared and LastSyncDateTime is set to now. False marks a local
                        ' change: ModifiedDateTime is set to now and the item's own
                        ' LastSyncDateTime is kept.
                        If RecordInSync Then
                            updateDetailCmd.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            ' Stored as text in yyyy-MM-dd HH:mm format, local time, to the minute
                            ' with seconds dropped.
                            updateDetailCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            updateDetailCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            updateDetailCmd.Parameters.AddWithValue("@LastSyncDateTime", uItem.LastSyncDateTime)
                        End If

                        Await updateDetailCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sqlreply.Success = False
                        sqlreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        sqlreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateDetailCmd)
                        Return sqlreply
                    End Try
                Else
                    ' Insert branch. It takes the same parameters and the same timestamp rule as
                    ' the update branch, and RecordDeleted is fixed to 0 in the SQL.
                    Try
                        insertCmd.Parameters.Clear()
                        insertCmd.Parameters.AddWithValue("@VisionObservationQuestion", uItem.VisionObservationQuestion.ToString)
                        insertCmd.Parameters.AddWithValue("@VisionObservationQuestionDsc", uItem.VisionObservationQuestionDsc)
                        insertCmd.Parameters.AddWithValue("@VisionObservationQuestionNo", uItem.VisionObservationQuestionNo)
                        insertCmd.Parameters.AddWithValue("@VisionObservationCategory", uItem.VisionObservationCategory.ToString)
                        insertCmd.Parameters.AddWithValue("@QuestionExplanation", uItem.QuestionExplanation)
                        insertCmd.Parameters.AddWithValue("@Answer1", uItem.Answer1)
                        insertCmd.Parameters.AddWithValue("@Answer2", uItem.Answer2)
                        insertCmd.Parameters.AddWithValue("@Answer3", uItem.Answer3)
                        insertCmd.Parameters.AddWithValue("@Answer4", uItem.Answer4)
                        insertCmd.Parameters.AddWithValue("@Answer5", uItem.Answer5)
                        insertCmd.Parameters.AddWithValue("@Answer6", uItem.Answer6)
                        insertCmd.Parameters.AddWithValue("@Answer7", uItem.Answer7)
                        insertCmd.Parameters.AddWithValue("@Answer8", uItem.Answer8)
                        insertCmd.Parameters.AddWithValue("@Answer1Points", uItem.Answer1Points)
                        insertCmd.Parameters.AddWithValue("@Answer2Points", uItem.Answer2Points)
                        insertCmd.Parameters.AddWithValue("@Answer3Points", uItem.Answer3Points)
                        insertCmd.Parameters.AddWithValue("@Answer4Points", uItem.Answer4Points)
                        insertCmd.Parameters.AddWithValue("@Answer5Points", uItem.Answer5Points)
                        insertCmd.Parameters.AddWithValue("@Answer6Points", uItem.Answer6Points)
                        insertCmd.Parameters.AddWithValue("@Answer7Points", uItem.Answer7Points)
                        insertCmd.Parameters.AddWithValue("@Answer8Points", uItem.Answer8Points)
                        insertCmd.Parameters.AddWithValue("@Archive", uItem.Archive)
                        ' The timestamp choice matches the update branch, so a record gets the
                        ' same timestamps whether it was inserted or updated.
                        If RecordInSync Then
                            insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            insertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            insertCmd.Parameters.AddWithValue("@LastSyncDateTime", uItem.LastSyncDateTime)
                        End If

                        Await insertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sqlreply.Success = False
                        sqlreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        sqlreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                        Return sqlreply
                    End Try
                End If
            Next

        Catch ex As Exception
            ' Reached only by exceptions raised outside the three inner Try blocks. The connection
            ' string is attached instead of a command's text.
            sqlreply.Success = False
            sqlreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            sqlreply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early Returns inside the loop, so the reused
            ' commands are always disposed.
            updateCmd.Dispose()
            updateDetailCmd.Dispose()
            insertCmd.Dispose()
        End Try
        ' For an empty list the loop never runs, and the newly created reply is returned
        ' unchanged.
        Return sqlreply

    End Function


    ''' <summary>
    ''' Removes one record from the local table. RecordInSync True deletes the row outright, while
    ''' False only sets RecordDeleted so the lookups hide it.
    ''' </summary>
    Public Async Function DeleteVisionObservationQuestionToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationQuestion As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim svrTableValidated = ValidateLocalTable(UseMasterDatabase)
        If Not svrTableValidated.Success Then Return svrTableValidated.ToServerReplyContext

        Dim sLocalTableName = "tblVisionObservationQuestion"
        If UseMasterDatabase Then
            sLocalTableName = sLocalTableName & "Master"
        End If

        Dim sqlReply As New ServerReplyContext
        ' The row is physically removed, so nothing about this record is left in the local table.
        If RecordInSync Then
            Using deleteCmd As SqliteCommand = New SqliteCommand("Delete from " & sLocalTableName & " where [VisionObservationQuestion] = @VisionObservationQuestion", LocalDatabase.LocalDatabaseConnection)
                deleteCmd.CommandType = System.Data.CommandType.Text
                Try
                    deleteCmd.Parameters.AddWithValue("@VisionObservationQuestion", VisionObservationQuestion.ToString)
                    Await deleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sqlReply.Success = False
                    sqlReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The error is recorded but not returned here. Control falls through to the
                    ' single Return at the end, after Using has disposed the command.
                    sqlReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                End Try
            End Using
        Else
            '  Mark the record as deleted.
            Using updateCmd As SqliteCommand = New SqliteCommand("Update " & sLocalTableName & " Set RecordDeleted = 1 where [VisionObservationQuestion] = @VisionObservationQuestion", LocalDatabase.LocalDatabaseConnection)
                ' The row stays in the table with RecordDeleted = 1, so every lookup that filters
                ' on RecordDeleted = 0 skips it.
                updateCmd.CommandType = System.Data.CommandType.Text
                Try
                    updateCmd.Parameters.AddWithValue("@VisionObservationQuestion", VisionObservationQuestion.ToString)
                    Await updateCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sqlReply.Success = False
                    sqlReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sqlReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                End Try
            End Using
        End If
        ' Success or the captured error from whichever branch ran.
        Return sqlReply
    End Function


    ''' <summary>
    ''' List form of the delete, handled as one IN statement rather than a call per key. Its
    ''' RecordInSync meaning matches DeleteVisionObservationQuestionToSyncAsync.
    ''' </summary>
    Public Async Function DeleteVisionObservationQuestionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationQuestionGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim svrTableValidated = ValidateLocalTable(UseMasterDatabase)
        If Not svrTableValidated.Success Then Return svrTableValidated.ToServerReplyContext

        Dim sLocalTableName = "tblVisionObservationQuestion"
        If UseMasterDatabase Then
            sLocalTableName = sLocalTableName & "Master"
        End If
        ' Builds a quoted, comma-separated key list. For example, two GUIDs a and b give 'a','b',
        ' matching the text form in which the keys are stored.
        Dim sIDList As String = ""
        For Each gItem As Guid In syncVisionObservationQuestionGuids
            If sIDList <> "" Then
                sIDList = sIDList & ","
            End If
            ' The comma is added only before the second and later entries, so the list never
            ' starts or ends with a separator.
            sIDList = sIDList & "'" & gItem.ToString & "'"
        Next


        Dim sqlReply As New ServerReplyContext
        If RecordInSync Then
            ' A single statement covers all keys, so either the whole batch runs or its one error
            ' is reported.
            Using deleteCmd As SqliteCommand = New SqliteCommand("Delete from " & sLocalTableName & " where [VisionObservationQuestion] In (" & sIDList & ")", LocalDatabase.LocalDatabaseConnection)
                deleteCmd.CommandType = System.Data.CommandType.Text
                Try
                    Await deleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sqlReply.Success = False
                    sqlReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sqlReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                End Try
            End Using
        Else
            '  Mark the record as deleted.
            Using updateCmd As SqliteCommand = New SqliteCommand("Update " & sLocalTableName & " Set RecordDeleted = 1 where [VisionObservationQuestion] In (" & sIDList & ")", LocalDatabase.LocalDatabaseConnection)
                updateCmd.CommandType = System.Data.CommandType.Text
                Try
                    Await updateCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sqlReply.Success = False
                    sqlReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sqlReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                End Try
            End Using
        End If
        ' Errors from either branch are recorded in sqlReply rather than returned early, so this
        ' is the only exit after the command runs.
        Return sqlReply
    End Function


#End Region
#Region "Local Lookups"
    '  Extra lookups
    Public Async Function VisionObservationQuestionLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel))
        ' Returns every non-deleted row, optionally narrowed by a caller-supplied SQL condition,
        ' in the sort order chosen below.
        Dim returnContext As ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel)
        returnContext = New ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel)

        ' The result is checked only after the table name is built. On failure, the validation
        ' error is copied into the reply and no query runs.
        Dim svrTableValidated = ValidateLocalTable(UseMasterDatabase)

        Dim sLocalTableName = "tblVisionObservationQuestion"
        If UseMasterDatabase Then
            sLocalTableName = sLocalTableName & "Master"
        End If

        If svrTableValidated.Success Then
            Dim sSQL As String = ""
            ' The inherited sort order takes priority. When it is empty, rows are ordered by
            ' description, qualified with the table name.
            Dim sSQLSortOrder As String = GetLookupListSortOrder()
            If sSQLSortOrder = "" Then
                sSQLSortOrder = "order by " & sLocalTableName & ".VisionObservationQuestionDsc"
            End If

            sSQL = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                ' With no predicate the SQL reads, for example: Select * from
                ' tblVisionObservationQuestion where tblVisionObservationQuestion.RecordDeleted =
                ' 0 order by tblVisionObservationQuestion.VisionObservationQuestionDsc.
                sSQL = sSQL & " where " & sLocalTableName & ".RecordDeleted = 0 " & sSQLSortOrder
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it, such as A=1 or
                ' B=2, cannot get around the RecordDeleted filter.
                sSQL = sSQL & " where (" & Predicate & ") and " & sLocalTableName & ".RecordDeleted = 0 " & sSQLSortOrder
            End If
            Using sqlCmd As SqliteCommand = New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlCmd.CommandType = System.Data.CommandType.Text

                    Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                        ' Each row is mapped through ReadLookup. A row whose GUID text fails to
                        ' parse ends the loop in the Catch, and rows already added stay in the
                        ' list.
                        Do While sdr.Read
                            returnContext.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    returnContext.Success = False
                    returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                End Try
            End Using
        Else
            '  Something went wrong. Return the error.
            returnContext.Success = False
            ' Passes on the validation error; ModelList is left as constructed.
            returnContext.ErrorContext = svrTableValidated.ErrorContext
        End If

        Return returnContext
    End Function

    ''' <summary>
    ''' Reads one non-deleted record by key. The reply's Model is left unset when no row matches.
    ''' </summary>
    Public Async Function VisionObservationQuestionLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationQuestionModel))

        Dim svrTableValidated = ValidateLocalTable(UseMasterDatabase)
        If Not svrTableValidated.Success Then Return New ServerLKModelReplyContext(Of LKVisionObservationQuestionModel) With {.Success = False, .ErrorContext = svrTableValidated.ErrorContext}

        Dim sLocalTableName = "tblVisionObservationQuestion"
        If UseMasterDatabase Then
            sLocalTableName = sLocalTableName & "Master"
        End If

        Dim sqlReply As New ServerLKModelReplyContext(Of LKVisionObservationQuestionModel)
        ' Builds, for example: Select * from tblVisionObservationQuestion where
        ' VisionObservationQuestion = '<guid text>' and
        ' tblVisionObservationQuestion.RecordDeleted=0.
        Using sqlCmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where VisionObservationQuestion = '{0}' and " & sLocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                sqlCmd.CommandType = System.Data.CommandType.Text
                Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                    ' The loop keeps the last row read. The key is the primary key, so at most one
                    ' row matches.
                    Do While sdr.Read
                        sqlReply.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                sqlReply.Success = False
                sqlReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                sqlReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                ' Returns right away with the SQL text attached for diagnosis.
                Return sqlReply
            End Try
        End Using
        Return sqlReply
    End Function

    ''' <summary>
    ''' Lists the non-deleted questions of one category. It returns ServerModelListReplyContext,
    ''' while the general lookup returns ServerLKModelListReplyContext.
    ''' </summary>
    Public Async Function VisionObservationQuestionLookupByVisionObservationCategoryAsync(ByVal VisionObservationCategory As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationQuestionModel))
        Dim returnContext As ServerModelListReplyContext(Of LKVisionObservationQuestionModel)
        returnContext = New ServerModelListReplyContext(Of LKVisionObservationQuestionModel)

        Dim svrTableValidated = ValidateLocalTable(UseMasterDatabase)
        If Not svrTableValidated.Success Then
            returnContext.Success = False
            returnContext.ErrorContext = svrTableValidated.ErrorContext
            Return returnContext
        End If

        Dim sLocalTableName = "tblVisionObservationQuestion"
        If UseMasterDatabase Then
            sLocalTableName = sLocalTableName & "Master"
        End If

        Dim sSQL As String = ""
        Dim sSQLSortOrder As String = GetLookupListSortOrder()
        If sSQLSortOrder = "" Then
            ' The default sort order here is not qualified with the table name, unlike the general
            ' lookup's default.
            sSQLSortOrder = "order by VisionObservationQuestionDsc"
        End If


        sSQL = LookupSQL(UseMasterDatabase)
        ' {0} is left in the SQL text and filled by String.Format below with the category GUID.
        sSQL = sSQL & " where VisionObservationCategory = '{0}' and " & sLocalTableName & ".RecordDeleted=0 " & sSQLSortOrder

        ' String.Format renders the Guid in its default hyphenated form, the same text that the
        ' sync writes store through ToString.
        Using sqlCmd As SqliteCommand = New SqliteCommand(String.Format(sSQL, VisionObservationCategory), LocalDatabase.LocalDatabaseConnection)
            Try
                sqlCmd.CommandType = System.Data.CommandType.Text
                Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                    Do While sdr.Read
                        ' Each row goes through the same ReadLookup mapping as the other lookups,
                        ' so a parse failure on any row ends the read in the Catch.
                        returnContext.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
            Catch ex As Exception
                returnContext.Success = False
                returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
            End Try
        End Using

        ' Success with the matching rows, or the failure with the SQL text in
        ' AdditionalInformation.
        Return returnContext
    End Function

#End Region
End Class
