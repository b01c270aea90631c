''' <summary>
''' Holds what is needed to send one communication: who receives it, their contact details, and a
''' link type with an optional link ID that say what kind of message it is and which record it
''' concerns. Text properties start as empty strings and identifiers as Nothing.
''' </summary>
Public Class CommunicationInfoModel

    Enum CommunicationLinkTypeEnum
        ''' <summary>
        ''' None is 0, the default of LinkType, so an instance whose link type was never set reads
        ''' as None.
        ''' </summary>
        None = 0
        StudyMemberInvite = 100001
        PaymentScheduleModified = 100002
        AuditionWithDrawal = 100003
        EventWithDrawal = 100004
        ExamSessionWithDrawal = 100005
        StudyMemberWithDrawal = 100006
        RefundIssued = 100007
        EventInvite = 100008
        RequestSchedulePayment = 100009
        GroupMemberWithDrawal = 100010
        UserInvite = 100011
        CentreDirectTuitionWithDrawal = 100012
        SchoolDirectTuitionWithDrawal = 100013
        ''' <summary>
        ''' WebLinkPaywall shares this value, so the two names compare equal and ToString may return
        ''' either name.
        ''' </summary>
        ContactInvite = 100014
        ' The portal invitation's spelling of the same link.
        WebLinkPaywall = ContactInvite
        ''' <summary>
        ''' No member has the value 100015 or 100016, so an integer cast to either of them gives a
        ''' value with no name.
        ''' </summary>
        PupilActivityTransfer = 100017
        InvoicePosted = 100018
        NewOnlineTrainingAvailable = 100019
        NewOnlineResourcesAvailable = 100020
        TuitionOffer = 100021
        TuitionProgression = 100022
        GroupOffer = 100023
        TuitionScheduled = 100024
        GroupAcceptance = 100025
        InvoiceLink = 100026
        HireOffer = 100027
        ReportPupilNotification = 100028
        GroupProgression = 100029
        HireProgression = 100030
        HireRequestAcceptance = 100031
        TuitionProgressionChange = 100032
        RequestSLASigning = 100034
        ConsultationEventSessionNotification = 100035
        PayInvoiceLink = 100036
        SLASignOffReminder = 100037
        ConnectionRequest = 100038
        WithdrawalRejected = 100039
        HireAssignment = 100040
        HireAcceptance = 100041
        GroupInvite = 100042
        PaymentScheduleFailure = 100044
        PaymentScheduleSuccess = 100045
        EventOffer = 100046
        LapsedPupilConsent = 100047
        ''' <summary>
        ''' The absence warnings sit in their own range from 200000, numbered 1 to 3 in order.
        ''' </summary>
        PupilAbsentWarning1 = 200000
        PupilAbsentWarning2 = 200001
        PupilAbsentWarning3 = 200002
        ' The communications screen's spelling of the user invitation.
        CreateUser = UserInvite
    End Enum

    Public Property ZendevioID As Guid? = Nothing
    Public Property ContactID As Guid? = Nothing
    Public Property Recipient As Guid? = Nothing
    Public Property Email As String = "" 'Fix required for existing code
    Public Property Individual As Boolean = True
    Public Property ContactName As String = ""
    Public Property FirstName As String = ""
    Public Property Title As String = ""
    Public Property Mobile As String = ""
    Public Property LinkType As CommunicationLinkTypeEnum = CommunicationLinkTypeEnum.None
    Public Property LinkID As Guid?
    Public Property IsSelected As Boolean = False
    Public Property SubstitutionValues As String = ""
End Class
