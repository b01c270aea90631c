' Describes a message template record and builds the SQLite statements for its local table. The
' record carries short and full descriptions, integer override, category and content-type codes,
' an optional service type, the template text and substitution tag and value strings. The nested
' enums give names and Description attributes to integer codes. GetCreateSQLite returns one create
' statement, three index statements and two tblSyncTables statements in that order. The indexes
' need the table to exist first.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text

Public Class MessageContentTemplateModel
    Inherits Core.RecordCardBaseModel

    ''' <summary>
    ''' Each new instance gets a fresh Guid, so two models built without loading a stored key never
    ''' share an ID.
    ''' </summary>
    <DataMember>
    Public Property MessageContentTemplateID As Guid = Guid.NewGuid

    <DataMember>
    Public Property MessageContentTemplateDsc As String = ""

    <DataMember>
    Public Property MessageContentTemplateFullDsc As String = ""

    <DataMember>
    Public Property Share As Boolean = False

    ''' <summary>
    ''' The three code properties are plain Integers, so any value can be stored, not only the
    ''' members of the enums below; the default 0 matches the None member that each of the three
    ''' enums declares.
    ''' </summary>
    <DataMember>
    Public Property OverrideType As Integer = 0

    <DataMember>
    Public Property MessageContentCategory As Integer = 0

    <DataMember>
    Public Property MessageContentType As Integer = 0

    ''' <summary>
    ''' Nothing here maps to the nullable ServiceType column, while every string property defaults
    ''' to an empty string and so fills a Not NULL column.
    ''' </summary>
    <DataMember>
    Public Property ServiceType As Guid? = Nothing

    <DataMember>
    Public Property MessageContentTemplate As String = ""

    <DataMember>
    Public Property SubstitutionTags As String = ""

    <DataMember>
    Public Property SubstitutionValues As String = ""

    ''' <summary>
    ''' The short description, not MessageContentTemplateFullDsc, is what the base record card
    ''' receives as the record's description.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return MessageContentTemplateDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblMessageContentTemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return MessageContentTemplateID
        End Get
    End Property

    ''' <summary>
    ''' Archive is not declared in this class, so it comes from RecordCardBaseModel and starts False
    ''' for each new template.
    ''' </summary>
    Public Sub New()
        Archive = False
    End Sub

    ''' <summary>
    ''' Master and plain tables differ only by the name suffix. For example, True yields
    ''' tblMessageContentTemplateMaster in the create, index and sync statements alike.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblMessageContentTemplate"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim Statements As New List(Of String)
        Dim sql As New StringBuilder

        ' SQLite accepts these bracketed type names as written and derives each column's affinity
        ' from them; Guids are stored as text. The last four columns have no matching property in
        ' this class.
        sql.AppendLine("CREATE TABLE " & TableName & "(")
        sql.AppendLine("  [MessageContentTemplateID] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [MessageContentTemplateDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [MessageContentTemplateFullDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Share] [bit]  Not NULL, ")
        sql.AppendLine("  [OverrideType] [int]  Not NULL, ")
        sql.AppendLine("  [MessageContentCategory] [int]  Not NULL, ")
        sql.AppendLine("  [MessageContentType] [int]  Not NULL, ")
        sql.AppendLine("  [ServiceType] [text]  NULL, ")
        sql.AppendLine("  [MessageContentTemplate] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [SubstitutionTags] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [SubstitutionValues] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Archive] [bit]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        Statements.Add(sql.ToString)

        ' A fresh builder per index keeps each list entry to one statement; reusing the old one
        ' would prefix the CREATE TABLE text to the index statement.
        sql = New StringBuilder
        ' Index names are the table name plus a suffix, e.g.
        ' tblMessageContentTemplateMaster_ServiceType, so master and plain tables never clash on
        ' index names.
        sql.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
        Statements.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_MessageContentType On " & TableName & " (MessageContentType)")
        Statements.Add(sql.ToString)

        sql = New StringBuilder
        ' This two-column index orders rows by MessageContentType first, then ServiceType within
        ' each type.
        sql.AppendLine("CREATE INDEX " & TableName & "_MessageContentTypeServiceType On " & TableName & " (MessageContentType,ServiceType)")
        Statements.Add(sql.ToString)

        ' The trailing value written here is 1, the same as for marketing lists.
        Statements.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Statements.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return Statements
    End Function

    ''' <summary>
    ''' Declaration order does not set the values: 10 to 14 are listed before 2 to 9, and 15 and 16
    ''' come last. Enum.GetValues returns them sorted by value, not in this listed order.
    ''' </summary>
    Public Enum MessageContentCategoryEnum

        <Description("None")>
        None = 0

        <Description("Generic")>
        Generic = 1

        <Description("Tuition")>
        Tuition = 10

        <Description("Consulations")>
        Consultations = 11

        <Description("Pupil Reports")>
        PupilReports = 12

        <Description("Note of Interest")>
        NoteOfInterest = 13

        <Description("SLAs")>
        SLAs = 14

        <Description("Contacts")>
        Contacts = 2

        <Description("Finance")>
        Finance = 3

        <Description("Auditions")>
        Auditions = 4

        <Description("Events")>
        Events = 5

        <Description("Exam Sessions")>
        ExamSessions = 6

        <Description("Study")>
        Study = 7

        <Description("Group Membership")>
        GroupMembership = 8

        <Description("Hires")>
        Hires = 9

        <Description("System Setting Appointment Message")>
        SystemSettingAppointmentMessage = 15

        <Description("System Setting Reminder Message")>
        SystemSettingReminderMessage = 16

    End Enum

    ''' <summary>
    ''' Names that share a prefix sit in one numeric block, for example the Group entries between
    ''' 130023 and 130050 and the Hire entries between 140000 and 140038. Blocks are not dense:
    ''' numbers are skipped inside them.
    ''' </summary>
    Public Enum MessageContentTypeEnum

        <Description("None")>
        None = 0

        <Description("Email Verify")>
        EmailVerify = 1

        ''' <summary>
        ''' Codes need not follow each other, so a new member must pick a value no other member uses
        ''' unless it is meant as an alias.
        ''' </summary>
        <Description("Card Expired")>
        CardExpired = 100006

        <Description("Failed Payment")>
        FailedPayment = 100007

        <Description("Payment And Schedule Success")>
        PaymentAndScheduleSuccess = 100012

        <Description("Payment Success")>
        PaymentSuccess = 100013

        <Description("Refund Success")>
        RefundSuccess = 100014

        <Description("Scheduled Payment")>
        ScheduledPayment = 100015

        <Description("Scheduled Payment Amended")>
        ScheduledPaymentAmended = 100016

        <Description("Scheduled Payment Processed")>
        ScheduledPaymentProcessed = 100017

        <Description("Failed Payment Schedule Cancelled")>
        FailedPaymentScheduleCancelled = 100018

        <Description("Fees Applied Individual")>
        FeesIndApplied = 100019

        <Description("Invoice Link")>
        InvoiceLink = 100020

        <Description("Debtor Individual Reminder")>
        DebtorIndReminder = 100021

        <Description("Debtor Organisation Reminder")>
        DebtorOrgReminder = 100022

        <Description("Fees Applied (Organisation)")>
        FeesOrgApplied = 100023

        <Description("Fees Applied Individual With Recurring Payments")>
        FeesIndAppliedWithRecurringPayments = 100024

        <Description("Fee Adjustments Applied Individual")>
        FeeAdjIndApplied = 100025

        <Description("Fee Adjustments Applied Organisation")>
        FeeAdjIndAppliedOrg = 100026

        <Description("Fees Adjustments Applied Individual With Recurring Payments")>
        FeeAdjIndAppliedWithRecurringPayments = 100027

        <Description("Event Offer")>
        EventOffer = 110002

        <Description("Waiting List")>
        WaitingList = 110019

        <Description("Waiting List Invitation")>
        WaitingListInvitation = 110020

        <Description("Study Offer")>
        StudyOffer = 110021

        <Description("Study Accepted")>
        StudyAccepted = 110022

        <Description("Study Withdrawal Processed")>
        StudyWithdrawalProcessed = 110023

        <Description("Application Rejected")>
        ApplicationRejected = 110024

        <Description("Schedule Payment Manual Notification")>
        SchedulePaymentManualNotification = 110025

        <Description("Final Manual Payment Missed")>
        FinalManualPaymentMissed = 110026

        <Description("Study Withdrawal Rejected")>
        StudyWithdrawalRejected = 110027

        <Description("Audition Application Success")>
        AuditionApplicationSuccess = 111000

        <Description("Audition Welcome Message")>
        AuditionWelcomeMessage = 111001

        <Description("Audition Withdrawal Processed")>
        AuditionWithdrawalProcessed = 111002

        <Description("Audition Withdrawal Rejected")>
        AuditionWithdrawalRejected = 111003

        <Description("Event Application Success")>
        EventApplicationSuccess = 112000

        <Description("Event Welcome Message")>
        EventWelcomeMessage = 112001

        <Description("Event Withdrawal Processed")>
        EventWithdrawalProcessed = 112002

        <Description("Event Withdrawal Rejected")>
        EventWithdrawalRejected = 112003

        <Description("Exam Session Application Success")>
        ExamSessionApplicationSuccess = 113000

        <Description("Exam Session Welcome Message")>
        ExamSessionWelcomeMessage = 113001

        <Description("Exam Withdrawal Processed")>
        ExamWithdrawalProcessed = 113002

        <Description("Exam Withdrawal Rejected")>
        ExamWithdrawalRejected = 113003

        <Description("Tuition Withdrawal Rejected")>
        TuitionWithdrawalRejected = 115100

        <Description("Tuition Application")>
        TuitionApplication = 120025

        <Description("Tuition Offer Reminder")>
        TuitionOfferReminder = 120026

        <Description("Tuition Offer")>
        TuitionOffer = 120027

        <Description("Tuition Offer Accepted")>
        TuitionOfferAccepted = 120028

        <Description("Tuition Withdrawal Processed")>
        TuitionWithdrawalProcessed = 120030

        <Description("Application For Approval Success")>
        ApplicationForApprovalSuccess = 120031

        <Description("Application Prior To Evidence Upload Success")>
        ApplicationPriorToEvidenceUploadSuccess = 120032

        <Description("Activity Transfer")>
        ActivityTransfer = 120033

        <Description("Tuition Modification Requested")>
        TuitionModificationRequested = 120035

        <Description("Tuition Offer Rejected")>
        TuitionOfferRejected = 120036

        <Description("Tuition Scheduled")>
        TuitionScheduled = 120037

        <Description("Status Changed")>
        StatusChanged = 120039

        <Description("Tuition Progression")>
        TuitionProgression = 120040

        <Description("Invoice Payment Processed")>
        InvoicePaymentProcessed = 120041

        <Description("Academic Year Tuition Schedule")>
        AcademicYearTuitionSchedule = 120042

        <Description("Tuition Offer Accepted DD Exists")>
        TuitionOfferAcceptedDDExists = 120044

        <Description("Tuition Offer Accepted DD Required")>
        TuitionOfferAcceptedDDRequired = 120045

        <Description("Tuition Teacher Rejection")>
        TuitionTeacherRejection = 120046

        <Description("Tuition Progression Change")>
        TuitionProgressionChange = 120047

        <Description("Tuition Connection Request Confirmation")>
        TuitionConnectionRequestConfirmation = 120048

        <Description("Tuition Connection Request")>
        TuitionConnectionRequest = 120049

        <Description("Progression Reapplication")>
        ProgressionReapplication = 120050

        <Description("Venue Lesson Confirmation Reminder")>
        VenueLessonConfirmationReminder = 120051

        <Description("Group Application")>
        GroupApplication = 130023

        <Description("Group Acceptance")>
        GroupAcceptance = 130024

        <Description("Group Audition Invite")>
        GroupAuditionInvite = 130038

        <Description("Group Offer")>
        GroupOffer = 130041

        <Description("Group Offer Accepted")>
        GroupOfferAccepted = 130042

        <Description("Group Offer Rejected")>
        GroupOfferRejected = 130043

        <Description("Group Welcome Message")>
        GroupWelcomeMessage = 130044

        <Description("Group Offer Accepted DD Exists")>
        GroupOfferAcceptedDDExists = 130046

        <Description("Group Offer Accepted DD Required")>
        GroupOfferAcceptedDDRequired = 130047

        <Description("Group Progression")>
        GroupProgression = 130048

        <Description("Group Withdrawal Processed")>
        GroupWithdrawalProcessed = 130049

        <Description("Group Withdrawal Rejected")>
        GroupWithdrawalRejected = 130050

        <Description("Hire Progression")>
        HireProgression = 140000

        <Description("Hire Acceptance")>
        HireAcceptance = 140024

        <Description("Hire Application")>
        HireApplication = 140025

        <Description("Hire Request Acceptance")>
        HireRequestAcceptance = 140026

        <Description("Hire Offer")>
        HireOffer = 140027

        <Description("Hire Offer Accepted")>
        HireOfferAccepted = 140028

        <Description("Hire Assignment")>
        HireAssignment = 140029

        <Description("Hire Accepted DD Required")>
        HireAcceptedDDRequired = 140030

        <Description("Hire Accepted DD Exists")>
        HireAcceptedDDExists = 140031

        <Description("Hire Offer Rejected")>
        HireOfferRejected = 140036

        <Description("Hire Withdrawal Processed")>
        HireWithdrawalProcessed = 140037

        <Description("Hire Withdrawal Rejected")>
        HireWithdrawalRejected = 140038

        <Description("Note Of Interest")>
        NoteOfInterest = 150000

        <Description("Note Of Interest Delete")>
        NoteOfInterestDelete = 150001

        <Description("Note Of Interest Update")>
        NoteOfInterestUpdate = 150002

        <Description("Pupil Report Notification")>
        PupilReportNotification = 160000

        <Description("Request SLA Signing")>
        RequestSLASigning = 170000

        <Description("SLA Sign Off Reminder")>
        SLASignOffReminder = 170001

        <Description("ConsultationEventSessionNotification")>
        ConsultationEventSessionNotification = 180000

        <Description("Consultation Event Booking Reminder")>
        ConsultationEventBookingReminder = 180001

        <Description("Consultation Event Booking Cancellation")>
        ConsultationEventBookingCancellation = 180002

        <Description("Xperios Sign Up")>
        XperiosSignUp = 190000

        <Description("Pupil Absent Warning 1")>
        PupilAbsentWarning1 = 200000

        <Description("Pupil Absent Warning 2")>
        PupilAbsentWarning2 = 200001

        <Description("Pupil Absent Warning 3")>
        PupilAbsentWarning3 = 200003

        <Description("Pupil Lapsed Consent")>
        PupilLapsedConsent = 200004

        ''' <summary>
        ''' The low values (1, 3, 4, 6, 7) are declared after the six-digit ones; their values, not
        ''' their position, are what gets stored.
        ''' </summary>
        <Description("New Message")>
        NewMessage = 3

        <Description("User Invite")>
        UserInvite = 4

        <Description("Individual Invite")>
        IndividualInvite = 6

        <Description("Organisation Invite")>
        OrganisationInvite = 7

        <Description("Notification")>
        Notification = 90000

        ''' <summary>
        ''' At 999999, Generic is the largest value, and several aliases below take it.
        ''' </summary>
        <Description("Generic")>
        Generic = 999999

        ' The kinds the pupil activities' offer emails name; the template each sends is taken from
        ' its message (PupilActivityViewModelCollection.SendOfferEmailAsync), else the generic one.
        SendOfferEmail = Generic
        ''' <summary>
        ''' Aliases carry no Description attribute and share the numeric value of their target:
        ''' SendScheduledEmail equals Generic, 999999, so comparisons between them are true and
        ''' storing either writes the same integer. When several names share one value, .NET does
        ''' not guarantee which name ToString returns.
        ''' </summary>
        SendScheduledEmail = Generic
        SendNotificationEmail = Generic
        ' The names the pupil activity withdrawal, invitation and SLA screens use.
        AuditionWithdrawal = AuditionWithdrawalProcessed
        ExamSessionWithdrawal = ExamWithdrawalProcessed
        GroupWithdrawal = GroupWithdrawalProcessed
        StudyWithdrawal = StudyWithdrawalProcessed
        TuitionWithdrawal = TuitionWithdrawalProcessed
        EventDelegateCancelBooking = EventWithdrawalProcessed
        ResourceTermination = HireWithdrawalProcessed
        ''' <summary>
        ''' Invitation, and UserInvitation further down, are both 4, so a stored 4 reads back as the
        ''' same value whichever name set it.
        ''' </summary>
        Invitation = UserInvite
        ''' <summary>
        ''' ZendevioInvitation and ZendevioInvitationTemplate are both 6;
        ''' OrganisationZendevioInvitation is 7.
        ''' </summary>
        ZendevioInvitation = IndividualInvite
        OrganisationZendevioInvitation = OrganisationInvite
        ''' <summary>
        ''' EmailBody resolves to 170000, the first value of the SLA block.
        ''' </summary>
        EmailBody = RequestSLASigning
        ' The communications screen's own templates and free text are the generic type; the ledger's
        ' schedule change notices are the amended schedule email, its invoice text the invoice link.
        Communications = Generic
        ''' <summary>
        ''' Communications, MessageContentUI, TextContent and Email are four more names for 999999,
        ''' alongside the three email aliases above.
        ''' </summary>
        MessageContentUI = Generic
        TextContent = Generic
        ' The extract screen's email templates for its mailing queries.
        Email = Generic
        UserInvitation = UserInvite
        ZendevioInvitationTemplate = IndividualInvite
        ''' <summary>
        ''' PaymentScheduleDisabled and ScheduleChangedForTransaction both become 100016, so once
        ''' saved they cannot be told apart from ScheduledPaymentAmended or from each other.
        ''' </summary>
        PaymentScheduleDisabled = ScheduledPaymentAmended
        ScheduleChangedForTransaction = ScheduledPaymentAmended
        ''' <summary>
        ''' SendInvoiceViaText is 100020, the same as InvoiceLink.
        ''' </summary>
        SendInvoiceViaText = InvoiceLink

    End Enum

    ''' <summary>
    ''' Every member here has a distinct value from 0 to 2, and none is an alias.
    ''' </summary>
    Public Enum OverrideTypeEnum

        <Description("None")>
        None = 0

        <Description("Override System")>
        OverrideSystem = 1

        <Description("Override Service Type")>
        OverrideServiceType = 2

    End Enum

End Class
