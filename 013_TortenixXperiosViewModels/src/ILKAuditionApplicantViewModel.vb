''' <summary>
''' Applicant row for an audition. Unlike the other rows here, it extends ILKPupilActivityViewModel,
''' so it carries those members plus the audition key, reason, experience text and academic year.
''' </summary>
Public Interface ILKAuditionApplicantViewModel
    Inherits ILKPupilActivityViewModel
    Property LKAuditionApplicantModel() As Models.LKAuditionApplicantModel
    ReadOnly Property Audition As Guid
    ReadOnly Property Reason As String
    ReadOnly Property Experience As String
    ReadOnly Property AuditionDsc As String
    ReadOnly Property ServiceTypeDsc As String
    ReadOnly Property ServiceTypeCategory As Byte
    ReadOnly Property AcademicYear As Guid
End Interface
