''' <summary>
''' Booking of one session within a consultation event, with its date, notes, attendance details,
''' rating and messaging dates.
''' </summary>
Public Interface ILKConsultationEventBookingViewModel
    Inherits ILKBaseViewModel
    Property LKConsultationEventBookingModel() As Models.LKConsultationEventBookingModel
    ReadOnly Property ConsultationEventSession As Guid
    ReadOnly Property ContactID As Guid
    ReadOnly Property TuitionApplicant As Guid
    ReadOnly Property SessionNo As Integer
    ReadOnly Property DateBooked As Date
    ReadOnly Property Notes As String
    ''' <summary>
    ''' ContactJoined, NotificationSent and ReminderSent are nullable dates and may be Nothing.
    ''' Rating is a Byte, so it ranges from 0 to 255.
    ''' </summary>
    ReadOnly Property ContactJoined As Date?
    ReadOnly Property TeacherPresentAtStart As Boolean
    ReadOnly Property Rating As Byte
    ReadOnly Property Comment As String
    ReadOnly Property NotificationSent As Date?
    ReadOnly Property ReminderSent As Date?
End Interface
