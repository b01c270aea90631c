' Holds one summary row that links a contact's name, email, phone and business details with a
' payment vehicle's last digits, paid amount, type, security key and transaction reference, plus
' an activity and application reference, as a ListBaseModel item. Every property is marked
' DataMember for System.Runtime.Serialization.
Imports System.Runtime.Serialization

Public Class PaymentVehicle_SelectIncompleteSummaryModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

  ''' <summary>
  ''' ContactID and ServiceType are nullable, so Nothing marks a missing key. Email, Title,
  ''' FirstName, LastName, ActivityDsc and ApplicationRef also start as Nothing, while the other
  ''' text fields start as "" and PaymentVehicle starts as Guid.Empty.
  ''' </summary>
  <DataMember()>
  Public Property ContactID As Guid?
  <DataMember()>
  Public Property Email As String
  <DataMember()>
  Public Property Title As String
  <DataMember()>
  Public Property FirstName As String
  <DataMember()>
  Public Property LastName As String
  <DataMember()>
  Public Property FromEmail As String = ""
  <DataMember()>
  Public Property TelNo As String = ""
  <DataMember()>
  Public Property BusinessName As String = ""
  <DataMember()>
  Public Property CultureCode As String = ""
  <DataMember()>
  Public Property PaymentVehicle As Guid = Guid.Empty
  <DataMember()>
  Public Property Last4Digits As String = ""
  <DataMember()>
  Public Property PaidAmount As Decimal = 0
  <DataMember()>
  Public Property PaymentVehicleType As Integer = 0
  <DataMember()>
  Public Property SecurityKey As String = ""
  <DataMember()>
  Public Property PaymentTransactionRef As String = ""
  <DataMember()>
  Public Property ActivityDsc As String
  <DataMember()>
  Public Property ApplicationRef As String
  <DataMember()>
  Public Property ServiceType As Guid?
End Class
