' Holds one group equipment lookup row and exposes its GroupEquipment GUID and Archive flag
' through ILKRowBaseModel, for generic lookup-row handling.
Imports Tortenix.Core

Public Class LKGroupEquipmentModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    'Item set for LKGroupEquipment
    Public Property GroupEquipment() As System.Guid
    Public Property GroupEquipmentDsc() As String
    Public Property GroupID() As System.Guid
    Public Property SizeRequired() As System.Boolean
    Public Property SizeExample() As String
    Public Property Mandatory() As System.Boolean
    Public Property Cost() As System.Decimal
    Public Property Archive() As System.Boolean Implements ILKRowBaseModel.Archive

    'Generic access to ID field
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' ID is read-only and mirrors GroupEquipment, so changing the key property changes
            ' what generic code sees as ID.
            Return Me.GroupEquipment
        End Get
    End Property
End Class
