' Represents one equipment order placed for a group member. It ties the member to a GroupEquipment
' item and records the order date, size, quantity, goods value and VAT code.
Imports Tortenix.Xperios.Core

Public Class LKGroupEquipmentOrderModel : Inherits BaseModel : Implements ILKRowBaseModel
    <Runtime.Serialization.DataMember>
    Public Property GroupEquipmentOrder As Guid
    <Runtime.Serialization.DataMember>
    Public Property GroupMemberID As Guid
    <Runtime.Serialization.DataMember>
    Public Property GroupEquipment As Guid
    <Runtime.Serialization.DataMember>
    Public Property OrderDate As Date
    <Runtime.Serialization.DataMember>
    Public Property [Size] As String
    <Runtime.Serialization.DataMember>
    Public Property Qty As Integer
    <Runtime.Serialization.DataMember>
    Public Property GoodsValue As Decimal
    <Runtime.Serialization.DataMember>
    Public Property VATCode As Guid
    ''' <summary>
    ''' This is nullable, so an order can be held without an invoice transaction attached.
    ''' </summary>
    <Runtime.Serialization.DataMember>
    Public Property InvoiceTransID As Guid?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Reads through to GroupEquipmentOrder, which gives ILKRowBaseModel callers the order's key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.GroupEquipmentOrder
        End Get
    End Property
End Class
