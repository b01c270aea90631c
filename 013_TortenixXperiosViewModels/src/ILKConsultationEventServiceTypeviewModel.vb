''' <summary>
''' Row naming what a consultation event covers: a required category plus any of a set of optional
''' target keys and a description.
''' </summary>
Public Interface ILKConsultationEventServiceTypeViewModel
    Inherits ILKBaseViewModel
    Property LKConsultationEventServiceTypeModel() As Models.LKConsultationEventServiceTypeModel
    ReadOnly Property ConsultationEvent As Guid
    ReadOnly Property ServiceTypeCategory As Byte
    ''' <summary>
    ''' Every target key from here down is nullable, so a row may name any mix of them. Only
    ''' ConsultationEvent and ServiceTypeCategory always hold a value.
    ''' </summary>
    ReadOnly Property ServiceType As Guid?
    ReadOnly Property VenueID As Guid?
    ReadOnly Property ActivityID As Guid?
    ReadOnly Property TeacherID As Guid?
    ReadOnly Property SchoolID As Guid?
    ReadOnly Property CentreID As Guid?
    ReadOnly Property GroupID As Guid?
    ReadOnly Property EventID As Guid?
    ReadOnly Property Audition As Guid?
    ReadOnly Property ExamSession As Guid?
    ReadOnly Property Study As Guid?
    ReadOnly Property ActivityPlan As Guid?
    ReadOnly Property Description As String
End Interface
