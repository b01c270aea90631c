' Keeps a local SQLite copy of group-member rows matched to a fixed schema version, reads joined
' lookup rows from it, and forwards list and single-record requests to the server through the
' inherited base proxy. ValidateLocalTable builds or rebuilds the table that LookupSQL queries and
' ReadLookup maps, one row at a time. LocalDatabase.ValidatedObjectList is shared state: once a
' table name is in it, later validations return at once. The UseMasterDatabase flag picks a
' parallel table with a "Master" suffix. The async getters only format query strings and pass them
' to GetListAsync or GetAsync.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Text

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey unset.
    ''' </summary>
    Sub New()
    End Sub

    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table was already current and False when it had to be
    ''' created or rebuilt, so a caller can tell the table is fresh and empty; any failed step
    ''' returns Success False with that step's ErrorContext.
    ''' </summary>
    Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        Dim wContext As New ServerObjectReplyContext(Of Boolean)
        ' Defaults to True, meaning nothing needed building; only a complete rebuild changes it.
        wContext.ReplyObject = True

        Dim TableName As String = "tblGroupMember"
        ' The master copy is a separate table, e.g. "tblGroupMemberMaster", checked and versioned
        ' under its own name.
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        ' The check is kept per table name, so the normal table and the master table are each
        ' validated once, independently.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            Return wContext
        End If

        ' Any stored version other than 19 makes the table be dropped and created again, which
        ' loses its local rows; raise this number whenever the CREATE TABLE text below changes.
        Dim LatestVersionNo As Integer = 19
        ' A stored version of -1 is treated further down as having no tblSyncTables row yet.
        Dim TableVersionNoReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
        If TableVersionNoReply.Success = False Then
            wContext = TableVersionNoReply.asServerObjectReplyContext(Of Boolean)(False)
            Return wContext
        End If

        Dim TableExscctsReply = LocalDatabase.TableExists(TableName)
        If TableExscctsReply.Success = False Then
            Return TableExscctsReply
        End If

        ' Both must hold; a matching version with a missing table still falls through to the
        ' create step.
        If TableVersionNoReply.ReplyObject = LatestVersionNo AndAlso TableExscctsReply.ReplyObject = True Then
            LocalDatabase.ValidatedObjectList.Add(TableName)
            Return wContext
        End If

        ' An existing table with an old version is dropped rather than altered.
        If TableExscctsReply.ReplyObject = True Then
            Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
            If DropReply.Success = False Then
                wContext.Success = False
                wContext.ErrorContext = DropReply.ErrorContext
                Return wContext
            End If
        End If

        ' GUID columns are stored as text and parsed back in ReadLookup. RecordDeleted,
        ' ModifiedDateTime and LastSyncDateTime are created here but not selected by LookupSQL.
        Dim sql As New StringBuilder
        sql.AppendLine("CREATE TABLE " & TableName & "(")
        sql.AppendLine("  [GroupMemberID] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [GroupID] [text]  Not NULL, ")
        sql.AppendLine("  [PupilID] [text]  Not NULL, ")
        sql.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [StartDate] [datetime]  NULL, ")
        sql.AppendLine("  [FinishDate] [datetime]  NULL, ")
        sql.AppendLine("  [Subject] [text]  NULL, ")
        sql.AppendLine("  [Part] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [MemberNo] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Booker] [text]  NULL, ")
        sql.AppendLine("  [LeaveReason] [text]  NULL, ")
        sql.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
        sql.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        sql.AppendLine("  [AuditionApplicant] [text]  NULL, ")
        sql.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Debtor] [text]  NULL, ")
        sql.AppendLine("  [InvoiceTransID] [text]  NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If

        ' One index per looked-up column, each created in its own statement so a failure stops at
        ' that point. The version row is written only after every index succeeds, so a partly
        ' built table keeps its old version and is dropped and rebuilt on the next call.
        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_AuditionApplicant On " & TableName & " (AuditionApplicant)")
        CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If
        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_GroupID On " & TableName & " (GroupID)")
        CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If
        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_LeaveReason On " & TableName & " (LeaveReason)")
        CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If
        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
        CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If
        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
        CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If
        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_Subject On " & TableName & " (Subject)")
        CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If
        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_Booker On " & TableName & " (Booker)")
        CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If
        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If
        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
        CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If CreateReply.Success = False Then
            wContext.Success = False
            wContext.ErrorContext = CreateReply.ErrorContext
            Return wContext
        End If

        ' For example, no row (-1) inserts (tblGroupMember, 19), while a stored 18 is updated to
        ' 19.
        If TableVersionNoReply.ReplyObject = -1 Then
            CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & LatestVersionNo & ")")
            If CreateReply.Success = False Then
                wContext.Success = False
                wContext.ErrorContext = CreateReply.ErrorContext
                Return wContext
            End If
        Else
            CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & LatestVersionNo & " where TableName = '" & TableName & "'")
            If CreateReply.Success = False Then
                wContext.Success = False
                wContext.ErrorContext = CreateReply.ErrorContext
                Return wContext
            End If
        End If
        ' Signals to the caller that the table was just created and holds no rows.
        wContext.ReplyObject = False

        ' Only recorded after the version row is saved, so a failure anywhere above leaves the
        ' name out and the next call repeats the whole check.
        LocalDatabase.ValidatedObjectList.Add(TableName)
        Return wContext
    End Function

    ''' <summary>
    ''' Maps one row from the LookupSQL query into a lookup model; the reader must contain every
    ''' column that query selects, including the joined group and contact fields. Required GUID
    ''' columns go through Guid.Parse, which throws on malformed text, while nullable columns go
    ''' through ProxyHelper.ReadSQLiteNullable.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKGroupMemberModel
        Dim wModel As New LKGroupMemberModel
        With wModel
            .GroupMemberID = Guid.Parse(sdr("GroupMemberID"))
            .GroupID = Guid.Parse(sdr("GroupID"))
            .PupilID = Guid.Parse(sdr("PupilID"))
            .Status = sdr("Status")
            .StartDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("StartDate"), "DateTime")
            .FinishDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("FinishDate"), "DateTime")
            .Subject = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Subject"), "Guid")
            .Part = sdr("Part")
            .MemberNo = sdr("MemberNo")
            .Notes = sdr("Notes")
            .Booker = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Booker"), "Guid")
            .LeaveReason = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid")
            .ApplicationDateTime = sdr("ApplicationDateTime")
            .ApplicationRef = sdr("ApplicationRef")
            .AdditionalInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
            .AdditionalInformationXML = sdr("AdditionalInformationXML")
            .AuditionApplicant = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AuditionApplicant"), "Guid")
            .InvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
            .Debtor = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid")
            .Tags = sdr("Tags")
            ' These five columns come from the joined tblGroup and tblContact rows rather than
            ' from tblGroupMember.
            .GroupDsc = sdr("GroupDsc")
            .ServiceType = Guid.Parse(sdr("ServiceType"))
            .FirstName = sdr("FirstName")
            .LastName = sdr("LastName")
            .BlockAllCommunication = sdr("BlockAllCommunication")
        End With
        Return wModel
    End Function

    ''' <summary>
    ''' Both joins are inner joins, so a member whose group or pupil contact row is absent locally
    ''' is left out of the result. The query is written against the base table names, and the master
    ''' flag is passed to TransformLookupSQL, which produces the returned text.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        LookupSQL = TransformLookupSQL("select  tblGroupMember.GroupMemberID,
tblGroupMember.GroupID,
tblGroupMember.PupilID,
tblGroupMember.Status,
tblGroupMember.StartDate,
tblGroupMember.FinishDate,
tblGroupMember.Subject,
tblGroupMember.Part,
tblGroupMember.MemberNo,
tblGroupMember.Notes,
tblGroupMember.Booker,
tblGroupMember.LeaveReason,
tblGroupMember.ApplicationDateTime,
tblGroupMember.ApplicationRef,
tblGroupMember.AdditionalInformationForm,
tblGroupMember.AdditionalInformationXML,
tblGroupMember.AuditionApplicant,
tblGroupMember.InvoiceTransID,
tblGroupMember.Debtor,
tblGroupMember.Tags,
tblGroup.GroupDsc,
tblGroup.ServiceType,
PC.FirstName,
PC.LastName,
PC.BlockAllCommunication
from tblGroupMember
inner join tblGroup on tblGroup.GroupID=tblGroupMember.GroupID
inner join tblContact PC on PC.ContactID = PupilId", UseMasterDatabase)
    End Function

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this wrapper. The parameters are formatted
    ''' into a query string; for example IncludeArchive False, Offset 40, Take 20 gives
    ''' "IncludeArchive=False&amp;Offset=40&amp;Take=20", which is used for paging on the server.
    ''' </summary>
    <DebuggerStepThrough>
    Public Async Function GetGroupMemberListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer _
       , Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim GetParameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberListAsync", GetParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Unlike the list calls, this sends to the bare "GroupMember" route, with the ID formatted in
    ''' the Guid's default hyphenated form.
    ''' </summary>
    <DebuggerStepThrough>
    Public Async Function GetGroupMemberAsync(GroupMemberID As Guid, _
                                              Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of GroupMemberModel))
        Dim GetParameters = String.Format("GroupMemberID={0}", GroupMemberID)
        Return Await GetAsync(Of GroupMemberModel)("GroupMember", GetParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list, since several members can share one audition applicant; the GUID is sent in
    ''' its default hyphenated form.
    ''' </summary>
    <DebuggerStepThrough>
    Public Async Function GetGroupMemberByAuditionApplicantAsync(AuditionApplicant As Guid _
       , Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim GetParameters = String.Format("AuditionApplicant={0}", AuditionApplicant)
        Return Await GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberByAuditionApplicantAsync", GetParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns every member the server reports for one group, with no paging or archive parameters.
    ''' </summary>
    <DebuggerStepThrough>
    Public Async Function GetGroupMemberByGroupIDAsync(GroupID As Guid _
       , Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim GetParameters = String.Format("GroupID={0}", GroupID)
        Return Await GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberByGroupIDAsync", GetParameters, UseMaster).ConfigureAwait(False)
    End Function

End Class
