''' <summary>
''' Model for tblSMSPurchaseLog
''' </summary>
Public Class SMSPurchaseLogModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

  ''' <summary>
  ''' Each new instance gets its own key from Guid.NewGuid, while CustomerID starts as Guid.Empty
  ''' until a customer is assigned.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property TransID As Guid = Guid.NewGuid
  <Runtime.Serialization.DataMember()> Public Property CustomerID As Guid = Guid.Empty
  ''' <summary>
  ''' The purchase time defaults to the local clock at construction.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property PurchaseDateTime As Date = DateTime.Now
  <Runtime.Serialization.DataMember()> Public Property NoOfMsgs As Integer = 0
  <Runtime.Serialization.DataMember()> Public Property PurchaseOrderNo As String = ""
End Class
