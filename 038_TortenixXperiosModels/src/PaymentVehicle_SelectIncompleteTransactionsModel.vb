' Holds one row of a payment vehicle listing of incomplete transactions, with each value marked as
' a serializable data member.
Imports System.Runtime.Serialization

Public Class PaymentVehicle_SelectIncompleteTransactionsModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

  <DataMember()>
  Public Property PaymentVehicle As Guid = Guid.NewGuid
  <DataMember()>
  Public Property SecurityKey As String = ""
  <DataMember()>
  Public Property Status As String = ""
  <DataMember()>
  Public Property PaidAmount As Decimal = 0
  <DataMember()>
  Public Property PaymentVehicleType As Integer = 0
  <DataMember()>
  Public Property PaymentEntityID As Guid = Guid.Empty
End Class
