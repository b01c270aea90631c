''' <summary>
''' Lookup row describing an audition in full: code, service type, academic year, audience, age
''' range, cost, ledger and VAT keys, status, evidence and form settings, open and close dates, and
''' tags. All are read-only beside the settable model.
''' </summary>
Public Interface ILKAuditionViewModel
    Inherits ILKBaseViewModel
    Property LKAuditionModel() As Models.LKAuditionModel
    ReadOnly Property AuditionDsc As String
    ReadOnly Property AuditionCode As String
    ReadOnly Property ServiceType As Guid
    ''' <summary>
    ''' StartDate, EndDate, OpenDate and CloseDate are non-nullable. Among the dates, only
    ''' CourseStartDate may be Nothing.
    ''' </summary>
    ReadOnly Property StartDate As Date
    ReadOnly Property EndDate As Date
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property FullDsc As String
    ReadOnly Property Audience As String
    ReadOnly Property ActivitySection As Guid?
    ReadOnly Property ActivityLevel As Guid?
    ReadOnly Property MinimumRequirements As String
    ReadOnly Property Instructions As String
    ''' <summary>
    ''' AgeFrom and AgeTo are Bytes, so ages range from 0 to 255. No ordering between the two is
    ''' enforced here.
    ''' </summary>
    ReadOnly Property AgeFrom As Byte
    ReadOnly Property AgeTo As Byte
    ReadOnly Property Cost As Decimal
    ReadOnly Property LedgerCode As Guid
    ReadOnly Property AuditionStatus As String ' Primary Status / Usage Status 
    ReadOnly Property VATCode As Guid
    ReadOnly Property AdditionalInformationForm As Guid?
    ReadOnly Property EvidenceRequired As Integer
    ReadOnly Property EvidenceDsc As String
    ReadOnly Property RequestExperience As Boolean
    ReadOnly Property RequestReason As Boolean
    ReadOnly Property OpenDate As Date
    ReadOnly Property CloseDate As Date
    ReadOnly Property CourseStartDate As Date?
    ''' <summary>
    ''' AdditionalInformationForm and AuditionResultForm are nullable keys, so an audition may have
    ''' neither form.
    ''' </summary>
    ReadOnly Property AuditionResultForm As Guid?
    ReadOnly Property ImageExists As Boolean
    ReadOnly Property Tags As String
End Interface
