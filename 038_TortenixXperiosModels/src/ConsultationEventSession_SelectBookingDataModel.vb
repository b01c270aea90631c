''' <summary>
''' Holds one consultation event session as a row: the event, its teacher and pupil, and any booking
''' against it. It inherits list behaviour from Core.ListBaseModel. Each property is marked
''' DataMember, so it takes part in data contract serialization. The constructor holds no logic and
''' only sets defaults. Booking-related values are nullable and start as Nothing, so a row can hold
''' a session with no booking.
''' </summary>
Public Class ConsultationEventSession_SelectBookingDataModel
    Inherits Core.ListBaseModel

    ''' <summary>
    ''' Unlike the Guid fields below, TuitionApplicant is nullable, and the constructor leaves it as
    ''' Nothing rather than Guid.Empty.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property TuitionApplicant As Guid?
    <Runtime.Serialization.DataMember()> Public Property TeacherID As Guid
    <Runtime.Serialization.DataMember()> Public Property ConsultationEvent As Guid
    <Runtime.Serialization.DataMember()> Public Property ConsultationEventDsc As String
    <Runtime.Serialization.DataMember()> Public Property TimeSlotDuration As Integer
    <Runtime.Serialization.DataMember()> Public Property GapDuration As Integer
    <Runtime.Serialization.DataMember()> Public Property FromDate As Date
    <Runtime.Serialization.DataMember()> Public Property ToDate As Date
    <Runtime.Serialization.DataMember()> Public Property ConsultationEventSession As Guid
    <Runtime.Serialization.DataMember()> Public Property SessionFromDate As Date
    <Runtime.Serialization.DataMember()> Public Property SessionToDate As Date
    <Runtime.Serialization.DataMember()> Public Property PupilFirstName As String
    <Runtime.Serialization.DataMember()> Public Property PupilLastName As String
    <Runtime.Serialization.DataMember()> Public Property TeacherFirstName As String
    <Runtime.Serialization.DataMember()> Public Property TeacherLastName As String
    ''' <summary>
    ''' From here to the end of the list, every property is nullable, so a session with no booking
    ''' can leave all of them unset.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property ConsultationEventBooking As Guid?
    <Runtime.Serialization.DataMember()> Public Property ContactID As Guid?
    <Runtime.Serialization.DataMember()> Public Property SessionNo As Integer?
    <Runtime.Serialization.DataMember()> Public Property DateBooked As Date?
    <Runtime.Serialization.DataMember()> Public Property BookingTuitionApplicant As Guid?
    <Runtime.Serialization.DataMember()> Public Property StartDateTime As Date?
    <Runtime.Serialization.DataMember()> Public Property DiaryID As Guid?

    Public Sub New()
        TuitionApplicant = Nothing
        TeacherID = Guid.Empty
        ConsultationEvent = Guid.Empty
        ConsultationEventDsc = ""
        TimeSlotDuration = 0
        GapDuration = 0
        ' Now is read again on each assignment, so these four dates can differ by a few ticks if
        ' the clock moves on between lines.
        FromDate = Now
        ToDate = Now
        ConsultationEventSession = Guid.Empty
        SessionFromDate = Now
        SessionToDate = Now
        ' The pupil names default to Nothing while the teacher names default to "", so code that
        ' joins names must allow for Nothing here.
        PupilFirstName = Nothing
        PupilLastName = Nothing
        TeacherFirstName = ""
        TeacherLastName = ""
        ConsultationEventBooking = Nothing
        ContactID = Nothing
        SessionNo = Nothing
        DateBooked = Nothing
        BookingTuitionApplicant = Nothing
        StartDateTime = Nothing
        DiaryID = Nothing
    End Sub
End Class
