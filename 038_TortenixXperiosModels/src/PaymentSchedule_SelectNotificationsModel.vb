' Holds one row of a payment schedule notification listing, with each property marked as a
' serializable data member. The row carries the schedule and line ids, the amount, the card and
' customer references, and the debtor's name and email, plus reply and enquiry contacts. Most
' fields start empty, so a new instance can be read before it is filled; the exceptions are noted
' at each.
Imports System.Runtime.Serialization

Public Class PaymentSchedule_SelectNotificationsModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

  <DataMember()>
  Public Property PaymentSchedule As Guid = Guid.NewGuid
  <DataMember()>
  Public Property PaymentScheduleLine As Guid = Guid.Empty
  <DataMember()>
  Public Property Amount As Decimal = 0
  <DataMember()>
  Public Property CardTransRef As String = ""
  <DataMember()>
  Public Property CustomerRef As String = ""
  <DataMember()>
  Public Property Debtor As Guid = Guid.Empty
  <DataMember()>
  Public Property Narrative As String = ""
  <DataMember()>
  Public Property ServiceType As Guid = Guid.Empty
  <DataMember()>
  Public Property SourceType As Integer = 0
  <DataMember()>
  Public Property ScheduleDate As Date = Date.Now
  ''' <summary>
  ''' Byte holds 0 to 255; assigning a larger count throws OverflowException.
  ''' </summary>
  <DataMember()>
  Public Property Attempts As Byte = 0
  <DataMember()>
  Public Property Last4Digits As String = ""
  ''' <summary>
  ''' Nullable, so Nothing can be told apart from Guid.Empty.
  ''' </summary>
  <DataMember()>
  Public Property InvoiceTransID As Guid?
  <DataMember()>
  Public Property Status As String = ""
  <DataMember()>
  Public Property Expires As String = ""
  <DataMember()>
  Public Property DebtorTitle As String = ""
  <DataMember()>
  Public Property DebtorFirstName As String = ""
  <DataMember()>
  Public Property DebtorLastName As String = ""
  <DataMember()>
  Public Property DebtorEmail As String = ""
  ''' <summary>
  ''' Nothing until set, unlike the "" defaults above.
  ''' </summary>
  <DataMember()>
  Public Property ReplyEmail As String
  ''' <summary>
  ''' Like ReplyEmail, this is Nothing until it is set.
  ''' </summary>
  <DataMember()>
  Public Property EnquiryTelNo As String
End Class
