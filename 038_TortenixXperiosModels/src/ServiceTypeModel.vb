' Holds one service type record: its settings for booking, offers, invites, multi activity
' discounts, emails, progression and invoicing, plus the report periods that belong to it. The
' category is stored as a Byte in ServiceTypeCategory and tested through the shared category
' functions, which IsServiceTypeCategorySet combines to decide whether a category falls within a
' named set. The constructor gives every property a starting value, so each Not NULL column that
' GetCreateSQLite declares has something to hold when the record is written. GetCreateSQLite
' returns the statements that build the matching SQLite table, its indexes and its sync
' registration, and they must be run in list order.
Imports System.Runtime.Serialization
Imports System.Text
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Public Class ServiceTypeModel
    Inherits RecordCardBaseModel

    ''' <summary>
    ''' Method of storing multi activity discount
    ''' </summary>
    Public Class MultiActivityDiscountTypeEnum
        ''' <summary>
        ''' The codes are single letters kept as-is in MultiActivityDiscountType and its nvarchar
        ''' column, so any new code must stay a string; None is the value the constructor starts
        ''' every record with.
        ''' </summary>
        Public Const None As String = "N"
        Public Const Percentage As String = "P"
        Public Const Value As String = "V"
    End Class

    ''' <summary>
    ''' The values are powers of two so they can be combined in StartDateOption and tested one by
    ''' one; for example StartASAP Or StartNextTerm gives 5, and 5 And StartNextHalfTerm gives 0, so
    ''' that option reads as not set. A new option needs the next free power of two (8) and must
    ''' stay below 256 to fit the Byte property and tinyint column.
    ''' </summary>
    Public Enum StartDateOptionEnum
        ' No start option set; the options are flags tested with And.
        None = 0
        <Description("Start ASAP")>
        StartASAP = 1
        <Description("Start of Term or Half Term")>
        StartNextHalfTerm = 2
        <Description("Start Next Term")>
        StartNextTerm = 4
    End Enum
    ''' <summary>
    ''' With no explicit values the members number from zero, so Individual is 0, Groups 1 and List
    ''' 2; Average shares 0 with Individual, and a stored BookingType of 0 cannot tell the two names
    ''' apart.
    ''' </summary>
    Public Enum BookingTypeEnum
        <Description("Individual")>
        Individual
        <Description("Groups")>
        Groups
        <Description("List")>
        List
        ' The service type screen's default when a category is chosen.
        Average = Individual
    End Enum

    ''' <summary>
    ''' Single letter codes for InvoiceFrequency, stored as text; the constructor starts every
    ''' record on Termly.
    ''' </summary>
    Public Class InvoiceFrequencyEnum
        Public Const Termly As String = "T"
        Public Const Yearly As String = "Y"
    End Class

    ''' <summary>
    ''' Only the first sixteen members have values of their own; every later name that is set equal
    ''' to another member is an alias with the same number, so comparisons and the category
    ''' functions treat them as the same category. Because several names share a value, converting a
    ''' value back to a name (ToString or GetName) may give any one of them. The largest value, 230,
    ''' still fits the Byte ServiceTypeCategory property and its tinyint column; anything above 255
    ''' would not.
    ''' </summary>
    Public Enum ServiceTypeCategoryEnum
        <Description("Centre Direct Tuition")>
        CentreDirectTuition = 1
        <Description("Event")>
        Events = 2
        <Description("School Direct Tuition")>
        SchoolDirectTuition = 3
        <Description("Group Membership")>
        GroupMembership = 4
        <Description("Audition")>
        Auditions = 5
        <Description("Pupil Resource Hire")>
        PupilResourceHire = 6
        <Description("Exams Sessions")>
        ExamsSessions = 7
        <Description("Organisation Resource Hire")>
        OrganisationResourceHire = 8
        <Description("Study")>
        Study = 9
        <Description("Indirect Tuition")>
        IndirectTuition = 10
        <Description("Allowance")>
        Allowance = 11
        <Description("Centre 1 to 1 Tuition")>
        Centre1to1Tuition = 12
        <Description("School 1 to 1 Tuition")>
        School1to1Tuition = 13
        <Description("Home 1 to 1 Tuition")>
        Home1to1Tuition = 14
        <Description("Scheduled Purchases eg Workshops/Consultancy")>
        ScheduledPurchases = 15
        <Description("Resource Purchases e.g. Licenses, Packages")>
        ResourcePurchases = 16
        ' The hire lookups' names for the two resource hire categories.
        Pupil = PupilResourceHire
        School = OrganisationResourceHire
        ' The consultation event filters' names: the five tuition categories, then one for each other kind.
        Activity = CentreDirectTuition
        ClassPeriod = SchoolDirectTuition
        PrivateLesson = Centre1to1Tuition
        RoomSlot = School1to1Tuition
        VenuePeriod = Home1to1Tuition
        GroupPeriod = GroupMembership
        AuditionPeriod = Auditions
        ExamPeriod = ExamsSessions
        [Event] = Events
        StudyPeriod = Study
        ' The activity plan's names.
        Group = GroupMembership
        ' The group member history's name (its items are group members).
        OutOfSchoolActivity = GroupMembership
        Exam = ExamsSessions
        Assessment = ExamsSessions
        Scheduledpurchase = ScheduledPurchases
        ' The pupil activity rows' names.
        Audition = Auditions
        ExamSession = ExamsSessions
        CentreOneToOne = Centre1to1Tuition
        CentreSmallGroup = CentreDirectTuition
        School1To1 = School1to1Tuition
        SchoolSmallGroup = SchoolDirectTuition
        Home1To1 = Home1to1Tuition
        PupVenueHire = PupilResourceHire
        OrgVenueHire = OrganisationResourceHire
        EventDelegate = Events
        StudyMember = Study
        GroupMember = GroupMembership
        ExamSessionApplicant = ExamsSessions
        ' The service type and prospectus item screens' names: the two hire categories by whom
        ' they are let to (venue space to individuals, equipment to organisations).
        Tuition = CentreDirectTuition
        Membership = GroupMembership
        Resources = PupilResourceHire
        VenueSpace = PupilResourceHire
        Equipment = OrganisationResourceHire
        ' The activity, activity plan and hire list screens' names.
        EventService = Events
        GroupService = GroupMembership
        GroupTutor = GroupMembership
        HireService = PupilResourceHire
        ' The hire view model's name: hires here are pupils' instrument hires.
        Hire = PupilResourceHire
        Tuitionfee = CentreDirectTuition
        StandardTuition = CentreDirectTuition
        HourlyTuition = Centre1to1Tuition
        Curriculum = SchoolDirectTuition
        StandardRate = CentreDirectTuition
        Examinations = ExamsSessions
        ExamSessionApplicantType = ExamsSessions
        SchoolBilledHours = SchoolDirectTuition
        Venue = PupilResourceHire
        ResourceBus = PupilResourceHire
        Staff = PupilResourceHire
        Organisations = OrganisationResourceHire
        ChildCare = OrganisationResourceHire
        StudyCategoryType = Study
        ' Categories that the activity plan screens test for and that no service type of this
        ' program is given; each has a number of its own above the ones in use.
        SchoolClub = 101
        OtherNonTuition = 102
        ExternalOrganisation = 103
        StaffCost = 104
        Residential = 105
        Training = 106
        ' No category set yet.
        NotSet = 0
        ' The service type screen's areas, and the further tuition, hire, finance and offering kinds
        ' that the service type, prospectus, pupil activity and transaction screens test for; no
        ' service type of this program is given them, each has a number of its own.
        ApplicationArea = 201
        EmailArea = 202
        LoanArea = 203
        TuitionArea = 204
        LessonArea = 205
        InviteArea = 206
        ImageArea = 207
        FinanceArea = 208
        SubjectArea = 209
        ExamArea = 210
        OfferArea = 211
        ProgressionArea = 212
        EventArea = 213
        ReportsArea = 214
        EventTuition = 215
        TuitionGLH = 216
        TuitionVideoConference = 217
        TuitionWeb = 218
        TuitionCourse = 219
        TuitionOneOff = 220
        EquipmentsSpaces = 221
        PastoralCare = 222
        ConsultancyAndWorkshops = 223
        ProgrammeOffering = 224
        OnlineCourseOffering = 225
        DraftSchedule = 226
        SchoolDirectFinanceOnly = 227
        GroupFinance = 228
        GiftSupported = 229
        Review = 230
    End Enum
    ''' <summary>
    ''' Each member names a group of categories that IsServiceTypeCategorySet checks against; the
    ''' twelve base values each have exactly one branch there.
    ''' </summary>
    Public Enum ServiceTypeCategorySetEnum
        AllServiceTypeCategory = 1
        TuitionApplicantServiceTypeCategory = 2
        CentreTuitionApplicantServiceTypeCategory = 3
        SchoolTuitionApplicantServiceTypeCategory = 4
        HomeTuitionApplicantServiceTypeCategory = 5
        AllowanceServiceTypeCategory = 6
        AuditionServiceTypeCategory = 7
        EventServiceTypeCategory = 8
        ExamSessionServiceCategoryType = 9
        GroupServiceTypeCategory = 10
        ResourceHireServiceTypeCategory = 11
        StudyServiceTypeCategory = 12
        ' The pupil activity toolbar's names; Pupil gets every category's tools.
        All = AllServiceTypeCategory
        Pupil = AllServiceTypeCategory
        Provision = TuitionApplicantServiceTypeCategory
        Audition = AuditionServiceTypeCategory
        Group = GroupServiceTypeCategory
        Resource = ResourceHireServiceTypeCategory
        Study = StudyServiceTypeCategory
        StudyMember = StudyServiceTypeCategory
        ' The business manager screens' names.
        BusMan = GroupServiceTypeCategory
        BusManGroup = GroupServiceTypeCategory
        BusManHire = ResourceHireServiceTypeCategory
        gTypeSet_Hire = ResourceHireServiceTypeCategory
        gTypeSet_Bursary = ResourceHireServiceTypeCategory
        ResourcesRequired = ResourceHireServiceTypeCategory
        ActivitiesToAssign = ResourceHireServiceTypeCategory
        Tuition = TuitionApplicantServiceTypeCategory
        ' The contact card's name for its tuition lessons, and the audition card's applicant list.
        Lessons = TuitionApplicantServiceTypeCategory
        Contact = TuitionApplicantServiceTypeCategory
        AuditionApplicant = AuditionServiceTypeCategory
        ' The event and exam session cards' names.
        [Event] = EventServiceTypeCategory
        Examination = ExamSessionServiceCategoryType
    End Enum

    ''' <summary>
    ''' Codes for ProgressPlansStatus; the constructor writes the literal "C", which equals
    ''' Confirmed.
    ''' </summary>
    Public Class ProgressPlansStatusEnum
        Public Const Confirmed As String = "C"
        Public Const Pending As String = "P"
    End Class
    ''' <summary>
    ''' The record's key: the primary key column of the table and the value RecordUniqueID returns.
    ''' AddReportPeriod copies it into each new report period.
    ''' </summary>
    <DataMember> Public Property ServiceType As Guid
    <DataMember> Public Property ServiceTypeDsc As String
    <DataMember> Public Property ServiceTypeTitle As String
    <DataMember> Public Property ServiceTypeSubTitle As String
    ''' <summary>
    ''' Holds a ServiceTypeCategoryEnum value narrowed to a Byte; pass it to the shared category
    ''' functions to test it, and keep any new category at or below 255.
    ''' </summary>
    <DataMember> Public Property ServiceTypeCategory As Byte
    <DataMember> Public Property ServiceTypeFullDsc As String
    <DataMember> Public Property LedgerCode As Guid
    ''' <summary>
    ''' Each nullable Guid property maps to a text column declared NULL, while each String is kept
    ''' non-empty-or-blank rather than Nothing because its nvarchar column is Not NULL.
    ''' </summary>
    <DataMember> Public Property Department As Guid?
    <DataMember> Public Property TermsAndConditionsURL As String
    <DataMember> Public Property TermsAndConditions As String
    <DataMember> Public Property FromEmail As String
    <DataMember> Public Property ReplyEmail As String
    <DataMember> Public Property EnquiryTelNo As String
    <DataMember> Public Property OfferDiscountCodes As Boolean
    <DataMember> Public Property DaysOffersOpen As Byte
    <DataMember> Public Property OfferOpenPeriodText As String
    <DataMember> Public Property OfferNotificationFrequency As Byte
    <DataMember> Public Property DaysInvitesOpen As Byte
    <DataMember> Public Property InviteOpenPeriodText As String
    <DataMember> Public Property InviteNotificationFrequency As Byte
    <DataMember> Public Property Manager As Guid?
    <DataMember> Public Property AssistantManager As Guid?
    ''' <summary>
    ''' Holds a BookingTypeEnum value as an Integer, matching the int column.
    ''' </summary>
    <DataMember> Public Property BookingType As Integer
    <DataMember> Public Property DelegateType1 As String
    <DataMember> Public Property DelegateType2 As String
    <DataMember> Public Property DelegateType3 As String
    <DataMember> Public Property DelegateType4 As String
    <DataMember> Public Property ShowInCatalog As Boolean
    <DataMember> Public Property NoteOfInterestArea As Guid?
    <DataMember> Public Property RequestAdditionalContactsIfAdult As Boolean
    ''' <summary>
    ''' One of the MultiActivityDiscountTypeEnum codes.
    ''' </summary>
    <DataMember> Public Property MultiActivityDiscountType As String
    <DataMember> Public Property MultiActivityDiscountValue As Single
    <DataMember> Public Property MultiActivityAdultDiscount As Single
    <DataMember> Public Property MultiActivityDiscountMaxNo As Integer
    <DataMember> Public Property SendWithdrawalEmail As Boolean
    <DataMember> Public Property SendTransferEmail As Boolean
    <DataMember> Public Property SendNextLessonEmail As Boolean
    <DataMember> Public Property SendWithdrawalAndTransferToTeacherEmail As Boolean
    <DataMember> Public Property SendResourceAssignedEmail As Boolean
    <DataMember> Public Property ResourceServiceType As Guid?
    <DataMember> Public Property AssignmentInfo As String
    <DataMember> Public Property ApplicationText As String
    <DataMember> Public Property AcceptedText As String
    <DataMember> Public Property OfferAcceptanceInfo As String
    <DataMember> Public Property WithdrawalEmailText As String
    <DataMember> Public Property DirectPurchase As Boolean
    <DataMember> Public Property UseOfferProcess As Boolean
    <DataMember> Public Property ProgressSchedules As Boolean
    <DataMember> Public Property ProgressActivities As Boolean
    <DataMember> Public Property ProgressActivitiesAutomatically As Boolean
    <DataMember> Public Property ProgressActivitiesReminderPeriod As Integer
    <DataMember> Public Property ProgressActivitiesTimeLimit As Byte
    ''' <summary>
    ''' A combination of StartDateOptionEnum flags held in a Byte; test a single option with And
    ''' rather than comparing for equality, since more than one may be set.
    ''' </summary>
    <DataMember> Public Property StartDateOption As Byte
    <DataMember> Public Property StartDateOverrun As Byte
    <DataMember> Public Property StartDateUnderrun As Byte
    ''' <summary>
    ''' One of the InvoiceFrequencyEnum codes.
    ''' </summary>
    <DataMember> Public Property InvoiceFrequency As String
    <DataMember> Public Property AutoSchedule As Boolean
    <DataMember> Public Property ProgressActivitiesDiscountsReApply As Boolean
    <DataMember> Public Property IncludeTimeInOfferEmails As Boolean
    <DataMember> Public Property AllowOrganisations As Boolean
    <DataMember> Public Property AllowIndividuals As Boolean
    <DataMember> Public Property TeacherActivityType As Guid?
    <DataMember> Public Property SendNewApplicationToTeacherEmail As Boolean
    <DataMember> Public Property SendScheduleChangeEmail As Boolean
    <DataMember> Public Property SendCancelEmail As Boolean
    <DataMember> Public Property SendNewApplicationEmail As Boolean
    <DataMember> Public Property WithdrawalRequestText As String
    <DataMember> Public Property SignTandCsText As String
    <DataMember> Public Property Requires2ndContact As Boolean
    <DataMember> Public Property RequiresDoctorDetails As Boolean
    <DataMember> Public Property AutoGenerateCredits As Boolean
    <DataMember> Public Property PupilAbsentSessionsEmailsTrigger As Byte
    <DataMember> Public Property PupilAbsentSessionsMax As Byte
    <DataMember> Public Property RequestDOBIfAdult As Boolean
    ''' <summary>
    ''' One of the ProgressPlansStatusEnum codes.
    ''' </summary>
    <DataMember> Public Property ProgressPlansStatus As String
    <DataMember> Public Property RequestChangeInfoText As String
    <DataMember> Public Property SendServiceRequestAndChangeEmail As Boolean
    <DataMember> Public Property AllowRequestWithdrawal As Boolean
    <DataMember> Public Property AllowRequestModification As Boolean
    <DataMember> Public Property SLABased As Boolean
    <DataMember> Public Property Area As Guid?
    ''' <summary>
    ''' The only nullable property that is not a Guid; it maps to the datetime column declared NULL.
    ''' </summary>
    <DataMember> Public Property InvoiceFrom As DateTime?
    <DataMember> Public Property ProgressActivitiesToNewActivityPlan As Boolean
    <DataMember> Public Property ProgressWhenNoSchool As Boolean
    ''' <summary>
    ''' Report periods belonging to this service type; they are not a column of the table
    ''' GetCreateSQLite builds, and AddReportPeriod is the helper that adds to this list with the
    ''' key already set.
    ''' </summary>
    <DataMember> Public Property ReportPeriodModels As List(Of ReportPeriodModel)

    ''' <summary>
    ''' Sets every property so a new record can be written straight to the table without violating a
    ''' Not NULL column: empty strings for text, False for flags, zero for counts, Nothing only
    ''' where the column allows NULL, and a fresh key.
    ''' </summary>
    Public Sub New()
        ' Each new instance gets its own key, so two records built this way never share a primary
        ' key.
        ServiceType = Guid.NewGuid()
        ServiceTypeDsc = ""
        ServiceTypeTitle = ""
        ServiceTypeSubTitle = ""
        ' The Enum value 1 is narrowed into the Byte property; a new record therefore starts as
        ' centre direct tuition.
        ServiceTypeCategory = ServiceTypeCategoryEnum.CentreDirectTuition
        ServiceTypeFullDsc = ""
        LedgerCode = System.Guid.Empty
        Department = Nothing
        TermsAndConditionsURL = ""
        TermsAndConditions = ""
        FromEmail = ""
        ReplyEmail = ""
        EnquiryTelNo = ""
        OfferDiscountCodes = False
        DaysOffersOpen = 0
        OfferOpenPeriodText = ""
        OfferNotificationFrequency = 0
        DaysInvitesOpen = 0
        InviteOpenPeriodText = ""
        InviteNotificationFrequency = 0
        Manager = Nothing
        AssistantManager = Nothing
        ' Stores 0 in the Integer property.
        BookingType = BookingTypeEnum.Individual
        DelegateType1 = ""
        DelegateType2 = ""
        DelegateType3 = ""
        DelegateType4 = ""
        ShowInCatalog = False
        NoteOfInterestArea = Nothing
        RequestAdditionalContactsIfAdult = False

        ' Starts with no multi activity discount; the value, adult discount and maximum number
        ' below are zeroed to match.
        MultiActivityDiscountType = MultiActivityDiscountTypeEnum.None
        MultiActivityDiscountValue = 0
        MultiActivityAdultDiscount = 0
        MultiActivityDiscountMaxNo = 0
        SendWithdrawalEmail = False
        SendTransferEmail = False
        SendNextLessonEmail = False
        SendWithdrawalAndTransferToTeacherEmail = False
        SendResourceAssignedEmail = False
        ResourceServiceType = Nothing
        AssignmentInfo = ""
        ApplicationText = ""
        AcceptedText = ""
        OfferAcceptanceInfo = ""
        WithdrawalEmailText = ""
        DirectPurchase = False
        UseOfferProcess = False
        ProgressSchedules = False
        ProgressActivities = False
        ProgressActivitiesAutomatically = False
        ProgressActivitiesReminderPeriod = 0
        ProgressActivitiesTimeLimit = 0
        ' Starts with only the StartASAP flag set, so StartDateOption is 1.
        StartDateOption = StartDateOptionEnum.StartASAP
        StartDateOverrun = 0
        StartDateUnderrun = 0
        ' New records are invoiced termly until changed.
        InvoiceFrequency = InvoiceFrequencyEnum.Termly
        AutoSchedule = False
        ProgressActivitiesDiscountsReApply = False
        IncludeTimeInOfferEmails = False
        AllowOrganisations = False
        AllowIndividuals = False
        TeacherActivityType = Nothing
        SendNewApplicationToTeacherEmail = False
        SendScheduleChangeEmail = False
        SendCancelEmail = False
        SendNewApplicationEmail = False
        WithdrawalRequestText = ""
        SignTandCsText = ""
        Requires2ndContact = False
        RequiresDoctorDetails = False
        AutoGenerateCredits = False
        PupilAbsentSessionsEmailsTrigger = 0
        PupilAbsentSessionsMax = 0
        RequestDOBIfAdult = False
        ' Same text as ProgressPlansStatusEnum.Confirmed.
        ProgressPlansStatus = "C"
        RequestChangeInfoText = ""
        SendServiceRequestAndChangeEmail = False
        AllowRequestWithdrawal = False
        AllowRequestModification = False
        SLABased = False
        Area = Nothing
        InvoiceFrom = Nothing

        ProgressActivitiesToNewActivityPlan = False
        ProgressWhenNoSchool = False

        ' Set here because GetCreateSQLite declares an Archive column Not NULL; new records start
        ' unarchived.
        Archive = False

        ' Created here so AddReportPeriod can add to it without a null check; a new record starts
        ' with no report periods.
        ReportPeriodModels = New List(Of ReportPeriodModel)

    End Sub


    ''' <summary>
    ''' The record's description as shown to users is its ServiceTypeDsc.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.ServiceTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' The same table name GetCreateSQLite builds when UseMasterDatabase is False.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblServiceType"
        End Get
    End Property

    ''' <summary>
    ''' Returns the same key that AddReportPeriod copies into each report period.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Checks the set against each branch in turn and returns True at the first one that matches
    ''' both the set and the category test; a set whose test fails, or a set value with no branch,
    ''' falls through to False. For example TuitionApplicantServiceTypeCategory with
    ''' Centre1to1Tuition (12) returns True through IsDirectTuitionServiceType, while the same set
    ''' with IndirectTuition (10) returns False because only direct tuition is tested there.
    ''' </summary>
    Public Shared Function IsServiceTypeCategorySet(ServiceTypeCategorySet As ServiceTypeCategorySetEnum, ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean

        ' The All set matches every category, including NotSet and the numbers from 101 and 201
        ' upward.
        If (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.AllServiceTypeCategory) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.TuitionApplicantServiceTypeCategory AndAlso ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.CentreTuitionApplicantServiceTypeCategory AndAlso ServiceTypeModel.IsCentreDirectTuitionServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.SchoolTuitionApplicantServiceTypeCategory AndAlso ServiceTypeModel.IsSchoolDirectTuitionServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.HomeTuitionApplicantServiceTypeCategory AndAlso ServiceTypeModel.IsHomeDirectTuitionServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.AllowanceServiceTypeCategory AndAlso ServiceTypeModel.IsAllowanceServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.AuditionServiceTypeCategory AndAlso ServiceTypeModel.IsAuditionServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.EventServiceTypeCategory AndAlso ServiceTypeModel.IsEventServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.ExamSessionServiceCategoryType AndAlso ServiceTypeModel.IsExamSessionServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.GroupServiceTypeCategory AndAlso ServiceTypeModel.IsGroupServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.ResourceHireServiceTypeCategory AndAlso ServiceTypeModel.IsResourceHireServiceType(ServiceTypeCategory)) Then
            Return True
        ElseIf (ServiceTypeCategorySet = ServiceTypeCategorySetEnum.StudyServiceTypeCategory AndAlso ServiceTypeModel.IsStudyServiceType(ServiceTypeCategory)) Then
            Return True
        Else
            ' Reached for any set paired with a category outside its test, such as the purchase
            ' categories under any set but All, since no set branch tests for them.
            Return False
        End If

    End Function
    ''' <summary>
    ''' True for IndirectTuition or any of the five direct tuition categories; the test order does
    ''' not matter because both are pure comparisons.
    ''' </summary>
    Public Shared Function IsTuitionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean

        Return ServiceTypeModel.IsIndirectTuitionServiceType(ServiceTypeCategory) OrElse ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory)

    End Function
    Public Shared Function IsIndirectTuitionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.IndirectTuition
    End Function
    ''' <summary>
    ''' Five categories count as direct tuition: centre and school direct tuition plus the three 1
    ''' to 1 kinds; IndirectTuition is kept out.
    ''' </summary>
    Public Shared Function IsDirectTuitionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.CentreDirectTuition OrElse
            ServiceTypeCategory = ServiceTypeCategoryEnum.SchoolDirectTuition OrElse
            ServiceTypeCategory = ServiceTypeCategoryEnum.School1to1Tuition OrElse
            ServiceTypeCategory = ServiceTypeCategoryEnum.Home1to1Tuition OrElse
            ServiceTypeCategory = ServiceTypeCategoryEnum.Centre1to1Tuition
    End Function

    ''' <summary>
    ''' Centre tuition is the small group and 1 to 1 forms run at the centre: values 1 and 12.
    ''' </summary>
    Public Shared Function IsCentreDirectTuitionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.CentreDirectTuition OrElse
            ServiceTypeCategory = ServiceTypeCategoryEnum.Centre1to1Tuition
    End Function

    Public Shared Function IsSchoolTuitionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory) OrElse ServiceTypeModel.IsIndirectTuitionServiceType(ServiceTypeCategory)
    End Function

    ''' <summary>
    ''' School tuition in its group and 1 to 1 forms: values 3 and 13.
    ''' </summary>
    Public Shared Function IsSchoolDirectTuitionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.SchoolDirectTuition OrElse
            ServiceTypeCategory = ServiceTypeCategoryEnum.School1to1Tuition
    End Function

    ''' <summary>
    ''' Only home 1 to 1 tuition counts; there is no group form of home tuition among the
    ''' categories.
    ''' </summary>
    Public Shared Function IsHomeDirectTuitionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.Home1to1Tuition
    End Function


    ''' <summary>
    ''' The three 1 to 1 categories, values 12, 13 and 14, whatever the place.
    ''' </summary>
    Public Shared Function Is1to1TuitionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.Home1to1Tuition OrElse
            ServiceTypeCategory = ServiceTypeCategoryEnum.School1to1Tuition OrElse
            ServiceTypeCategory = ServiceTypeCategoryEnum.Centre1to1Tuition
    End Function

    ''' <summary>
    ''' Only the Allowance category returns True here, giving the same answer as
    ''' IsAllowanceServiceType.
    ''' </summary>
    Public Shared Function IsSingleTeacherServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.Allowance
    End Function

    Public Shared Function IsAllowanceServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.Allowance
    End Function

    Public Shared Function IsAuditionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.Auditions
    End Function

    Public Shared Function IsEventServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.Events
    End Function

    ''' <summary>
    ''' Indicates if ServiceTypeCategory is ExamSessionServiceType
    ''' </summary>
    Public Shared Function IsExamSessionServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.ExamsSessions
    End Function

    ''' <summary>
    ''' This server type defines a membership of an organisation that allows them access to students/staff etc
    ''' </summary>
    Public Shared Function IsStudyMemberServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        ' Same test as IsStudyServiceType.
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.Study
    End Function

    Public Shared Function IsGroupServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.GroupMembership
    End Function

    ''' <summary>
    ''' True for pupil and organisation resource hire, values 6 and 8; the aliases VenueSpace,
    ''' Equipment, Hire and the other hire names share these values and so also match.
    ''' </summary>
    Public Shared Function IsResourceHireServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.PupilResourceHire Or
            ServiceTypeCategory = ServiceTypeCategoryEnum.OrganisationResourceHire
    End Function

    ''' <summary>
    ''' Both purchase categories, values 15 and 16; the two functions below test each one alone.
    ''' </summary>
    Public Shared Function IsPurchaseServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.ScheduledPurchases OrElse
            ServiceTypeCategory = ServiceTypeCategoryEnum.ResourcePurchases
    End Function

    Public Shared Function IsScheduledPurchaseServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.ScheduledPurchases
    End Function

    Public Shared Function IsResourcePurchasesServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.ResourcePurchases
    End Function

    Public Shared Function IsStudyServiceType(ServiceTypeCategory As ServiceTypeCategoryEnum) As Boolean
        Return ServiceTypeCategory = ServiceTypeCategoryEnum.Study
    End Function

    ''' <summary>
    ''' Creates a report period, stamps it with this record's key so it points back here, adds it to
    ''' ReportPeriodModels and returns it so the caller can fill in the rest.
    ''' </summary>
    Public Function AddReportPeriod() As ReportPeriodModel
        Dim Result As New ReportPeriodModel
        ' The key is copied at creation; if ServiceType is changed later, periods already added
        ' keep the old value.
        Result.ServiceType = Me.ServiceType
        Me.ReportPeriodModels.Add(Result)
        Return Result
    End Function

    ''' <summary>
    ''' Builds the schema as a list of separate statements: the CREATE TABLE, then nine CREATE INDEX
    ''' statements, then the two sync statements. The table must be created first because each index
    ''' refers to it, so the list has to be run in order.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)


        Dim TableName As String = "tblServiceType"
        ' With UseMasterDatabase True the table becomes tblServiceTypeMaster, and every index name
        ' and the sync row use that name too, for example tblServiceTypeMaster_Area.
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim Result As New List(Of String)
        Dim SQL As StringBuilder
        SQL = New StringBuilder
        ' The columns follow the model's properties in order; a property added to the class needs
        ' a matching column here and a starting value in the constructor if its column is Not
        ' NULL.
        SQL.AppendLine("CREATE TABLE " & TableName & "(")
        ' Guid values are stored as text, so the primary key and every Guid column, nullable or
        ' not, are declared [text].
        SQL.AppendLine("  [ServiceType] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [ServiceTypeDsc] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [ServiceTypeTitle] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [ServiceTypeSubTitle] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [ServiceTypeCategory] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [ServiceTypeFullDsc] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [LedgerCode] [text]  Not NULL, ")
        ' Columns for nullable properties are the only ones declared NULL; every other property
        ' column is Not NULL.
        SQL.AppendLine("  [Department] [text]  NULL, ")
        SQL.AppendLine("  [TermsAndConditionsURL] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [TermsAndConditions] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [FromEmail] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [ReplyEmail] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [EnquiryTelNo] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [OfferDiscountCodes] [bit]  Not NULL, ")
        SQL.AppendLine("  [DaysOffersOpen] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [OfferOpenPeriodText] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [OfferNotificationFrequency] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [DaysInvitesOpen] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [InviteOpenPeriodText] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [InviteNotificationFrequency] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [Manager] [text]  NULL, ")
        SQL.AppendLine("  [AssistantManager] [text]  NULL, ")
        SQL.AppendLine("  [BookingType] [int]  Not NULL, ")
        SQL.AppendLine("  [DelegateType1] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [DelegateType2] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [DelegateType3] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [DelegateType4] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [ShowInCatalog] [bit]  Not NULL, ")
        SQL.AppendLine("  [NoteOfInterestArea] [text]  NULL, ")
        SQL.AppendLine("  [RequestAdditionalContactsIfAdult] [bit]  Not NULL, ")
        SQL.AppendLine("  [MultiActivityDiscountType] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [MultiActivityDiscountValue] [real]  Not NULL, ")
        SQL.AppendLine("  [MultiActivityAdultDiscount] [real]  Not NULL, ")
        SQL.AppendLine("  [MultiActivityDiscountMaxNo] [int]  Not NULL, ")
        SQL.AppendLine("  [SendWithdrawalEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [SendTransferEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [SendNextLessonEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [SendWithdrawalAndTransferToTeacherEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [SendResourceAssignedEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [ResourceServiceType] [text]  NULL, ")
        SQL.AppendLine("  [AssignmentInfo] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [ApplicationText] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [AcceptedText] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [OfferAcceptanceInfo] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [WithdrawalEmailText] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [DirectPurchase] [bit]  Not NULL, ")
        SQL.AppendLine("  [UseOfferProcess] [bit]  Not NULL, ")
        SQL.AppendLine("  [ProgressSchedules] [bit]  Not NULL, ")
        SQL.AppendLine("  [ProgressActivities] [bit]  Not NULL, ")
        SQL.AppendLine("  [ProgressActivitiesAutomatically] [bit]  Not NULL, ")
        SQL.AppendLine("  [ProgressActivitiesReminderPeriod] [int]  Not NULL, ")
        SQL.AppendLine("  [ProgressActivitiesTimeLimit] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [StartDateOption] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [StartDateOverrun] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [StartDateUnderrun] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [InvoiceFrequency] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [AutoSchedule] [bit]  Not NULL, ")
        SQL.AppendLine("  [ProgressActivitiesDiscountsReApply] [bit]  Not NULL, ")
        SQL.AppendLine("  [IncludeTimeInOfferEmails] [bit]  Not NULL, ")
        SQL.AppendLine("  [AllowOrganisations] [bit]  Not NULL, ")
        SQL.AppendLine("  [AllowIndividuals] [bit]  Not NULL, ")
        SQL.AppendLine("  [TeacherActivityType] [text]  NULL, ")
        SQL.AppendLine("  [SendNewApplicationToTeacherEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [SendScheduleChangeEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [SendCancelEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [SendNewApplicationEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [WithdrawalRequestText] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [SignTandCsText] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Requires2ndContact] [bit]  Not NULL, ")
        SQL.AppendLine("  [RequiresDoctorDetails] [bit]  Not NULL, ")
        SQL.AppendLine("  [AutoGenerateCredits] [bit]  Not NULL, ")
        SQL.AppendLine("  [PupilAbsentSessionsEmailsTrigger] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [PupilAbsentSessionsMax] [tinyint]  Not NULL, ")
        SQL.AppendLine("  [RequestDOBIfAdult] [bit]  Not NULL, ")
        SQL.AppendLine("  [ProgressPlansStatus] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [RequestChangeInfoText] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [SendServiceRequestAndChangeEmail] [bit]  Not NULL, ")
        SQL.AppendLine("  [AllowRequestWithdrawal] [bit]  Not NULL, ")
        SQL.AppendLine("  [AllowRequestModification] [bit]  Not NULL, ")
        SQL.AppendLine("  [SLABased] [bit]  Not NULL, ")
        SQL.AppendLine("  [Area] [text]  NULL, ")
        SQL.AppendLine("  [InvoiceFrom] [datetime]  NULL, ")
        SQL.AppendLine("  [ProgressActivitiesToNewActivityPlan] [bit]  Not NULL, ")
        SQL.AppendLine("  [ProgressWhenNoSchool] [bit]  Not NULL, ")
        ' The last four columns have no property in this class: Archive is set by the constructor,
        ' and the other three carry deletion, modification and sync state for the record.
        SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Result.Add(SQL.ToString)

        SQL = New StringBuilder
        ' The indexes cover the Guid columns that point at other records, plus
        ' ServiceTypeCategory; each is named after the table and column so the master and
        ' non-master tables get distinct index names.
        SQL.AppendLine("CREATE INDEX " & TableName & "_ResourceServiceType On " & TableName & " (ResourceServiceType)")
        Result.Add(SQL.ToString)
        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_Area On " & TableName & " (Area)")
        Result.Add(SQL.ToString)
        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_Department On " & TableName & " (Department)")
        Result.Add(SQL.ToString)
        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_LedgerCode On " & TableName & " (LedgerCode)")
        Result.Add(SQL.ToString)
        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_NoteOfInterestArea On " & TableName & " (NoteOfInterestArea)")
        Result.Add(SQL.ToString)
        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_TeacherActivityType On " & TableName & " (TeacherActivityType)")
        Result.Add(SQL.ToString)
        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_Manager On " & TableName & " (Manager)")
        Result.Add(SQL.ToString)
        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_AssistantManager On " & TableName & " (AssistantManager)")
        Result.Add(SQL.ToString)
        SQL = New StringBuilder
        ' Lets rows be looked up by category, the value the category functions test.
        SQL.AppendLine("CREATE INDEX " & TableName & "_ServiceTypeCategory On " & TableName & " (ServiceTypeCategory)")
        Result.Add(SQL.ToString)

        'Sync
        Result.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' Deleting first leaves a single tblSyncTables row for this table name each time the list
        ' is run; the row holds the table name, so the master and non-master tables are registered
        ' separately.
        Result.Add("Insert into tblSyncTables values ('" & TableName & "',19)")


        Return Result

    End Function

End Class
