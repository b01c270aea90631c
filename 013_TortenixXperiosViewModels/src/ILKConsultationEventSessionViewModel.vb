''' <summary>
''' A teacher's session within a consultation event, running from FromDate to ToDate, with a
''' nullable LastNotification date.
''' </summary>
Public Interface ILKConsultationEventSessionViewModel
    Inherits ILKBaseViewModel
    Property LKConsultationEventSessionModel() As Models.LKConsultationEventSessionModel
    ReadOnly Property ConsultationEvent As Guid
    ReadOnly Property TeacherID As Guid
    ReadOnly Property FromDate As Date
    ReadOnly Property ToDate As Date
    ReadOnly Property LastNotification As Date?
End Interface
