' Holds one activity plan as a serializable model with its child year records, plus the SQLite
' commands that create its storage table. The constructor gives each new plan a fresh key, the
' current date and time as start, empty Guids for required links and an empty year list, so
' AddActivityPlanYear can append at once. Status is derived from EndDate on every read rather than
' stored. GetCreateSQLite is shared and needs no instance; it returns the table, its indexes and
' the sync registration as commands to run in list order.
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Each stored property matches one column in GetCreateSQLite: required links are plain Guid mapped
''' to Not NULL columns, optional links are Guid? mapped to NULL columns.
''' </summary>
Public Class ActivityPlanModel
    Inherits ListBaseModel


    ''' <summary>
    ''' Primary key of the plan; the year models created by AddActivityPlanYear copy this value.
    ''' </summary>
    Private _ActivityPlan As Guid
    Private _ActivityPlanDsc As String
    Private _ContactCategory As Integer
    Private _ServiceType As Guid
    ''' <summary>
    ''' Nothing in any of the nullable Guid fields means no link and is stored as a NULL column.
    ''' </summary>
    Private _Debtor As Guid?
    Private _VenueID As Guid?
    Private _StartDate As DateTime
    ''' <summary>
    ''' Nothing means the plan has no end, and Status then never reports it inactive.
    ''' </summary>
    Private _EndDate As DateTime?
    Private _Activity As Guid
    Private _GroupID As Guid?
    Private _Audition As Guid?
    Private _EventID As Guid?
    Private _ExamSession As Guid?
    Private _LedgerCode As Guid
    Private _VATCode As Guid?
    ''' <summary>
    ''' Both flags are stored as bit Not NULL, so they always carry a value.
    ''' </summary>
    Private _LinkedToTerms As Boolean
    Private _IgnoreBankHolidays As Boolean
    Private _SchoolID As Guid?
    Private _CentreID As Guid?

    ''' <summary>
    ''' Child year records; the constructor creates the list, and AddActivityPlanYear appends to
    ''' whatever list is set here.
    ''' </summary>
    Private _ActivityPlanYearModels As List(Of ActivityPlanYearModel)

    ''' <summary>
    ''' DataMember marks each property for data contract serialization, so the same set of values
    ''' travels with the model.
    ''' </summary>
    <Runtime.Serialization.DataMember>
    Public Property ActivityPlan As Guid
        Get
            Return _ActivityPlan
        End Get
        Set(value As Guid)
            _ActivityPlan = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property ActivityPlanDsc As String
        Get
            Return _ActivityPlanDsc
        End Get
        Set(value As String)
            _ActivityPlanDsc = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property ContactCategory As Integer
        Get
            Return _ContactCategory
        End Get
        Set(value As Integer)
            _ContactCategory = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property ServiceType As Guid
        Get
            Return _ServiceType
        End Get
        Set(value As Guid)
            _ServiceType = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property Debtor As Guid?
        Get
            Return _Debtor
        End Get
        Set(value As Guid?)
            _Debtor = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property VenueID As Guid?
        Get
            Return _VenueID
        End Get
        Set(value As Guid?)
            _VenueID = value
        End Set
    End Property

    ''' <summary>
    ''' Date is VB's alias for DateTime, so the property and its field share one type.
    ''' </summary>
    <Runtime.Serialization.DataMember>
    Public Property StartDate As Date
        Get
            Return _StartDate
        End Get
        Set(value As Date)
            _StartDate = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property EndDate As Date?
        Get
            Return _EndDate
        End Get
        Set(value As Date?)
            _EndDate = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property Activity As Guid
        Get
            Return _Activity
        End Get
        Set(value As Guid)
            _Activity = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property GroupID As Guid?
        Get
            Return _GroupID
        End Get
        Set(value As Guid?)
            _GroupID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property Audition As Guid?
        Get
            Return _Audition
        End Get
        Set(value As Guid?)
            _Audition = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property EventID As Guid?
        Get
            Return _EventID
        End Get
        Set(value As Guid?)
            _EventID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property ExamSession As Guid?
        Get
            Return _ExamSession
        End Get
        Set(value As Guid?)
            _ExamSession = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property LedgerCode As Guid
        Get
            Return _LedgerCode
        End Get
        Set(value As Guid)
            _LedgerCode = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property VATCode As Guid?
        Get
            Return _VATCode
        End Get
        Set(value As Guid?)
            _VATCode = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property LinkedToTerms As Boolean
        Get
            Return _LinkedToTerms
        End Get
        Set(value As Boolean)
            _LinkedToTerms = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property IgnoreBankHolidays As Boolean
        Get
            Return _IgnoreBankHolidays
        End Get
        Set(value As Boolean)
            _IgnoreBankHolidays = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property SchoolID As Guid?
        Get
            Return _SchoolID
        End Get
        Set(value As Guid?)
            _SchoolID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember>
    Public Property CentreID As Guid?
        Get
            Return _CentreID
        End Get
        Set(value As Guid?)
            _CentreID = value
        End Set
    End Property

    ''' <summary>
    ''' The year list is serialized with the plan, so a serialized plan carries its years too.
    ''' </summary>
    <Runtime.Serialization.DataMember>
    Public Property ActivityPlanYearModels As List(Of ActivityPlanYearModel)
        Get
            Return _ActivityPlanYearModels
        End Get
        Set(value As List(Of ActivityPlanYearModel))
            _ActivityPlanYearModels = value
        End Set
    End Property


    Public Sub New()
        ' Every new instance gets a distinct key; loading an existing plan means setting
        ' ActivityPlan, or the generated Guid stays.
        ActivityPlan = Guid.NewGuid
        ActivityPlanDsc = ""
        ContactCategory = 0
        ' Guid.Empty fills the required link columns so they meet Not NULL, but points at no
        ' record until a real value is set.
        ServiceType = Guid.Empty
        Debtor = Nothing
        VenueID = Nothing
        ' Date.Now keeps the time of day, which the datetime StartDate column stores as well.
        StartDate = Date.Now
        EndDate = Nothing
        Activity = Guid.Empty
        GroupID = Nothing
        Audition = Nothing
        EventID = Nothing
        ExamSession = Nothing
        LedgerCode = Guid.Empty
        VATCode = Nothing
        LinkedToTerms = False
        IgnoreBankHolidays = False
        SchoolID = Nothing
        CentreID = Nothing
        ' Created here so AddActivityPlanYear can add to it straight away without a null check.
        ActivityPlanYearModels = New List(Of ActivityPlanYearModel)
    End Sub


    ''' <summary>
    ''' The kinds of plan an SLA gathers (ActivityPlanViewModel.ActivityPlanType, from the plan's
    ''' service type).
    ''' </summary>
    Public Class ActivityPlanTypeEnum
        ''' <summary>
        ''' Single-letter codes for the plan kinds, compared as strings.
        ''' </summary>
        Public Const Hire As String = "H"
        Public Const PurchaseAgreement As String = "P"
        Public Const Tuition As String = "T"
    End Class

    Public Class ActivityPlanStatus
        ''' <summary>
        ''' The only status code defined; Status returns it or an empty string.
        ''' </summary>
        Public Const NotApplicable_Inactive As String = "I"
    End Class

    ''' <summary>
    ''' NotApplicable_Inactive once the plan's EndDate has passed, "" while it runs.
    ''' </summary>
    Public ReadOnly Property Status As String
        Get
            ' Date.Today is midnight and the comparison is strict, so an EndDate of yesterday
            ' gives "I", while an EndDate of today at any hour gives "" until tomorrow; an EndDate
            ' of Nothing also gives "".
            Return If(EndDate.HasValue AndAlso EndDate.Value < Date.Today, ActivityPlanStatus.NotApplicable_Inactive, "")
        End Get
    End Property


#Region "SQLite"

    ''' <summary>
    ''' With UseMasterDatabase True the table is tblActivityPlanMaster, otherwise tblActivityPlan;
    ''' the caller must run the commands in list order, since the indexes need the table.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblActivityPlan"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Dim lstCommands As New List(Of String)
        Dim sbCreate As StringBuilder = New StringBuilder()
        ' The table name is concatenated into the SQL, but it can only be one of the two fixed
        ' names built above.
        sbCreate.AppendLine("CREATE TABLE " & TableName & "(")
        ' Guids are kept as text, so key and link columns hold the Guid's string form.
        sbCreate.AppendLine("  [ActivityPlan] [text]  Not NULL Primary Key, ")
        sbCreate.AppendLine("  [ActivityPlanDsc] [nvarchar]  Not NULL, ")
        sbCreate.AppendLine("  [ContactCategory] [int]  Not NULL, ")
        sbCreate.AppendLine("  [ServiceType] [text]  Not NULL, ")
        sbCreate.AppendLine("  [Debtor] [text]  NULL, ")
        sbCreate.AppendLine("  [VenueID] [text]  NULL, ")
        sbCreate.AppendLine("  [StartDate] [datetime]  Not NULL, ")
        sbCreate.AppendLine("  [EndDate] [datetime]  NULL, ")
        sbCreate.AppendLine("  [Activity] [text]  Not NULL, ")
        sbCreate.AppendLine("  [GroupID] [text]  NULL, ")
        sbCreate.AppendLine("  [Audition] [text]  NULL, ")
        sbCreate.AppendLine("  [EventID] [text]  NULL, ")
        sbCreate.AppendLine("  [ExamSession] [text]  NULL, ")
        sbCreate.AppendLine("  [LedgerCode] [text]  Not NULL, ")
        sbCreate.AppendLine("  [VATCode] [text]  NULL, ")
        sbCreate.AppendLine("  [LinkedToTerms] [bit]  Not NULL, ")
        sbCreate.AppendLine("  [IgnoreBankHolidays] [bit]  Not NULL, ")
        sbCreate.AppendLine("  [SchoolID] [text]  NULL, ")
        sbCreate.AppendLine("  [CentreID] [text]  NULL, ")

        ' The last three columns have no model property; RecordDeleted is NOT NULL, so every
        ' insert must supply it, and the closing parenthesis ends the column list.
        sbCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sbCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sbCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lstCommands.Add(sbCreate.ToString)


        ' One index per lookup column; prefixing each index name with the table name gives the
        ' master and plain tables distinct index names.
        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_CentreID On " & TableName & " (CentreID)")
        lstCommands.Add(sbCreate.ToString)


        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_SchoolID On " & TableName & " (SchoolID)")
        lstCommands.Add(sbCreate.ToString)


        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_Activity On " & TableName & " (Activity)")
        lstCommands.Add(sbCreate.ToString)

        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_Audition On " & TableName & " (Audition)")
        lstCommands.Add(sbCreate.ToString)

        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_VenueID On " & TableName & " (VenueID)")
        lstCommands.Add(sbCreate.ToString)

        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        lstCommands.Add(sbCreate.ToString)

        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_EventID On " & TableName & " (EventID)")
        lstCommands.Add(sbCreate.ToString)

        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_ExamSession On " & TableName & " (ExamSession)")
        lstCommands.Add(sbCreate.ToString)

        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_GroupID On " & TableName & " (GroupID)")
        lstCommands.Add(sbCreate.ToString)

        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_LedgerCode On " & TableName & " (LedgerCode)")
        lstCommands.Add(sbCreate.ToString)

        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
        lstCommands.Add(sbCreate.ToString)

        sbCreate = New StringBuilder()
        sbCreate.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
        lstCommands.Add(sbCreate.ToString)

        ' Deleting before inserting means a rerun leaves one registration row for this table; the
        ' insert gives no column list, so it depends on tblSyncTables having exactly a name column
        ' and a flag column, in that order.
        lstCommands.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        lstCommands.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        ' Nothing is run here; the list goes back to the caller to execute.
        Return lstCommands
    End Function


#End Region
    ''' <summary>
    ''' Creates a year model whose ActivityPlan is this plan's current key, adds it to
    ''' ActivityPlanYearModels and returns it for the caller to fill in. Years added earlier keep
    ''' the key they were given, so changing ActivityPlan afterwards does not update them.
    ''' </summary>
    Public Function AddActivityPlanYear() As ActivityPlanYearModel
        Dim oAPY As New ActivityPlanYearModel With {.ActivityPlan = ActivityPlan}
        ActivityPlanYearModels.Add(oAPY)
        Return oAPY
    End Function

End Class
