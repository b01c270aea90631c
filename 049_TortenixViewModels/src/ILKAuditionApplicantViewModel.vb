' Declares a view model for an audition applicant. It combines application, fee, bursary, VAT and
' leave or change-request fields with audition, name and transaction values. The model is the only
' member declared here that has a setter.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKAuditionApplicantViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKAuditionApplicantModel As LKAuditionApplicantModel

  ReadOnly Property Audition As Guid
  ReadOnly Property PupilID As Guid
  ReadOnly Property Debtor As Guid
  ReadOnly Property Booker As Guid
  ''' <summary>
  ''' InvoiceTransID is nullable, so an application can exist with no invoice linked; callers must
  ''' check HasValue before using it.
  ''' </summary>
  ReadOnly Property InvoiceTransID As Guid?
  ReadOnly Property Status As String
  ReadOnly Property ApplicationDateTime As Date
  ReadOnly Property ApplicationRef As String
  ReadOnly Property Fee As Decimal
  ReadOnly Property DiscountCodeID As Guid?
  ReadOnly Property DiscountCodeAmt As Decimal
  ReadOnly Property Bursary1 As Guid?
  ReadOnly Property Bursary2 As Guid?
  ReadOnly Property Bursary1Amt As Decimal
  ReadOnly Property Bursary2Amt As Decimal
  ReadOnly Property VATCode As Guid
  ''' <summary>
  ''' VATRate is Single while the money fields are Decimal. In Visual Basic, Decimal multiplied by
  ''' Single gives a Single, so convert the rate to Decimal before computing VAT to keep decimal
  ''' precision.
  ''' </summary>
  ReadOnly Property VATRate As Single
  ReadOnly Property GoodsValue As Decimal
  ReadOnly Property VATValue As Decimal
  ReadOnly Property InterestSource As Guid?
  ReadOnly Property AdditionalInformationForm As Guid?
  ''' <summary>
  ''' ApplicationDateTime is a plain Date and always carries a value, while LeaveRequestDate,
  ''' FinishDate and ChangeRequestDate are nullable and may all be empty.
  ''' </summary>
  ReadOnly Property LeaveRequestDate As Date?
  ReadOnly Property LeaveRequestInfo As String
  ReadOnly Property LeaveReason As Guid?
  ReadOnly Property LeaveReasonInfo As String
  ReadOnly Property FinishDate As Date?
  ReadOnly Property ChangeRequestDate As Date?
  ReadOnly Property ChangeRequestInfo As String
  ReadOnly Property Reason As String
  ReadOnly Property Experience As String

  ReadOnly Property AuditionDsc As String
  ReadOnly Property ServiceType As Guid
  ReadOnly Property FirstName As String
  ReadOnly Property LastName As String
  ReadOnly Property BlockAllCommunication As Boolean
  ReadOnly Property TransValue As Decimal
  ReadOnly Property PaidValue As Decimal
#End Region

End Interface
