' Holds one equipment order row that links GroupMemberID to a GroupEquipment key, and exposes its
' own key and Archive flag through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKGroupEquipmentOrderModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    'Item set for LKGroupEquipmentOrder
    Public Property GroupEquipmentOrder() As System.Guid
    Public Property GroupMemberID() As System.Guid
    Public Property GroupEquipment() As System.Guid
    Public Property OrderDate() As System.DateTime
    Public Property Size() As String
    Public Property Qty() As System.Int32
    Public Property GoodsValue() As System.Decimal
    ''' <summary>
    ''' VATRate is a Single while GoodsValue and VATValue are Decimal, so arithmetic that combines
    ''' them needs a conversion.
    ''' </summary>
    Public Property VATRate() As System.Single
    Public Property VATValue() As System.Decimal
    ''' <summary>
    ''' This is the only key in this model that may hold no value.
    ''' </summary>
    Public Property InvoiceTransID() As Nullable(Of System.Guid)
    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    'Generic access to ID field
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.GroupEquipmentOrder
        End Get
    End Property
End Class
