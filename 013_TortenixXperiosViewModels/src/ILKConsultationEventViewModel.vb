''' <summary>
''' Lookup row for a consultation event with its date range, optional contact window and academic
''' year, slot settings and flags.
''' </summary>
Public Interface ILKConsultationEventViewModel
    Inherits ILKBaseViewModel
    Property LKConsultationEventModel() As Models.LKConsultationEventModel
    ReadOnly Property ConsultationEventDsc As String
    ReadOnly Property [Virtual] As Boolean
    ReadOnly Property FromDate As Date
    ReadOnly Property ToDate As Date
    ReadOnly Property AcademicYear As Guid?
    ReadOnly Property ContactFrom As Date?
    ReadOnly Property ContactTo As Date?
    ''' <summary>
    ''' TimeSlotDuration and GapDuration are Integers, and this contract does not fix their unit.
    ''' </summary>
    ReadOnly Property TimeSlotDuration As Integer
    ReadOnly Property GapDuration As Integer
    ReadOnly Property ConsultationOpen As Boolean
    ReadOnly Property FilterType As Byte
    ReadOnly Property AutomaticTermination As Boolean
    ReadOnly Property NotificationFrequency As Byte
    ''' <summary>
    ''' ServiceType is a String here, whereas other rows in these files hold ServiceType as a Guid.
    ''' </summary>
    ReadOnly Property ServiceType As String
End Interface
