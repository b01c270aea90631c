' Carries the equipment order row's fields, marked with DataMember for data contract
' serialization, without the Archive flag or the ID interface of LKGroupEquipmentOrderModel.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class syncGroupEquipmentOrderModel
    Inherits BaseModel

    <DataMember> Public Property GroupEquipmentOrder() As System.Guid
    <DataMember> Public Property GroupMemberID() As System.Guid
    <DataMember> Public Property GroupEquipment() As System.Guid
    <DataMember> Public Property OrderDate() As System.DateTime
    <DataMember> Public Property Size() As String
    <DataMember> Public Property Qty() As System.Int32
    <DataMember> Public Property GoodsValue() As System.Decimal
    <DataMember> Public Property VATRate() As System.Single
    <DataMember> Public Property VATValue() As System.Decimal
    ''' <summary>
    ''' Nullable, so a serialized order may carry no invoice transaction reference.
    ''' </summary>
    <DataMember> Public Property InvoiceTransID() As Nullable(Of System.Guid)

End Class
