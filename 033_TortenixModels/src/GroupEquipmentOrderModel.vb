' Holds one serializable equipment order that links a group member to a group equipment item. It
' records the date, size, quantity, goods value, VAT rate and VAT value, plus an optional invoice
' transaction.
Imports System.Runtime.Serialization

Public Class GroupEquipmentOrderModel
  Inherits Xperios.Core.ListBaseModel

  <DataMember>
  Public Property GroupEquipmentOrder As Guid

  <DataMember>
  Public Property GroupMemberID As Guid

  <DataMember>
  Public Property GroupEquipment As Guid

  <DataMember>
  Public Property OrderDate As Date

  <DataMember>
  Public Property Size As String

  <DataMember>
  Public Property Qty As Integer

  <DataMember>
  Public Property GoodsValue As Decimal

  <DataMember>
  Public Property VATRate As Single

  <DataMember>
  Public Property VATValue As Decimal

  <DataMember>
  Public Property InvoiceTransID As Guid?

#Region "Constructors..."

  Public Sub New()
    Me.GroupEquipmentOrder = Guid.NewGuid
    Me.GroupMemberID = Guid.Empty
    Me.GroupEquipment = Guid.Empty
    ' Date.Now holds the local time of construction, including the time of day, not only the date.
    Me.OrderDate = Date.Now
    Me.Size = ""
    Me.Qty = 0
    Me.GoodsValue = 0.00
    Me.VATRate = 0
    Me.VATValue = 0.00
    ' Nothing here means a new order starts with no link to an invoice transaction.
    Me.InvoiceTransID = Nothing
  End Sub

#End Region

End Class
