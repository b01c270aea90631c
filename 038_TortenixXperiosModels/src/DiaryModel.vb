' DiaryModel holds one diary entry as a set of properties marked for data-contract serialization,
' and it supplies the SQLite statements that create the table those properties are stored in.
' GetCreateSQLite builds an ordered list: the CREATE TABLE statement, then the indexes on that
' table, then two statements that replace the table's row in tblSyncTables. The UseMasterDatabase
' flag picks between two table names, and every statement in the list uses the chosen name. The
' two nested constant classes supply the single-letter codes that DiaryEntryType and PaymentType
' take by default. StartDateTimeUTC gives a UTC start time even when no start time is set.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Each property below has a column of the same name in the generated table. The table also has
''' RecordDeleted, ModifiedDateTime and LastSyncDateTime columns, which are not declared in this
''' class.
''' </summary>
Public Class DiaryModel
    Inherits ListBaseModel


#Region "Properties"
    ''' <summary>
    ''' The initializer runs once per instance, so each model built with New gets its own Guid. That
    ''' Guid fills the DiaryID primary key column.
    ''' </summary>
    <DataMember> Public Property DiaryID As Guid = Guid.NewGuid
    ''' <summary>
    ''' Guid.Empty is used as the default instead of Nothing because the Owner column is NOT NULL.
    ''' An unassigned owner is therefore stored as the empty Guid, not as a null.
    ''' </summary>
    <DataMember> Public Property Owner As Guid = Guid.Empty
    ''' <summary>
    ''' The string properties default to an empty string so the matching NOT NULL nvarchar columns
    ''' always have a value, even when the caller never sets them.
    ''' </summary>
    <DataMember> Public Property [Subject] As String = ""
    <DataMember> Public Property Location As String = ""
    <DataMember> Public Property SubLocation As String = ""
    <DataMember> Public Property Description As String = ""
    <DataMember> Public Property ContactCategory As Integer = 0
    ''' <summary>
    ''' Each Nullable Guid property maps to a text column that allows NULL, so Nothing here becomes
    ''' a null link rather than a Guid value.
    ''' </summary>
    <DataMember> Public Property ActivityPlanYear As Guid? = Nothing
    <DataMember> Public Property AcademicYearTerm As Guid? = Nothing
    <DataMember> Public Property AcademicYear As Guid? = Nothing
    <DataMember> Public Property SessionNo As Integer = 0
    <DataMember> Public Property MadeUp As Boolean = False
    <DataMember> Public Property MakeUp As Boolean = False
    <DataMember> Public Property Duration As Integer = 0
    ''' <summary>
    ''' The column is a nullable datetime. StartDateTimeUTC decides what a missing value means when
    ''' a UTC time is requested.
    ''' </summary>
    <DataMember> Public Property StartDateTime As DateTime? = Nothing
    <DataMember> Public Property VenueRoom As Guid? = Nothing
    <DataMember> Public Property TaskResult As Guid? = Nothing
    ''' <summary>
    ''' The default is DiaryEntryTypeEnum.Consultations, which makes a new entry a "C" type until
    ''' the caller assigns another code.
    ''' </summary>
    <DataMember> Public Property DiaryEntryType As String = DiaryEntryTypeEnum.Consultations
    <DataMember> Public Property [Virtual] As Boolean = False
    <DataMember> Public Property AllDayEvent As Boolean = False
    <DataMember> Public Property Reminder As Boolean = False
    <DataMember> Public Property ReminderMinutesBeforeStart As Integer = 0
    <DataMember> Public Property RegisterKey As Guid? = Nothing
    <DataMember> Public Property Assessment As Guid? = Nothing
    <DataMember> Public Property TeachingGroup As String = ""
    ''' <summary>
    ''' Cost and AdhocPayment are Decimal properties and are stored in money columns.
    ''' </summary>
    <DataMember> Public Property Cost As Decimal = 0D
    ''' <summary>
    ''' The default is the "A" code from PaymentTypeEnum.
    ''' </summary>
    <DataMember> Public Property PaymentType As String = PaymentTypeEnum.AdhocPayment
    <DataMember> Public Property TeacherContract As Guid? = Nothing
    <DataMember> Public Property AdhocPayment As Decimal = 0D
    ''' <summary>
    ''' TravelDistance is a Single, which matches the real column. TravelAllowance and
    ''' BreakAllowance are whole numbers.
    ''' </summary>
    <DataMember> Public Property TravelDistance As Single = 0
    <DataMember> Public Property TravelAllowance As Integer = 0
    <DataMember> Public Property BreakAllowance As Integer = 0
    <DataMember> Public Property LastNotification As Date? = Nothing
    <DataMember> Public Property TuitionApplicant As Guid? = Nothing
    <DataMember> Public Property ConsultationEventSession As Guid? = Nothing
    <DataMember> Public Property ConsultationEventBooking As Guid? = Nothing
    <DataMember> Public Property CustomerConfirmed As Date? = Nothing
    <DataMember> Public Property CustomerDisputed As Date? = Nothing
    <DataMember> Public Property CustomerDisputedReason As String = ""
    <DataMember> Public Property PayClaimProcessed As Date? = Nothing
    <DataMember> Public Property OriginalDiaryID As Guid? = Nothing
    <DataMember> Public Property CreditProcessed As Date? = Nothing
    <DataMember> Public Property PupilOffset As Integer = 0

    <DataMember> Public Property SchoolID As Guid? = Nothing
    <DataMember> Public Property CentreID As Guid? = Nothing
    <DataMember> Public Property TeacherID As Guid? = Nothing

    <DataMember> Public Property GroupMemberID As Guid? = Nothing
    <DataMember> Public Property EventDelegate As Guid? = Nothing
#End Region

#Region "Fields"

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' The result is an ordered list of statements, and they must run in that order because each
    ''' index refers to the table created first. For example, when UseMasterDatabase is True, every
    ''' statement targets tblDiaryMaster, and each index is named with that prefix, such as
    ''' tblDiaryMaster_Owner.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblDiary"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim results As New List(Of String)

        Dim sql As New StringBuilder
        ' Guids are declared as text and Booleans as bit. Non-nullable properties get Not NULL
        ' columns, while Nullable properties and the three bookkeeping columns at the end allow
        ' NULL.
        sql.AppendLine("CREATE TABLE " & TableName & "(")
        ' DiaryID is the only key, so a second insert with the same Guid fails.
        sql.AppendLine("  [DiaryID] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [Owner] [text]  Not NULL, ")
        sql.AppendLine("  [Subject] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Location] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [SubLocation] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Description] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [ContactCategory] [int]  Not NULL, ")
        sql.AppendLine("  [ActivityPlanYear] [text]  NULL, ")
        sql.AppendLine("  [AcademicYearTerm] [text]  NULL, ")
        sql.AppendLine("  [AcademicYear] [text]  NULL, ")
        sql.AppendLine("  [SessionNo] [int]  Not NULL, ")
        sql.AppendLine("  [MadeUp] [bit]  Not NULL, ")
        sql.AppendLine("  [MakeUp] [bit]  Not NULL, ")
        sql.AppendLine("  [Duration] [int]  Not NULL, ")
        sql.AppendLine("  [StartDateTime] [datetime]  NULL, ")
        sql.AppendLine("  [VenueRoom] [text]  NULL, ")
        sql.AppendLine("  [TaskResult] [text]  NULL, ")
        sql.AppendLine("  [DiaryEntryType] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Virtual] [bit]  Not NULL, ")
        sql.AppendLine("  [AllDayEvent] [bit]  Not NULL, ")
        sql.AppendLine("  [Reminder] [bit]  Not NULL, ")
        sql.AppendLine("  [ReminderMinutesBeforeStart] [int]  Not NULL, ")
        sql.AppendLine("  [RegisterKey] [text]  NULL, ")
        sql.AppendLine("  [Assessment] [text]  NULL, ")
        sql.AppendLine("  [TeachingGroup] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Cost] [money]  Not NULL, ")
        sql.AppendLine("  [PaymentType] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [TeacherContract] [text]  NULL, ")
        sql.AppendLine("  [AdhocPayment] [money]  Not NULL, ")
        sql.AppendLine("  [TravelDistance] [real]  Not NULL, ")
        sql.AppendLine("  [TravelAllowance] [int]  Not NULL, ")
        sql.AppendLine("  [BreakAllowance] [int]  Not NULL, ")
        sql.AppendLine("  [LastNotification] [datetime]  NULL, ")
        sql.AppendLine("  [TuitionApplicant] [text]  NULL, ")
        sql.AppendLine("  [ConsultationEventSession] [text]  NULL, ")
        sql.AppendLine("  [ConsultationEventBooking] [text]  NULL, ")
        sql.AppendLine("  [CustomerConfirmed] [datetime]  NULL, ")
        sql.AppendLine("  [CustomerDisputed] [datetime]  NULL, ")
        sql.AppendLine("  [CustomerDisputedReason] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [PayClaimProcessed] [datetime]  NULL, ")
        sql.AppendLine("  [OriginalDiaryID] [text]  NULL, ")
        sql.AppendLine("  [CreditProcessed] [datetime]  NULL, ")
        sql.AppendLine("  [PupilOffset] [int]  Not NULL, ")
        sql.AppendLine("  [SchoolID] [text]  NULL, ")
        sql.AppendLine("  [CentreID] [text]  NULL, ")
        sql.AppendLine("  [TeacherID] [text]  NULL, ")
        sql.AppendLine("  [GroupMemberID] [text]  NULL, ")
        sql.AppendLine("  [EventDelegate] [text]  NULL, ")
        ' RecordDeleted is declared NOT NULL, so any insert has to supply a value for it, even
        ' though this class has no property for it.
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        results.Add(sql.ToString)

        ' A new StringBuilder is started for each index so that every statement becomes its own
        ' list item. Each item keeps the trailing newline added by AppendLine.
        sql = New StringBuilder
        ' SQLite index names must be unique across the whole database. Prefixing each name with
        ' the table name lets the tblDiary indexes and the tblDiaryMaster indexes exist side by
        ' side.
        sql.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_AcademicYearTerm On " & TableName & " (AcademicYearTerm)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanYear On " & TableName & " (ActivityPlanYear)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_Assessment On " & TableName & " (Assessment)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_CentreID On " & TableName & " (CentreID)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_ConsultationEventBooking On " & TableName & " (ConsultationEventBooking)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_ConsultationEventSession On " & TableName & " (ConsultationEventSession)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_OriginalDiaryID On " & TableName & " (OriginalDiaryID)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_EventDelegate On " & TableName & " (EventDelegate)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_GroupMemberID On " & TableName & " (GroupMemberID)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_RegisterKey On " & TableName & " (RegisterKey)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_SchoolID On " & TableName & " (SchoolID)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_TaskResult On " & TableName & " (TaskResult)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_TeacherContract On " & TableName & " (TeacherContract)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_TuitionApplicant On " & TableName & " (TuitionApplicant)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_VenueRoom On " & TableName & " (VenueRoom)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        ' This composite index can serve lookups that filter on its leading columns in this order,
        ' starting with ContactCategory. Those lookups can then extend through CreditProcessed,
        ' Owner and the later columns.
        sql.AppendLine("CREATE INDEX " & TableName & "_ContactCategoryCreditProcessedOwnerActivityPlanYearSessionNoStartDateTimeRegisterKey On " & TableName & " (ContactCategory,CreditProcessed,Owner,ActivityPlanYear,SessionNo,StartDateTime,RegisterKey)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        ' This index puts ActivityPlanYear first and Owner second. It serves queries by plan year
        ' alone, or by plan year and owner together.
        sql.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanYearOwner On " & TableName & " (ActivityPlanYear,Owner)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanYearSessionNo On " & TableName & " (ActivityPlanYear,SessionNo)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_ContactCategoryActivityPlanYear On " & TableName & " (ContactCategory,ActivityPlanYear)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_Owner On " & TableName & " (Owner)")
        results.Add(sql.ToString)

        sql = New StringBuilder
        ' Owner followed by StartDateTime lets per-owner lookups also filter and sort on start
        ' time.
        sql.AppendLine("CREATE INDEX " & TableName & "_OwnerStartDateTime On " & TableName & " (Owner,StartDateTime)")
        results.Add(sql.ToString)

        ' The old row is deleted before the insert. Running the list again therefore replaces the
        ' table's tblSyncTables row instead of adding a duplicate. The table name goes straight
        ' into the SQL text, but it can only be tblDiary or tblDiaryMaster.
        results.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The inserted values are given by position, without a column list, so they follow the
        ' column order of tblSyncTables.
        results.Add("Insert into tblSyncTables values ('" & TableName & "',47)")

        Return results
    End Function
#End Region

    ''' <summary>
    ''' These constants are the single-letter codes stored in DiaryEntryType. Because they are
    ''' String constants, the nvarchar column holds the letter itself.
    ''' </summary>
    Public Class DiaryEntryTypeEnum
        Public Const Consultations As String = "C"
        Public Const ScheduledEventDelegate As String = "E"
        Public Const ScheduledGroupMember As String = "G"
        Public Const OtherEntries As String = "O"
        Public Const ScheduledTuitionApplicant As String = "S"
    End Class

    ''' <summary>
    ''' These are the codes stored in PaymentType. Any other string would also be accepted, because
    ''' neither the property nor the column restricts the value.
    ''' </summary>
    Public Class PaymentTypeEnum
        Public Const AdhocPayment As String = "A"
        Public Const Contract As String = "C"
        Public Const None As String = "N"
    End Class

    ''' <summary>
    ''' DateTime.SpecifyKind only relabels the value as UTC and does not convert it. For example, a
    ''' stored value of 09:00 comes back as 09:00 UTC whatever its original kind. When StartDateTime
    ''' is Nothing, the property returns the current UTC time, so repeated reads give different
    ''' results.
    ''' </summary>
    Public ReadOnly Property StartDateTimeUTC As DateTime
        Get
            If StartDateTime.HasValue = True Then Return DateTime.SpecifyKind(StartDateTime.Value, DateTimeKind.Utc)
            Return DateTime.UtcNow
        End Get
    End Property

End Class
