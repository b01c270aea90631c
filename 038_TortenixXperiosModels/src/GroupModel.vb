' Describes a group record and its links to subjects, and builds the SQLite statements that create
' their tables. A new GroupModel gets a fresh GroupID and defaults that satisfy every NOT NULL
' column of its table. AddGroupSubject creates GroupSubjectModel children tied to the group by
' GroupID. Each class's GetCreateSQLite returns an ordered list of statements: it creates the
' table, then its indexes, then registers the table in tblSyncTables.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text.Json
Imports Tortenix.Xperios.Core

''' <summary>
''' Group record card; the overridden RecordType properties give the base class the group's
''' description, table name and GroupID.
''' </summary>
Public Class GroupModel
    Inherits RecordCardBaseModel

    ''' <summary>
    ''' Every call makes a new GroupID, so two new instances never share a key; strings start as ""
    ''' and optional references as Nothing, matching the NOT NULL nvarchar and nullable text
    ''' columns.
    ''' </summary>
    Public Sub New()
        GroupID = Guid.NewGuid
        GroupDsc = ""
        ' ServiceType and CentreID are not nullable and their columns are NOT NULL, so they start
        ' at Guid.Empty rather than Nothing.
        ServiceType = Guid.Empty
        CentreID = Guid.Empty
        Genre = Nothing
        UsePart = False
        UsePartLevel = False
        UseMemberNo = False
        ActivityRate = Nothing
        VATCode = Nothing
        GAEnabled = False
        TeacherID = Nothing
        Department = Nothing
        LedgerCode = Nothing
        ActivitySection = Nothing
        ActivityLevel = Nothing
        ' Byte keeps ages within 0 to 255, the tinyint range of the AgeFrom and AgeTo columns.
        AgeFrom = 0
        AgeTo = 0
        FullDsc = ""
        Audience = ""
        MinimumRequirements = ""
        Instructions = ""
        ReportDiscipline = Nothing
        Tags = ""
        ' The property holds the enum's number, so the default No is stored as 0.
        EvidenceRequired = EvidenceRequiredEnum.No
        EvidenceDsc = ""
        RequestExperience = False
        RequestReason = False
        RequestShareContactInfo = False
        AdditionalInformationForm = Nothing
        Capacity = 0
        ' OverCapacityOptionEnum starts at 1, so a new group stores 1 (DontAllow), not 0.
        OverCapacityOption = OverCapacityOptionEnum.DontAllow
        Archive = False
        ' The list starts empty rather than Nothing, so AddGroupSubject can add to it at once.
        GroupSubjectModels = New List(Of GroupSubjectModel)
    End Sub

    <DataMember>
    Public Property GroupID As Guid

    <DataMember>
    Public Property GroupDsc As String

    <DataMember>
    Public Property ServiceType As Guid

    <DataMember>
    Public Property CentreID As Guid

    <DataMember>
    Public Property Genre As Guid?

    <DataMember>
    Public Property UsePart As Boolean

    <DataMember>
    Public Property UsePartLevel As Boolean

    <DataMember>
    Public Property UseMemberNo As Boolean

    <DataMember>
    Public Property ActivityRate As Guid?

    <DataMember>
    Public Property VATCode As Guid?

    <DataMember>
    Public Property GAEnabled As Boolean

    <DataMember>
    Public Property TeacherID As Guid?

    <DataMember>
    Public Property Department As Guid?

    <DataMember>
    Public Property LedgerCode As Guid?

    <DataMember>
    Public Property ActivitySection As Guid?

    <DataMember>
    Public Property ActivityLevel As Guid?

    <DataMember>
    Public Property AgeFrom As Byte

    <DataMember>
    Public Property AgeTo As Byte

    <DataMember>
    Public Property FullDsc As String

    <DataMember>
    Public Property Audience As String

    <DataMember>
    Public Property MinimumRequirements As String

    <DataMember>
    Public Property Instructions As String

    <DataMember>
    Public Property ReportDiscipline As Guid?

    <DataMember>
    Public Property Tags As String

    ''' <summary>
    ''' Holds an EvidenceRequiredEnum value (0 or 1), saved in the int column.
    ''' </summary>
    <DataMember>
    Public Property EvidenceRequired As Integer

    <DataMember>
    Public Property EvidenceDsc As String

    <DataMember>
    Public Property RequestExperience As Boolean

    <DataMember>
    Public Property RequestReason As Boolean

    <DataMember>
    Public Property RequestShareContactInfo As Boolean

    <DataMember>
    Public Property AdditionalInformationForm As Guid?

    <DataMember>
    Public Property Capacity As Integer

    ''' <summary>
    ''' Holds an OverCapacityOptionEnum value (1 to 3), saved in the tinyint column.
    ''' </summary>
    <DataMember>
    Public Property OverCapacityOption As Byte

    ''' <summary>
    ''' Child links have no column in tblGroup; each child carries this group's GroupID and maps to
    ''' tblGroupSubject.
    ''' </summary>
    <DataMember>
    Public Property GroupSubjectModels As List(Of GroupSubjectModel)

    ''' <summary>
    ''' The Description attributes give readable text for each stored value.
    ''' </summary>
    Public Enum EvidenceRequiredEnum
        <Description("Not Required")> No = 0
        <Description("With Application")> WithApplication = 1
    End Enum

    ''' <summary>
    ''' The numbering starts at 1, so a stored 0 matches no member.
    ''' </summary>
    Public Enum OverCapacityOptionEnum
        <Description("Dont Allow")> DontAllow = 1
        <Description("Allow")> Allow = 2
        <Description("Add to waiting list")> AddToWaitingList = 3
    End Enum

    ''' <summary>
    ''' Returns the group's own description, not a fixed label for the record type.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return GroupDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' Always the base table name, even when GetCreateSQLite builds the Master variant.
            Return "tblGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return GroupID
        End Get
    End Property

    ''' <summary>
    ''' Statements must run in list order, because the indexes need the table first. For example,
    ''' UseMasterDatabase True gives table tblGroupMaster and index names such as
    ''' tblGroupMaster_CentreID, followed by a sync row for tblGroupMaster.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String
        TableName = "tblGroup"
        If (UseMasterDatabase) Then TableName = TableName & "Master"

        Dim m As New List(Of String)
        Dim sb As System.Text.StringBuilder

        sb = New System.Text.StringBuilder
        ' Guid columns are text and Boolean columns are bit. The last three columns,
        ' RecordDeleted, ModifiedDateTime and LastSyncDateTime, are not declared on this class.
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [GroupID] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [GroupDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
        sb.AppendLine("  [CentreID] [text]  Not NULL, ")
        sb.AppendLine("  [Genre] [text]  NULL, ")
        sb.AppendLine("  [UsePart] [bit]  Not NULL, ")
        sb.AppendLine("  [UsePartLevel] [bit]  Not NULL, ")
        sb.AppendLine("  [UseMemberNo] [bit]  Not NULL, ")
        sb.AppendLine("  [ActivityRate] [text]  NULL, ")
        sb.AppendLine("  [VATCode] [text]  NULL, ")
        sb.AppendLine("  [GAEnabled] [bit]  Not NULL, ")
        sb.AppendLine("  [TeacherID] [text]  NULL, ")
        sb.AppendLine("  [Department] [text]  NULL, ")
        sb.AppendLine("  [LedgerCode] [text]  NULL, ")
        sb.AppendLine("  [ActivitySection] [text]  NULL, ")
        sb.AppendLine("  [ActivityLevel] [text]  NULL, ")
        sb.AppendLine("  [AgeFrom] [tinyint]  Not NULL, ")
        sb.AppendLine("  [AgeTo] [tinyint]  Not NULL, ")
        sb.AppendLine("  [FullDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Audience] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [MinimumRequirements] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Instructions] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ReportDiscipline] [text]  NULL, ")
        sb.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [EvidenceRequired] [int]  Not NULL, ")
        sb.AppendLine("  [EvidenceDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [RequestExperience] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestReason] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestShareContactInfo] [bit]  Not NULL, ")
        sb.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        sb.AppendLine("  [Capacity] [int]  Not NULL, ")
        sb.AppendLine("  [OverCapacityOption] [tinyint]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        m.Add(sb.ToString)


        sb = New System.Text.StringBuilder
        ' One index for each Guid reference column, twelve in all; GroupID needs none because it
        ' is the primary key.
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivityLevel On " & TableName & " (ActivityLevel)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivitySection On " & TableName & " (ActivitySection)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_CentreID On " & TableName & " (CentreID)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_Department On " & TableName & " (Department)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_Genre On " & TableName & " (Genre)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_LedgerCode On " & TableName & " (LedgerCode)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ReportDiscipline On " & TableName & " (ReportDiscipline)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
        m.Add(sb.ToString)

        ' Deleting before inserting leaves exactly one tblSyncTables row for this table, even if
        ' the statements run again. This table registers with 2.
        m.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        m.Add("Insert into tblSyncTables values ('" & TableName & "',2)")

        Return m

    End Function

    ''' <summary>
    ''' The new child gets its own GroupSubject id and a copy of the current GroupID. The caller
    ''' sets Subject on the returned object. If GroupID changes later, children added earlier keep
    ''' the old value.
    ''' </summary>
    Public Function AddGroupSubject() As GroupSubjectModel
        Dim m As New GroupSubjectModel
        m.GroupID = GroupID
        Me.GroupSubjectModels.Add(m)
        Return m
    End Function

