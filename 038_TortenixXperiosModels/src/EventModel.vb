' Holds one event record as a model built on RecordCardBaseModel, with one-letter codes for
' frequency and status, integer-backed enums for evidence and over-capacity handling, and flags
' that track the load state of each long text field. GetCreateSQLite produces the statements that
' build a local SQLite table whose columns mirror the properties, under either tblEvent or
' tblEventMaster. The constructor creates the extras list, and AddEventExtra appends to that list,
' stamping each new item with the current EventID. The base overrides expose EventDsc, the table
' name and EventID as the record's description, table and identity.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class EventModel
    Inherits RecordCardBaseModel

#Region "Public Enums and Consts"

    ''' <summary>
    ''' These are string constants rather than an Enum, so Frequency holds a one-letter code such as
    ''' "W", which fits the nchar Frequency column.
    ''' </summary>
    Public Class FrequencyEnum
        Public Const Daily As String = "D"
        Public Const Weekly As String = "W"
        Public Const BiWeekly As String = "B"
        Public Const Monthly As String = "M"
        Public Const Termly As String = "T"
    End Class

    ''' <summary>
    ''' EventStatus holds one of these one-letter codes. A new model starts as Cancelled (see the
    ''' EventStatus default).
    ''' </summary>
    Public Class EventStatusEnum
        Public Const Live As String = "L"
        Public Const Pending As String = "P"
        Public Const Cancelled As String = "C"
    End Class

    ''' <summary>
    ''' The numeric values are what EvidenceRequired stores as an Integer. The Description
    ''' attributes give display text for each value.
    ''' </summary>
    Public Enum EvidenceRequiredEnum
        <Description("Not Required")>
        No = 0

        <Description("With Application")>
        WithApplication = 1

        <Description("After Application")>
        AfterApplication = 2
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so OverCapacityOption's default of 1 means DontAllow. Zero matches no
    ''' member.
    ''' </summary>
    Public Enum OverCapacityOptionEnum
        <Description("Dont Allow")>
        DontAllow = 1

        <Description("Allow")>
        Allow = 2

        <Description("Add to waiting list")>
        AddToWaitingList = 3
    End Enum

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Each new instance gets a fresh Guid, so an unsaved model already has a distinct primary key.
    ''' Loading an existing record replaces it.
    ''' </summary>
    <DataMember>
    Public Property EventID As Guid = Guid.NewGuid()

    <DataMember>
    Public Property EventDsc As String = ""

    <DataMember>
    Public Property CentreID As Guid = Guid.Empty

    <DataMember>
    Public Property VenueDsc As String = ""

    ''' <summary>
    ''' The nullable Guid properties line up with the columns the schema declares NULL. The
    ''' non-nullable ones default to Guid.Empty and map to Not NULL columns.
    ''' </summary>
    <DataMember>
    Public Property VenueRoom As Guid?

    ''' <summary>
    ''' Date.Now is read when the instance is built, so StartDate, EndDate, OpenDate, CloseDate and
    ''' PaymentDueBy all start at the construction time, including the time of day.
    ''' </summary>
    <DataMember>
    Public Property StartDate As Date = Date.Now

    <DataMember>
    Public Property EndDate As Date = Date.Now

    <DataMember>
    Public Property AcademicYear As Guid = Guid.Empty

    <DataMember>
    Public Property Frequency As String = FrequencyEnum.BiWeekly

    <DataMember>
    Public Property FullDsc As String = ""

    <DataMember>
    Public Property Audience As String = ""

    <DataMember>
    Public Property ActivitySection As Guid?

    <DataMember>
    Public Property ActivityLevel As Guid?

    <DataMember>
    Public Property EventCode As String = ""

    <DataMember>
    Public Property MinimumRequirements As String = ""

    <DataMember>
    Public Property Instructions As String = ""

    ''' <summary>
    ''' Byte limits the ages to 0–255, which matches the tinyint columns. 0 is the default for both.
    ''' </summary>
    <DataMember>
    Public Property AgeFrom As Byte = 0

    <DataMember>
    Public Property AgeTo As Byte = 0

    <DataMember>
    Public Property ServiceType As Guid = Guid.Empty

    <DataMember>
    Public Property Cost As Decimal = 0D

    <DataMember>
    Public Property Deposit As Decimal = 0D

    <DataMember>
    Public Property LeadDelegateCost As Decimal = 0D

    <DataMember>
    Public Property AdditionalInformationForm As Guid?

    <DataMember>
    Public Property Capacity As Integer = 0

    <DataMember>
    Public Property Threshold As Integer = 0

    ''' <summary>
    ''' Stores an OverCapacityOptionEnum value as a Byte, to match the tinyint column. A cast is
    ''' needed in both directions.
    ''' </summary>
    <DataMember>
    Public Property OverCapacityOption As Byte = 1

    <DataMember>
    Public Property LedgerCode As Guid = Guid.Empty

    <DataMember>
    Public Property EventStatus As String = EventStatusEnum.Cancelled

    <DataMember>
    Public Property ActivityCancelReason As Guid?

    <DataMember>
    Public Property CreatedBy As Guid?

    <DataMember>
    Public Property ApprovedBy As Guid?

    <DataMember>
    Public Property VATCode As Guid = Guid.Empty

    <DataMember>
    Public Property ApplicantsRequireApproval As Boolean = False

    ''' <summary>
    ''' Stores an EvidenceRequiredEnum value. The default 0 is No ("Not Required").
    ''' </summary>
    <DataMember>
    Public Property EvidenceRequired As Integer = 0

    <DataMember>
    Public Property EvidenceDsc As String = ""

    ' Load state of the long text fields that the V5 record cards read on demand: _Read once
    ' loaded, _Reading while a load runs, _Modified once edited. Client-side only.
    Public Property FullDsc_Modified As Boolean = False
    Public Property FullDsc_Read As Boolean = False
    Public Property FullDsc_Reading As Boolean = False
    Public Property Audience_Modified As Boolean = False
    Public Property Audience_Read As Boolean = False
    Public Property Audience_Reading As Boolean = False
    Public Property MinimumRequirements_Modified As Boolean = False
    Public Property MinimumRequirements_Read As Boolean = False
    Public Property MinimumRequirements_Reading As Boolean = False
    Public Property Instructions_Modified As Boolean = False
    Public Property Instructions_Read As Boolean = False
    Public Property Instructions_Reading As Boolean = False
    Public Property EvidenceDsc_Modified As Boolean = False
    Public Property EvidenceDsc_Read As Boolean = False
    Public Property EvidenceDsc_Reading As Boolean = False

    <DataMember>
    Public Property PrimaryTeacherID As Guid?

    <DataMember>
    Public Property OpenDate As Date = Date.Now

    <DataMember>
    Public Property CloseDate As Date = Date.Now

    <DataMember>
    Public Property OfferInstallments As Boolean = False

    <DataMember>
    Public Property PaymentDueBy As Date = Date.Now

    <DataMember>
    Public Property RequestExperience As Boolean = False

    <DataMember>
    Public Property RequestReason As Boolean = False

    <DataMember>
    Public Property ImageExists As Boolean = False

    <DataMember>
    Public Property ReportDiscipline As Guid?

    <DataMember>
    Public Property ExperienceQuestion As String = ""

    <DataMember>
    Public Property ReasonQuestion As String = ""

    <DataMember>
    Public Property Tags As String = ""

    ''' <summary>
    ''' Assigned in the constructor, so AddEventExtra can append to it on a newly constructed model.
    ''' </summary>
    <DataMember>
    Public Property EventExtraModels As List(Of EventExtraModel)


    ''' <summary>
    ''' Returns the event's own description, so it is empty until EventDsc is set.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return EventDsc
        End Get
    End Property

    ''' <summary>
    ''' Always returns "tblEvent", even when the master-database variant of the table is in use.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblEvent"
        End Get
    End Property


    ''' <summary>
    ''' Identity comes from EventID, so replacing EventID changes which record this model stands
    ''' for.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return EventID
        End Get
    End Property
#End Region

#Region "SQLite Routines"
    ''' <summary>
    ''' Returns 17 statements to run in order: one CREATE TABLE, then 14 CREATE INDEX statements,
    ''' then a delete and an insert on tblSyncTables. Nothing is executed here; the caller runs the
    ''' list.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblEvent"
        ' With True the table becomes "tblEventMaster", and every index name follows it, for
        ' example "tblEventMaster_CentreID".
        If (UseMasterDatabase) Then TableName += "Master"

        Dim result As New List(Of String)
        Dim sb As StringBuilder
        sb = New StringBuilder
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        ' Guids are stored as text. SQLite accepts the bracketed SQL Server–style type names and
        ' gives each column an affinity from its name: nvarchar and nchar get TEXT, money and
        ' datetime get NUMERIC.
        sb.AppendLine("  [EventID] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [EventDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [CentreID] [text]  Not NULL, ")
        sb.AppendLine("  [VenueDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [VenueRoom] [text]  NULL, ")
        sb.AppendLine("  [StartDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [EndDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        sb.AppendLine("  [Frequency] [nchar]  Not NULL, ")
        sb.AppendLine("  [FullDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Audience] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ActivitySection] [text]  NULL, ")
        sb.AppendLine("  [ActivityLevel] [text]  NULL, ")
        sb.AppendLine("  [EventCode] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [MinimumRequirements] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Instructions] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [AgeFrom] [tinyint]  Not NULL, ")
        sb.AppendLine("  [AgeTo] [tinyint]  Not NULL, ")
        sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
        sb.AppendLine("  [Cost] [money]  Not NULL, ")
        sb.AppendLine("  [Deposit] [money]  Not NULL, ")
        sb.AppendLine("  [LeadDelegateCost] [money]  Not NULL, ")
        sb.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        sb.AppendLine("  [Capacity] [int]  Not NULL, ")
        sb.AppendLine("  [Threshold] [int]  Not NULL, ")
        sb.AppendLine("  [OverCapacityOption] [tinyint]  Not NULL, ")
        sb.AppendLine("  [LedgerCode] [text]  Not NULL, ")
        sb.AppendLine("  [EventStatus] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ActivityCancelReason] [text]  NULL, ")
        sb.AppendLine("  [CreatedBy] [text]  NULL, ")
        sb.AppendLine("  [ApprovedBy] [text]  NULL, ")
        sb.AppendLine("  [VATCode] [text]  Not NULL, ")
        sb.AppendLine("  [ApplicantsRequireApproval] [bit]  Not NULL, ")
        sb.AppendLine("  [EvidenceRequired] [int]  Not NULL, ")
        sb.AppendLine("  [EvidenceDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [PrimaryTeacherID] [text]  NULL, ")
        sb.AppendLine("  [OpenDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [CloseDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [OfferInstallments] [bit]  Not NULL, ")
        sb.AppendLine("  [PaymentDueBy] [datetime]  Not NULL, ")
        sb.AppendLine("  [RequestExperience] [bit]  Not NULL, ")
        sb.AppendLine("  [RequestReason] [bit]  Not NULL, ")
        sb.AppendLine("  [ImageExists] [bit]  Not NULL, ")
        sb.AppendLine("  [ReportDiscipline] [text]  NULL, ")
        sb.AppendLine("  [ExperienceQuestion] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ReasonQuestion] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        ' Archive, RecordDeleted, ModifiedDateTime and LastSyncDateTime have no property in this
        ' class. Archive is set in the constructor without being declared here.
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        result.Add(sb.ToString)

        sb = New StringBuilder
        ' Each index is built in a fresh StringBuilder and added as its own list entry, so every
        ' statement can be executed separately.
        sb.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivityCancelReason On " & TableName & " (ActivityCancelReason)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivityLevel On " & TableName & " (ActivityLevel)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivitySection On " & TableName & " (ActivitySection)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_CentreID On " & TableName & " (CentreID)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_LedgerCode On " & TableName & " (LedgerCode)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ReportDiscipline On " & TableName & " (ReportDiscipline)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_PrimaryTeacherID On " & TableName & " (PrimaryTeacherID)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_CreatedBy On " & TableName & " (CreatedBy)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ApprovedBy On " & TableName & " (ApprovedBy)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
        result.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_EventCode On " & TableName & " (EventCode)")
        result.Add(sb.ToString())

        ' Deleting before inserting leaves exactly one tblSyncTables row for this table name, even
        ' if the script is run again.
        result.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        result.Add("Insert into tblSyncTables values ('" & TableName & "',1)")
        Return result
    End Function
#End Region

#Region "Standard Functions"

    ''' <summary>
    ''' Archive is forced to False, and the extras list is created so that AddEventExtra and any
    ''' enumeration of EventExtraModels start from an empty list rather than Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Archive = False
        EventExtraModels = New List(Of EventExtraModel)
    End Sub


    ''' <summary>
    ''' The new extra takes the EventID the model holds at call time. If EventID is changed
    ''' afterwards, extras added earlier keep the old value.
    ''' </summary>
    Public Function AddEventExtra() As EventExtraModel
        Dim Item As New EventExtraModel
        Item.EventID = EventID
        EventExtraModels.Add(Item)
        Return Item

    End Function

#End Region


End Class
