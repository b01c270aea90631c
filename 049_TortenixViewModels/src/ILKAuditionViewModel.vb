' Declares a view model for an audition. It exposes schedule, description, eligibility, cost,
' status, evidence and form settings as read-only values beside a settable model.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionModel As LKAuditionModel

  ReadOnly Property AuditionDsc As String
  ReadOnly Property AuditionCode As String
  ReadOnly Property ServiceType As Guid
  ReadOnly Property StartDate As Date
  ReadOnly Property EndDate As Date
  ReadOnly Property FullDsc As String
  ReadOnly Property Audience As String
  ReadOnly Property ActivitySection As Guid?
  ReadOnly Property ActivityLevel As Guid?
  ReadOnly Property MinimumRequirements As String
  ReadOnly Property Instructions As String
  ''' <summary>
  ''' AgeFrom and AgeTo are Bytes, so each ranges from 0 to 255. Any ordering between them is not
  ''' enforced by these declarations.
  ''' </summary>
  ReadOnly Property AgeFrom As Byte
  ReadOnly Property AgeTo As Byte
  ReadOnly Property Cost As Decimal
  ReadOnly Property LedgerCode As Guid
  ReadOnly Property AuditionStatus As String
  ReadOnly Property VATCode As Guid
  ReadOnly Property AdditionalInformationForm As Guid?
  ReadOnly Property EvidenceRequired As Boolean
  ReadOnly Property EvidenceDsc As String
  ReadOnly Property RequestExperience As Boolean
  ReadOnly Property RequestReason As Boolean
  ''' <summary>
  ''' OpenDate and CloseDate are required Dates, whereas CourseStartDate, like the form links, is
  ''' nullable and may be unset.
  ''' </summary>
  ReadOnly Property OpenDate As Date
  ReadOnly Property CloseDate As Date
  ReadOnly Property CourseStartDate As Date?
  ReadOnly Property AuditionResultForm As Guid?
  ReadOnly Property ImageExists As Boolean

#End Region

End Interface
