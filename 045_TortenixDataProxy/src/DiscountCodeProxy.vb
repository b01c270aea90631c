' Keeps a local SQLite copy of discount codes in step with the server and serves reads from either
' side. The server calls are thin wrappers that build a query string, or pass a model, to the
' inherited GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers. Every other method
' that runs SQL on the discount code table first calls ValidateLocalTable. That call creates or
' rebuilds tblDiscountCode, or tblDiscountCodeMaster when the master flag is set, and records its
' schema version in tblSyncTables. Sync writes then insert or update rows keyed by DiscountCodeID,
' deletes either remove rows or flag RecordDeleted, and the lookups read unflagged rows back
' through LookupSQL and ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data
Imports Microsoft.Data.Sqlite

''' <summary>
''' Proxy for discount codes; LocalDatabase and the GetListAsync, GetAsync, UpdateAsync,
''' GetToSyncAsync and GetLookupListSortOrder helpers come from TortenixBaseProxy. Each method
''' rebuilds the table name by appending Master to tblDiscountCode when its master flag is set, and
''' LookupSQL does the same, so a rename must be made in every one of those places.
''' </summary>
Public Class DiscountCodeProxy
    Inherits TortenixBaseProxy

    'Local database caching functions
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        ' Starts as True so the already-validated and up-to-date paths return it unchanged; only a
        ' completed rebuild sets it to False.
        Dim reply = New Xperios.Core.ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName = "tblDiscountCode"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Once a table name is in ValidatedObjectList, later calls skip the version checks and all
        ' the SQL below. The name is added only after every step succeeds, so a failed validation
        ' is tried again on the next call.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Schema version for this table. Any cached copy whose tblSyncTables row holds a
            ' different number is dropped and recreated on its next validation, which discards its
            ' cached rows. This number must therefore change whenever the CREATE TABLE or CREATE
            ' INDEX statements below change.
            Dim TableVersionNo = 3

            ' Reads the version recorded in tblSyncTables for this table name. A value of -1 is
            ' treated further down as no row recorded, which selects an insert instead of an
            ' update.
            Dim versionNoResults = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not versionNoResults.Success Then
                ' Converts the failed version lookup into this method's reply type and stops
                ' before any table is touched.
                reply = versionNoResults.asServerObjectReplyContext(False)
                Return reply
            End If

            Dim tableExistsResult = LocalDatabase.TableExists(TableName)
            If Not tableExistsResult.Success Then
                ' The existence check's own reply is handed back unchanged, so the caller receives
                ' its error context.
                Return tableExistsResult
            End If


            ' Rebuilds when the stored version differs or the table is missing. Stored 2 with the
            ' table present: the table is dropped and recreated, and the row is updated to 3.
            ' Stored -1 with no table: the table is created and a row with 3 is inserted. Stored 3
            ' but no table: the table is created and the existing row is updated. Stored 3 with
            ' the table present: the rebuild is skipped and ReplyObject stays True.
            If versionNoResults.ReplyObject <> TableVersionNo OrElse Not tableExistsResult.ReplyObject Then
                If tableExistsResult.ReplyObject Then
                    ' Dropping discards every cached row and its indexes; the data comes back only
                    ' through later sync writes. The table name is built from the fixed prefix
                    ' above, never from caller input.
                    Dim dropTableResults = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not dropTableResults.Success Then
                        reply.Success = False
                        reply.ErrorContext = dropTableResults.ErrorContext
                        Return reply
                    End If
                End If

                'Create the table and it's associated indexes
                Dim sqlBuilder = New Text.StringBuilder
                ' Column names match those read by ReadLookup and written by
                ' UpdateDiscountCodeListToSyncAsync. The key and the linked GUIDs are stored as
                ' text, and the primary key on DiscountCodeID means the existence check and the
                ' single-item lookup find at most one row. SQLite derives column affinities from
                ' these declared type names instead of enforcing them as distinct types, so
                ' [money], [bit] and [boolean] do not behave as separate storage types.
                sqlBuilder.AppendLine("CREATE TABLE " & TableName & "(")
                sqlBuilder.AppendLine("  [DiscountCodeID] [text]  Not NULL Primary Key, ")
                sqlBuilder.AppendLine("  [DiscountCode] [nvarchar]  Not NULL, ")
                sqlBuilder.AppendLine("  [DiscountCodeDsc] [nvarchar]  Not NULL, ")
                sqlBuilder.AppendLine("  [DiscountCodeType] [nvarchar]  Not NULL, ")
                sqlBuilder.AppendLine("  [DiscountCodeValue] [money]  Not NULL, ")
                sqlBuilder.AppendLine("  [NoOfUses] [int]  Not NULL, ")
                sqlBuilder.AppendLine("  [NoUsed] [int]  Not NULL, ")
                sqlBuilder.AppendLine("  [Email] [nvarchar]  Not NULL, ")
                sqlBuilder.AppendLine("  [ServiceType] [text]  NULL, ")
                sqlBuilder.AppendLine("  [ActivitySection] [text]  NULL, ")
                sqlBuilder.AppendLine("  [ActivityLevel] [text]  NULL, ")
                sqlBuilder.AppendLine("  [Audition] [text]  NULL, ")
                sqlBuilder.AppendLine("  [ExamSession] [text]  NULL, ")
                sqlBuilder.AppendLine("  [EventID] [text]  NULL, ")
                sqlBuilder.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' Soft-delete flag: inserts write 0, both delete methods set 1 when the record is
                ' not in sync, and every lookup filters on 0.
                sqlBuilder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' The sync write fills both timestamps as text formatted to the minute, and leaves
                ' ModifiedDateTime null for rows written as already in sync.
                sqlBuilder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sqlBuilder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createTableResults = LocalDatabase.ExecuteLocalSQL(sqlBuilder.ToString)
                If Not createTableResults.Success Then
                    reply.Success = False
                    reply.ErrorContext = createTableResults.ErrorContext
                    Return reply
                End If

                sqlBuilder = New Text.StringBuilder
                ' Creates one index for each column that a DiscountCodeLookupBy method filters on.
                ' Each index name is the table name plus the column, so the main and master
                ' tables' indexes do not clash. Any failure returns at once, before tblSyncTables
                ' is written and before the name is added to ValidatedObjectList.
                sqlBuilder.AppendLine("CREATE INDEX " & TableName & "_ExamSession On " & TableName & " (ExamSession)")
                createTableResults = LocalDatabase.ExecuteLocalSQL(sqlBuilder.ToString)
                If Not createTableResults.Success Then
                    reply.Success = False
                    reply.ErrorContext = createTableResults.ErrorContext
                    Return reply
                End If
                sqlBuilder = New Text.StringBuilder
                sqlBuilder.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
                createTableResults = LocalDatabase.ExecuteLocalSQL(sqlBuilder.ToString)
                If Not createTableResults.Success Then
                    reply.Success = False
                    reply.ErrorContext = createTableResults.ErrorContext
                    Return reply
                End If
                sqlBuilder = New Text.StringBuilder
                sqlBuilder.AppendLine("CREATE INDEX " & TableName & "_Audition On " & TableName & " (Audition)")
                createTableResults = LocalDatabase.ExecuteLocalSQL(sqlBuilder.ToString)
                If Not createTableResults.Success Then
                    reply.Success = False
                    reply.ErrorContext = createTableResults.ErrorContext
                    Return reply
                End If
                sqlBuilder = New Text.StringBuilder
                sqlBuilder.AppendLine("CREATE INDEX " & TableName & "_ActivityLevel On " & TableName & " (ActivityLevel)")
                createTableResults = LocalDatabase.ExecuteLocalSQL(sqlBuilder.ToString)
                If Not createTableResults.Success Then
                    reply.Success = False
                    reply.ErrorContext = createTableResults.ErrorContext
                    Return reply
                End If
                sqlBuilder = New Text.StringBuilder
                sqlBuilder.AppendLine("CREATE INDEX " & TableName & "_ActivitySection On " & TableName & " (ActivitySection)")
                createTableResults = LocalDatabase.ExecuteLocalSQL(sqlBuilder.ToString)
                If Not createTableResults.Success Then
                    reply.Success = False
                    reply.ErrorContext = createTableResults.ErrorContext
                    Return reply
                End If
                sqlBuilder = New Text.StringBuilder
                sqlBuilder.AppendLine("CREATE INDEX " & TableName & "_EventID On " & TableName & " (EventID)")
                createTableResults = LocalDatabase.ExecuteLocalSQL(sqlBuilder.ToString)
                If Not createTableResults.Success Then
                    reply.Success = False
                    reply.ErrorContext = createTableResults.ErrorContext
                    Return reply
                End If
                sqlBuilder = New Text.StringBuilder
                ' DiscountCode is indexed for DiscountCodeLookupByDiscountCodeAsync and for the
                ' default order by DiscountCode that the lookups fall back to.
                sqlBuilder.AppendLine("CREATE INDEX " & TableName & "_DiscountCode On " & TableName & " (DiscountCode)")
                createTableResults = LocalDatabase.ExecuteLocalSQL(sqlBuilder.ToString)
                If Not createTableResults.Success Then
                    reply.Success = False
                    reply.ErrorContext = createTableResults.ErrorContext
                    Return reply
                End If

                ' A -1 from GetLocalObjectVersionNo means this table has no tblSyncTables row yet,
                ' so one is inserted with the new version; otherwise the existing row is set to
                ' it. The insert lists its values by position with no column names, so it depends
                ' on tblSyncTables having exactly two columns: name, then version.
                If versionNoResults.ReplyObject = -1 Then
                    createTableResults = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & TableVersionNo & ")")
                    If Not createTableResults.Success Then
                        reply.Success = False
                        reply.ErrorContext = createTableResults.ErrorContext
                        Return reply
                    End If
                Else
                    createTableResults = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableVersionNo & " where TableName = '" & TableName & "'")
                    If Not createTableResults.Success Then
                        reply.Success = False
                        reply.ErrorContext = createTableResults.ErrorContext
                        Return reply
                    End If
                End If
                ' Tells callers that the table was just created and so holds no rows, unlike the
                ' True set at the start.
                reply.ReplyObject = False
            End If
            ' Reached only when the table was already current or the whole rebuild succeeded.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If

        Return reply
    End Function

    ''' <summary>
    ''' Maps the current row of a reader built from LookupSQL into an LKDiscountCodeModel. It is
    ''' Shared, so it needs no proxy instance. DiscountCodeID must hold text that Guid.Parse
    ''' accepts; otherwise the parse throws, and the lookups in this class report the error through
    ''' their catch blocks. RecordDeleted and both timestamps are not read, so the lookup model
    ''' carries only the descriptive and filter columns.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKDiscountCodeModel
        Dim lkCode = New LKDiscountCodeModel
        lkCode.DiscountCodeID = Guid.Parse(sdr("DiscountCodeID"))
        ' These columns are declared NOT NULL, so each is assigned straight from the reader,
        ' relying on Visual Basic's implicit conversion of the returned Object to the property's
        ' type.
        lkCode.DiscountCode = sdr("DiscountCode")
        lkCode.DiscountCodeDsc = sdr("DiscountCodeDsc")
        lkCode.DiscountCodeType = sdr("DiscountCodeType")
        lkCode.DiscountCodeValue = sdr("DiscountCodeValue")
        lkCode.NoOfUses = sdr("NoOfUses")
        lkCode.NoUsed = sdr("NoUsed")
        lkCode.Email = sdr("Email")

        ' The six link columns may be NULL, so each one goes through
        ' ProxyHelper.ReadSQLiteNullable with the Guid type tag instead of Guid.Parse.
        lkCode.ServiceType = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ServiceType"), "Guid")
        lkCode.ActivitySection = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivitySection"), "Guid")
        lkCode.ActivityLevel = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityLevel"), "Guid")
        lkCode.Audition = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Audition"), "Guid")
        lkCode.ExamSession = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ExamSession"), "Guid")
        lkCode.EventID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EventID"), "Guid")

        ' Archive is read exactly as stored; the sync write binds the model's Archive value
        ' directly.
        lkCode.Archive = sdr("Archive")
        Return lkCode
    End Function

    ''' <summary>
    ''' Returns the unfiltered select over the main or master table. Every lookup appends its own
    ''' where and order by clause, so this text must never contain a where clause itself. Select *
    ''' keeps in the reader every column name that ReadLookup needs.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName = "tblDiscountCode"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Return $"Select * from {TableName}"
    End Function

    ''' <summary>
    ''' Passes the key to the inherited APIKey property; the parameterless constructor below leaves
    ''' that property as the base class sets it.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.APIKey = APIKey
    End Sub

    Public Sub New()
    End Sub

#Region " Get Calls "

    ''' <summary>
    ''' Pages the server list: Offset and Take go into the query unchanged. With IncludeArchive
    ''' False, Offset 0 and Take 50 the query is IncludeArchive=False&amp;Offset=0&amp;Take=50,
    ''' because interpolation renders Booleans as True or False.
    ''' </summary>
    Public Async Function GetDiscountCodeListAsync(ByVal IncludeArchive As Boolean,
                                              ByVal Offset As Integer,
                                              ByVal Take As Integer,
                                              Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
        Dim requestQuery = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context; none of these wrappers does anything after the await except return the reply.
        Return Await MyBase.GetListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeListAsync", requestQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDiscountCodeAsync(ByVal DiscountCodeID As Guid, Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerModelReplyContext(Of DiscountCodeModel))
        ' Fetches a single code by ID through GetAsync on the bare DiscountCode route. The GUID
        ' renders in its default hyphenated form, which holds only hex digits and hyphens and so
        ' needs no URL escaping.
        Dim requestQuery = $"DiscountCodeID={DiscountCodeID}"
        Return Await MyBase.GetAsync(Of DiscountCodeModel)("DiscountCode", requestQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDiscountCodeByExamSessionAsync(ByVal ExamSession As Guid,
                                                       Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
        ' The filtered server lists share one shape: one GUID query value, a route named after the
        ' method, and the UseMaster flag passed through unchanged.
        Dim requestQuery = $"ExamSession={ExamSession}"
        Return Await MyBase.GetListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeByExamSessionAsync", requestQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDiscountCodeByServiceTypeAsync(ByVal ServiceType As Guid,
                                                       Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
        Dim requestQuery = $"ServiceType={ServiceType}"
        Return Await MyBase.GetListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeByServiceTypeAsync", requestQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDiscountCodeByAuditionAsync(ByVal Audition As Guid,
                                                       Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
        Dim requestQuery = $"Audition={Audition}"
        Return Await MyBase.GetListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeByAuditionAsync", requestQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDiscountCodeByActivityLevelAsync(ByVal ActivityLevel As Guid,
                                                       Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
        Dim requestQuery = $"ActivityLevel={ActivityLevel}"
        Return Await MyBase.GetListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeByActivityLevelAsync", requestQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDiscountCodeByActivitySectionAsync(ByVal ActivitySection As Guid,
                                                       Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
        Dim requestQuery = $"ActivitySection={ActivitySection}"
        Return Await MyBase.GetListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeByActivitySectionAsync", requestQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDiscountCodeByEventIDAsync(ByVal EventID As Guid,
                                                       Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
        Dim requestQuery = $"EventID={EventID}"
        Return Await MyBase.GetListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeByEventIDAsync", requestQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDiscountCodeByDiscountCodeAsync(ByVal DiscountCode As String,
                                                       Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of DiscountCodeModel))
        ' Only this call takes free text, so the code is escaped with Uri.EscapeDataString and
        ' Nothing is sent as an empty value. A code such as A&B is sent as A%26B, so it cannot
        ' split the query string.
        Dim requestQuery = $"DiscountCode={Uri.EscapeDataString(If(DiscountCode, ""))}"
        Return Await MyBase.GetListAsync(Of DiscountCodeModel)("DiscountCode/GetDiscountCodeByDiscountCodeAsync", requestQuery, UseMaster).ConfigureAwait(False)
    End Function
#End Region

#Region " Update Calls "

    Public Async Function UpdateDiscountCodeAsync(ByVal DiscountCodeModel As DiscountCodeModel,
                                              Optional ByVal UseMaster As Boolean = False) _
    As Task(Of ServerReplyContext)
        ' AcceptAllChanges runs only after a successful update, so after a failure the model keeps
        ' its pending changes and can be sent again.
        Dim cmd = Await MyBase.UpdateAsync("DiscountCode", DiscountCodeModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then
            DiscountCodeModel.AcceptAllChanges()
        End If
        Return cmd
    End Function
#End Region

#Region "Sync Call"
    ''' <summary>
    ''' Get sync Discount Code 
    ''' </summary>
    Public Async Function GetDiscountCodeToSyncAsync(ByVal LastSyncDateTime As DateTime,
                                               ByVal Offset As Integer,
                                               ByVal Take As Integer,
                                               Optional ByVal UseMasterDatabase As Boolean = False) _
    As Task(Of ServerLKModelListReplyContext(Of syncDiscountCodeModel))
        ' Validating first ensures the local table exists before any sync into it. The
        ' validation's ReplyObject, which is False right after a create or rebuild, is then passed
        ' on to GetToSyncAsync.
        Dim ValidationResults = ValidateLocalTable(UseMasterDatabase)
        If ValidationResults.Success Then
            Dim returnList = Await GetToSyncAsync(Of syncDiscountCodeModel)("DiscountCode",
                                                                      ValidationResults.ReplyObject,
                                                                      LastSyncDateTime,
                                                                      Offset,
                                                                      Take,
                                                                      UseMasterDatabase).ConfigureAwait(False)
            Return returnList
        Else
            Dim reply = New ServerLKModelListReplyContext(Of syncDiscountCodeModel)
            ' Copies the validation error into the list reply type; the second argument to
            ' SetError is an empty string.
            reply.SetError(ValidationResults.ErrorContext, "")
            Return reply
        End If
    End Function

    ''' <summary>
    ''' Insert/Update sync Discount Code
    ''' </summary>
    Public Async Function UpdateDiscountCodeToSyncAsync(ByVal RecordInSync As Boolean,
                                                       ByVal syncDiscountCodeModel As syncDiscountCodeModel,
                                                       Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so single and batch writes share one code
        ' path and the same error handling.
        Return Await UpdateDiscountCodeListToSyncAsync(RecordInSync, New List(Of syncDiscountCodeModel) From {syncDiscountCodeModel}, UseMasterDatabase)
    End Function

    Public Async Function UpdateDiscountCodeListToSyncAsync(ByVal RecordInSync As Boolean,
                                                       ByVal syncDiscountCodeModels As List(Of syncDiscountCodeModel),
                                                       Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'Ensure that there is a local table to write to...
        Dim validateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
        ' Validation must succeed first because the commands below assume that the table and all
        ' its columns exist.
        If Not validateLocalTableReply.Success Then
            Return validateLocalTableReply.ToServerReplyContext
        End If

        Dim TableName = "tblDiscountCode"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If


        ' The three commands are built once and reused for every model, and each one's parameters
        ' are cleared before it is used. The Finally block below disposes all three whichever way
        ' the method exits, including the early returns inside the loop.
        Dim CheckCommand = New SqliteCommand("Select [DiscountCodeID] from " & TableName & " where DiscountCodeID = @DiscountCodeID", LocalDatabase.LocalDatabaseConnection)
        CheckCommand.CommandType = CommandType.Text

        ' Overwrites every synced column of the row whose DiscountCodeID matches, including the
        ' key itself, which is set to the same value.
        Dim UpdateCommand = New SqliteCommand("Update " & TableName & " Set [DiscountCodeID] = @DiscountCodeID,[DiscountCode] = @DiscountCode,[DiscountCodeDsc] = @DiscountCodeDsc,[DiscountCodeType] = @DiscountCodeType,[DiscountCodeValue] = @DiscountCodeValue,[NoOfUses] = @NoOfUses,[NoUsed] = @NoUsed,[Email] = @Email,[ServiceType] = @ServiceType,[ActivitySection] = @ActivitySection,[ActivityLevel] = @ActivityLevel,[Audition] = @Audition,[ExamSession] = @ExamSession,[EventID] = @EventID,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DiscountCodeID]= @DiscountCodeID", LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text

        ' New rows always get RecordDeleted 0 as a literal, so the lookups can see them at once.
        Dim InsertCommand = New SqliteCommand("Insert into " & TableName & "([DiscountCodeID],[DiscountCode],[DiscountCodeDsc],[DiscountCodeType],[DiscountCodeValue],[NoOfUses],[NoUsed],[Email],[ServiceType],[ActivitySection],[ActivityLevel],[Audition],[ExamSession],[EventID],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DiscountCodeID,@DiscountCode,@DiscountCodeDsc,@DiscountCodeType,@DiscountCodeValue,@NoOfUses,@NoUsed,@Email,@ServiceType,@ActivitySection,@ActivityLevel,@Audition,@ExamSession,@EventID,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCommand.CommandType = CommandType.Text

        Dim reply = New ServerReplyContext
        Try
            ' Writes the models one at a time in list order. The loop opens no transaction of its
            ' own, so when a later model fails, the earlier ones have already been written by
            ' their own commands. An empty list runs no command and returns the reply as
            ' constructed.
            For Each discountCodeModel In syncDiscountCodeModels
                Dim RecordExists = False
                ' On a new database the existence check is skipped and every model is inserted. If
                ' one DiscountCodeID appears twice in a list, a normal database inserts the first
                ' copy and then updates it with the second, so the later values win. While
                ' IsNewDatabase is True, both copies are inserted and the second fails on the
                ' primary key.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    CheckCommand.Parameters.Clear()
                    CheckCommand.Parameters.AddWithValue("@DiscountCodeID", discountCodeModel.DiscountCodeID.ToString)
                    Try
                        ' Any row returned marks the record as existing; the primary key allows at
                        ' most one.
                        Using sdr = Await CheckCommand.ExecuteReaderAsync()
                            While sdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed existence check returns at once, with the check's SQL
                        ' documented in AdditionalInformation; no model after this one is written.
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCommand)
                        Return reply
                    End Try
                End If

                If RecordExists Then
                    UpdateCommand.Parameters.Clear()
                    Try
                        UpdateCommand.Parameters.AddWithValue("@DiscountCodeID", discountCodeModel.DiscountCodeID.ToString)
                        UpdateCommand.Parameters.AddWithValue("@DiscountCode", discountCodeModel.DiscountCode)
                        UpdateCommand.Parameters.AddWithValue("@DiscountCodeDsc", discountCodeModel.DiscountCodeDsc)
                        UpdateCommand.Parameters.AddWithValue("@DiscountCodeType", discountCodeModel.DiscountCodeType)
                        UpdateCommand.Parameters.AddWithValue("@DiscountCodeValue", discountCodeModel.DiscountCodeValue)
                        UpdateCommand.Parameters.AddWithValue("@NoOfUses", discountCodeModel.NoOfUses)
                        UpdateCommand.Parameters.AddWithValue("@NoUsed", discountCodeModel.NoUsed)
                        UpdateCommand.Parameters.AddWithValue("@Email", discountCodeModel.Email)

                        UpdateCommand.Parameters.AddWithValue("@ServiceType", ProxyHelper.SetSQLiteNullable(discountCodeModel.ServiceType, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(discountCodeModel.ActivitySection, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(discountCodeModel.ActivityLevel, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@Audition", ProxyHelper.SetSQLiteNullable(discountCodeModel.Audition, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@ExamSession", ProxyHelper.SetSQLiteNullable(discountCodeModel.ExamSession, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@EventID", ProxyHelper.SetSQLiteNullable(discountCodeModel.EventID, "Guid"))

                        UpdateCommand.Parameters.AddWithValue("@Archive", discountCodeModel.Archive)

                        ' When RecordInSync is True, ModifiedDateTime is cleared and
                        ' LastSyncDateTime is set to now. When it is False, ModifiedDateTime is
                        ' set to now and the model's own LastSyncDateTime is kept. Both use the
                        ' yyyy-MM-dd HH:mm pattern on the local clock, so seconds are dropped and
                        ' two writes within the same minute get the same stamp.
                        If RecordInSync Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", discountCodeModel.LastSyncDateTime))
                        End If
                        Await UpdateCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An update failure returns at once, with the update's SQL documented.
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        Return reply
                    End Try
                Else
                    Try
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@DiscountCodeID", discountCodeModel.DiscountCodeID.ToString)
                        InsertCommand.Parameters.AddWithValue("@DiscountCode", discountCodeModel.DiscountCode)
                        InsertCommand.Parameters.AddWithValue("@DiscountCodeDsc", discountCodeModel.DiscountCodeDsc)
                        InsertCommand.Parameters.AddWithValue("@DiscountCodeType", discountCodeModel.DiscountCodeType)
                        InsertCommand.Parameters.AddWithValue("@DiscountCodeValue", discountCodeModel.DiscountCodeValue)
                        InsertCommand.Parameters.AddWithValue("@NoOfUses", discountCodeModel.NoOfUses)
                        InsertCommand.Parameters.AddWithValue("@NoUsed", discountCodeModel.NoUsed)
                        InsertCommand.Parameters.AddWithValue("@Email", discountCodeModel.Email)

                        InsertCommand.Parameters.AddWithValue("@ServiceType", ProxyHelper.SetSQLiteNullable(discountCodeModel.ServiceType, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(discountCodeModel.ActivitySection, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(discountCodeModel.ActivityLevel, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@Audition", ProxyHelper.SetSQLiteNullable(discountCodeModel.Audition, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@ExamSession", ProxyHelper.SetSQLiteNullable(discountCodeModel.ExamSession, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@EventID", ProxyHelper.SetSQLiteNullable(discountCodeModel.EventID, "Guid"))

                        InsertCommand.Parameters.AddWithValue("@Archive", discountCodeModel.Archive)

                        If RecordInSync Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", discountCodeModel.LastSyncDateTime))
                        End If
                        Await InsertCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An insert failure records the error and leaves the loop through Exit
                        ' For. The method then passes through the Finally and returns this reply,
                        ' so, as with the other failures, no later model is written.
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches anything thrown outside the per-command Try blocks and reports the
            ' connection string, because no single command is at fault there.
            reply.Success = False
            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            CheckCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try
        Return reply
    End Function

    ''' <summary>
    ''' Delete sync Discount Code
    ''' </summary>
    Public Async Function DeleteDiscountCodeToSyncAsync(ByVal RecordInSync As Boolean,
                                                        ByVal DiscountCodeID As Guid,
                                                        Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Removes one cached code. With RecordInSync True the row is physically deleted; with
        ' False it is only flagged RecordDeleted = 1, which hides it from every lookup while the
        ' row stays in the table.
        Dim ValidateLocalReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalReply.Success Then
            Return ValidateLocalReply.ToServerReplyContext
        End If

        Dim tableName = "tblDiscountCode"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        Dim reply = New ServerReplyContext
        If RecordInSync Then
            Using cmd = New SqliteCommand("Delete from " & tableName & " where [DiscountCodeID] = @DiscountCodeID", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    ' The ID is bound in its text form, matching how the sync write stores
                    ' DiscountCodeID. The affected row count is not checked, so an ID with no
                    ' cached row leaves the reply as constructed.
                    cmd.Parameters.AddWithValue("@DiscountCodeID", DiscountCodeID.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' Only RecordDeleted changes here; the other columns and both timestamps keep their
            ' stored values.
            Using cmd = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [DiscountCodeID] = @DiscountCodeID", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@DiscountCodeID", DiscountCodeID.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return reply
    End Function

    Public Async Function DeleteDiscountCodeListToSyncAsync(ByVal RecordInSync As Boolean,
                                                       ByVal syncDiscountCodeIDGuids As List(Of Guid),
                                                       Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Makes the same choice between a hard delete and setting the RecordDeleted flag as the
        ' single delete, but covers many IDs in one statement.
        Dim ValidateLocalReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalReply.Success Then
            Return ValidateLocalReply.ToServerReplyContext
        End If

        Dim tableName = "tblDiscountCode"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        ' Builds a quoted, comma-separated list for IN; for two IDs it reads 'id1','id2'.
        ' Guid.ToString yields only hex digits and hyphens, so each value fits inside its quotes
        ' unchanged. Each ID adds 39 characters: 36 for the GUID, 2 quotes and 1 comma. An empty
        ' list leaves the text In ().
        Dim sqlWhere = ""
        For Each DiscountCodeID In syncDiscountCodeIDGuids
            If sqlWhere <> "" Then
                sqlWhere &= ","
            End If
            sqlWhere &= "'" & DiscountCodeID.ToString & "'"
        Next

        Dim Reply = New ServerReplyContext
        If RecordInSync Then
            ' A single statement covers every ID, so the matching rows change together, or the
            ' statement fails and the reply documents its SQL.
            Using cmd = New SqliteCommand("Delete from " & tableName & " where [DiscountCodeID] In (" & sqlWhere & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [DiscountCodeID] In (" & sqlWhere & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return Reply
    End Function

#Region "Lookups"

    ''' <summary>
    ''' Returns the unflagged cached codes, optionally filtered by Predicate. Predicate is raw SQL
    ''' text inserted into the where clause, so it must use the table's own column names.
    ''' </summary>
    Public Async Function DiscountCodeLookupAsync(Optional ByVal Predicate As String = "",
                                              Optional ByVal UseMasterDatabase As Boolean = False) _
    As Task(Of ServerLKModelListReplyContext(Of LKDiscountCodeModel))
        Dim returnList = New ServerLKModelListReplyContext(Of LKDiscountCodeModel)
        ' Validation runs before the query, so the first lookup on a fresh install creates the
        ' empty table and returns an empty list instead of failing on a missing table.
        Dim ValidationResults = ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblDiscountCode"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        If ValidationResults.Success Then
            Dim sqlFrom = ""

            ' The base class may supply a sort clause; when it returns an empty string, the
            ' default orders by the table-qualified DiscountCode column.
            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then
                sortOrder = "order by " & TableName & ".DiscountCode"
            End If

            sqlFrom = LookupSQL(UseMasterDatabase)

            ' Predicate is wrapped in parentheses so that an or inside it cannot escape the
            ' deleted filter. For example, Archive = 0 or NoUsed < NoOfUses gives Select * from
            ' tblDiscountCode where (Archive = 0 or NoUsed < NoOfUses) and
            ' tblDiscountCode.RecordDeleted = 0 order by tblDiscountCode.DiscountCode.
            If Predicate = "" Then
                sqlFrom &= " where " & TableName & ".RecordDeleted = 0 " & sortOrder
            Else
                sqlFrom &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortOrder
            End If

            ' Returning from inside the Using blocks still disposes the reader and the command,
            ' and the catch documents the failing SQL in AdditionalInformation.
            Using cmd = New SqliteCommand(sqlFrom, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            ' Rows are added in reader order, so the list follows the sort clause;
                            ' when no row matches, the list stays empty.
                            returnList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return returnList
                Catch ex As Exception
                    returnList.Success = False
                    returnList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return returnList
                End Try
            End Using
        Else
            returnList.Success = False
            returnList.ErrorContext = ValidationResults.ErrorContext
            Return returnList
        End If
    End Function

    ''' <summary>
    ''' Looks up one cached code by ID and skips rows flagged as deleted.
    ''' </summary>
    Public Async Function DiscountCodeLookupItemAsync(ByVal ID As Guid,
                                                      Optional ByVal UseMasterDatabase As Boolean = False) _
        As Task(Of ServerLKModelReplyContext(Of LKDiscountCodeModel))

        Dim ValidateLocal = ValidateLocalTable(UseMasterDatabase)

        If Not ValidateLocal.Success Then
            ' A validation failure is returned in the single-item reply type before any query is
            ' built.
            Return New ServerLKModelReplyContext(Of LKDiscountCodeModel) With {.Success = False, .ErrorContext = ValidateLocal.ErrorContext}
        End If

        Dim TableName = "tblDiscountCode"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If


        Dim reply = New ServerLKModelReplyContext(Of LKDiscountCodeModel)

        ' The ID is formatted into the SQL in its hyphenated text form, the same form the sync
        ' write binds for DiscountCodeID.
        Using cmd = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where DiscountCodeID = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync()
                    While sdr.Read
                        ' Assigns the model for each row read; because DiscountCodeID is the
                        ' primary key there is at most one row. When no row matches, Model is
                        ' never assigned, so callers must check Model as well as Success.
                        reply.Model = ReadLookup(sdr)
                    End While
                End Using
                Return reply
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return reply
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Returns the unflagged cached codes for one exam session; the other DiscountCodeLookupBy
    ''' methods below repeat this shape for their own column.
    ''' </summary>
    Public Async Function DiscountCodeLookupByExamSessionAsync(ByVal ExamSession As Guid,
                                                      Optional ByVal UseMasterDatabase As Boolean = False) _
          As Task(Of ServerModelListReplyContext(Of LKDiscountCodeModel))
        Dim returnList = New ServerModelListReplyContext(Of LKDiscountCodeModel)

        Dim ValidationResults = ValidateLocalTable(UseMasterDatabase)

        If ValidationResults.Success Then
            Dim TableName = "tblDiscountCode"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If

            Dim sqlFrom = ""

            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then
                ' This default names DiscountCode without the table prefix, unlike
                ' DiscountCodeLookupAsync; the query reads only one table, so both forms pick the
                ' same column.
                sortOrder = "order by DiscountCode"
            End If

            sqlFrom = LookupSQL(UseMasterDatabase)

            ' {0} is a String.Format placeholder that the next line fills with the GUID in its
            ' default hyphenated form, giving for example where ExamSession = '<guid>' and
            ' tblDiscountCode.RecordDeleted=0 order by DiscountCode. The match is a text
            ' comparison, so it finds only rows whose column holds the GUID in that same text
            ' form.
            sqlFrom &= " where ExamSession = '{0}' and " & TableName & ".RecordDeleted=0 " & sortOrder

            Using cmd = New SqliteCommand(String.Format(sqlFrom, ExamSession), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            returnList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return returnList
                Catch ex As Exception
                    returnList.Success = False
                    returnList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return returnList
                End Try
            End Using
        Else
            returnList.Success = False
            returnList.ErrorContext = ValidationResults.ErrorContext
            Return returnList
        End If
    End Function

    ''' <summary>
    ''' Returns the unflagged cached codes for one service type, backed by the ServiceType index
    ''' created in ValidateLocalTable.
    ''' </summary>
    Public Async Function DiscountCodeLookupByServiceTypeAsync(ByVal ServiceType As Guid,
                                                      Optional ByVal UseMasterDatabase As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of LKDiscountCodeModel))
        Dim returnList = New ServerModelListReplyContext(Of LKDiscountCodeModel)

        Dim ValidationResults = ValidateLocalTable(UseMasterDatabase)

        If ValidationResults.Success Then
            Dim TableName = "tblDiscountCode"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If

            Dim sqlFrom = ""

            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then
                sortOrder = "order by DiscountCode"
            End If

            sqlFrom = LookupSQL(UseMasterDatabase)

            ' Rows whose ServiceType is NULL never match, because comparing NULL with a quoted
            ' GUID is never true.
            sqlFrom &= " where ServiceType = '{0}' and " & TableName & ".RecordDeleted=0 " & sortOrder

            Using cmd = New SqliteCommand(String.Format(sqlFrom, ServiceType), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            returnList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return returnList
                Catch ex As Exception
                    returnList.Success = False
                    returnList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return returnList
                End Try
            End Using
        Else
            returnList.Success = False
            returnList.ErrorContext = ValidationResults.ErrorContext
            Return returnList
        End If
    End Function

    ''' <summary>
    ''' Returns the unflagged cached codes linked to one audition, backed by the Audition index.
    ''' </summary>
    Public Async Function DiscountCodeLookupByAuditionAsync(ByVal Audition As Guid,
                                                          Optional ByVal UseMasterDatabase As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of LKDiscountCodeModel))
        Dim returnList = New ServerModelListReplyContext(Of LKDiscountCodeModel)

        Dim ValidationResults = ValidateLocalTable(UseMasterDatabase)

        If ValidationResults.Success Then
            Dim TableName = "tblDiscountCode"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If

            Dim sqlFrom = ""

            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then
                sortOrder = "order by DiscountCode"
            End If

            sqlFrom = LookupSQL(UseMasterDatabase)

            ' Same formatting as the exam session filter: the placeholder is filled with the
            ' hyphenated GUID before the command is built.
            sqlFrom &= " where Audition = '{0}' and " & TableName & ".RecordDeleted=0 " & sortOrder

            Using cmd = New SqliteCommand(String.Format(sqlFrom, Audition), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            returnList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return returnList
                Catch ex As Exception
                    returnList.Success = False
                    returnList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return returnList
                End Try
            End Using
        Else
            returnList.Success = False
            returnList.ErrorContext = ValidationResults.ErrorContext
            Return returnList
        End If
    End Function

    ''' <summary>
    ''' Returns the unflagged cached codes for one activity level; codes linked to another level or
    ''' to none are left out.
    ''' </summary>
    Public Async Function DiscountCodeLookupByActivityLevelAsync(ByVal ActivityLevel As Guid,
                                                      Optional ByVal UseMasterDatabase As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of LKDiscountCodeModel))
        Dim returnList = New ServerModelListReplyContext(Of LKDiscountCodeModel)

        Dim ValidationResults = ValidateLocalTable(UseMasterDatabase)

        If ValidationResults.Success Then
            Dim TableName = "tblDiscountCode"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If

            Dim sqlFrom = ""

            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then
                sortOrder = "order by DiscountCode"
            End If

            sqlFrom = LookupSQL(UseMasterDatabase)

            sqlFrom &= " where ActivityLevel = '{0}' and " & TableName & ".RecordDeleted=0 " & sortOrder

            Using cmd = New SqliteCommand(String.Format(sqlFrom, ActivityLevel), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            returnList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return returnList
                Catch ex As Exception
                    returnList.Success = False
                    returnList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return returnList
                End Try
            End Using
        Else
            returnList.Success = False
            returnList.ErrorContext = ValidationResults.ErrorContext
            Return returnList
        End If
    End Function

    ''' <summary>
    ''' Returns the unflagged cached codes for one activity section, backed by the ActivitySection
    ''' index.
    ''' </summary>
    Public Async Function DiscountCodeLookupByActivitySectionAsync(ByVal ActivitySection As Guid,
                                                      Optional ByVal UseMasterDatabase As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of LKDiscountCodeModel))
        Dim returnList = New ServerModelListReplyContext(Of LKDiscountCodeModel)

        Dim ValidationResults = ValidateLocalTable(UseMasterDatabase)

        If ValidationResults.Success Then
            Dim TableName = "tblDiscountCode"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If

            Dim sqlFrom = ""

            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then
                sortOrder = "order by DiscountCode"
            End If

            sqlFrom = LookupSQL(UseMasterDatabase)

            sqlFrom &= " where ActivitySection = '{0}' and " & TableName & ".RecordDeleted=0 " & sortOrder

            Using cmd = New SqliteCommand(String.Format(sqlFrom, ActivitySection), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            returnList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return returnList
                Catch ex As Exception
                    returnList.Success = False
                    returnList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return returnList
                End Try
            End Using
        Else
            returnList.Success = False
            returnList.ErrorContext = ValidationResults.ErrorContext
            Return returnList
        End If
    End Function

    ''' <summary>
    ''' Returns the unflagged cached codes linked to one event, backed by the EventID index.
    ''' </summary>
    Public Async Function DiscountCodeLookupByEventIDAsync(ByVal EventID As Guid,
                                                      Optional ByVal UseMasterDatabase As Boolean = False) _
    As Task(Of ServerModelListReplyContext(Of LKDiscountCodeModel))
        Dim returnList = New ServerModelListReplyContext(Of LKDiscountCodeModel)

        Dim ValidationResults = ValidateLocalTable(UseMasterDatabase)

        If ValidationResults.Success Then
            Dim TableName = "tblDiscountCode"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If

            Dim sqlFrom = ""

            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then
                sortOrder = "order by DiscountCode"
            End If

            sqlFrom = LookupSQL(UseMasterDatabase)

            sqlFrom &= " where EventID = '{0}' and " & TableName & ".RecordDeleted=0 " & sortOrder

            Using cmd = New SqliteCommand(String.Format(sqlFrom, EventID), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            returnList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return returnList
                Catch ex As Exception
                    returnList.Success = False
                    returnList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return returnList
                End Try
            End Using
        Else
            returnList.Success = False
            returnList.ErrorContext = ValidationResults.ErrorContext
            Return returnList
        End If
    End Function

    ''' <summary>
    ''' Returns the unflagged cached codes whose code text equals the given string exactly.
    ''' </summary>
    Public Async Function DiscountCodeLookupByDiscountCodeAsync(ByVal DiscountCode As String,
                                                       Optional ByVal UseMasterDatabase As Boolean = False) _
     As Task(Of ServerModelListReplyContext(Of LKDiscountCodeModel))

        Dim returnList = New ServerModelListReplyContext(Of LKDiscountCodeModel)

        Dim ValidationResults = ValidateLocalTable(UseMasterDatabase)

        If ValidationResults.Success Then
            Dim TableName = "tblDiscountCode"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If

            Dim sqlFrom = ""

            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then
                sortOrder = "order by DiscountCode"
            End If

            sqlFrom = LookupSQL(UseMasterDatabase)

            ' Unlike the GUID lookups, the code text is bound as the @DiscountCode parameter
            ' instead of being formatted into the SQL, so every character in it is compared
            ' literally.
            sqlFrom &= " where (DiscountCode = @DiscountCode) and " & TableName & ".RecordDeleted=0 " & sortOrder

            Using cmd = New SqliteCommand(sqlFrom, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' Nothing becomes an empty string, which matches only rows whose DiscountCode
                    ' is empty, since the column is NOT NULL. The = comparison uses SQLite's
                    ' default binary collation, so abc does not match ABC.
                    cmd.Parameters.AddWithValue("@DiscountCode", If(DiscountCode, ""))
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            returnList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return returnList
                Catch ex As Exception
                    returnList.Success = False
                    returnList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return returnList
                End Try
            End Using
        Else
            returnList.Success = False
            returnList.ErrorContext = ValidationResults.ErrorContext
            Return returnList
        End If
    End Function

#End Region

#End Region

End Class
