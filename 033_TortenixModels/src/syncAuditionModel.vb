' Carries the same audition fields as LKAuditionModel, each with the same name and type, and marks
' every one DataMember so serialization writes and reads it. Unlike that model it implements no
' row interface and has no ID, so callers use Audition directly as the key.
Imports System
Imports System.Runtime.Serialization
Public Class syncAuditionModel : Inherits Tortenix.Xperios.Core.BaseModel

  Public Sub New()
    MyBase.New()
  End Sub

#Region "Interface"
  <DataMember>
  Public Property Audition As Guid
  <DataMember>
  Public Property AuditionDsc As String
  <DataMember>
  Public Property AuditionCode As String
  <DataMember>
  Public Property ServiceType As Guid
  <DataMember>
  Public Property StartDate As Date
  <DataMember>
  Public Property EndDate As Date
#End Region

#Region "Tortenix"
  <DataMember>
  Public Property FullDsc As String
  <DataMember>
  Public Property Audience As String
  ''' <summary>
  ''' Nullable Guids let a section, level or form be absent, whereas the non-nullable Guid fields
  ''' always hold a value, possibly Guid.Empty.
  ''' </summary>
  <DataMember>
  Public Property ActivitySection As Guid?
  <DataMember>
  Public Property ActivityLevel As Guid?
  <DataMember>
  Public Property MinimumRequirements As String
  <DataMember>
  Public Property Instructions As String
  <DataMember>
  Public Property AgeFrom As Byte
  <DataMember>
  Public Property AgeTo As Byte
  <DataMember>
  Public Property Cost As Decimal
  <DataMember>
  Public Property LedgerCode As Guid
  <DataMember>
  Public Property AuditionStatus As String
  <DataMember>
  Public Property VATCode As Guid
  <DataMember>
  Public Property AdditionalInformationForm As Guid?
  <DataMember>
  Public Property EvidenceRequired As Boolean
  <DataMember>
  Public Property EvidenceDsc As String
  <DataMember>
  Public Property RequestExperience As Boolean
  <DataMember>
  Public Property RequestReason As Boolean
  <DataMember>
  Public Property OpenDate As Date
  <DataMember>
  Public Property CloseDate As Date
  ''' <summary>
  ''' CourseStartDate may be Nothing, while OpenDate and CloseDate always carry a Date.
  ''' </summary>
  <DataMember>
  Public Property CourseStartDate As Date?
  <DataMember>
  Public Property AuditionResultForm As Guid?
  <DataMember>
  Public Property ImageExists As Boolean
  ''' <summary>
  ''' Archive here is a plain serialized flag with no interface attached.
  ''' </summary>
  <DataMember>
  Public Property Archive As Boolean
#End Region

End Class
