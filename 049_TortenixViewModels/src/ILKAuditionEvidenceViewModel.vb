' Declares a view model for evidence that an audition applicant provided. The media type, file
' extension and link are strings, and the date the evidence was provided is required.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionEvidenceViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionEvidenceModel As LKAuditionEvidenceModel

  ReadOnly Property AuditionApplicant As Guid
  ReadOnly Property AuditionEvidenceDsc As String
  ReadOnly Property MediaType As String
  ReadOnly Property FileExtension As String
  ReadOnly Property LinkURL As String
  ReadOnly Property DateEvidenceProvided As Date

#End Region
End Interface
