' Keeps contact activity records in two places: remote calls that pass a route and a name=value
' argument string to inherited helpers, and a local SQLite table that is created, upserted, soft
' or hard deleted and read back as lookup models. Every local method first calls
' ValidateLocalTable, which builds the table at schema version 4 and caches the table name in
' LocalDatabase.ValidatedObjectList, so the table checks run only once per name. The UseMaster
' flags switch every local statement to the tblContactActivityMaster copy. QueueMultiMailAsync
' checks recipients and substitution values, resolves contacts per address and saves one activity
' holding one item per recipient contact.
Imports System.Text
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Xperios.Core.BaseModel
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Each instance works through LocalDatabase and the helper methods it inherits from
''' TortenixBaseProxy; the only state set in this class is APIKey, assigned by the second
''' constructor.
''' </summary>
Public Class ContactActivityProxy
    Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Visual Basic runs the parameterless base constructor implicitly before APIKey is assigned,
    ''' so this constructor starts from the same base setup as the one above.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns Success False with the failing step's ErrorContext if any step fails. Otherwise
    ''' ReplyObject is True when the table was already in place at version 4, and False when this
    ''' call dropped or created it. GetContactActivityToSyncAsync forwards that flag, so a caller
    ''' can tell that the local copy has just been rebuilt empty.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim Reply = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblContactActivity"
        ' The Master table is a separate name with its own cache entry, version row and indexes;
        ' for example True gives tblContactActivityMaster and an index named
        ' tblContactActivityMaster_UserID.
        If UseMasterDatabase Then TableName = TableName & "Master"

        ' A name already in ValidatedObjectList skips every check below and returns the initial
        ' True reply, so a table dropped by other code after the first successful call is not
        ' noticed here.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' This number must match the literal 4 in both tblSyncTables statements further down;
            ' raising the schema means changing all three, or the stored version will never equal
            ' this one and the table will be rebuilt at every first validation.
            Dim ValidatedVersionNo As Integer = 4
            Dim CurrentLocalVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName)
            ' A failed version read returns at once, before the table is touched.
            If Not CurrentLocalVersionNo.Success Then Return CurrentLocalVersionNo.asServerObjectReplyContext(False)
            Dim ExistsReply = LocalDatabase.TableExists(TableName)
            If Not ExistsReply.Success Then Return ExistsReply
            ' A rebuild happens when the stored version differs or the table is missing; a missing
            ' table whose version row already says 4 still goes through the create path and then
            ' the Else branch that updates the existing row.
            If CurrentLocalVersionNo.ReplyObject <> ValidatedVersionNo OrElse Not ExistsReply.ReplyObject Then
                If ExistsReply.ReplyObject Then
                    ' Dropping discards every local row, including any with a ModifiedDateTime
                    ' stamp; the table is recreated empty below.
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not DropReply.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = DropReply.ErrorContext
                        Return Reply
                    End If
                End If

                Dim sb As StringBuilder

                'Table Create
                sb = New StringBuilder
                ' Columns mirror the model fields written by UpdateContactActivityListToSyncAsync,
                ' plus RecordDeleted, ModifiedDateTime and LastSyncDateTime, which the writers set
                ' mostly from the RecordInSync flag rather than straight from the model. GUIDs are
                ' stored as text in Guid.ToString form and dates as text, so every reader and
                ' filter must use the same string formats.
                sb.AppendLine("CREATE TABLE " & TableName & "(")
                ' ContactActivity is the primary key, so the upsert's Select finds at most one row
                ' and a second Insert with the same key fails.
                sb.AppendLine("  [ContactActivity] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [Subject] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [UserID] [text]  Not NULL, ")
                sb.AppendLine("  [DateStamp] [datetime]  Not NULL, ")
                sb.AppendLine("  [ScheduledTime] [datetime]  NULL, ")
                sb.AppendLine("  [Completed] [datetime]  NULL, ")
                ' SQLite gives tinyint and bit columns integer affinity, so the values come back
                ' as integers and ReadLookup converts them with CByte and CBool.
                sb.AppendLine("  [ContactActivityType] [tinyint]  Not NULL, ")
                sb.AppendLine("  [CCMail] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [BCCMail] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [PlainContent] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [HTMLContent] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [SubstitutionTags] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [FromAddress] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [ProviderMessageID] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [RetryNo] [tinyint]  Not NULL, ")
                ' CampaignStage is the only GUID column allowed to be NULL; writers pass it
                ' through SetSQLiteNullable and ReadLookup reads it back with ReadSQLiteNullable.
                sb.AppendLine("  [CampaignStage] [text]  NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' RecordDeleted has no default, so every Insert must supply it; the upsert's
                ' Insert writes a literal 0.
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                ' The table must exist before any CREATE INDEX can run against it; a create
                ' failure returns with nothing cached and the version row unchanged.
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateReply.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = CreateReply.ErrorContext
                    Return Reply
                End If

                sb = New StringBuilder
                ' The four indexes match the filters used by the remote and local lookups below:
                ' UserID, CampaignStage, ProviderMessageID and the four-column Completed,
                ' ScheduledTime, ContactActivityType, RetryNo combination. Any index failure
                ' returns at once, leaving the table in place but the name uncached and the
                ' version row unchanged, so the next call drops and rebuilds it again.
                sb.AppendLine("CREATE INDEX " & TableName & "_UserID On " & TableName & " (UserID)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateReply.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = CreateReply.ErrorContext
                    Return Reply
                End If
                sb = New StringBuilder
                sb.AppendLine("CREATE INDEX " & TableName & "_CampaignStage On " & TableName & " (CampaignStage)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateReply.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = CreateReply.ErrorContext
                    Return Reply
                End If
                sb = New StringBuilder
                sb.AppendLine("CREATE INDEX " & TableName & "_ProviderMessageID On " & TableName & " (ProviderMessageID)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateReply.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = CreateReply.ErrorContext
                    Return Reply
                End If
                sb = New StringBuilder
                ' Column order here matches the equality lookup on all four columns; SQLite can
                ' also use this index for filters on Completed alone or Completed with
                ' ScheduledTime, since those are its leading columns.
                sb.AppendLine("CREATE INDEX " & TableName & "_CompletedScheduledTimeContactActivityTypeRetryNo On " & TableName & " (Completed,ScheduledTime,ContactActivityType,RetryNo)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateReply.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = CreateReply.ErrorContext
                    Return Reply
                End If
                ' The version row is written only after the table and all indexes exist, so it
                ' never claims version 4 for a half-built table. A stored version of -1 is handled
                ' by inserting a new tblSyncTables row; any other mismatch updates the existing
                ' one.
                If CurrentLocalVersionNo.ReplyObject = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',4)")
                    If Not CreateReply.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = CreateReply.ErrorContext
                        Return Reply
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=4 where TableName = '" & TableName & "'")
                    If Not CreateReply.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = CreateReply.ErrorContext
                        Return Reply
                    End If
                End If
                ' False tells the caller this call rebuilt the table; since the name is cached
                ' right after, only the first successful validation of a name can report False.
                Reply.ReplyObject = False
            End If
            ' Caching happens only on the success path; every early Return above leaves the name
            ' out of the list, so the whole check repeats on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return Reply
    End Function
    ''' <summary>
    ''' Maps one row of the Select * result to a lookup model and is used by every local lookup
    ''' below. Columns declared Not NULL are read with direct conversions, so a NULL there throws;
    ''' ScheduledTime, Completed and CampaignStage go through ReadSQLiteNullable. RecordDeleted,
    ''' ModifiedDateTime and LastSyncDateTime are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKContactActivityModel
        Dim model = New LKContactActivityModel
        ' Guid.Parse reads back the Guid.ToString text the writers store; text in the key column
        ' that is not a GUID throws, and the calling lookup's catch turns that into an error
        ' reply.
        model.ContactActivity = Guid.Parse(CStr(sdr("ContactActivity")))
        model.Subject = CStr(sdr("Subject"))
        model.UserID = Guid.Parse(CStr(sdr("UserID")))
        ' DateStamp is stored as yyyy-MM-dd HH:mm text, so the Date that CDate parses from it has
        ' no seconds.
        model.DateStamp = CDate(sdr("DateStamp"))
        model.ScheduledTime = ReadSQLiteNullable(Of Date)(sdr("ScheduledTime"), "DateTime")
        model.Completed = ReadSQLiteNullable(Of Date)(sdr("Completed"), "DateTime")
        model.ContactActivityType = CByte(sdr("ContactActivityType"))
        model.CCMail = CStr(sdr("CCMail"))
        model.BCCMail = CStr(sdr("BCCMail"))
        model.PlainContent = CStr(sdr("PlainContent"))
        model.HTMLContent = CStr(sdr("HTMLContent"))
        model.SubstitutionTags = CStr(sdr("SubstitutionTags"))
        model.FromAddress = CStr(sdr("FromAddress"))
        model.ProviderMessageID = CStr(sdr("ProviderMessageID"))
        model.RetryNo = CByte(sdr("RetryNo"))
        model.CampaignStage = ReadSQLiteNullable(Of Guid)(sdr("CampaignStage"), "Guid")
        model.Archive = CBool(sdr("Archive"))
        Return model
    End Function
    ''' <summary>
    ''' Returns the bare Select * statement; every local lookup appends its own where clause with
    ''' the RecordDeleted filter and an order by.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblContactActivity"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Return "Select * from " & TableName & ""
    End Function


    ''' <summary>
    ''' The remote methods build an argument string of name=value pairs joined by &amp;, named
    ''' ReplySQL, and pass it with a route to the inherited GetListAsync, GetAsync or
    ''' GetObjectAsync; none of them touches the local table. This one sends an empty argument
    ''' string.
    ''' </summary>
    Public Async Function SelectQueueEmailsSMSAsync(Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivity_SelectQueueEmailsSMSModel))
        Dim ReplySQL As String = String.Format("")
        Return Await GetListAsync(Of ContactActivity_SelectQueueEmailsSMSModel)("ContactActivity/SelectQueueEmailsSMSAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
        ' Values go through String.Format with the current culture, so IncludeArchive becomes True
        ' or False; for example False with Offset 40 and Take 20 gives
        ' IncludeArchive=False&Offset=40&Take=20.
        Dim ReplySQL As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ContactActivityModel)("ContactActivity/GetContactActivityListAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityAsync(ContactActivity As Guid, ContactActivityDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ContactActivityModel))
        ' Unlike the keyed list reads, this uses the bare route ContactActivity with GetAsync and
        ' returns one model rather than a list. The Guid is written in its default hyphenated form
        ' and the mask as a plain integer.
        Dim ReplySQL As String = String.Format("ContactActivity={0}&ContactActivityDependantsMask={1}", ContactActivity, ContactActivityDependantsMask)
        Return Await GetAsync(Of ContactActivityModel)("ContactActivity", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityByUserIDAsync(UserID As Guid, ContactActivityDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
        Dim ReplySQL As String = String.Format("UserID={0}&ContactActivityDependantsMask={1}", UserID, ContactActivityDependantsMask)
        Return Await GetListAsync(Of ContactActivityModel)("ContactActivity/GetContactActivityByUserIDAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityByCampaignStageAsync(CampaignStage As Guid, ContactActivityDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
        Dim ReplySQL As String = String.Format("CampaignStage={0}&ContactActivityDependantsMask={1}", CampaignStage, ContactActivityDependantsMask)
        Return Await GetListAsync(Of ContactActivityModel)("ContactActivity/GetContactActivityByCampaignStageAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityByProviderMessageIDAsync(ProviderMessageID As String, ContactActivityDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
        ' Only ProviderMessageID is escaped, as it is the one free-text argument; a value
        ' containing & or = therefore stays inside its own pair, and a null becomes an empty
        ' string.
        Dim ReplySQL As String = String.Format("ProviderMessageID={0}&ContactActivityDependantsMask={1}", Uri.EscapeDataString(If(ProviderMessageID, "")), ContactActivityDependantsMask)
        Return Await GetListAsync(Of ContactActivityModel)("ContactActivity/GetContactActivityByProviderMessageIDAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityByCompletedScheduledTimeContactActivityTypeRetryNoAsync(Completed As Date, ScheduledTime As Date, ContactActivityType As Byte, RetryNo As Byte, ContactActivityDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityModel))
        ' The dates go through String.Format with no format string, so they use the current
        ' culture's default date and time pattern rather than the yyyy-MM-dd HH:mm form the local
        ' table uses.
        Dim ReplySQL As String = String.Format("Completed={0}&ScheduledTime={1}&ContactActivityType={2}&RetryNo={3}&ContactActivityDependantsMask={4}", Completed, ScheduledTime, ContactActivityType, RetryNo, ContactActivityDependantsMask)
        Return Await GetListAsync(Of ContactActivityModel)("ContactActivity/GetContactActivityByCompletedScheduledTimeContactActivityTypeRetryNoAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This and the four reads after it fetch one large text column by key through GetObjectAsync,
    ''' returning the string alone instead of a whole model.
    ''' </summary>
    Public Async Function GetContactActivityCCMailAsync(ContactActivity As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ReplySQL As String = "ContactActivity=" & ContactActivity.ToString
        Return Await GetObjectAsync(Of String)("ContactActivity/GetContactActivityCCMailAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityBCCMailAsync(ContactActivity As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ReplySQL As String = "ContactActivity=" & ContactActivity.ToString
        Return Await GetObjectAsync(Of String)("ContactActivity/GetContactActivityBCCMailAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityPlainContentAsync(ContactActivity As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ReplySQL As String = "ContactActivity=" & ContactActivity.ToString
        Return Await GetObjectAsync(Of String)("ContactActivity/GetContactActivityPlainContentAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityHTMLContentAsync(ContactActivity As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ReplySQL As String = "ContactActivity=" & ContactActivity.ToString
        Return Await GetObjectAsync(Of String)("ContactActivity/GetContactActivityHTMLContentAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivitySubstitutionTagsAsync(ContactActivity As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ReplySQL As String = "ContactActivity=" & ContactActivity.ToString
        Return Await GetObjectAsync(Of String)("ContactActivity/GetContactActivitySubstitutionTagsAsync", ReplySQL, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful save, so a failed call leaves the model's
    ''' change tracking as it was and the same model can be sent again.
    ''' </summary>
    Public Async Function UpdateContactActivityAsync(ContactActivityModel As ContactActivityModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Reply = Await UpdateAsync(Of ContactActivityModel)("ContactActivity", ContactActivityModel, UseMaster).ConfigureAwait(False)
        If Reply.Success Then ContactActivityModel.AcceptAllChanges()
        Return Reply
    End Function

    Public Async Function UpdateContactActivityListAsync(ContactActivityModels As List(Of ContactActivityModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty input list returns a new ServerReplyContext without any remote call.
        If ContactActivityModels.Count > 0 Then
            ' Only models that are added, modified or deleted are sent; unchanged ones are skipped
            ' and keep their state. If every model is unchanged, UpdateListAsync is still called,
            ' with an empty list.
            Dim UpdateList = ContactActivityModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim Reply = Await UpdateListAsync(Of ContactActivityModel)("ContactActivity", UpdateList, UseMaster).ConfigureAwait(False)
            If Reply.Success Then
                ' Changes are accepted only for the models actually sent, and only when the whole
                ' list call succeeded.
                For Each Model In UpdateList
                    Model.AcceptAllChanges()
                Next
            End If
            Return Reply
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' The local table is validated first; its ReplyObject, False right after a rebuild, is passed
    ''' to GetToSyncAsync together with LastSyncDateTime and the Offset and Take paging window.
    ''' </summary>
    Public Async Function GetContactActivityToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncContactActivityModel))
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Return Await GetToSyncAsync(Of syncContactActivityModel)("ContactActivity", ValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim Reply = New ServerLKModelListReplyContext(Of syncContactActivityModel)
            ' The validation error is copied into a new list reply, so callers receive that error
            ' instead of a list.
            Reply.SetError(ValidateReply.ErrorContext, "")
            Return Reply
        End If
    End Function

    Public Async Function UpdateContactActivityToSyncAsync(RecordInSync As Boolean, syncContactActivityModel As syncContactActivityModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list so the single and list forms share one
        ' upsert path.
        Return Await UpdateContactActivityListToSyncAsync(RecordInSync, New List(Of syncContactActivityModel) From {syncContactActivityModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table: it looks the key up, updates the row if found and
    ''' inserts it otherwise. All models share three commands whose parameters are cleared per
    ''' iteration, and the loop runs without a transaction, so rows written before a failure stay
    ''' written.
    ''' </summary>
    Public Async Function UpdateContactActivityListToSyncAsync(RecordInSync As Boolean, syncContactActivityModels As List(Of syncContactActivityModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Dim SSQLG = "tblContactActivity"
            If UseMasterDatabase Then SSQLG = SSQLG & "Master"
            ' The Insert always writes RecordDeleted as 0, while the Update never sets
            ' RecordDeleted, so a soft-deleted row that is updated here stays hidden from the
            ' local lookups.
            Dim InsertSQL As String = "Insert into " & SSQLG & "([ContactActivity],[Subject],[UserID],[DateStamp],[ScheduledTime],[Completed],[ContactActivityType],[CCMail],[BCCMail],[PlainContent],[HTMLContent],[SubstitutionTags],[FromAddress],[ProviderMessageID],[RetryNo],[CampaignStage],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ContactActivity,@Subject,@UserID,@DateStamp,@ScheduledTime,@Completed,@ContactActivityType,@CCMail,@BCCMail,@PlainContent,@HTMLContent,@SubstitutionTags,@FromAddress,@ProviderMessageID,@RetryNo,@CampaignStage,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
            Dim UpdateSQL As String = "Update " & SSQLG & " Set [ContactActivity] = @ContactActivity,[Subject] = @Subject,[UserID] = @UserID,[DateStamp] = @DateStamp,[ScheduledTime] = @ScheduledTime,[Completed] = @Completed,[ContactActivityType] = @ContactActivityType,[CCMail] = @CCMail,[BCCMail] = @BCCMail,[PlainContent] = @PlainContent,[HTMLContent] = @HTMLContent,[SubstitutionTags] = @SubstitutionTags,[FromAddress] = @FromAddress,[ProviderMessageID] = @ProviderMessageID,[RetryNo] = @RetryNo,[CampaignStage] = @CampaignStage,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ContactActivity]= @ContactActivity"
            ' Reading only the key is enough to decide between Update and Insert.
            Dim SelectSQL As String = "Select [ContactActivity] from " & SSQLG & " where ContactActivity = @ContactActivity"
            Dim SelectCmd As New Microsoft.Data.Sqlite.SqliteCommand(SelectSQL, LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
            Dim UpdateCmd As New Microsoft.Data.Sqlite.SqliteCommand(UpdateSQL, LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
            Dim InsertCmd As New Microsoft.Data.Sqlite.SqliteCommand(InsertSQL, LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

            Dim DSR As Microsoft.Data.Sqlite.SqliteDataReader
            Reply = New ServerReplyContext
            Try
                For Each Model In syncContactActivityModels
                    Dim Found = False
                    ' On a new database the Select is skipped and every model goes straight to
                    ' Insert; a key repeated in the input list then makes its second Insert fail
                    ' on the primary key, whereas on an existing database the repeat is found and
                    ' updated.
                    If LocalDatabase.IsNewDatabase Then
                        Found = False
                    Else
                        SelectCmd.Parameters.Clear()
                        SelectCmd.Parameters.AddWithValue("@ContactActivity", Model.ContactActivity.ToString)
                        Try
                            DSR = Await SelectCmd.ExecuteReaderAsync()
                            Using DSR
                                ' Found is set if any row comes back; the key is unique, so that
                                ' means exactly one.
                                While DSR.Read
                                    Found = True
                                End While
                            End Using
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SelectCmd)
                            ' A failed lookup returns at once; the outer Finally still runs and
                            ' disposes all three commands.
                            Return Reply
                        End Try
                    End If

                    If Found Then
                        UpdateCmd.Parameters.Clear()
                        Try
                            UpdateCmd.Parameters.AddWithValue("@ContactActivity", Model.ContactActivity.ToString)
                            UpdateCmd.Parameters.AddWithValue("@Subject", Model.Subject)
                            UpdateCmd.Parameters.AddWithValue("@UserID", Model.UserID.ToString)
                            ' Dates are written as yyyy-MM-dd HH:mm text, dropping seconds, so for
                            ' example 14:05:37 is stored as 14:05; the lookup by Completed and
                            ' ScheduledTime formats its arguments the same way so equal minutes
                            ' match.
                            UpdateCmd.Parameters.AddWithValue("@DateStamp", String.Format("{0:yyyy-MM-dd HH:mm}", Model.DateStamp))
                            UpdateCmd.Parameters.AddWithValue("@ScheduledTime", SetSQLiteNullable(Model.ScheduledTime, "DateTime"))
                            UpdateCmd.Parameters.AddWithValue("@Completed", SetSQLiteNullable(Model.Completed, "DateTime"))
                            UpdateCmd.Parameters.AddWithValue("@ContactActivityType", Model.ContactActivityType)
                            UpdateCmd.Parameters.AddWithValue("@CCMail", Model.CCMail)
                            UpdateCmd.Parameters.AddWithValue("@BCCMail", Model.BCCMail)
                            UpdateCmd.Parameters.AddWithValue("@PlainContent", Model.PlainContent)
                            UpdateCmd.Parameters.AddWithValue("@HTMLContent", Model.HTMLContent)
                            UpdateCmd.Parameters.AddWithValue("@SubstitutionTags", Model.SubstitutionTags)
                            UpdateCmd.Parameters.AddWithValue("@FromAddress", Model.FromAddress)
                            UpdateCmd.Parameters.AddWithValue("@ProviderMessageID", Model.ProviderMessageID)
                            UpdateCmd.Parameters.AddWithValue("@RetryNo", Model.RetryNo)
                            UpdateCmd.Parameters.AddWithValue("@CampaignStage", SetSQLiteNullable(Model.CampaignStage, "Guid"))
                            UpdateCmd.Parameters.AddWithValue("@Archive", Model.Archive)
                            ' RecordInSync True clears ModifiedDateTime and stamps
                            ' LastSyncDateTime with the current local time; False stamps
                            ' ModifiedDateTime with the current local time instead and keeps the
                            ' model's own LastSyncDateTime.
                            If RecordInSync Then
                                UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Model.LastSyncDateTime))
                            End If

                            Await UpdateCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCmd)
                            ' An Update failure returns immediately, skipping the remaining
                            ' models; the outer Finally still disposes the commands.
                            Return Reply
                        End Try
                    Else
                        Try
                            InsertCmd.Parameters.Clear()
                            InsertCmd.Parameters.AddWithValue("@ContactActivity", Model.ContactActivity.ToString)
                            InsertCmd.Parameters.AddWithValue("@Subject", Model.Subject)
                            InsertCmd.Parameters.AddWithValue("@UserID", Model.UserID.ToString)
                            InsertCmd.Parameters.AddWithValue("@DateStamp", String.Format("{0:yyyy-MM-dd HH:mm}", Model.DateStamp))
                            InsertCmd.Parameters.AddWithValue("@ScheduledTime", SetSQLiteNullable(Model.ScheduledTime, "DateTime"))
                            InsertCmd.Parameters.AddWithValue("@Completed", SetSQLiteNullable(Model.Completed, "DateTime"))
                            InsertCmd.Parameters.AddWithValue("@ContactActivityType", Model.ContactActivityType)
                            InsertCmd.Parameters.AddWithValue("@CCMail", Model.CCMail)
                            InsertCmd.Parameters.AddWithValue("@BCCMail", Model.BCCMail)
                            InsertCmd.Parameters.AddWithValue("@PlainContent", Model.PlainContent)
                            InsertCmd.Parameters.AddWithValue("@HTMLContent", Model.HTMLContent)
                            InsertCmd.Parameters.AddWithValue("@SubstitutionTags", Model.SubstitutionTags)
                            InsertCmd.Parameters.AddWithValue("@FromAddress", Model.FromAddress)
                            InsertCmd.Parameters.AddWithValue("@ProviderMessageID", Model.ProviderMessageID)
                            InsertCmd.Parameters.AddWithValue("@RetryNo", Model.RetryNo)
                            InsertCmd.Parameters.AddWithValue("@CampaignStage", SetSQLiteNullable(Model.CampaignStage, "Guid"))
                            InsertCmd.Parameters.AddWithValue("@Archive", Model.Archive)
                            If RecordInSync Then
                                InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Model.LastSyncDateTime))
                            End If

                            Await InsertCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCmd)
                            ' An Insert failure uses Exit For rather than Return, so the loop
                            ' stops, the Finally disposes the commands and the final Return hands
                            ' back the error reply; the caller sees the same result as for the
                            ' other two failures.
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' Catches failures outside the per-command blocks, for example a Nothing model
                ' list making For Each throw, and records the connection string instead of the
                ' command text.
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                SelectCmd.Dispose()
                UpdateCmd.Dispose()
                InsertCmd.Dispose()
            End Try
            Return Reply
        Else
            ' A validation failure is converted to a plain ServerReplyContext before anything is
            ' written.
            Return ValidateReply.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted = 1, which hides
    ''' the row from every local lookup while keeping it in the table. Errors come back in Reply2
    ''' rather than being thrown, and a key with no row is not an error, since the statement simply
    ''' affects nothing.
    ''' </summary>
    Public Async Function DeleteContactActivityToSyncAsync(RecordInSync As Boolean, ContactActivity As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Dim SSQLG = "tblContactActivity"
            If UseMasterDatabase Then SSQLG = SSQLG & "Master"
            Dim Reply2 As New ServerReplyContext
            If RecordInSync Then
                Dim DCommand = "Delete from " & SSQLG & " where [ContactActivity] = @ContactActivity"
                Dim DeleteCmd As New Microsoft.Data.Sqlite.SqliteCommand(DCommand, LocalDatabase.LocalDatabaseConnection)
                Using DeleteCmd
                    DeleteCmd.CommandType = CommandType.Text
                    Try
                        DeleteCmd.Parameters.AddWithValue("@ContactActivity", ContactActivity.ToString)
                        Await DeleteCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        Reply2.Success = False
                        Reply2.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply2.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
                    End Try
                End Using
            Else
                Dim UCommand = "Update " & SSQLG & " Set RecordDeleted = 1 where [ContactActivity] = @ContactActivity"
                Dim UpdateCmd As New Microsoft.Data.Sqlite.SqliteCommand(UCommand, LocalDatabase.LocalDatabaseConnection)
                Using UpdateCmd
                    UpdateCmd.CommandType = CommandType.Text
                    Try
                        UpdateCmd.Parameters.AddWithValue("@ContactActivity", ContactActivity.ToString)
                        Await UpdateCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        Reply2.Success = False
                        Reply2.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply2.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCmd)
                    End Try
                End Using
            End If
            Return Reply2
        Else
            Return ValidateReply.ToServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Makes the same choice between hard and soft delete as the single-key form, but one statement
    ''' covers all keys through an In list.
    ''' </summary>
    Public Async Function DeleteContactActivityListToSyncAsync(RecordInSync As Boolean, syncContactActivityGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Dim SSQLG = "tblContactActivity"
            If UseMasterDatabase Then SSQLG = SSQLG & "Master"
            Dim GuidStr As String = ""
            ' Keys are inlined as quoted Guid.ToString text, the same form the writers store; for
            ' example two keys give 'guid1','guid2' inside the In list.
            For Each ContactActivity In syncContactActivityGuids
                If GuidStr <> "" Then GuidStr = GuidStr & ","
                GuidStr = GuidStr & "'" & ContactActivity.ToString & "'"
            Next
            Dim Reply2 As New ServerReplyContext
            If RecordInSync Then
                Dim DCommand = "Delete from " & SSQLG & " where [ContactActivity] In (" & GuidStr & ")"
                Dim DeleteCmd As New Microsoft.Data.Sqlite.SqliteCommand(DCommand, LocalDatabase.LocalDatabaseConnection)
                Using DeleteCmd
                    DeleteCmd.CommandType = CommandType.Text
                    Try
                        Await DeleteCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        Reply2.Success = False
                        Reply2.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply2.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
                    End Try
                End Using
            Else
                Dim UCommand = "Update " & SSQLG & " Set RecordDeleted = 1 where [ContactActivity] In (" & GuidStr & ")"
                Dim UpdateCmd As New Microsoft.Data.Sqlite.SqliteCommand(UCommand, LocalDatabase.LocalDatabaseConnection)
                Using UpdateCmd
                    UpdateCmd.CommandType = CommandType.Text
                    Try
                        Await UpdateCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        Reply2.Success = False
                        Reply2.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply2.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCmd)
                    End Try
                End Using
            End If
            Return Reply2
        Else
            Return ValidateReply.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Predicate is raw SQL placed in parentheses and ANDed with the RecordDeleted = 0 filter; an
    ''' empty string adds nothing. For example Predicate RetryNo &gt; 2 with no stored sort order
    ''' gives Select * from tblContactActivity where (RetryNo &gt; 2) and
    ''' tblContactActivity.RecordDeleted = 0 order by tblContactActivity.Subject.
    ''' </summary>
    Public Async Function ContactActivityLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKContactActivityModel))
        Dim Reply = New ServerLKModelListReplyContext(Of LKContactActivityModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim SSQLG = "tblContactActivity"
        If UseMasterDatabase Then SSQLG = SSQLG & "Master"
        If ValidateReply.Success Then
            Dim SQLstr As String = ""
            ' GetLookupListSortOrder supplies the order by clause; an empty result falls back to
            ' ordering by Subject, qualified with the table name here, unlike the keyed lookups
            ' below.
            Dim LookupOrder As String = GetLookupListSortOrder()
            If LookupOrder = "" Then LookupOrder = "order by " & SSQLG & ".Subject"
            SQLstr = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQLstr = SQLstr & " where " & SSQLG & ".RecordDeleted = 0 " & LookupOrder
            Else
                SQLstr = SQLstr & " where (" & Predicate & ") and " & SSQLG & ".RecordDeleted = 0 " & LookupOrder
            End If
            Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQLstr, LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Dim sdr As Microsoft.Data.Sqlite.SqliteDataReader
                Try
                    ' Any failure, including a row ReadLookup cannot convert, stops the read and
                    ' returns Success False; models added before the failure stay in ModelList.
                    sdr = Await cmd.ExecuteReaderAsync()
                    Using sdr
                        While sdr.Read
                            Reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Reply.Success = False
            Reply.ErrorContext = ValidateReply.ErrorContext
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Reads one active row by key. The key is unique, so the loop assigns Model at most once; with
    ''' no match, or when the row is soft deleted, Model is never assigned.
    ''' </summary>
    Public Async Function ContactActivityLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKContactActivityModel))
        Dim Reply = New ServerLKModelReplyContext(Of LKContactActivityModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim SSQLG = "tblContactActivity"
        If UseMasterDatabase Then SSQLG = SSQLG & "Master"
        If ValidateReply.Success Then
            ' The key is formatted into the SQL as quoted Guid.ToString text, the same form the
            ' writers store, so the text comparison matches.
            Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ContactActivity = '{0}' and " & SSQLG & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Dim sdr As Microsoft.Data.Sqlite.SqliteDataReader
                Try
                    sdr = Await cmd.ExecuteReaderAsync()
                    Using sdr
                        While sdr.Read
                            Reply.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' A validation failure returns a fresh reply rather than the one built above, carrying
            ' Success False and the validation error.
            Return New ServerLKModelReplyContext(Of LKContactActivityModel) With {.Success = False, .ErrorContext = ValidateReply.ErrorContext}
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' The keyed lookups below share one shape: validate, append a where on the key plus
    ''' RecordDeleted=0 to Select *, read every row with ReadLookup and return errors in the reply.
    ''' They return ServerModelListReplyContext rather than the LK list reply used by
    ''' ContactActivityLookupAsync.
    ''' </summary>
    Public Async Function ContactActivityLookupByUserIDAsync(UserID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityModel))
        Dim Reply = New ServerModelListReplyContext(Of LKContactActivityModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Dim SSQLG = "tblContactActivity"
            If UseMasterDatabase Then SSQLG = SSQLG & "Master"
            Dim SQLstr As String = ""
            Dim LookupOrder As String = GetLookupListSortOrder()
            If LookupOrder = "" Then LookupOrder = "order by Subject"
            SQLstr = LookupSQL(UseMasterDatabase)
            SQLstr = SQLstr & " where UserID = '{0}' and " & SSQLG & ".RecordDeleted=0 " & LookupOrder
            ' String.Format writes the Guid in its default hyphenated form, matching how
            ' UserID.ToString was stored.
            Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SQLstr, UserID), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Dim sdr As Microsoft.Data.Sqlite.SqliteDataReader
                Try
                    sdr = Await cmd.ExecuteReaderAsync()
                    Using sdr
                        While sdr.Read
                            Reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Reply.Success = False
            Reply.ErrorContext = ValidateReply.ErrorContext
        End If
        Return Reply
    End Function

    Public Async Function ContactActivityLookupByCampaignStageAsync(CampaignStage As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityModel))
        Dim Reply = New ServerModelListReplyContext(Of LKContactActivityModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Dim SSQLG = "tblContactActivity"
            If UseMasterDatabase Then SSQLG = SSQLG & "Master"
            Dim SQLstr As String = ""
            Dim LookupOrder As String = GetLookupListSortOrder()
            If LookupOrder = "" Then LookupOrder = "order by Subject"
            SQLstr = LookupSQL(UseMasterDatabase)
            ' A CampaignStage stored as NULL never equals the quoted value, so rows without a
            ' stage are never returned here.
            SQLstr = SQLstr & " where CampaignStage = '{0}' and " & SSQLG & ".RecordDeleted=0 " & LookupOrder
            Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SQLstr, CampaignStage), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Dim sdr As Microsoft.Data.Sqlite.SqliteDataReader
                Try
                    sdr = Await cmd.ExecuteReaderAsync()
                    Using sdr
                        While sdr.Read
                            Reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Reply.Success = False
            Reply.ErrorContext = ValidateReply.ErrorContext
        End If
        Return Reply
    End Function

    Public Async Function ContactActivityLookupByProviderMessageIDAsync(ProviderMessageID As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityModel))
        Dim Reply = New ServerModelListReplyContext(Of LKContactActivityModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Dim SSQLG = "tblContactActivity"
            If UseMasterDatabase Then SSQLG = SSQLG & "Master"
            Dim SQLstr As String = ""
            Dim LookupOrder As String = GetLookupListSortOrder()
            If LookupOrder = "" Then LookupOrder = "order by Subject"
            SQLstr = LookupSQL(UseMasterDatabase)
            ' ProviderMessageID is the only keyed lookup bound as a parameter; a null argument
            ' becomes an empty string and so matches rows whose ProviderMessageID is empty, as the
            ' column is Not NULL.
            SQLstr = SQLstr & " where (ProviderMessageID = @ProviderMessageID) and " & SSQLG & ".RecordDeleted=0 " & LookupOrder
            Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQLstr, LocalDatabase.LocalDatabaseConnection)
            ' The parameter is added before the Using block starts; the command is still disposed
            ' when the block ends.
            cmd.Parameters.AddWithValue("@ProviderMessageID", If(ProviderMessageID, ""))
            Using cmd
                cmd.CommandType = CommandType.Text
                Dim sdr As Microsoft.Data.Sqlite.SqliteDataReader
                Try
                    sdr = Await cmd.ExecuteReaderAsync()
                    Using sdr
                        While sdr.Read
                            Reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Reply.Success = False
            Reply.ErrorContext = ValidateReply.ErrorContext
        End If
        Return Reply
    End Function

    Public Async Function ContactActivityLookupByCompletedScheduledTimeContactActivityTypeRetryNoAsync(Completed As Date, ScheduledTime As Date, ContactActivityType As Byte, RetryNo As Byte, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityModel))
        Dim Reply = New ServerModelListReplyContext(Of LKContactActivityModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Dim SSQLG = "tblContactActivity"
            If UseMasterDatabase Then SSQLG = SSQLG & "Master"
            Dim SQLstr As String = ""
            Dim LookupOrder As String = GetLookupListSortOrder()
            If LookupOrder = "" Then LookupOrder = "order by Subject"
            SQLstr = LookupSQL(UseMasterDatabase)
            ' Completed and ScheduledTime are formatted as yyyy-MM-dd HH:mm, the form the writers
            ' store, so only rows stamped with the same minute match, and rows with either column
            ' NULL never match. The byte values are quoted, and SQLite's integer affinity on those
            ' columns converts the text for the comparison.
            SQLstr = SQLstr & " where (Completed = '{0:yyyy-MM-dd HH:mm}'and ScheduledTime = '{1:yyyy-MM-dd HH:mm}'and ContactActivityType = '{2}'and RetryNo = '{3}') and " & SSQLG & ".RecordDeleted=0 " & LookupOrder
            Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SQLstr, Completed, ScheduledTime, ContactActivityType, RetryNo), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Dim sdr As Microsoft.Data.Sqlite.SqliteDataReader
                Try
                    sdr = Await cmd.ExecuteReaderAsync()
                    Using sdr
                        While sdr.Read
                            Reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Reply.Success = False
            Reply.ErrorContext = ValidateReply.ErrorContext
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Adapts one recipient to QueueMultiMailAsync by wrapping ToEmail, ContactID and
    ''' SubstitutionValues in one-element lists. A Nothing ContactID still yields a list of one, so
    ''' the count check passes and the recipient's contacts are then looked up by address.
    ''' </summary>
    Public Async Function QueueSingleMailAsync(CampaignStage As Guid?, FromEmail As String, ToEmail As String, Subject As String, PlainContent As String, HTMLContent As String, UserID As Guid, ContactID As Guid?, SubstitutionTags As String, SubstitutionValues As String, ScheduledDateTime As Date?, LinkType As Integer, LinkID As Guid?, Attachments As List(Of ContactActivityAttachmentModel)) As Task(Of ServerMailReplyContext)

        Dim ToEmailList As New List(Of String)
        ToEmailList.Add(ToEmail)
        Dim ContactIDList As New List(Of Guid?)
        ContactIDList.Add(ContactID)
        Dim SubstitutionValuesList As New List(Of String)
        SubstitutionValuesList.Add(SubstitutionValues)

        Return Await QueueMultiMailAsync(CampaignStage, FromEmail, ToEmailList, Subject, PlainContent, HTMLContent, UserID, ContactIDList, SubstitutionTags, SubstitutionValuesList, ScheduledDateTime, LinkType, LinkID, Attachments)

    End Function

    ''' <summary>
    ''' Builds one ContactActivityModel shared by all recipients, adds one ContactActivityItem per
    ''' recipient contact, attaches any attachments and saves the model with
    ''' UpdateContactActivityAsync. The count checks run before any item is added, and
    ''' Reply.ContactActivityItemsList returns the items created. ContactIDList and
    ''' SubstitutionValuesList may each be Nothing; when given, they are indexed in step with
    ''' ToEmailList.
    ''' </summary>
    Public Async Function QueueMultiMailAsync(CampaignStage As Guid?, FromEmail As String, ToEmailList As List(Of String), Subject As String, PlainContent As String, HTMLContent As String, UserID As Guid, ContactIDList As List(Of Guid?), SubstitutionTags As String, SubstitutionValuesList As List(Of String), ScheduledDateTime As Date?, LinkType As Integer, LinkID As Guid?, Attachments As List(Of ContactActivityAttachmentModel)) As Task(Of ServerMailReplyContext)
        Dim Reply As New ServerMailReplyContext

        ' A ContactIDList must have one entry per address, so three addresses need three entries;
        ' a Nothing entry means that address is resolved by lookup instead.
        If ContactIDList IsNot Nothing Then
            If Not ContactIDList.Count = ToEmailList.Count Then
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext("Contact list supplied but number of contacts does not match number of Email Addresses", "", "")
                Return Reply
            End If
        End If

        If SubstitutionValuesList IsNot Nothing Then
            If Not SubstitutionValuesList.Count = ToEmailList.Count Then
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext("Substitution Values list supplied but number in list does not match number of Email Addresses", "", "")
                Return Reply
            End If
            ' Tags and every recipient's values are split on |, and the counts must match. For
            ' example tags name|city give 2, so values Ann|Rome pass and Ann fails with a message
            ' naming the recipient at the same index. An empty string splits into one part, so
            ' empty tags with empty values still pass.
            Dim TagCount As Integer = SubstitutionTags.Split("|").Count
            Dim TagIter As Integer = 0
            For Each SubstitutionValues In SubstitutionValuesList
                If Not SubstitutionValues.Split("|").Count = TagCount Then
                    Reply.Success = False
                    Reply.ErrorContext = New ErrorContext(String.Format("Substitution Values list supplied for recipient {0} but number of supplied values does not match number of Tags", ToEmailList(TagIter)), "", "")
                    Return Reply
                End If
                TagIter += 1
            Next
        End If

        Dim EmailIter As Integer = 0
        With Me
            ' ContactActivityType is fixed at 4 for every mail queued here, and a new Guid becomes
            ' the key shared by the items and attachments.
            Dim ca As New ContactActivityModel With {.ContactActivity = Guid.NewGuid, .ContactActivityType = 4, .FromAddress = FromEmail, .PlainContent = PlainContent, .HTMLContent = HTMLContent, .Subject = Subject, .UserID = UserID, .CampaignStage = CampaignStage, .SubstitutionTags = SubstitutionTags}
            If ScheduledDateTime.HasValue Then
                ' Only the upper limit is enforced: a time more than 72 hours after the current
                ' local time is rejected, while a past time is accepted. Without a value,
                ' ScheduledTime is left unset.
                If ScheduledDateTime.Value > Date.Now.AddHours(72) Then
                    Reply.Success = False
                    Reply.ErrorContext = New ErrorContext("Scheduled Email Times cannot be greater than 72 hours in advance", "", "")
                    Return Reply
                End If
                ca.ScheduledTime = ScheduledDateTime
            End If
            For Each ToEmail In ToEmailList
                Try
                    Dim ContactList As New List(Of Guid)
                    Dim ContactGuid As Guid? = Nothing
                    If ContactIDList IsNot Nothing Then ContactGuid = ContactIDList(EmailIter)
                    ' Without a given ContactID, the address is looked up both as a contact email
                    ' and as a work email, and a contact found by both is added once. Either
                    ' lookup failing returns a new reply with its error, dropping the items
                    ' already listed for earlier recipients.
                    If Not ContactGuid.HasValue Then
                        Dim ContactProx As New ContactProxy
                        Dim CPReply = Await ContactProx.GetContactByEmailAsync(ToEmail, False)
                        If CPReply.Success Then
                            For Each c In CPReply.ModelList
                                ContactList.Add(c.ContactID)
                            Next
                        Else
                            Return New ServerMailReplyContext With {.Success = False, .ErrorContext = CPReply.ErrorContext}
                        End If
                        CPReply = Await ContactProx.GetContactByWorkEmailAsync(ToEmail, False)
                        If CPReply.Success Then
                            For Each c In CPReply.ModelList
                                If Not ContactList.Contains(c.ContactID) Then ContactList.Add(c.ContactID)
                            Next
                        Else
                            Return New ServerMailReplyContext With {.Success = False, .ErrorContext = CPReply.ErrorContext}
                        End If
                    Else
                        ContactList.Add(ContactGuid.Value)
                    End If
                    ' An address matching no contact still gets one item without a ContactID; an
                    ' address matching several contacts gets one item per contact, each with the
                    ' same ToAddress and substitution values, so an address shared by two contacts
                    ' adds two items.
                    If ContactList.Count = 0 Then
                        With ca.AddContactActivityItem
                            .ToAddress = ToEmail
                            .SubstitutionValues = If(SubstitutionValuesList IsNot Nothing, SubstitutionValuesList(EmailIter), "")
                            Reply.ContactActivityItemsList.Add(.ContactActivityItem)
                        End With
                    Else
                        For Each ContactItemID In ContactList
                            ContactGuid = ContactItemID
                            With ca.AddContactActivityItem
                                .ToAddress = ToEmail
                                .ContactID = ContactGuid.Value
                                .SubstitutionValues = If(SubstitutionValuesList IsNot Nothing, SubstitutionValuesList(EmailIter), "")
                                Reply.ContactActivityItemsList.Add(.ContactActivityItem)
                            End With
                        Next
                    End If
                Catch ex As Exception
                    ' Any exception while adding items stops the queue before anything is saved;
                    ' the label QueueSingleMail is used for both entry points.
                    Reply.Success = False
                    Reply.ErrorContext = New ErrorContext(ex, "QueueSingleMail", "")
                    Return Reply
                End Try
                EmailIter += 1
            Next
            ' Each attachment is stamped with the new activity's key before the list is assigned
            ' to the model, so every attachment carries that key.
            If Attachments IsNot Nothing Then
                For Each attModel In Attachments
                    With attModel
                        .ContactActivity = ca.ContactActivity
                    End With
                Next
                ca.ContactActivityAttachmentModels = Attachments
            End If
            ' The save goes through a new proxy with UseMaster False, and runs only after every
            ' recipient has been processed.
            Dim cap As New ContactActivityProxy
            Dim CAReply = Await cap.UpdateContactActivityAsync(ca, False)
            If Not CAReply.Success Then
                Reply.Success = False
                Reply.ErrorContext = CAReply.ErrorContext
            End If
        End With
        ' When the save fails, the reply carries Success False and the save's error, but still
        ' lists the items built above.
        Return Reply
    End Function
End Class
