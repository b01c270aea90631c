''' <summary>
''' Evidence row for one applicant, described by MediaType and FileExtension strings and a LinkURL.
''' Its provided date is non-nullable.
''' </summary>
Public Interface ILKAuditionEvidenceViewModel
    Inherits ILKBaseViewModel
    Property LKAuditionEvidenceModel() As Models.LKAuditionEvidenceModel
    ReadOnly Property AuditionApplicant As Guid
    ReadOnly Property AuditionEvidenceDsc As String
    ReadOnly Property MediaType As String
    ReadOnly Property FileExtension As String
    ReadOnly Property LinkURL As String
    ReadOnly Property DateEvidenceProvided As Date
End Interface
