' Holds one SMS purchase: when it was made, how many messages were bought, a purchase order number
' and the user, keyed by TransID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SMSPurchaseLogModel
  Inherits ListBaseModel

  <DataMember()>
  Public Property TransID As Guid = Guid.NewGuid

  <DataMember()>
  Public Property PurchaseDateTime As Date = Date.Now

  <DataMember()>
  Public Property NoOfMsgs As Integer = 0

  <DataMember()>
  Public Property PurchaseOrderNo As String = ""

  <DataMember()>
  Public Property UserID As Guid = Guid.Empty

End Class