End Class

''' <summary>
''' Link row joining one group to one subject through two Guids.
''' </summary>
Public Class GroupSubjectModel
    Inherits ListBaseModel

    ''' <summary>
    ''' GroupID and Subject stay Guid.Empty until set; AddGroupSubject fills GroupID.
    ''' </summary>
    Public Sub New()
        GroupSubject = Guid.NewGuid
        GroupID = Guid.Empty
        Subject = Guid.Empty
    End Sub

    <DataMember>
    Public Property GroupSubject As Guid

    <DataMember>
    Public Property GroupID As Guid

    <DataMember>
    Public Property Subject As Guid

    ''' <summary>
    ''' Follows the same order as the group table: create the table, add two indexes, then register
    ''' for sync. A true flag appends "Master" to the table and index names.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String
        TableName = "tblGroupSubject"
        If (UseMasterDatabase) Then TableName = TableName & "Master"

        Dim m As New List(Of String)
        Dim sb As System.Text.StringBuilder

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [GroupSubject] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [GroupID] [text]  Not NULL, ")
        sb.AppendLine("  [Subject] [text]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_GroupID On " & TableName & " (GroupID)")
        m.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_Subject On " & TableName & " (Subject)")
        m.Add(sb.ToString)

        m.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' Registers with 1, where the group table uses 2; the delete first keeps a single row.
        m.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return m

    End Function

End Class
