''' <summary>
''' Holds a consultation event session together with its activity plan, teacher, pupil and optional
''' booking details, and inherits from Core.ListBaseModel. Every property is marked DataMember for
''' data contract serialization. The constructor sets defaults with no other logic. Nullable booking
''' fields, including ContactJoined, start as Nothing, while the non-nullable dates start at the
''' current local time.
''' </summary>
Public Class ConsultationEventSession_SelectByDebtorModel
    Inherits Core.ListBaseModel

    ''' <summary>
    ''' Here TuitionApplicant is a non-nullable Guid, so every row carries a value instead of
    ''' Nothing.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property TuitionApplicant As Guid
    <Runtime.Serialization.DataMember()> Public Property ActivityPlanDsc As String
    <Runtime.Serialization.DataMember()> Public Property TeacherID As Guid
    <Runtime.Serialization.DataMember()> Public Property ConsultationEvent As Guid
    <Runtime.Serialization.DataMember()> Public Property ConsultationEventDsc As String
    <Runtime.Serialization.DataMember()> Public Property TimeSlotDuration As Integer
    <Runtime.Serialization.DataMember()> Public Property FromDate As Date
    <Runtime.Serialization.DataMember()> Public Property ToDate As Date
    <Runtime.Serialization.DataMember()> Public Property ConsultationEventSession As Guid
    <Runtime.Serialization.DataMember()> Public Property SessionFromDate As Date
    <Runtime.Serialization.DataMember()> Public Property SessionToDate As Date
    <Runtime.Serialization.DataMember()> Public Property PupilFirstName As String
    <Runtime.Serialization.DataMember()> Public Property PupilLastName As String
    <Runtime.Serialization.DataMember()> Public Property TeacherFirstName As String
    <Runtime.Serialization.DataMember()> Public Property TeacherLastName As String
    <Runtime.Serialization.DataMember()> Public Property ConsultationEventBooking As Guid?
    <Runtime.Serialization.DataMember()> Public Property ContactID As Guid?
    <Runtime.Serialization.DataMember()> Public Property SessionNo As Integer?
    <Runtime.Serialization.DataMember()> Public Property DateBooked As Date?
    <Runtime.Serialization.DataMember()> Public Property BookingTuitionApplicant As Guid?
    ''' <summary>
    ''' ContactJoined appears only in this model, not in the other session models shown here.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property ContactJoined As Date?
    <Runtime.Serialization.DataMember()> Public Property StartDateTime As Date?

    Public Sub New()
        ' The default is a fresh Guid.NewGuid rather than Guid.Empty, so each new instance starts
        ' with a distinct, non-empty applicant id.
        TuitionApplicant = Guid.NewGuid
        ActivityPlanDsc = ""
        TeacherID = Guid.Empty
        ConsultationEvent = Guid.Empty
        ConsultationEventDsc = ""
        TimeSlotDuration = 0
        FromDate = Now
        ToDate = Now
        ConsultationEventSession = Guid.Empty
        SessionFromDate = Now
        SessionToDate = Now
        ' The pupil names default to "" here, not Nothing as in the booking-data model.
        PupilFirstName = ""
        PupilLastName = ""
        TeacherFirstName = ""
        TeacherLastName = ""
        ConsultationEventBooking = Nothing
        ContactID = Nothing
        SessionNo = Nothing
        DateBooked = Nothing
        BookingTuitionApplicant = Nothing
        ContactJoined = Nothing
        StartDateTime = Nothing
    End Sub
End Class
