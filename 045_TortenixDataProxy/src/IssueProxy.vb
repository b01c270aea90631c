' Keeps a local SQLite table of issue records in step with a server, and answers issue queries
' from either the server or the local copy. The server methods only build a query string or pass a
' model to the inherited GetListAsync, GetAsync, UpdateAsync, UpdateListAsync, GetObjectAsync and
' GetToSyncAsync helpers. Each local method first calls ValidateLocalTable, which creates or
' rebuilds the table when its recorded schema version differs. After that, the sync writers
' insert, update or delete rows, and the lookup readers run the shared LookupSQL join and map each
' row through ReadLookup. A UseMasterDatabase flag switches each local statement between the plain
' tables and the Master tables, and callers check Success and ErrorContext on the reply contexts
' that come back.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Class : IssueProxy
''' </summary>
Public Class IssueProxy
	Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey at whatever the base constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB calls the parameterless base constructor implicitly before this body runs, so base setup
    ''' still happens before APIKey is assigned.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local issue table exists at schema version 12 before any local read or write.
    ''' ReplyObject comes back True when the table was already valid, and False when the table was
    ''' just created or rebuilt, which means it is empty. A successful check is cached in
    ''' LocalDatabase.ValidatedObjectList, so later calls with the same table name skip the whole
    ''' block.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        ' ReplyObject starts as True, meaning "no rebuild". Only the rebuild path lowers it to
        ' False, and the failure paths return with Success set to False.
        Dim scr As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim LocalTableName As String = "tblIssue"

        ' Master mode works on a parallel table, so every name built from LocalTableName below
        ' also gets the suffix. For example, the index name becomes tblIssueMaster_IssueSeverity.
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        ' The plain and Master names are cached separately, so validating one does not validate
        ' the other.
        If Not LocalDatabase.ValidatedObjectList.Contains(LocalTableName) Then

            ' This number must stay equal to the 12 written into tblSyncTables by the insert or
            ' update near the end. If the two differ, every new session would see a mismatch and
            ' drop the table again.
            Dim ServerTableVersionNo As Integer = 12
            ' A stored version of -1 later selects inserting a new tblSyncTables row instead of
            ' updating an existing one.
            Dim src = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
            If Not src.Success Then
                scr = src.asServerObjectReplyContext(Of Boolean)(False)
                Return scr
            End If
            ' On failure, the TableExists reply is returned unchanged to the caller.
            Dim trc = LocalDatabase.TableExists(LocalTableName)
            If Not trc.Success Then Return trc

            ' A rebuild happens when the stored version differs from 12 or when the table is
            ' missing. A matching version with a missing table still triggers creation.
            If src.ReplyObject <> ServerTableVersionNo OrElse Not trc.ReplyObject Then

                ' The drop is only issued when the table exists, so a first-time creation does not
                ' fail on a missing table. Any rows in a dropped table are lost and must come back
                ' through sync.
                If trc.ReplyObject Then

                    'versions dont match so we just drop the existing tables
                    Dim srdr = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
                    If Not srdr.Success Then
                        scr.Success = False : scr.ErrorContext = srdr.ErrorContext
                        Return scr
                    End If

                End If

                ' Guid columns are declared as text and hold Guid.ToString output. The lookups
                ' compare them as quoted strings, so every write must use the same string form.
                ' Date columns are written as "yyyy-MM-dd HH:mm" text by the sync writer.
                Dim sbTable As New Text.StringBuilder()
                sbTable.AppendLine("CREATE TABLE " & LocalTableName & "(")
                sbTable.AppendLine("  [IssueID] [text]  Not NULL Primary Key, ")
                sbTable.AppendLine("  [IssueSummary] [nvarchar]  Not NULL, ")
                sbTable.AppendLine("  [IssueNo] [int]  Not NULL, ")
                sbTable.AppendLine("  [CustomerID] [text]  NULL, ")
                sbTable.AppendLine("  [RaisedByZendevioID] [text]  NULL, ")
                sbTable.AppendLine("  [RaisedByName] [nvarchar]  Not NULL, ")
                sbTable.AppendLine("  [IssueDateTime] [datetime]  Not NULL, ")
                sbTable.AppendLine("  [LastUpdateDateTime] [datetime]  Not NULL, ")
                sbTable.AppendLine("  [IssueStatus] [nvarchar]  Not NULL, ")
                sbTable.AppendLine("  [IssueSeverity] [text]  Not NULL, ")
                sbTable.AppendLine("  [IssueClassification] [text]  NULL, ")
                sbTable.AppendLine("  [IssueTeam] [text]  NULL, ")
                sbTable.AppendLine("  [IssueArea] [text]  Not NULL, ")
                sbTable.AppendLine("  [ResolvedDate] [datetime]  NULL, ")
                sbTable.AppendLine("  [AllocatedToZendevioID] [text]  NULL, ")
                sbTable.AppendLine("  [Rating] [tinyint]  Not NULL, ")
                sbTable.AppendLine("  [Archive] [bit]  Not NULL, ")
                sbTable.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sbTable.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sbTable.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                ' Each DDL step stops at its first failure and returns. A table created before a
                ' later index fails stays in place, and its name is not added to
                ' ValidatedObjectList, so the next call retries the whole sequence.
                Dim srcr = LocalDatabase.ExecuteLocalSQL(sbTable.ToString)
                If Not srcr.Success Then
                    scr.Success = False : scr.ErrorContext = srcr.ErrorContext
                    Return scr
                End If

                ' Each index covers one column that a filtered lookup or a server query below uses
                ' in its where clause.
                sbTable = New Text.StringBuilder()
                sbTable.AppendLine("CREATE INDEX " & LocalTableName & "_IssueSeverity On " & LocalTableName & " (IssueSeverity)")
                srcr = LocalDatabase.ExecuteLocalSQL(sbTable.ToString)
                If Not srcr.Success Then
                    scr.Success = False : scr.ErrorContext = srcr.ErrorContext
                    Return scr
                End If
                sbTable = New Text.StringBuilder()
                sbTable.AppendLine("CREATE INDEX " & LocalTableName & "_IssueArea On " & LocalTableName & " (IssueArea)")
                srcr = LocalDatabase.ExecuteLocalSQL(sbTable.ToString)
                If Not srcr.Success Then
                    scr.Success = False : scr.ErrorContext = srcr.ErrorContext
                    Return scr
                End If
                sbTable = New Text.StringBuilder()
                sbTable.AppendLine("CREATE INDEX " & LocalTableName & "_IssueClassification On " & LocalTableName & " (IssueClassification)")
                srcr = LocalDatabase.ExecuteLocalSQL(sbTable.ToString)
                If Not srcr.Success Then
                    scr.Success = False : scr.ErrorContext = srcr.ErrorContext
                    Return scr
                End If
                sbTable = New Text.StringBuilder()
                sbTable.AppendLine("CREATE INDEX " & LocalTableName & "_IssueTeam On " & LocalTableName & " (IssueTeam)")
                srcr = LocalDatabase.ExecuteLocalSQL(sbTable.ToString)
                If Not srcr.Success Then
                    scr.Success = False : scr.ErrorContext = srcr.ErrorContext
                    Return scr
                End If
                sbTable = New Text.StringBuilder()
                sbTable.AppendLine("CREATE INDEX " & LocalTableName & "_CustomerID On " & LocalTableName & " (CustomerID)")
                srcr = LocalDatabase.ExecuteLocalSQL(sbTable.ToString)
                If Not srcr.Success Then
                    scr.Success = False : scr.ErrorContext = srcr.ErrorContext
                    Return scr
                End If
                sbTable = New Text.StringBuilder()
                sbTable.AppendLine("CREATE INDEX " & LocalTableName & "_RaisedByZendevioID On " & LocalTableName & " (RaisedByZendevioID)")
                srcr = LocalDatabase.ExecuteLocalSQL(sbTable.ToString)
                If Not srcr.Success Then
                    scr.Success = False : scr.ErrorContext = srcr.ErrorContext
                    Return scr
                End If
                sbTable = New Text.StringBuilder()
                sbTable.AppendLine("CREATE INDEX " & LocalTableName & "_IssueStatus On " & LocalTableName & " (IssueStatus)")
                srcr = LocalDatabase.ExecuteLocalSQL(sbTable.ToString)
                If Not srcr.Success Then
                    scr.Success = False : scr.ErrorContext = srcr.ErrorContext
                    Return scr
                End If

                ' A stored version of -1 inserts a new tblSyncTables row for this table name. Any
                ' other value updates the existing row. Both statements write the literal 12 that
                ' the comparison above expects.
                If src.ReplyObject = -1 Then srcr = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "',12)") Else srcr = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=12 where TableName = '" & LocalTableName & "'")
                If Not srcr.Success Then
                    scr.Success = False : scr.ErrorContext = srcr.ErrorContext
                    Return scr
                End If

                ' Tells callers such as GetIssueToSyncAsync that the table has just been rebuilt.
                scr.ReplyObject = False

            End If

            ' This line is reached only when nothing failed: either the version already matched,
            ' or every rebuild step succeeded, because each failure path has already returned.
            LocalDatabase.ValidatedObjectList.Add(LocalTableName)

        End If


        ' Reaching here means ReplyObject is True (already valid or cached) or False (freshly
        ' built), with Success left as constructed.
        Return scr

    End Function


    ''' <summary>
    ''' Maps one row of the LookupSQL result into an LKIssueModel, so the reader must come from a
    ''' query built on LookupSQL, or the joined Dsc and name columns will be missing. Columns
    ''' declared NULL go through ProxyHelper.ReadSQLiteNullable, and NOT NULL columns are converted
    ''' directly. A NULL or a malformed Guid in a NOT NULL column throws, and the lookup methods
    ''' catch that and report it as an error.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKIssueModel

        Dim LKIssueModel As New LKIssueModel

        ' Guid.Parse accepts the ToString form the sync writer stores, so the text written as
        ' IssueID round-trips here.
        LKIssueModel.IssueID = Guid.Parse(CStr(sdr.Item("IssueID")))
        LKIssueModel.IssueSummary = CStr(sdr.Item("IssueSummary"))
        LKIssueModel.IssueNo = CInt(sdr.Item("IssueNo"))
        ' CustomerID is declared NULL, so it is read through the nullable helper instead of
        ' Guid.Parse.
        LKIssueModel.CustomerID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("CustomerID"), "Guid")
        ' The raw Object is assigned directly and converted by the model's property type. The
        ' value is the "yyyy-MM-dd HH:mm" text written during sync.
        LKIssueModel.IssueDateTime = sdr.Item("IssueDateTime")
        LKIssueModel.LastUpdateDateTime = sdr.Item("LastUpdateDateTime")
        LKIssueModel.IssueStatus = CStr(sdr.Item("IssueStatus"))
        LKIssueModel.IssueSeverity = Guid.Parse(CStr(sdr.Item("IssueSeverity")))
        LKIssueModel.IssueClassification = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("IssueClassification"), "Guid")
        LKIssueModel.IssueTeam = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("IssueTeam"), "Guid")
        LKIssueModel.RaisedByZendevioID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("RaisedByZendevioID"), "Guid")
        LKIssueModel.RaisedByName = CStr(sdr.Item("RaisedByName"))
        LKIssueModel.IssueArea = Guid.Parse(CStr(sdr.Item("IssueArea")))
        LKIssueModel.ResolvedDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr.Item("ResolvedDate"), "DateTime")
        LKIssueModel.AllocatedToZendevioID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("AllocatedToZendevioID"), "Guid")
        ' Rating and Archive are NOT NULL in the schema, so direct CByte and CBool conversions are
        ' used.
        LKIssueModel.Rating = CByte(sdr.Item("Rating"))
        LKIssueModel.Archive = CBool(sdr.Item("Archive"))

        ' Severity and area come through inner joins, so their descriptions are always present on
        ' returned rows and are read without the nullable helper.
        LKIssueModel.IssueSeverityDsc = CStr(sdr.Item("IssueSeverityDsc"))
        LKIssueModel.IssueSeverityImportance = CByte(sdr.Item("IssueSeverityImportance"))
        LKIssueModel.IssueAreaDsc = CStr(sdr.Item("IssueAreaDsc"))
        ' Classification, team and both contact names come through left joins and can be NULL, so
        ' they go through the nullable helper before CStr.
        LKIssueModel.IssueClassificationDsc = CStr(ProxyHelper.ReadSQLiteNullable(Of String)(sdr.Item("IssueClassificationDsc"), "String"))
        LKIssueModel.IssueTeamDsc = CStr(ProxyHelper.ReadSQLiteNullable(Of String)(sdr.Item("IssueTeamDsc"), "String"))
        LKIssueModel.CustomerName = CStr(ProxyHelper.ReadSQLiteNullable(Of String)(sdr.Item("CustomerName"), "String"))
        LKIssueModel.AllocatedToName = CStr(ProxyHelper.ReadSQLiteNullable(Of String)(sdr.Item("AllocatedToName"), "String"))

        Return LKIssueModel

    End Function

    ''' <summary>
    ''' Returns the shared select and join text for lookups, without a where or order by clause.
    ''' Callers append their own filter, and the filter must keep the RecordDeleted = 0 condition.
    ''' TransformLookupSQL rewrites the table names for Master mode. In SQLite, || with a NULL
    ''' operand yields NULL, so AllocatedToName is NULL when no contact matches or when either name
    ''' part is NULL.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String

        Return TransformLookupSQL("Select	[tblIssue].IssueID,
[tblIssue].IssueSummary,
[tblIssue].IssueNo,
[tblIssue].CustomerID,
[tblIssue].IssueDateTime,
[tblIssue].LastUpdateDateTime,
[tblIssue].IssueStatus,
[tblIssue].IssueSeverity,
[tblIssue].IssueClassification,
[tblIssue].IssueTeam,
[tblIssue].RaisedByZendevioID,
[tblIssue].RaisedByName,
[tblIssue].IssueArea,
[tblIssue].ResolvedDate,
[tblIssue].AllocatedToZendevioID,
[tblIssue].Rating,
[tblIssue].Archive,
S.IssueSeverityDsc,
S.IssueSeverityImportance,
A.IssueAreaDsc,
C.IssueClassificationDsc,
T.IssueTeamDsc,
CC.ContactName as CustomerName,
CA.FirstName || ' ' || CA.LastName as AllocatedToName
from [tblIssue]
inner join tblIssueSeverity S on S.IssueSeverity=[tblIssue].IssueSeverity
inner join tblIssueArea A on A.IssueArea=[tblIssue].IssueArea
left join tblIssueClassification C on C.IssueClassification=[tblIssue].IssueClassification
left join tblIssueTeam T on T.IssueTeam=[tblIssue].IssueTeam
left join tblContact CC on CC.ContactID=[tblIssue].CustomerID
left join tblContact CA on CA.ZendevioContactID=[tblIssue].AllocatedToZendevioID", UseMasterDatabase)

    End Function

    ''' <summary>
    ''' The base class reads this override. This proxy answers True unconditionally.
    ''' </summary>
    Protected Overrides Function IsSharedTable() As Boolean

        Return True

    End Function
    ''' <summary>
    ''' Rewrites the LookupSQL text for Master mode by simple string replacement. The patterns
    ''' include the bracket or the join alias so that only whole table references change. For
    ''' example, "from [tblIssue]" becomes "from tblIssueMaster" and "[tblIssue].IssueID" becomes
    ''' "tblIssueMaster.IssueID", while "tblIssueSeverity S" maps separately. tblContact has no
    ''' replacement, so both modes join the same contact table.
    ''' </summary>
    Protected Overrides Function TransformLookupSQL(ByVal SQL As String, ByVal UseMasterDatabase As Boolean) As String

        If UseMasterDatabase Then
            ' The unbracketed result matches the LocalTableName text that callers use in their
            ' where clauses, such as tblIssueMaster.RecordDeleted. Adding a joined table to
            ' LookupSQL needs a matching Replace here.
            SQL = SQL.Replace("[tblIssue]", "tblIssueMaster").Replace("tblIssueSeverity S", "tblIssueSeverityMaster S").Replace("tblIssueArea A", "tblIssueAreaMaster A") _
                .Replace("tblIssueClassification C", "tblIssueClassificationMaster C").Replace("tblIssueTeam T", "tblIssueTeamMaster T")
            Return SQL
        Else
            Return SQL
        End If

    End Function

    ''' <summary>
    ''' Fetches one page of issues from the server. Offset and Take are passed through as given, and
    ''' nothing is written to the local table.
    ''' </summary>
    Public Async Function GetIssueListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Int32, ByVal Take As Int32, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

        ' The Boolean formats as True or False. For example, True, 0 and 50 give
        ' "IncludeArchive=True&Offset=0&Take=50".
        Dim QueryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        ' ConfigureAwait(False) lets the continuation run without the caller's synchronization
        ' context, so the result can come back on any thread.
        Dim ClbkRslt = Await GetListAsync(Of IssueModel)("Issue/GetIssueListAsync", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function

    ''' <summary>
    ''' Fetches a single issue from the server by its Guid. Unlike the other server getters, the
    ''' route is the bare "Issue" path rather than an "Issue/..." method path.
    ''' </summary>
    Public Async Function GetIssueAsync(ByVal IssueID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of IssueModel))

        Dim QueryString As String = String.Format("IssueID={0}", IssueID)

        ' The Guid formats in its default hyphenated form, for example "IssueID=" followed by the
        ' 36-character text.
        Dim ClbkRslt = Await GetAsync(Of IssueModel)("Issue", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function

    ''' <summary>
    ''' Fetches the issues for one severity from the server. The area, classification, team,
    ''' customer and raiser getters below follow the same pattern with their own route and key.
    ''' </summary>
    Public Async Function GetIssueByIssueSeverityAsync(ByVal IssueSeverity As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

        Dim QueryString As String = String.Format("IssueSeverity={0}", IssueSeverity)

        Dim ClbkRslt = Await GetListAsync(Of IssueModel)("Issue/GetIssueByIssueSeverityAsync", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function

    Public Async Function GetIssueByIssueAreaAsync(ByVal IssueArea As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

        Dim QueryString As String = String.Format("IssueArea={0}", IssueArea)

        Dim ClbkRslt = Await GetListAsync(Of IssueModel)("Issue/GetIssueByIssueAreaAsync", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function

    Public Async Function GetIssueByIssueClassificationAsync(ByVal IssueClassification As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

        Dim QueryString As String = String.Format("IssueClassification={0}", IssueClassification)

        Dim ClbkRslt = Await GetListAsync(Of IssueModel)("Issue/GetIssueByIssueClassificationAsync", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function

    Public Async Function GetIssueByIssueTeamAsync(ByVal IssueTeam As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

        Dim QueryString As String = String.Format("IssueTeam={0}", IssueTeam)

        Dim ClbkRslt = Await GetListAsync(Of IssueModel)("Issue/GetIssueByIssueTeamAsync", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function

    Public Async Function GetIssueByCustomerIDAsync(ByVal CustomerID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

        Dim QueryString As String = String.Format("CustomerID={0}", CustomerID)

        Dim ClbkRslt = Await GetListAsync(Of IssueModel)("Issue/GetIssueByCustomerIDAsync", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function

    Public Async Function GetIssueByRaisedByZendevioIDAsync(ByVal RaisedByZendevioID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

        Dim QueryString As String = String.Format("RaisedByZendevioID={0}", RaisedByZendevioID)

        Dim ClbkRslt = Await GetListAsync(Of IssueModel)("Issue/GetIssueByRaisedByZendevioIDAsync", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function
    ''' <summary>
    ''' Fetches the issues for one status from the server. Status is free text, so unlike the Guid
    ''' filters it is escaped before going into the query string.
    ''' </summary>
    Public Async Function GetIssueByIssueStatusAsync(ByVal IssueStatus As String, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

        ' A null status becomes an empty string before escaping. For example, "In Progress" is
        ' sent as "IssueStatus=In%20Progress", so spaces or ampersands in the status cannot split
        ' the query string.
        Dim QueryString As String = String.Format("IssueStatus={0}", Uri.EscapeDataString(If(IssueStatus, "")))

        Dim ClbkRslt = Await GetListAsync(Of IssueModel)("Issue/GetIssueByIssueStatusAsync", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function

    ''' <summary>
    ''' Sends one model to the server.
    ''' </summary>
    Public Async Function UpdateIssueAsync(ByVal IssueModel As IssueModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim ClbkRslt = Await UpdateAsync(Of IssueModel)("Issue", IssueModel, UseMaster).ConfigureAwait(False)

        ' Change tracking is cleared only after a successful server update, so a failed call
        ' leaves the model marked as changed and it can be sent again.
        If ClbkRslt.Success Then IssueModel.AcceptAllChanges()

        Return ClbkRslt

    End Function

    ''' <summary>
    ''' Sends only the models that have pending changes, then clears their tracking on success.
    ''' </summary>
    Public Async Function UpdateIssueListAsync(ByVal IssueModels As List(Of IssueModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        ' An empty input list never reaches the server. It returns a newly constructed
        ' ServerReplyContext with its default values.
        If IssueModels.Count > 0 Then

            ' Or evaluates both IsAddedOrModified and IsDeleted for each model. A non-empty input
            ' whose models are all unchanged still sends an empty FilteredList.
            Dim FilteredList As List(Of IssueModel) = IssueModels.Where(
                    Function(m As IssueModel)
                        Return m.IsAddedOrModified() Or m.IsDeleted
                    End Function).ToList()

            ' Only FilteredList is sent, so unchanged models in IssueModels keep their tracking
            ' state untouched.
            Dim ClbkRslt = Await UpdateListAsync(Of IssueModel)("Issue", FilteredList, UseMaster).ConfigureAwait(False)

            ' AcceptAllChanges runs on exactly the models that were sent, and only when the whole
            ' list call succeeded.
            If ClbkRslt.Success Then
                For Each IssueModel In FilteredList
                    IssueModel.AcceptAllChanges()
                Next
            End If

            Return ClbkRslt

        End If

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Pulls issues changed since LastSyncDateTime for one customer, one page at a time, through
    ''' the base sync helper. The local table is validated first.
    ''' </summary>
    Public Async Function GetIssueToSyncAsync(ByVal LastSyncDateTime As DateTime,
                                                                        ByVal Offset As Int32,
                                                                        ByVal Take As Int32,
                                                                        ByVal CustomerID As Guid,
                                                                        Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncIssueModel))

        ' vsrc.ReplyObject is passed on as the second argument: True when the table already
        ' existed at the right version, and False when it was just rebuilt and is empty.
        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        If vsrc.Success Then

            'We are going to use the lookup but we will return syncIssueModels instead so we can use the same sync code as we use for sync

            Dim ClbkRslt As ServerLKModelListReplyContext(Of syncIssueModel) = Await GetToSyncAsync(Of syncIssueModel)("Issue",
                                                                     vsrc.ReplyObject,
                                                                     LastSyncDateTime,
                                                                     Offset,
                                                                     Take,
                                                                     UseMasterDatabase,
                                                                     CustomerID).ConfigureAwait(False)
            Return ClbkRslt

        Else
            Dim sdrc = New ServerLKModelListReplyContext(Of syncIssueModel)
            ' Copies the validation error into the list reply so the caller sees the same
            ' ErrorContext. The second argument is an empty string.
            sdrc.SetError(vsrc.ErrorContext, "")
            Return sdrc
        End If

    End Function

    ''' <summary>
    ''' Single-record form of UpdateIssueListToSyncAsync. It wraps the model in a one-item list, so
    ''' the insert-or-update rules and RecordInSync handling are identical.
    ''' </summary>
    Public Async Function UpdateIssueToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueModel As syncIssueModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim ClbkRslt As ServerReplyContext = Await UpdateIssueListToSyncAsync(RecordInSync, New List(Of syncIssueModel) From {syncIssueModel}, UseMasterDatabase)

        Return ClbkRslt

    End Function

    ''' <summary>
    ''' Writes server records into the local table one at a time, updating rows that already exist
    ''' and inserting the rest. The three commands are built once and reused for every model, with
    ''' their parameters cleared before each use. RecordInSync decides whether a row is stamped as
    ''' synced now or marked as locally modified. No transaction wraps the loop, so rows written
    ''' before a failure stay written.
    ''' </summary>
    Public Async Function UpdateIssueListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueModels As List(Of syncIssueModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        If Not vsrc.Success Then Return vsrc.ToServerReplyContext

        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        ' Existence probe that returns IssueID for a matching row. It is only run against a
        ' database that is not new.
        Dim cmdchk As New SqliteCommand("Select [IssueID] from " & LocalTableName & " where " &
                                                                                          "IssueID = @IssueID",
                                                                                          LocalDatabase.LocalDatabaseConnection)
        cmdchk.CommandType = Data.CommandType.Text


        ' The update sets every synced column but not RecordDeleted, so a row already soft-deleted
        ' by DeleteIssueToSyncAsync stays flagged after being updated.
        Dim cmdupd As New SqliteCommand("Update " & LocalTableName & " Set " &
                                               "[IssueID] = @IssueID," &
                                               "[IssueSummary] = @IssueSummary," &
                                               "[IssueNo] = @IssueNo," &
                                               "[CustomerID] = @CustomerID," &
                                               "[RaisedByZendevioID] = @RaisedByZendevioID," &
                                               "[RaisedByName] = @RaisedByName," &
                                               "[IssueDateTime] = @IssueDateTime," &
                                               "[LastUpdateDateTime] = @LastUpdateDateTime," &
                                               "[IssueStatus] = @IssueStatus," &
                                               "[IssueSeverity] = @IssueSeverity," &
                                               "[IssueClassification] = @IssueClassification," &
                                               "[IssueTeam] = @IssueTeam," &
                                               "[IssueArea] = @IssueArea," &
                                               "[ResolvedDate] = @ResolvedDate," &
                                               "[AllocatedToZendevioID] = @AllocatedToZendevioID," &
                                               "[Rating] = @Rating," &
                                               "[Archive] = @Archive," &
                                               "[ModifiedDateTime] = @ModifiedDateTime, " &
                                               "[LastSyncDateTime] = @LastSyncDateTime " &
                                           "Where  " &
                                               "[IssueID]= @IssueID",
                                           LocalDatabase.LocalDatabaseConnection)

        cmdupd.CommandType = Data.CommandType.Text


        ' The insert writes RecordDeleted as the literal 0, so newly added rows are always visible
        ' to the lookups.
        Dim cmdadd As New SqliteCommand("Insert into " & LocalTableName & "(" &
                                                 "[IssueID]," &
                                                 "[IssueSummary]," &
                                                 "[IssueNo]," &
                                                 "[CustomerID]," &
                                                 "[RaisedByZendevioID]," &
                                                 "[RaisedByName]," &
                                                 "[IssueDateTime]," &
                                                 "[LastUpdateDateTime]," &
                                                 "[IssueStatus]," &
                                                 "[IssueSeverity]," &
                                                 "[IssueClassification]," &
                                                 "[IssueTeam]," &
                                                 "[IssueArea]," &
                                                 "[ResolvedDate]," &
                                                 "[AllocatedToZendevioID]," &
                                                 "[Rating]," &
                                                 "[Archive]," &
                                                 "[ModifiedDateTime]," &
                                                 "[LastSyncDateTime]," &
                                                 "[RecordDeleted]) " &
                                                 "values (@IssueID," &
                                                        "@IssueSummary," &
                                                        "@IssueNo," &
                                                        "@CustomerID," &
                                                        "@RaisedByZendevioID," &
                                                        "@RaisedByName," &
                                                        "@IssueDateTime," &
                                                        "@LastUpdateDateTime," &
                                                        "@IssueStatus," &
                                                        "@IssueSeverity," &
                                                        "@IssueClassification," &
                                                        "@IssueTeam," &
                                                        "@IssueArea," &
                                                        "@ResolvedDate," &
                                                        "@AllocatedToZendevioID," &
                                                        "@Rating," &
                                                        "@Archive," &
                                                        "@ModifiedDateTime," &
                                                        "@LastSyncDateTime," &
                                                        "0)",
                                                   LocalDatabase.LocalDatabaseConnection)

        cmdadd.CommandType = Data.CommandType.Text


        ' Starts with its default values. Each failure path below sets Success to False and fills
        ' ErrorContext.
        Dim rtnrc As New ServerReplyContext

        Try

            ' Rows are processed in list order. If the same IssueID appears twice, the second
            ' occurrence finds the first row and updates it.
            For Each syncIssueModel In syncIssueModels

                'We may or may not have some records already on the local SQLite database
                'The record may also have been deleted already
                'So we check whether or not the record is actually there
                'If it is then we update it, else we add it

                Dim blnAdd As Boolean = False

                ' A new database skips the existence query and goes straight to the insert, which
                ' saves one query per row.
                If LocalDatabase.IsNewDatabase Then

                    'We know that a new local database cannot have an existing record to update

                    blnAdd = False

                Else

                    'Not a new database so we check whether or not record is already in table

                    cmdchk.Parameters.Clear()
                    ' IssueID is bound as Guid.ToString text, the same form stored by the insert,
                    ' so the equality match works.
                    cmdchk.Parameters.AddWithValue("@IssueID", syncIssueModel.IssueID.ToString)

                    Try

                        Using sdr As SqliteDataReader = Await cmdchk.ExecuteReaderAsync()

                            ' Any returned row sets the flag. Here True selects the update branch
                            ' and False selects the insert branch.
                            While sdr.Read
                                blnAdd = True
                            End While

                        End Using

                    Catch ex As Exception
                        rtnrc.Success = False : rtnrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rtnrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdchk)
                        Return rtnrc
                    End Try

                End If

                ' The flag is True only when the probe found the row.
                If blnAdd Then

                    cmdupd.Parameters.Clear()

                    Try

                        ' The Where clause of the update also binds @IssueID, so the row is
                        ' located by the same text value it is being set to.
                        cmdupd.Parameters.AddWithValue("@IssueID", syncIssueModel.IssueID.ToString)
                        cmdupd.Parameters.AddWithValue("@IssueSummary", syncIssueModel.IssueSummary)
                        cmdupd.Parameters.AddWithValue("@IssueNo", syncIssueModel.IssueNo)
                        ' Nullable Guid and date fields go through SetSQLiteNullable, so a missing
                        ' value is stored as NULL rather than as text.
                        cmdupd.Parameters.AddWithValue("@CustomerID", ProxyHelper.SetSQLiteNullable(syncIssueModel.CustomerID, "Guid"))
                        cmdupd.Parameters.AddWithValue("@RaisedByZendevioID", ProxyHelper.SetSQLiteNullable(syncIssueModel.RaisedByZendevioID, "Guid"))
                        cmdupd.Parameters.AddWithValue("@RaisedByName", syncIssueModel.RaisedByName)
                        ' Dates are stored as minute-precision text and seconds are dropped, so
                        ' two writes within the same minute store the same value. The fixed-width
                        ' text sorts in time order.
                        cmdupd.Parameters.AddWithValue("@IssueDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncIssueModel.IssueDateTime))
                        cmdupd.Parameters.AddWithValue("@LastUpdateDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncIssueModel.LastUpdateDateTime))
                        cmdupd.Parameters.AddWithValue("@IssueStatus", syncIssueModel.IssueStatus)
                        cmdupd.Parameters.AddWithValue("@IssueSeverity", syncIssueModel.IssueSeverity.ToString)
                        cmdupd.Parameters.AddWithValue("@IssueClassification", ProxyHelper.SetSQLiteNullable(syncIssueModel.IssueClassification, "Guid"))
                        cmdupd.Parameters.AddWithValue("@IssueTeam", ProxyHelper.SetSQLiteNullable(syncIssueModel.IssueTeam, "Guid"))
                        cmdupd.Parameters.AddWithValue("@IssueArea", syncIssueModel.IssueArea.ToString)
                        cmdupd.Parameters.AddWithValue("@ResolvedDate", ProxyHelper.SetSQLiteNullable(syncIssueModel.ResolvedDate, "DateTime"))
                        cmdupd.Parameters.AddWithValue("@AllocatedToZendevioID", ProxyHelper.SetSQLiteNullable(syncIssueModel.AllocatedToZendevioID, "Guid"))
                        cmdupd.Parameters.AddWithValue("@Rating", syncIssueModel.Rating)
                        cmdupd.Parameters.AddWithValue("@Archive", syncIssueModel.Archive)

                        ' True means the row now matches the server: ModifiedDateTime is cleared
                        ' and LastSyncDateTime is stamped with local now. False marks the row as a
                        ' local change: ModifiedDateTime becomes now and the model's own
                        ' LastSyncDateTime is kept.
                        If RecordInSync Then

                            cmdupd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdupd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))

                        Else

                            cmdupd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdupd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncIssueModel.LastSyncDateTime))

                        End If

                        ' A failure here returns at once. The Finally block still disposes all
                        ' three commands because the Return is inside the outer Try.
                        Await cmdupd.ExecuteNonQueryAsync()

                    Catch ex As Exception
                        rtnrc.Success = False : rtnrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rtnrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdupd)
                        Return rtnrc
                    End Try

                Else

                    Try

                        ' Parameters from the previous model are cleared before this model's
                        ' values are bound.
                        cmdadd.Parameters.Clear()

                        cmdadd.Parameters.AddWithValue("@IssueID", syncIssueModel.IssueID.ToString)
                        cmdadd.Parameters.AddWithValue("@IssueSummary", syncIssueModel.IssueSummary)
                        cmdadd.Parameters.AddWithValue("@IssueNo", syncIssueModel.IssueNo)
                        cmdadd.Parameters.AddWithValue("@CustomerID", ProxyHelper.SetSQLiteNullable(syncIssueModel.CustomerID, "Guid"))
                        cmdadd.Parameters.AddWithValue("@RaisedByZendevioID", ProxyHelper.SetSQLiteNullable(syncIssueModel.RaisedByZendevioID, "Guid"))
                        cmdadd.Parameters.AddWithValue("@RaisedByName", syncIssueModel.RaisedByName)
                        cmdadd.Parameters.AddWithValue("@IssueDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncIssueModel.IssueDateTime))
                        cmdadd.Parameters.AddWithValue("@LastUpdateDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncIssueModel.LastUpdateDateTime))
                        cmdadd.Parameters.AddWithValue("@IssueStatus", syncIssueModel.IssueStatus)
                        cmdadd.Parameters.AddWithValue("@IssueSeverity", syncIssueModel.IssueSeverity.ToString)
                        cmdadd.Parameters.AddWithValue("@IssueClassification", ProxyHelper.SetSQLiteNullable(syncIssueModel.IssueClassification, "Guid"))
                        cmdadd.Parameters.AddWithValue("@IssueTeam", ProxyHelper.SetSQLiteNullable(syncIssueModel.IssueTeam, "Guid"))
                        cmdadd.Parameters.AddWithValue("@IssueArea", syncIssueModel.IssueArea.ToString)
                        cmdadd.Parameters.AddWithValue("@ResolvedDate", ProxyHelper.SetSQLiteNullable(syncIssueModel.ResolvedDate, "DateTime"))
                        cmdadd.Parameters.AddWithValue("@AllocatedToZendevioID", ProxyHelper.SetSQLiteNullable(syncIssueModel.AllocatedToZendevioID, "Guid"))
                        cmdadd.Parameters.AddWithValue("@Rating", syncIssueModel.Rating)
                        cmdadd.Parameters.AddWithValue("@Archive", syncIssueModel.Archive)

                        If RecordInSync Then

                            cmdadd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdadd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))

                        Else

                            cmdadd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdadd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncIssueModel.LastSyncDateTime))

                        End If

                        Await cmdadd.ExecuteNonQueryAsync()

                    Catch ex As Exception
                        ' The error context records the failing command and its parameters through
                        ' DocumentSQLiteCommand.
                        rtnrc.Success = False : rtnrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rtnrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdadd)
                        ' Unlike the check and update failures, an insert failure leaves the loop
                        ' and falls through to the final Return with the error already set. Either
                        ' way, the remaining models are not written.
                        Exit For
                    End Try

                End If

            Next


        Catch ex As Exception
            ' Catches errors raised outside the inner blocks, such as while enumerating the list,
            ' and records the connection string as additional information.
            rtnrc.Success = False : rtnrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            rtnrc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' The commands were created outside Using blocks, so they are released here on every
            ' path.
            cmdchk.Dispose()
            cmdupd.Dispose()
            cmdadd.Dispose()
        End Try


        Return rtnrc

    End Function

    ''' <summary>
    ''' Removes one issue locally. When RecordInSync is True, the row is physically deleted.
    ''' Otherwise it is soft-deleted by setting RecordDeleted to 1, so lookups, which filter on
    ''' RecordDeleted = 0, hide it while the row is kept. An ID with no matching row affects nothing
    ''' and still returns the default reply.
    ''' </summary>
    Public Async Function DeleteIssueToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        If Not vsrc.Success Then Return vsrc.ToServerReplyContext

        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        Dim rtnrc As New ServerReplyContext

        ' Choosing between the two branches decides whether the deletion can still be seen later.
        ' A soft-deleted row stays in the table with RecordDeleted = 1.
        If RecordInSync Then

            Using cmddel As New SqliteCommand("Delete from " & LocalTableName & " where [IssueID] = @IssueID",
                                                     LocalDatabase.LocalDatabaseConnection)

                cmddel.CommandType = Data.CommandType.Text

                Try

                    cmddel.Parameters.AddWithValue("@IssueID", IssueID.ToString)
                    Await cmddel.ExecuteNonQueryAsync()

                Catch ex As Exception
                    rtnrc.Success = False : rtnrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rtnrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmddel)
                End Try

            End Using

        Else

            ' Only RecordDeleted changes. ModifiedDateTime and LastSyncDateTime are left as they
            ' were.
            Using cmddel As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted=1 where [IssueID] = @IssueID",
                                                     LocalDatabase.LocalDatabaseConnection)

                cmddel.CommandType = Data.CommandType.Text

                Try

                    cmddel.Parameters.AddWithValue("@IssueID", IssueID.ToString)
                    Await cmddel.ExecuteNonQueryAsync()

                Catch ex As Exception
                    rtnrc.Success = False : rtnrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rtnrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmddel)
                End Try

            End Using

        End If

        Return rtnrc

    End Function

    ''' <summary>
    ''' List form of DeleteIssueToSyncAsync. It runs a single statement over all IDs with the same
    ''' hard-delete or soft-delete choice.
    ''' </summary>
    Public Async Function DeleteIssueListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueIDGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        If Not vsrc.Success Then Return vsrc.ToServerReplyContext

        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        ' Builds a comma-separated list of quoted Guid strings. For example, two IDs give
        ' "'id1','id2'" in their ToString form, matching the stored text. No separator is added
        ' before the first ID.
        Dim sIDs As String = ""
        For Each SyncIssueID In syncIssueIDGuids
            If sIDs <> "" Then sIDs = sIDs & ","
            sIDs = sIDs & "'" & SyncIssueID.ToString & "'"
        Next

        Dim rtnrc As New ServerReplyContext

        If RecordInSync Then

            ' The ID list is placed inside In (...), so one statement removes every listed row
            ' that exists. IDs with no row are ignored.
            Using cmddel As New SqliteCommand("Delete from " & LocalTableName & " where [IssueID] In (" & sIDs & ")",
                                                     LocalDatabase.LocalDatabaseConnection)

                cmddel.CommandType = Data.CommandType.Text

                Try

                    Await cmddel.ExecuteNonQueryAsync()

                Catch ex As Exception
                    rtnrc.Success = False : rtnrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rtnrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmddel)
                End Try

            End Using

        Else

            ' The soft delete flags all listed rows in one statement.
            Using cmddel As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted=1 where [IssueID] In (" & sIDs & ")",
                                                     LocalDatabase.LocalDatabaseConnection)

                cmddel.CommandType = Data.CommandType.Text

                Try

                    Await cmddel.ExecuteNonQueryAsync()

                Catch ex As Exception
                    rtnrc.Success = False : rtnrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rtnrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmddel)
                End Try

            End Using

        End If

        Return rtnrc

    End Function

    ''' <summary>
    ''' Reads visible issues from the local table through LookupSQL, optionally narrowed by a
    ''' caller-supplied SQL predicate. Returns an empty list when nothing matches.
    ''' </summary>
    Public Async Function IssueLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKIssueModel))

        Dim sdrc As New ServerLKModelListReplyContext(Of LKIssueModel)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        If vsrc.Success Then

            Dim sSQL As String = ""
            ' A sort order from the base class takes precedence. When it is empty, the default is
            ' IssueSummary, qualified with the table name for the current mode.
            Dim sOrderBy As String = GetLookupListSortOrder()
            If sOrderBy = "" Then sOrderBy = "order by " & LocalTableName & ".IssueSummary"
            sSQL = LookupSQL(UseMasterDatabase)
            ' RecordDeleted = 0 is always appended, so soft-deleted rows never appear.
            If Predicate = "" Then
                sSQL = sSQL & " where " & LocalTableName & ".RecordDeleted = 0 " & sOrderBy
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot escape
                ' the RecordDeleted filter. For example, "IssueNo = 5 or IssueNo = 6" becomes
                ' "where (IssueNo = 5 or IssueNo = 6) and tblIssue.RecordDeleted = 0 order by
                ' tblIssue.IssueSummary". The predicate text is inserted as written.
                sSQL = sSQL & " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & sOrderBy
            End If

            Using cmdsel As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)

                Try

                    cmdsel.CommandType = Data.CommandType.Text

                    ' Returning inside the Using blocks still disposes both the reader and the
                    ' command.
                    Using sdr = Await cmdsel.ExecuteReaderAsync()

                        While sdr.Read
                            sdrc.ModelList.Add(ReadLookup(sdr))
                        End While

                        ' Rows are already filtered and sorted by SQL. Each one is mapped by
                        ' ReadLookup, and an exception from mapping goes to the Catch below.
                        Return sdrc

                    End Using

                Catch ex As Exception
                    sdrc.Success = False : sdrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sdrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdsel)
                    Return sdrc
                End Try

            End Using

        Else
            ' When validation fails, the query is not run and the validation error is copied into
            ' the reply.
            sdrc.Success = False : sdrc.ErrorContext = vsrc.ErrorContext
            Return sdrc
        End If

    End Function

    ''' <summary>
    ''' Reads one visible issue by ID. If no row matches, Model is never assigned and the reply
    ''' still reports success. If several rows were read, the last one would win.
    ''' </summary>
    Public Async Function IssueLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKIssueModel))

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        If vsrc.Success Then

            Dim sdrc As New ServerLKModelReplyContext(Of LKIssueModel)

            ' String.Format runs over the whole LookupSQL text, which currently has no braces. A {
            ' or } added to LookupSQL would make this call throw. The Guid is inserted in its
            ' ToString form, matching the stored text.
            Using cmdsel As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where IssueID = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString),
                                                                            LocalDatabase.LocalDatabaseConnection)

                Try

                    cmdsel.CommandType = Data.CommandType.Text

                    Using sdr = Await cmdsel.ExecuteReaderAsync()

                        ' A loop is used instead of a single Read, so the model ends up holding
                        ' the last row read.
                        While sdr.Read
                            sdrc.Model = ReadLookup(sdr)
                        End While

                        Return sdrc

                    End Using

                Catch ex As Exception
                    sdrc.Success = False : sdrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sdrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdsel)
                    Return sdrc
                End Try

            End Using

        Else
            ' A separate reply is built here because sdrc only exists inside the success branch.
            Dim erc As New ServerLKModelReplyContext(Of LKIssueModel)
            erc.Success = False : erc.ErrorContext = vsrc.ErrorContext
            Return erc
        End If

    End Function

    ''' <summary>
    ''' Local counterpart of GetIssueByIssueSeverityAsync, reading visible issues with the given
    ''' severity. The area, classification, team, customer and raiser lookups below differ only in
    ''' the column they filter on.
    ''' </summary>
    Public Async Function IssueLookupByIssueSeverityAsync(ByVal IssueSeverity As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKIssueModel))

        Dim sdrc As New ServerModelListReplyContext(Of LKIssueModel)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        If vsrc.Success Then

            Dim sSQL As String = ""
            Dim sOrderBy As String = GetLookupListSortOrder()
            If sOrderBy = "" Then sOrderBy = "order by IssueSummary"
            sSQL = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled by String.Format when the command is created. The
            ' column is qualified with the table name because the joined severity table also has
            ' an IssueSeverity column.
            sSQL = sSQL & " where " & LocalTableName & ".IssueSeverity = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & sOrderBy

            ' The Guid is formatted into quotes with its ToString form, so it compares equal to
            ' the text written by the sync writer. Braces in the LookupSQL text would break this
            ' String.Format call, the same as in IssueLookupItemAsync.
            Using cmdsel As New SqliteCommand(String.Format(sSQL, IssueSeverity), LocalDatabase.LocalDatabaseConnection)

                Try

                    cmdsel.CommandType = Data.CommandType.Text

                    Using sdr = Await cmdsel.ExecuteReaderAsync()

                        While sdr.Read
                            sdrc.ModelList.Add(ReadLookup(sdr))
                        End While

                        Return sdrc

                    End Using

                Catch ex As Exception
                    sdrc.Success = False : sdrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sdrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdsel)
                    Return sdrc
                End Try

            End Using

        Else
            sdrc.Success = False : sdrc.ErrorContext = vsrc.ErrorContext
            Return sdrc
        End If

    End Function

    Public Async Function IssueLookupByIssueAreaAsync(ByVal IssueArea As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKIssueModel))

        Dim sdrc As New ServerModelListReplyContext(Of LKIssueModel)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        If vsrc.Success Then

            Dim sSQL As String = ""
            Dim sOrderBy As String = GetLookupListSortOrder()
            If sOrderBy = "" Then sOrderBy = "order by IssueSummary"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL = sSQL & " where " & LocalTableName & ".IssueArea = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & sOrderBy

            Using cmdsel As New SqliteCommand(String.Format(sSQL, IssueArea), LocalDatabase.LocalDatabaseConnection)

                Try

                    cmdsel.CommandType = Data.CommandType.Text

                    Using sdr = Await cmdsel.ExecuteReaderAsync()

                        While sdr.Read
                            sdrc.ModelList.Add(ReadLookup(sdr))
                        End While

                        Return sdrc

                    End Using

                Catch ex As Exception
                    sdrc.Success = False : sdrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sdrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdsel)
                    Return sdrc
                End Try

            End Using

        Else
            sdrc.Success = False : sdrc.ErrorContext = vsrc.ErrorContext
            Return sdrc
        End If

    End Function

    ''' <summary>
    ''' Filters on the nullable IssueClassification column. Rows whose classification is NULL never
    ''' equal the quoted Guid, so they are not returned.
    ''' </summary>
    Public Async Function IssueLookupByIssueClassificationAsync(ByVal IssueClassification As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKIssueModel))

        Dim sdrc As New ServerModelListReplyContext(Of LKIssueModel)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        If vsrc.Success Then

            Dim sSQL As String = ""
            Dim sOrderBy As String = GetLookupListSortOrder()
            If sOrderBy = "" Then sOrderBy = "order by IssueSummary"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL = sSQL & " where " & LocalTableName & ".IssueClassification = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & sOrderBy

            Using cmdsel As New SqliteCommand(String.Format(sSQL, IssueClassification), LocalDatabase.LocalDatabaseConnection)

                Try

                    cmdsel.CommandType = Data.CommandType.Text

                    Using sdr = Await cmdsel.ExecuteReaderAsync()

                        While sdr.Read
                            sdrc.ModelList.Add(ReadLookup(sdr))
                        End While

                        Return sdrc

                    End Using

                Catch ex As Exception
                    sdrc.Success = False : sdrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sdrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdsel)
                    Return sdrc
                End Try

            End Using

        Else
            sdrc.Success = False : sdrc.ErrorContext = vsrc.ErrorContext
            Return sdrc
        End If

    End Function

    ''' <summary>
    ''' Filters on the nullable IssueTeam column, so issues with no team are excluded by the
    ''' equality test.
    ''' </summary>
    Public Async Function IssueLookupByIssueTeamAsync(ByVal IssueTeam As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKIssueModel))

        Dim sdrc As New ServerModelListReplyContext(Of LKIssueModel)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        If vsrc.Success Then

            Dim sSQL As String = ""
            Dim sOrderBy As String = GetLookupListSortOrder()
            If sOrderBy = "" Then sOrderBy = "order by IssueSummary"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL = sSQL & " where " & LocalTableName & ".IssueTeam = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & sOrderBy

            Using cmdsel As New SqliteCommand(String.Format(sSQL, IssueTeam), LocalDatabase.LocalDatabaseConnection)

                Try

                    cmdsel.CommandType = Data.CommandType.Text

                    Using sdr = Await cmdsel.ExecuteReaderAsync()

                        While sdr.Read
                            sdrc.ModelList.Add(ReadLookup(sdr))
                        End While

                        Return sdrc

                    End Using

                Catch ex As Exception
                    sdrc.Success = False : sdrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sdrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdsel)
                    Return sdrc
                End Try

            End Using

        Else
            sdrc.Success = False : sdrc.ErrorContext = vsrc.ErrorContext
            Return sdrc
        End If

    End Function

    Public Async Function IssueLookupByCustomerIDAsync(ByVal CustomerID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKIssueModel))

        Dim sdrc As New ServerModelListReplyContext(Of LKIssueModel)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        If vsrc.Success Then

            Dim sSQL As String = ""
            Dim sOrderBy As String = GetLookupListSortOrder()
            If sOrderBy = "" Then sOrderBy = "order by IssueSummary"
            sSQL = LookupSQL(UseMasterDatabase)
            ' Unlike the severity, area, classification and team filters, CustomerID is left
            ' unqualified here, and the RecordDeleted test still uses the table name for the
            ' current mode.
            sSQL = sSQL & " where CustomerID = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & sOrderBy

            Using cmdsel As New SqliteCommand(String.Format(sSQL, CustomerID), LocalDatabase.LocalDatabaseConnection)

                Try

                    cmdsel.CommandType = Data.CommandType.Text

                    Using sdr = Await cmdsel.ExecuteReaderAsync()

                        While sdr.Read
                            sdrc.ModelList.Add(ReadLookup(sdr))
                        End While

                        Return sdrc

                    End Using

                Catch ex As Exception
                    sdrc.Success = False : sdrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sdrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdsel)
                    Return sdrc
                End Try

            End Using

        Else
            sdrc.Success = False : sdrc.ErrorContext = vsrc.ErrorContext
            Return sdrc
        End If

    End Function

    ''' <summary>
    ''' Returns the visible issues raised by the given ID. The condition is wrapped in parentheses
    ''' before the RecordDeleted test.
    ''' </summary>
    Public Async Function IssueLookupByRaisedByZendevioIDAsync(ByVal RaisedByZendevioID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKIssueModel))

        Dim sdrc As New ServerModelListReplyContext(Of LKIssueModel)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        If vsrc.Success Then

            Dim sSQL As String = ""
            Dim sOrderBy As String = GetLookupListSortOrder()
            If sOrderBy = "" Then sOrderBy = "order by IssueSummary"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL = sSQL & " where (RaisedByZendevioID = '{0}') and " & LocalTableName & ".RecordDeleted=0 " & sOrderBy

            Using cmdsel As New SqliteCommand(String.Format(sSQL, RaisedByZendevioID), LocalDatabase.LocalDatabaseConnection)

                Try

                    cmdsel.CommandType = Data.CommandType.Text

                    Using sdr = Await cmdsel.ExecuteReaderAsync()

                        While sdr.Read
                            sdrc.ModelList.Add(ReadLookup(sdr))
                        End While

                        Return sdrc

                    End Using

                Catch ex As Exception
                    sdrc.Success = False : sdrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sdrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdsel)
                    Return sdrc
                End Try

            End Using

        Else
            sdrc.Success = False : sdrc.ErrorContext = vsrc.ErrorContext
            Return sdrc
        End If

    End Function

    ''' <summary>
    ''' Local counterpart of GetIssueByIssueStatusAsync. Status is free text, so it is bound as a
    ''' parameter rather than formatted into the SQL.
    ''' </summary>
    Public Async Function IssueLookupByIssueStatusAsync(ByVal IssueStatus As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKIssueModel))

        Dim sdrc As New ServerModelListReplyContext(Of LKIssueModel)

        Dim vsrc = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblIssue"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"

        If vsrc.Success Then

            Dim sSQL As String = ""
            Dim sOrderBy As String = GetLookupListSortOrder()
            If sOrderBy = "" Then sOrderBy = "order by IssueSummary"
            sSQL = LookupSQL(UseMasterDatabase)
            ' @IssueStatus is a named parameter, so quotes or other characters in the status
            ' cannot change the statement.
            sSQL = sSQL & " where (IssueStatus = @IssueStatus) and " & LocalTableName & ".RecordDeleted=0 " & sOrderBy

            Using cmdsel As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)

                Try

                    cmdsel.CommandType = Data.CommandType.Text
                    ' A null status is bound as an empty string, which only matches rows whose
                    ' status is exactly empty.
                    cmdsel.Parameters.AddWithValue("@IssueStatus", If(IssueStatus, ""))

                    Using sdr = Await cmdsel.ExecuteReaderAsync()

                        While sdr.Read
                            sdrc.ModelList.Add(ReadLookup(sdr))
                        End While

                        Return sdrc

                    End Using

                Catch ex As Exception
                    sdrc.Success = False : sdrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sdrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdsel)
                    Return sdrc
                End Try

            End Using

        Else
            sdrc.Success = False : sdrc.ErrorContext = vsrc.ErrorContext
            Return sdrc
        End If

    End Function

    ''' <summary>
    ''' Asks the server for a single Int32 count for the given ID, and returns the reply unchanged.
    ''' </summary>
    Public Async Function SelectOpenWithCustomerCountAsync(ByVal ZendevioID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of Int32))

        Dim QueryString As String = String.Format("&ZendevioID={0}", ZendevioID)

        Dim ClbkRslt = Await GetObjectAsync(Of Int32)("Issue/SelectOpenWithCustomerCountAsync", QueryString, UseMaster).ConfigureAwait(False)

        Return ClbkRslt

    End Function


End Class
