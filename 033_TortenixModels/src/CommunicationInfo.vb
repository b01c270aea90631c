Public Class CommunicationInfo

    ''' <summary>
    ''' ContactID stays Nothing until a contact is linked; the text fields start empty, not Nothing.
    ''' </summary>
    Public Property ContactID As Guid? = Nothing
    Public Property Individual As Boolean = True
    Public Property ContactName As String = ""
    Public Property FirstName As String = ""
    Public Property Title As String = ""
    Public Property Email As String = ""
    Public Property Mobile As String = ""

    ''' <summary>
    ''' Members are numbered from 100001 upward. Keep the existing numbers unchanged and add new
    ''' ones after 100016.
    ''' </summary>
    Public Enum CommunicationLinkTypeEnum
        None = 0

        StudyMemberInvite = 100001
        CardScheduleModified = 100002
        AuditionWithDrawal = 100003
        EventWithDrawal = 100004
        ExamSessionWithDrawal = 100005
        StudyMemberWithDrawal = 100006

        RefundIssued = 100007

        EventInvite = 100008

        CardSchedulePayment = 100009
        GroupMemberWithDrawal = 100010
        UserInvite = 100011
        CentreDirectTuitionWithDrawal = 100012
        SchoolDirectTuitionWithDrawal = 100013
        ContactInvite = 100014
        PupilInvite = 100015

        TeacherInvite = 100016

        ' Reasons for the withdrawal emails of the club categories (ServiceTypeCategoryEnum 114 to
        ' 120), numbered above the ones in use.
        AfterSchool = 100101
        DayNursery = 100102
        Holidays = 100103
        InstrumentTuition = 100104
        SportsCoaching = 100105
        WrapAround = 100106
        PerformingArts = 100107

        ' The V5 view models' spellings: a changed payment schedule, an event delegate's
        ' invitation, a refund transaction, a user's or a contact's invitation (Ledger, Student:
        ' the teacher or pupil and any other contact invited to sign in) and a study offer link.
        CardSchedule = CardScheduleModified
        EventDelegate = EventInvite
        Transaction = RefundIssued
        User = UserInvite
        Ledger = ContactInvite
        Student = PupilInvite
        WebLink = StudyMemberInvite

    End Enum

    Public Property LinkType As CommunicationLinkTypeEnum = CommunicationLinkTypeEnum.None
    Public Property LinkID As Guid?

    Public Property Editable As Boolean = False
    Public Property IsSelected As Boolean = False

    ''' <summary>
    ''' RecipiantName keeps this spelling, since renaming it changes the member name callers use.
    ''' </summary>
    Public Property RecipiantName As String = ""


End Class
