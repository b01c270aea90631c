' Holds one tuition invite's booking choices as serializable properties on top of ListBaseModel:
' identifiers, matching description strings, discount, VAT, date and status values. Required links
' default to Guid.Empty, while optional ones are nullable and start as Nothing, so callers can
' tell a link that was never chosen from an empty identifier.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core


'''<summary>
''' The TuitionInvite_SelectBookingElementsModel class.
'''</summary>
Public Class TuitionInvite_SelectBookingElementsModel
  Inherits ListBaseModel

#Region " Properties & Fields "

  ''' <summary>
  ''' Unlike the other identifiers, this gets a fresh Guid whenever an instance is constructed, so
  ''' new models start with distinct invite keys.
  ''' </summary>
  <DataMember()>
  Public Property TuitionInvite As Guid = Guid.NewGuid()
  <DataMember()>
  Public Property AcademicYear As Guid = Guid.Empty
  <DataMember()>
  Public Property ActivityPlan As Guid = Guid.Empty
  <DataMember()>
  Public Property VenueID As Guid?
  <DataMember()>
  Public Property PupilID As Guid?
  <DataMember()>
  Public Property Debtor As Guid?
  <DataMember()>
  Public Property PupilFirstName As String = ""
  <DataMember()>
  Public Property DebtorFirstName As String = ""
  <DataMember()>
  Public Property DebtorLastName As String = ""
  <DataMember()>
  Public Property DebtorEmail As String = ""
  <DataMember()>
  Public Property TuitionActivityRate As Guid = Guid.Empty
  <DataMember()>
  Public Property TuitionRemission As Guid?
  <DataMember()>
  Public Property TuitionSubsidy As Guid?
  <DataMember()>
  Public Property TuitionDiscountDsc As String = ""
  <DataMember()>
  Public Property TuitionDiscount As Decimal = 0.00D
  ''' <summary>
  ''' The tuition rate is a plain Guid, but the hire rate, remission and subsidy are nullable, so a
  ''' booking can carry tuition with no hire element.
  ''' </summary>
  <DataMember()>
  Public Property HireActivityRate As Guid?
  <DataMember()>
  Public Property HireRemission As Guid?
  <DataMember()>
  Public Property HireSubsidy As Guid?
  <DataMember()>
  Public Property HireDiscountDsc As String = ""
  <DataMember()>
  Public Property HireDiscount As Decimal = 0.00D
  <DataMember()>
  Public Property TuitionActivityRateDsc As String = ""
  <DataMember()>
  Public Property HireActivityRateDsc As String = ""
  <DataMember()>
  Public Property TuitionRemissionDsc As String = ""
  <DataMember()>
  Public Property HireRemissionDsc As String = ""
  <DataMember()>
  Public Property TuitionSubsidyDsc As String = ""
  <DataMember()>
  Public Property HireSubsidyDsc As String = ""
  <DataMember()>
  Public Property DirectPurchase As Boolean = False
  <DataMember()>
  Public Property Status As String = ""
  <DataMember()>
  Public Property HireAvailable As Boolean = False
  ''' <summary>
  ''' Date.Now is read from the local clock, not UTC, at construction.
  ''' </summary>
  <DataMember()>
  Public Property InviteDate As Date = Date.Now
  <DataMember()>
  Public Property LedgerCode As Guid = Guid.Empty
  <DataMember()>
  Public Property VATCode As Guid?
  <DataMember()>
  Public Property VATRate As Single = 0
  ''' <summary>
  ''' These Byte options can hold only 0 to 255, and zero is the default.
  ''' </summary>
  <DataMember()>
  Public Property StartDateOverrun As Byte = 0
  <DataMember()>
  Public Property ServiceType As Guid = Guid.Empty
  <DataMember()>
  Public Property ServiceTypeCategory As Byte = 0
  <DataMember()>
  Public Property StartDateOption As Byte = 0
  <DataMember()>
  Public Property ActivityDsc As String = ""
  ''' <summary>
  ''' Unlike InviteDate, this has no default and stays Nothing until a value is assigned.
  ''' </summary>
  <DataMember()>
  Public Property ProcessedDate As Date?
  <DataMember()>
  Public Property ResourceGroup As Guid?
  <DataMember()>
  Public Property ResourceGroupDsc As String = ""


#End Region

End Class

#If CLIENT Then


#End If
