' Holds the settings of one service type record: terms text and flags, contact details, which
' questions to ask, email templates, staff and offer periods. The record-card base sees it through
' its description, the table "tblServiceType" and the ServiceType Guid as unique ID. Two nested
' enums name the numbers kept in BookingType and ServiceTypeCategory, the second also carrying
' aliases and extra categories.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json.Converters
Imports Tortenix.Core
Public Class ServiceTypeModel
    Inherits RecordCardBaseModel
    ''' <summary>
    ''' Starts as a fresh Guid for each new instance; RecordUniqueID returns it, so a loaded record
    ''' must have it set to the stored value.
    ''' </summary>
    <DataMember> Public Property ServiceType As Guid = Guid.NewGuid()
    <DataMember> Public Property ServiceTypeDsc As String = ""
    ''' <summary>
    ''' Held as a Byte, so the ServiceTypeCategoryEnum values, all between 1 and 120, fit once cast;
    ''' the default 0 matches no member of that enum.
    ''' </summary>
    <DataMember> Public Property ServiceTypeCategory As Byte = 0
    ''' <summary>
    ''' New Guid? is an empty Nullable, so this and the other Guid? references below start with
    ''' HasValue False until assigned.
    ''' </summary>
    <DataMember> Public Property Department As New Guid?
    <DataMember> Public Property TermsAndConditionsURL As String = ""
    <DataMember> Public Property TermsAndConditions As String = ""
    <DataMember> Public Property TermsAndConditions_Modified As Boolean = False
    <DataMember> Public Property TermsAndConditions_Read As Boolean = False
    <DataMember> Public Property TermsAndConditions_Reading As Boolean = False
    <DataMember> Public Property FromEmail As String = ""
    <DataMember> Public Property ReplyEmail As String = ""
    <DataMember> Public Property EnquiryTelNo As String = ""
    <DataMember> Public Property OfferDiscountCodes As Boolean = False
    <DataMember> Public Property OfferBursary As Boolean = False
    <DataMember> Public Property Require2ndContact As Boolean = False
    <DataMember> Public Property EmailTemplateApplicationSuccess As New Guid?
    <DataMember> Public Property EmailTemplateWelcomeMessage As New Guid?
    <DataMember> Public Property EmailTemplateWithdrawalProcessed As New Guid?
    <DataMember> Public Property EmailTemplateApplicationAccepted As New Guid?
    <DataMember> Public Property EmailTemplateApplicationForApprovalSucesss As New Guid?
    <DataMember> Public Property EmailTemplateApplicationRejected As New Guid?
    <DataMember> Public Property EmailTemplateWaitingList As New Guid?
    <DataMember> Public Property EmailTemplateWaitingListInvitation As New Guid?
    <DataMember> Public Property EmailTemplateStudyOffer As New Guid?
    <DataMember> Public Property EmailTemplateStudyAccepted As New Guid?
    ''' <summary>
    ''' As Bytes, these day counts stay within 0 to 255.
    ''' </summary>
    <DataMember> Public Property DaysEvaluationOffersOpen As Byte = 0
    <DataMember> Public Property DaysWaitingListInvitesOpen As Byte = 0
    <DataMember> Public Property InviteOpenPeriodText As String = ""
    <DataMember> Public Property Manager As New Guid?
    <DataMember> Public Property AssistantManager As New Guid?
    ''' <summary>
    ''' The default 0 is Individual in BookingTypeEnum; stored as a plain Integer, the property
    ''' itself accepts values outside the enum.
    ''' </summary>
    <DataMember> Public Property BookingType As Integer = 0
    <DataMember> Public Property RequestMedicalNotes As Boolean = False
    <DataMember> Public Property RequestSpecialAccess As Boolean = False
    <DataMember> Public Property RequestPupilConsents As Boolean = False
    <DataMember> Public Property RequestShareInfo As Boolean = False
    <DataMember> Public Property RequestEthnicity As Boolean = False
    <DataMember> Public Property RequestFSM As Boolean = False
    <DataMember> Public Property RequestLAC As Boolean = False
    <DataMember> Public Property RequestSEN As Boolean = False
    <DataMember> Public Property RequestPupilSchool As Boolean = False
    <DataMember> Public Property RequestHasBeenInCare As Boolean = False
    <DataMember> Public Property RequestIsCarer As Boolean = False
    <DataMember> Public Property RequestInterest As Boolean = False
    <DataMember> Public Property RequestNationality As Boolean = False
    <DataMember> Public Property DelegateType1 As String = ""
    <DataMember> Public Property DelegateType2 As String = ""
    <DataMember> Public Property DelegateType3 As String = ""
    <DataMember> Public Property DelegateType4 As String = ""
    ''' <summary>
    ''' Names the BookingType numbers; cast BookingType to this enum to compare against them.
    ''' </summary>
    Enum BookingTypeEnum
        Individual = 0
        Groups = 1
        List = 2
    End Enum

    ''' <summary>
    ''' Numbers are fixed rather than ordered: IndirectTuition is 10 although listed second, so
    ''' numeric order must not be taken from declaration order.
    ''' </summary>
    Enum ServiceTypeCategoryEnum
        CentreDirectTuition = 1
        IndirectTuition = 10
        Events = 2
        SchoolDirectTuition = 3
        GroupMembership = 4
        Auditions = 5
        ResourceHire = 6
        ExamsSessions = 7
        PupilTuition = 8
        Study = 9
        ' The names V5's view models use for the categories above.
        Tuition = CentreDirectTuition
        Pupil1to1Tuition = PupilTuition
        [Event] = Events
        Event_ = Events
        Membership = GroupMembership
        GroupMember = GroupMembership
        GroupCategory = GroupMembership
        Group = GroupMembership
        Course = GroupMembership
        Audition = Auditions
        AuditionApplicant = Auditions
        Hire = ResourceHire
        Hires = ResourceHire
        Exam = ExamsSessions
        IExams = ExamsSessions
        ExamSession = ExamsSessions
        ExamSessionApplication = ExamsSessions
        StudyMember = Study
        ' Categories that V5's activity, debtor and finance screens test for and that no service
        ' type of this program is given; each has a number of its own above the ones in use.
        EAL = 101
        ''' <summary>
        ''' With EAL these run 101 to 120, still below 255, so they also fit the Byte
        ''' ServiceTypeCategory.
        ''' </summary>
        Venue = 102
        LicenceFee = 103
        Transportation = 104
        LocalMembership = 105
        NationalRegisterMembership = 106
        ClassLesson = 107
        HomeTutoring = 108
        OutOfHoursClub = 109
        OutOfHoursPractical = 110
        PGCourse = 111
        SoftOption = 112
        Bespoke = 113
        AfterSchoolClub = 114
        DayNursery = 115
        Holidays = 116
        Music = 117
        Sport = 118
        WrapAround = 119
        Performance = 120
    End Enum

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ServiceTypeDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblServiceType"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Sets Archive to False after the base constructor runs, so a new service type starts
    ''' unarchived whatever the base set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Archive = False
    End Sub

End Class
