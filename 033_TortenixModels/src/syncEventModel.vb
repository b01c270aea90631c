' Flat data carrier for one event record. It extends Xperios.Core.BaseModel rather than the
' unqualified BaseModel that LKEventExtraModel inherits. Every property is an auto-property marked
' DataMember, so the class only holds state and has no behaviour or required call order. Its
' EventID matches LKEventExtraModel.EventID.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class syncEventModel
  Inherits Xperios.Core.BaseModel

  Public Sub New()
  End Sub

  <DataMember>
  Public Property EventID As Guid
  <DataMember>
  Public Property EventDsc As String
  <DataMember>
  Public Property CentreID As Guid
  <DataMember>
  Public Property VenueDsc As String
  ''' <summary>
  ''' VenueRoom is a nullable Guid, so an event can carry a venue description with no room key.
  ''' </summary>
  <DataMember>
  Public Property VenueRoom As Guid?
  <DataMember>
  Public Property StartDate As Date
  <DataMember>
  Public Property EndDate As Date
  <DataMember>
  Public Property Frequency As String
  <DataMember>
  Public Property FullDsc As String
  <DataMember>
  Public Property Audience As String
  <DataMember>
  Public Property ActivitySection As Guid?
  <DataMember>
  Public Property ActivityLevel As Guid?
  <DataMember>
  Public Property EventCode As String
  <DataMember>
  Public Property MinimumRequirements As String
  <DataMember>
  Public Property Instructions As String
  ''' <summary>
  ''' AgeFrom and AgeTo are Bytes, so ages are limited to 0 through 255 and a negative value cannot
  ''' be stored.
  ''' </summary>
  <DataMember>
  Public Property AgeFrom As Byte
  <DataMember>
  Public Property AgeTo As Byte
  <DataMember>
  Public Property ServiceType As Guid
  <DataMember>
  Public Property Cost As Decimal
  <DataMember>
  Public Property Deposit As Decimal
  <DataMember>
  Public Property LeadDelegateCost As Decimal
  <DataMember>
  Public Property AdditionalInformationForm As Guid?
  <DataMember>
  Public Property Capacity As Integer
  <DataMember>
  Public Property Threshold As Integer
  <DataMember>
  Public Property OverCapacityOption As Byte
  <DataMember>
  Public Property LedgerCode As Guid
  <DataMember>
  Public Property EventStatus As String
  <DataMember>
  Public Property ActivityCancelReason As Guid?
  <DataMember>
  Public Property CreatedBy As Guid?
  <DataMember>
  Public Property ApprovedBy As Guid?
  ''' <summary>
  ''' VATCode is a non-nullable Guid here, whereas LKEventExtraModel.VATCode is Guid?, so copying
  ''' between the two needs an explicit choice for the Nothing case.
  ''' </summary>
  <DataMember>
  Public Property VATCode As Guid
  <DataMember>
  Public Property ApplicantsRequireApproval As Boolean
  <DataMember>
  Public Property EvidenceRequired As Boolean
  <DataMember>
  Public Property EvidenceDsc As String
  <DataMember>
  Public Property PrimaryTeacherID As Guid?
  ''' <summary>
  ''' OpenDate, CloseDate and PaymentDueBy are non-nullable Dates, so an unset value reads as
  ''' Date.MinValue rather than Nothing.
  ''' </summary>
  <DataMember>
  Public Property OpenDate As Date
  <DataMember>
  Public Property CloseDate As Date
  <DataMember>
  Public Property OfferInstallments As Boolean
  <DataMember>
  Public Property PaymentDueBy As Date
  <DataMember>
  Public Property RequestExperience As Boolean
  <DataMember>
  Public Property RequestReason As Boolean
  <DataMember>
  Public Property ImageExists As Boolean
  <DataMember>
  Public Property Archive As Boolean

End Class
