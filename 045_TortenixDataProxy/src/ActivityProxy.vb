' Keeps a local SQLite copy of activity records in step with a remote service, and answers
' activity queries from either side. Server calls build a query-string predicate and pass it, with
' a route name, to GetListAsync, GetAsync, UpdateAsync or GetToSyncAsync. The sync and lookup
' methods work directly on the local table through LocalDatabase. Each of those first calls
' ValidateLocalTable, which builds or rebuilds the table at schema version 5 and records its name
' in LocalDatabase.ValidatedObjectList so that later calls skip the check. When a
' UseMasterDatabase flag is True, the local methods use tblActivityMaster instead of tblActivity.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Models
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Reflection
Imports System.Text
Imports Newtonsoft.Json.Linq
Imports Tortenix.Core

''' <summary>
''' Proxy for activity data. Remote requests go through the shared proxy helpers, and local reads
''' and writes go through LocalDatabase.LocalDatabaseConnection with SqliteCommand objects that each
''' method creates and disposes itself.
''' </summary>
Public Class ActivityProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves APIKey unset, so any key the calls need must come from elsewhere before a server
    ''' method is used.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key on the instance so the server calls made through this proxy can use it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Table Validation"
    ''' <summary>
    ''' Makes sure the local activity table exists at schema version 5. ReplyObject is True when the
    ''' table was already in place and False when this call had to create it. For example, if
    ''' tblSyncTables records version 3 for tblActivity, the old table is dropped and rebuilt, the
    ''' row is updated to 5, and the call returns Success with ReplyObject False. The table name is
    ''' added to ValidatedObjectList only when every step succeeds, so a failed attempt is retried
    ''' on the next call.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim LocalTableName As String = "tblActivity"
        ' The master variant is a separate table, tblActivityMaster, with its own version row and
        ' its own cache entry.
        If UseMasterDatabase Then LocalTableName &= "Master"
        ' Once a name is in ValidatedObjectList, the version lookup and existence check are
        ' skipped for the life of that list, and ReplyObject stays True.
        If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) = False Then
            ' The schema version of the CREATE statement below. The literal 5 in the tblSyncTables
            ' insert and update must be changed together with this value, or the table is rebuilt
            ' again on every new session.
            Dim tableVersionNo As Integer = 5
            ' Reads the version recorded for this table. A value of -1 is treated further down as
            ' "no row yet", which decides between inserting and updating the tblSyncTables entry.
            Dim objectVersionNoRC As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
            If objectVersionNoRC.Success = False Then
                rc = objectVersionNoRC.asServerObjectReplyContext(False)
                Return rc
            End If
            Dim tableExistsRC As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName)
            If tableExistsRC.Success = False Then Return tableExistsRC
            ' Rebuilds when the recorded version differs or the table is missing. A matching
            ' version with a missing table still triggers a create, so a table that was deleted by
            ' hand gets rebuilt.
            If objectVersionNoRC.ReplyObject <> tableVersionNo OrElse tableExistsRC.ReplyObject = False Then
                ' An existing table at the wrong version is dropped, which discards all locally
                ' held rows, including unsynced changes marked by ModifiedDateTime.
                If tableExistsRC.ReplyObject = True Then
                    Dim rsDrop As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
                    If rsDrop.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = rsDrop.ErrorContext
                        Return rc
                    End If
                End If
                Dim sb As StringBuilder
                sb = New StringBuilder
                ' Activity and the two foreign keys are stored as GUID text, so every query here
                ' binds or embeds GUIDs with ToString. RecordDeleted carries the soft delete used
                ' by the sync methods, and ModifiedDateTime marks local edits that have not yet
                ' been sent.
                sb.AppendLine("CREATE TABLE " & LocalTableName & "(")
                sb.AppendLine("  [Activity] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [ActivityDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [ActivityGroup] [text]  NULL, ")
                sb.AppendLine("  [DefaultSubject] [text]  NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim rsCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If rsCreate.Success = False Then
                    rc.Success = False
                    rc.ErrorContext = rsCreate.ErrorContext
                    Return rc
                End If
                sb = New StringBuilder
                ' Indexes the two columns that ActivityLookupByDefaultSubjectAsync and
                ' ActivityLookupByActivityGroupAsync filter on.
                sb.AppendLine("CREATE INDEX " & LocalTableName & "_DefaultSubject On " & LocalTableName & " (DefaultSubject)")
                rsCreate = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If rsCreate.Success = False Then
                    rc.Success = False
                    rc.ErrorContext = rsCreate.ErrorContext
                    Return rc
                End If
                sb = New StringBuilder
                sb.AppendLine("CREATE INDEX " & LocalTableName & "_ActivityGroup On " & LocalTableName & " (ActivityGroup)")
                rsCreate = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If rsCreate.Success = False Then
                    rc.Success = False
                    rc.ErrorContext = rsCreate.ErrorContext
                    Return rc
                End If

                ' No version row exists yet, so one is inserted. Otherwise the existing row is
                ' moved to version 5.
                If objectVersionNoRC.ReplyObject = -1 Then
                    rsCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "',5)")
                    If rsCreate.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = rsCreate.ErrorContext
                        Return rc
                    End If
                Else
                    rsCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=5 where TableName = '" & LocalTableName & "'")
                    If rsCreate.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = rsCreate.ErrorContext
                        Return rc
                    End If
                End If

                ' Signals to callers such as GetActivityToSyncAsync that the table is freshly
                ' built and empty.
                rc.ReplyObject = False
            End If
            LocalDatabase.ValidatedObjectList.Add(LocalTableName & "")
        End If
        Return rc
    End Function

#End Region

#Region "Look Up Functions"

    Private Const sql_Activity_SelectByContactIDModel As String =
        "      Select tblServiceType.ServiceTypeCategory AS ServiceTypeCategory," &
        "             Booker," &
        "             Debtor," &
        "             tblServiceType.ServiceType As ServiceType," &
        "             TuitionApplicant AS ActivityID," &
        "             ApplicationDateTime AS ApplicationDateTime," &
        "             ApplicationRef AS ApplicationRef," &
        "             Status as ActivityStatus," &
        "             '' AS LeaveReasonInfo," &
        "             p.FirstName as PupilFirstName," &
        "             p.LastName as PupilLastName," &
        "             T.PupilID AS PupilID," &
        "             null AS InvoiceTransID," &
        "             D.Title as ActivityDsc," &
        "             'L' as ParentStatus," &
        "             null as StartDate," &
        "             0 as ParentArchive," &
        "             0 AS ApplicantsRequireApproval" &
        "   from tblTuitionApplicant T" &
        "   inner join tblContact p On p.ContactID=T.PupilID" &
        "   inner join tblPupil PU On PU.PupilID = T.PupilID" &
        "   inner join tblProspectusItem PRI On PRI.ProspectusItem = T.ProspectusItem" &
        "   inner join tblProspectus PR On PR.Prospectus = PRI.Prospectus" &
        "   inner join tblServiceType On tblServiceType.ServiceType = PR.ServiceType" &
        "   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
        "   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
        "   inner join tblProspectusItemLanguage D On D.ProspectusItem = T.ProspectusItem And Language=@Language" &
        "   Where Booker = @ContactID" &
        "   Or  T.PupilID = @ContactID" &
        "   Or Debtor = @ContactID" &
        "   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
        "   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1)" &
        " union all" &
        " Select 2 As ServiceTypeCategory,   " & vbTab & vbTab & vbTab & " Booker," & vbTab & vbTab & vbTab & " Debtor," & vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
        "             EventDelegate AS ActivityID," &
        "             ApplicationDateTime AS ApplicationDateTime," &
        "             ApplicationRef AS ApplicationRef," &
        "             Status as ActivityStatus," &
        "             LeaveReasonInfo AS LeaveReasonInfo," &
        "             p.FirstName as PupilFirstName," &
        "             p.LastName as PupilLastName," &
        "             D.PupilID AS PupilID," &
        "             InvoiceTransID AS InvoiceTransID," &
        "             tblEvent.EventDsc as ActivityDsc," &
        "             tblEvent.EventStatus as ParentStatus," &
        "             tblEvent.StartDate as StartDate," &
        "             tblEvent.Archive as ParentArchive," &
        "             tblEvent.ApplicantsRequireApproval AS ApplicantsRequireApproval" &
        "   from tblEventDelegate D" &
        "   inner join tblEvent On tblEvent.EventID=D.EventID" &
        "   inner join tblContact p On p.ContactID=D.PupilID" &
        "   inner join tblPupil PU On PU.PupilID = D.PupilID" &
        "   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
        "   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
        "   Where Booker = @ContactID" &
        "   Or  D.PupilID = @ContactID" &
        "   Or Debtor = @ContactID" &
        "   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
        "   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1)" &
        " union all" &
        " Select 4 As ServiceTypeCategory,   " & vbTab & vbTab & vbTab & " Booker," & vbTab & vbTab & vbTab & " Booker as Debtor," & vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
        "             GroupMemberID AS ActivityID," &
        "             ApplicationDateTime AS ApplicationDateTime," &
        "             ApplicationRef AS ApplicationRef," &
        "             Status as ActivityStatus," &
        "             '' AS LeaveReasonInfo," &
        "             p.FirstName as PupilFirstName," &
        "             p.LastName as PupilLastName," &
        "             G.PupilID AS PupilID," &
        "             null AS InvoiceTransID," &
        "             tblGroup.GroupDsc as ActivityDsc," &
        "             'L' as ParentStatus," &
        "             G.StartDate as StartDate," &
        "             tblGroup.Archive as ParentArchive," &
        "             0 AS ApplicantsRequireApproval" &
        "   from tblGroupMember G" &
        "   inner join tblGroup On tblGroup.GroupID=G.GroupID" &
        "   inner join tblContact p On p.ContactID=G.PupilID" &
        "   inner join tblPupil PU On PU.PupilID = G.PupilID" &
        "   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
        "   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
        "   Where Booker = @ContactID" &
        "   Or  G.PupilID = @ContactID" &
        "   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
        "   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1)" &
        " union all" &
        " Select 5 As ServiceTypeCategory,   " & vbTab & vbTab & vbTab & " Booker," & vbTab & vbTab & vbTab & " Debtor," & vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
        "             AuditionApplicant AS ActivityID," &
        "             ApplicationDateTime AS ApplicationDateTime," &
        "             ApplicationRef AS ApplicationRef," &
        "             Status as ActivityStatus," &
        "             LeaveReasonInfo AS LeaveReasonInfo," &
        "             p.FirstName as PupilFirstName," &
        "             p.LastName as PupilLastName," &
        "             A.PupilID AS PupilID," &
        "             InvoiceTransID AS InvoiceTransID," &
        "             tblAudition.AuditionDsc as ActivityDsc," &
        "             tblAudition.AuditionStatus as ParentStatus," &
        "             tblAudition.StartDate as StartDate," &
        "             tblAudition.Archive as ParentArchive," &
        "             0 AS ApplicantsRequireApproval" &
        "   from tblAuditionApplicant A" &
        "   inner join tblAudition On tblAudition.Audition=A.Audition" &
        "   inner join tblContact p On p.ContactID=A.PupilID" &
        "   inner join tblPupil PU On PU.PupilID = A.PupilID" &
        "   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
        "   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
        "   Where Booker = @ContactID" &
        "   Or  A.PupilID = @ContactID" &
        "   Or Debtor = @ContactID" &
        "   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
        "   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1)" &
        " union all" &
        " Select 7 As ServiceTypeCategory,   " & vbTab & vbTab & vbTab & " Booker," & vbTab & vbTab & vbTab & " Debtor," & vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
        "             ExamSessionApplicant AS ActivityID," &
        "             ApplicationDateTime AS ApplicationDateTime," &
        "             ApplicationRef AS ApplicationRef," &
        "             Status as ActivityStatus," &
        "             LeaveReasonInfo AS LeaveReasonInfo," &
        "             p.FirstName as PupilFirstName," &
        "             p.LastName as PupilLastName," &
        "             A.PupilID AS PupilID," &
        "             InvoiceTransID AS InvoiceTransID," &
        "             tblExamSession.ExamSessionDsc as ActivityDsc," &
        "             tblExamSession.ExamSessionStatus as ParentStatus," &
        "             tblExamSession.StartDate as StartDate," &
        "             tblExamSession.Archive as ParentArchive," &
        "             0 AS ApplicantsRequireApproval" &
        "   from tblExamSessionApplicant A" &
        "   inner join tblExamSession On tblExamSession.ExamSession=A.ExamSession" &
        "   inner join tblContact p On p.ContactID=A.PupilID" &
        "   inner join tblPupil PU On PU.PupilID = A.PupilID" &
        "   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
        "   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
        "   Where Booker = @ContactID" &
        "   Or  A.PupilID = @ContactID" &
        "   Or Debtor = @ContactID" &
        "   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
        "   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1)" &
        " union all" &
        " Select 9 As ServiceTypeCategory," & vbTab & vbTab & vbTab & " null as Booker," & vbTab & vbTab & vbTab & " Debtor," & vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
        "            StudyMember AS ActivityID," &
        "            OfferDate AS ApplicationDateTime," &
        "            ApplicationRef AS ApplicationRef," &
        "            Status as ActivityStatus," &
        "            LeaveReasonInfo AS LeaveReasonInfo," &
        "            p.FirstName as PupilFirstName," &
        "            p.LastName as PupilLastName," &
        "            S.PupilID AS PupilID," &
        "            InvoiceTransID AS InvoiceTransID," &
        "            tblStudy.StudyDsc as ActivityDsc," &
        "            tblStudy.StudyStatus as ParentStatus," &
        "            tblStudy.StartDate as StartDate," &
        "            tblStudy.Archive as ParentArchive," &
        "            0 AS ApplicantsRequireApproval" &
        "  from tblStudyMember S" &
        "  inner join tblStudy On tblStudy.Study=S.Study" &
        "  inner join tblContact p On p.ContactID=S.PupilID" &
        "  inner join tblPupil PU On PU.PupilID = S.PupilID" &
        "  left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
        "  left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
        "  Where S.PupilID = @ContactID" &
        "  Or Debtor = @ContactID" &
        "  Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
        "  Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1)"

    ''' <summary>
    ''' Maps one row of a LookupSQL query to an LKActivityModel. The column names it reads must
    ''' exist in the Select * result. Guid.Parse throws on text that is not a GUID, and callers
    ''' catch that and turn it into an error reply. The two nullable GUID columns go through
    ''' ProxyHelper.ReadSQLiteNullable with the type name "Guid".
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKActivityModel
        Dim m As New LKActivityModel
        m.Activity = Guid.Parse(CType(sdr("Activity"), String))
        m.ActivityDsc = CType(sdr("ActivityDsc"), String)
        m.ActivityGroup = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityGroup"), "Guid")
        m.DefaultSubject = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("DefaultSubject"), "Guid")
        m.Archive = CType(sdr("Archive"), Boolean)
        Return m
    End Function

    ''' <summary>
    ''' Returns only the base SELECT with no WHERE or ORDER BY. Each caller appends its own filter,
    ''' which always includes RecordDeleted = 0.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim tableNameInDB As String = "tblActivity"
        If UseMasterDatabase Then tableNameInDB &= "Master"
        Return "Select * from " & tableNameInDB & ""
    End Function

#End Region

#Region "Service Calls"

    ''' <summary>
    ''' Sends the two IDs as a query string in Guid's default hyphenated form, for example
    ''' "ContactID=&lt;guid&gt;&amp;Language=&lt;guid&gt;", under the route
    ''' "Activity/SelectByContactIDAsync".
    ''' </summary>
    Public Overloads Async Function SelectByContactIDAsync(ByVal ContactID As Guid, ByVal Language As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Activity_SelectByContactIDModel))
        Dim Predicate As String = String.Format("ContactID={0}&Language={1}", ContactID, Language)
        Return Await GetListAsync(Of Activity_SelectByContactIDModel)("Activity/SelectByContactIDAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "Local Database Functions"

    ''' <summary>
    ''' Runs sql_Activity_SelectByContactIDModel against the local database instead of the server.
    ''' It does not call ValidateLocalTable because the union reads other local tables, not
    ''' tblActivity.
    ''' </summary>
    Public Async Function SelectLookupActivityAsync(ByVal ContactID As Guid, ByVal Language As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectByContactIDModel))
        Dim rc As New ServerModelListReplyContext(Of Activity_SelectByContactIDModel)
        ' The list is created up front, so on an exception the caller still gets the rows read
        ' before the failure, along with Success False.
        rc.ModelList = New List(Of Activity_SelectByContactIDModel)
        Dim cmd As SqliteCommand = New SqliteCommand(sql_Activity_SelectByContactIDModel, LocalDatabase.LocalDatabaseConnection)
        Try
            cmd.CommandType = CommandType.Text
            ' IDs are bound as strings because the local tables hold GUIDs as text, and a Guid
            ' parameter would not compare equal to those values.
            cmd.Parameters.AddWithValue("@ContactID", ContactID.ToString)
            cmd.Parameters.AddWithValue("@Language", Language.ToString)
            Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                Do While rdr.Read = True
                    Dim m As New Activity_SelectByContactIDModel
                    m.ServiceTypeCategory = CType(rdr("ServiceTypeCategory"), Integer)
                    ' Booker is null in the study branch of the union, so it needs a DBNull test
                    ' before parsing.
                    If rdr("Booker") Is DBNull.Value Then m.Booker = Nothing Else m.Booker = Guid.Parse(CType(rdr("Booker"), String))
                    m.Debtor = Guid.Parse(CType(rdr("Debtor"), String))
                    m.ServiceType = Guid.Parse(CType(rdr("ServiceType"), String))
                    m.ActivityID = Guid.Parse(CType(rdr("ActivityID"), String))
                    ' The DBNull checks here and on InvoiceTransID and StartDate match the
                    ' branches that select literal null for those columns. Other columns are cast
                    ' directly, so a NULL in them raises an exception and ends the read with an
                    ' error reply.
                    If rdr("ApplicationDateTime") Is DBNull.Value Then m.ApplicationDateTime = Nothing Else m.ApplicationDateTime = CType(rdr("ApplicationDateTime"), DateTime)
                    m.ApplicationRef = CType(rdr("ApplicationRef"), String)
                    m.ActivityStatus = CType(rdr("ActivityStatus"), String)
                    m.LeaveReasonInfo = CType(rdr("LeaveReasonInfo"), String)
                    m.PupilFirstName = CType(rdr("PupilFirstName"), String)
                    m.PupilLastName = CType(rdr("PupilLastName"), String)
                    m.PupilID = Guid.Parse(CType(rdr("PupilID"), String))
                    If rdr("InvoiceTransID") Is DBNull.Value Then m.InvoiceTransID = Nothing Else m.InvoiceTransID = Guid.Parse(CType(rdr("InvoiceTransID"), String))
                    m.ActivityDsc = CType(rdr("ActivityDsc"), String)
                    m.ParentStatus = CType(rdr("ParentStatus"), String)
                    If rdr("StartDate") Is DBNull.Value Then m.StartDate = Nothing Else m.StartDate = CType(rdr("StartDate"), DateTime)
                    ' ParentArchive and ApplicantsRequireApproval are literal 0 in some branches
                    ' and table columns in others, and both are read as Integer.
                    m.ParentArchive = CType(rdr("ParentArchive"), Integer)
                    m.ApplicantsRequireApproval = CType(rdr("ApplicantsRequireApproval"), Integer)
                    rc.ModelList.Add(m)
                Loop
            End Using
        Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            ' Attaches a description of the failed command, produced by
            ' ProxyHelper.DocumentSQLiteCommand, to help trace which query and parameters failed.
            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        Return rc
    End Function

#End Region

#Region "Server Functions"

#Region "Classes and Interface"

    Public Overloads Async Function GetActivityListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityModel))
        ' String.Format renders the Boolean as "True" or "False". For example, IncludeArchive
        ' False, Offset 0 and Take 50 give "IncludeArchive=False&Offset=0&Take=50", and Offset and
        ' Take page through the server list.
        Dim Predicate As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ActivityModel)("Activity/GetActivityListAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Overloads Async Function GetActivityAsync(ByVal Activity As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ActivityModel))
        Dim Predicate As String = String.Format("Activity={0}", Activity)
        ' Uses the bare route "Activity", the same name that UpdateActivityAsync uses for writes.
        Return Await GetAsync(Of ActivityModel)("Activity", Predicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Overloads Async Function GetActivityByDefaultSubjectAsync(ByVal DefaultSubject As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityModel))
        Dim Predicate As String = String.Format("DefaultSubject={0}", DefaultSubject)
        ' Same predicate pattern as the group lookup below, keyed on DefaultSubject.
        Return Await GetListAsync(Of ActivityModel)("Activity/GetActivityByDefaultSubjectAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Overloads Async Function GetActivityByActivityGroupAsync(ByVal ActivityGroup As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityModel))
        Dim Predicate As String = String.Format("ActivityGroup={0}", ActivityGroup)
        Return Await GetListAsync(Of ActivityModel)("Activity/GetActivityByActivityGroupAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Overloads Async Function UpdateActivityAsync(ByVal ActivityModel As ActivityModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' AcceptAllChanges is called only when the server reports success, so a failed update
        ' leaves the model as it was for another attempt.
        Dim rc As ServerReplyContext = Await UpdateAsync(Of ActivityModel)("Activity", ActivityModel, UseMaster).ConfigureAwait(False)
        If rc.Success Then ActivityModel.AcceptAllChanges()
        Return rc
    End Function

#End Region

#Region "Sync Functions"

    ''' <summary>
    ''' Validates the local table before asking for changes since LastSyncDateTime, in pages set by
    ''' Offset and Take.
    ''' </summary>
    Public Overloads Async Function GetActivityToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncActivityModel))
        Dim vtrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vtrc.Success Then
            ' Passes vtrc.ReplyObject so GetToSyncAsync knows whether the local table was already
            ' in place (True) or has just been built empty (False).
            Return Await GetToSyncAsync(Of syncActivityModel)("Activity", vtrc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim rc As New ServerLKModelListReplyContext(Of syncActivityModel)
            ' A validation failure is returned as an error reply without contacting the server.
            rc.SetError(vtrc.ErrorContext)
            Return rc
        End If
    End Function

    Public Overloads Async Function UpdateActivityToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityModel As syncActivityModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so single and bulk syncs share one code path.
        Return Await UpdateActivityListToSyncAsync(RecordInSync, New List(Of syncActivityModel) From {syncActivityModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. When RecordInSync is True, the row is marked as
    ''' matching the server: ModifiedDateTime is null and LastSyncDateTime is now. When it is False,
    ''' the row is marked as a local change: ModifiedDateTime is now and the model's
    ''' LastSyncDateTime is kept. A check failure or an update failure returns at once, and an
    ''' insert failure stops the loop. Either way, models earlier in the list have already been
    ''' executed, and the Finally block disposes all three commands. An empty list runs no SQL and
    ''' returns the new reply.
    ''' </summary>
    Public Overloads Async Function UpdateActivityListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityModels As List(Of syncActivityModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vtrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vtrc.Success = False Then Return vtrc.ToServerReplyContext
        Dim tableName As String = "tblActivity"
        If UseMasterDatabase Then tableName &= "Master"

        ' The three commands are built once and reused for every model. Each use clears and
        ' re-adds its parameters so no values carry over from the previous model.
        Dim cmdCheckRecordExists As New SqliteCommand("Select [Activity] from " & tableName & " where Activity = @Activity", LocalDatabase.LocalDatabaseConnection)
        cmdCheckRecordExists.CommandType = CommandType.Text

        ' The update leaves RecordDeleted untouched, so a row already flagged as deleted stays
        ' flagged after a sync update.
        Dim cmdUpdateRecord As New SqliteCommand("Update " & tableName & " Set [Activity] = @Activity,[ActivityDsc] = @ActivityDsc,[ActivityGroup] = @ActivityGroup,[DefaultSubject] = @DefaultSubject,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Activity]= @Activity", LocalDatabase.LocalDatabaseConnection)
        cmdUpdateRecord.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted 0.
        Dim cmdInsertRecord As New SqliteCommand("Insert into " & tableName & "([Activity],[ActivityDsc],[ActivityGroup],[DefaultSubject],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Activity,@ActivityDsc,@ActivityGroup,@DefaultSubject,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmdInsertRecord.CommandType = CommandType.Text

        Dim rc As New ServerReplyContext
        Try
            For Each syncActivityModel As syncActivityModel In syncActivityModels
                Dim RecordExists As Boolean = False
                ' For a new database the existence query is skipped and every model goes straight
                ' to the insert path.
                If Not LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                    ' This clear and the AddWithValue below sit outside the inner Try, so a
                    ' failure here is caught by the outer Catch instead.
                    cmdCheckRecordExists.Parameters.Clear()
                    cmdCheckRecordExists.Parameters.AddWithValue("@Activity", syncActivityModel.Activity.ToString)
                    Try
                        Using rdr As SqliteDataReader = Await cmdCheckRecordExists.ExecuteReaderAsync
                            ' Any returned row means the key exists. Activity is the primary key,
                            ' so there is at most one.
                            While rdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheckRecordExists)
                        Return rc
                    End Try
                End If

                If RecordExists Then
                    cmdUpdateRecord.Parameters.Clear()
                    Try
                        'updating record
                        cmdUpdateRecord.Parameters.AddWithValue("@Activity", syncActivityModel.Activity.ToString)
                        cmdUpdateRecord.Parameters.AddWithValue("@ActivityDsc", syncActivityModel.ActivityDsc)
                        cmdUpdateRecord.Parameters.AddWithValue("@ActivityGroup", ProxyHelper.SetSQLiteNullable(syncActivityModel.ActivityGroup, "Guid"))
                        cmdUpdateRecord.Parameters.AddWithValue("@DefaultSubject", ProxyHelper.SetSQLiteNullable(syncActivityModel.DefaultSubject, "Guid"))
                        cmdUpdateRecord.Parameters.AddWithValue("@Archive", syncActivityModel.Archive)
                        If RecordInSync Then
                            cmdUpdateRecord.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as local time text to the minute. For example,
                            ' 14:05:59 is written as "yyyy-MM-dd 14:05", so two syncs in the same
                            ' minute get the same stamp.
                            cmdUpdateRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            cmdUpdateRecord.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            ' The model's own LastSyncDateTime is kept, so a local edit does not
                            ' move the last point at which the row matched the server.
                            cmdUpdateRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityModel.LastSyncDateTime))
                        End If
                        Await cmdUpdateRecord.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdateRecord)
                        Return rc
                    End Try
                Else
                    'Inserting Record
                    Try
                        cmdInsertRecord.Parameters.Clear()
                        cmdInsertRecord.Parameters.AddWithValue("@Activity", syncActivityModel.Activity.ToString)
                        cmdInsertRecord.Parameters.AddWithValue("@ActivityDsc", syncActivityModel.ActivityDsc)
                        cmdInsertRecord.Parameters.AddWithValue("@ActivityGroup", ProxyHelper.SetSQLiteNullable(syncActivityModel.ActivityGroup, "Guid"))
                        cmdInsertRecord.Parameters.AddWithValue("@DefaultSubject", ProxyHelper.SetSQLiteNullable(syncActivityModel.DefaultSubject, "Guid"))
                        cmdInsertRecord.Parameters.AddWithValue("@Archive", syncActivityModel.Archive)
                        If RecordInSync Then
                            cmdInsertRecord.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsertRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            cmdInsertRecord.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdInsertRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityModel.LastSyncDateTime))
                        End If
                        Await cmdInsertRecord.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsertRecord)
                        ' Exit For, not Return, so execution reaches the final Return rc, which
                        ' carries this error.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            ' Errors outside the per-command handlers record the database file path instead of a
            ' command description.
            rc.ErrorContext.AdditionalInformation = "Data Source : " & LocalDatabase.LocalDatabaseConnection.DataSource
        Finally
            cmdCheckRecordExists.Dispose()
            cmdUpdateRecord.Dispose()
            cmdInsertRecord.Dispose()
        End Try
        Return rc
    End Function

    ''' <summary>
    ''' Deletes one local activity. When RecordInSync is True, the row is removed outright.
    ''' Otherwise it is kept and flagged RecordDeleted = 1, which every lookup here filters out with
    ''' RecordDeleted = 0. A key that matches nothing changes no rows and still returns the new
    ''' reply.
    ''' </summary>
    Public Overloads Async Function DeleteActivityToSyncAsync(ByVal RecordInSync As Boolean, ByVal Activity As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vtrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vtrc.Success = False Then Return vtrc.ToServerReplyContext
        Dim tableName As String = "tblActivity"
        If UseMasterDatabase Then tableName &= "Master"
        Dim rc As New ServerReplyContext
        If RecordInSync Then
            Using cmdDeleteRecord As New SqliteCommand("Delete from " & tableName & " where [Activity] = @Activity", LocalDatabase.LocalDatabaseConnection)
                cmdDeleteRecord.CommandType = CommandType.Text
                Try
                    cmdDeleteRecord.Parameters.AddWithValue("@Activity", Activity.ToString)
                    Await cmdDeleteRecord.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteRecord)
                End Try
            End Using
        Else
            ' The soft-delete branch keeps the row in the table while the lookups stop returning
            ' it.
            Using cmdDeleteRecord As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [Activity] = @Activity", LocalDatabase.LocalDatabaseConnection)
                cmdDeleteRecord.CommandType = CommandType.Text
                Try
                    cmdDeleteRecord.Parameters.AddWithValue("@Activity", Activity.ToString)
                    Await cmdDeleteRecord.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteRecord)
                End Try
            End Using
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Same hard-or-soft rule as DeleteActivityToSyncAsync, applied to many keys in one statement.
    ''' </summary>
    Public Overloads Async Function DeleteActivityListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vtrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vtrc.Success = False Then Return vtrc.ToServerReplyContext
        Dim tableName As String = "tblActivity"
        If UseMasterDatabase Then tableName &= "Master"
        ' Builds a comma-separated list of quoted GUID strings. For example, two keys give
        ' "'<guid1>','<guid2>'", and an empty list gives an empty "In ()" clause.
        Dim sInClause As String = ""
        For Each activityGuid As Guid In syncActivityGuids
            If sInClause <> "" Then sInClause &= ","
            sInClause &= "'" & activityGuid.ToString & "'"
        Next
        Dim rc As New ServerReplyContext
        If RecordInSync Then
            Using cmdDeleteRecord As New SqliteCommand("Delete from " & tableName & " where [Activity] In (" & sInClause & ")", LocalDatabase.LocalDatabaseConnection)
                cmdDeleteRecord.CommandType = CommandType.Text
                Try
                    Await cmdDeleteRecord.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteRecord)
                End Try
            End Using
        Else
            Using cmdDeleteRecord As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [Activity] In (" & sInClause & ")", LocalDatabase.LocalDatabaseConnection)
                cmdDeleteRecord.CommandType = CommandType.Text
                Try
                    Await cmdDeleteRecord.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteRecord)
                End Try
            End Using
        End If
        Return rc
    End Function

#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Returns the non-deleted local activities, optionally narrowed by Predicate, which is raw SQL
    ''' appended to the WHERE clause. With no Predicate, all non-deleted rows are returned.
    ''' Validation failure gives an error reply before any query runs.
    ''' </summary>
    Public Overloads Async Function ActivityLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKActivityModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKActivityModel)
        Dim vtrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim tableName As String = "tblActivity"
        If UseMasterDatabase Then tableName &= "Master"
        If vtrc.Success Then
            Dim sPredicate As String = ""
            ' A non-empty value from GetLookupListSortOrder is appended as-is, so it must be a
            ' full "order by" clause. An empty value falls back to ordering by ActivityDsc.
            Dim OrderBySort As String = GetLookupListSortOrder()
            If OrderBySort = "" Then OrderBySort = "order by " & tableName & ".ActivityDsc"
            sPredicate = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sPredicate = sPredicate & " where " & tableName & ".RecordDeleted = 0 " & OrderBySort
            Else
                ' The caller's predicate is wrapped in parentheses so an OR inside it cannot
                ' bypass the deleted filter. For example, "Archive = 0 or ActivityGroup is null"
                ' becomes "where (Archive = 0 or ActivityGroup is null) and
                ' tblActivity.RecordDeleted = 0".
                sPredicate = sPredicate & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & OrderBySort
            End If
            Dim cmd As SqliteCommand = New SqliteCommand(sPredicate, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    Do While rdr.Read = True
                        rc.ModelList.Add(ActivityProxy.ReadLookup(rdr))
                    Loop
                End Using
                Return rc
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return rc
            Finally
                If cmd IsNot Nothing Then cmd.Dispose()
            End Try
        Else
            rc.Success = False
            rc.ErrorContext = vtrc.ErrorContext
            Return rc
        End If
    End Function

    ''' <summary>
    ''' Fetches one non-deleted activity by key. The loop keeps the last row read, and the primary
    ''' key allows at most one. When nothing matches, rc.Model is never assigned and the reply still
    ''' returns without an error.
    ''' </summary>
    Public Overloads Async Function ActivityLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKActivityModel))
        Dim vtrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vtrc.Success = False Then Return New ServerLKModelReplyContext(Of LKActivityModel) With {.Success = False, .ErrorContext = vtrc.ErrorContext}
        Dim tableName As String = "tblActivity"
        If UseMasterDatabase Then tableName &= "Master"
        Dim rc As New ServerLKModelReplyContext(Of LKActivityModel)
        ' The GUID is placed in the SQL text inside quotes in its default hyphenated form,
        ' matching how ToString stored it on insert.
        Dim cmd As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Activity = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
            cmd.CommandType = CommandType.Text
            Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                Do While rdr.Read = True
                    rc.Model = ActivityProxy.ReadLookup(rdr)
                Loop
            End Using
            Return rc
        Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            Return rc
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists the non-deleted activities whose DefaultSubject matches, by default in ActivityDsc
    ''' order. It returns a ServerModelListReplyContext, unlike the LK reply type used by
    ''' ActivityLookupAsync.
    ''' </summary>
    Public Overloads Async Function ActivityLookupByDefaultSubjectAsync(ByVal DefaultSubject As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityModel))
        Dim rc As New ServerModelListReplyContext(Of LKActivityModel)
        Dim vtrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vtrc.Success = False Then
            rc.Success = False
            rc.ErrorContext = vtrc.ErrorContext
            Return rc
        End If
        Dim tableName As String = "tblActivity"
        If UseMasterDatabase Then tableName &= "Master"
        Dim sPredicate As String = ""
        Dim OrderBySort As String = GetLookupListSortOrder()
        If OrderBySort = "" Then OrderBySort = "order by ActivityDsc"
        sPredicate = LookupSQL(UseMasterDatabase)
        ' "{0}" is left in the text and filled by String.Format below. The sort clause is appended
        ' before that call, so it also passes through String.Format.
        sPredicate = sPredicate & " where DefaultSubject = '{0}' and " & tableName & ".RecordDeleted=0 " & OrderBySort
        Dim cmd As SqliteCommand = New SqliteCommand(String.Format(sPredicate, DefaultSubject), LocalDatabase.LocalDatabaseConnection)
        Try
            cmd.CommandType = CommandType.Text
            Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                Do While rdr.Read = True
                    rc.ModelList.Add(ActivityProxy.ReadLookup(rdr))
                Loop
            End Using
            Return rc
        Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            Return rc
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same shape as the DefaultSubject lookup, filtering on ActivityGroup, which uses the
    ''' ActivityGroup index created in ValidateLocalTable.
    ''' </summary>
    Public Overloads Async Function ActivityLookupByActivityGroupAsync(ByVal ActivityGroup As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityModel))
        Dim rc As New ServerModelListReplyContext(Of LKActivityModel)
        Dim vtrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vtrc.Success = False Then
            rc.Success = False
            rc.ErrorContext = vtrc.ErrorContext
            Return rc
        End If
        Dim tableName As String = "tblActivity"
        If UseMasterDatabase Then tableName &= "Master"
        Dim sPredicate As String = ""
        Dim OrderBySort As String = GetLookupListSortOrder()
        If OrderBySort = "" Then OrderBySort = "order by ActivityDsc"
        sPredicate = LookupSQL(UseMasterDatabase)
        ' Unlike ActivityLookupAsync, this default ORDER BY names ActivityDsc without the table
        ' prefix. That is valid here because only one table is queried.
        sPredicate = sPredicate & " where ActivityGroup = '{0}' and " & tableName & ".RecordDeleted=0 " & OrderBySort
        Dim cmd As SqliteCommand = New SqliteCommand(String.Format(sPredicate, ActivityGroup), LocalDatabase.LocalDatabaseConnection)
        Try
            cmd.CommandType = CommandType.Text
            Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                Do While rdr.Read = True
                    rc.ModelList.Add(ActivityProxy.ReadLookup(rdr))
                Loop
            End Using
            Return rc
        Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            Return rc
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Function
#End Region

#End Region

End Class
