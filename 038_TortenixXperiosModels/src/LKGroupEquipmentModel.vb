' Describes an equipment item that belongs to a group. It holds the item's cost and whether it is
' mandatory. It also records whether a size is required, with an example size to show.
Imports Tortenix.Xperios.Core

Public Class LKGroupEquipmentModel : Inherits BaseModel : Implements ILKRowBaseModel
    <Runtime.Serialization.DataMember>
    Public Property GroupEquipment As Guid
    <Runtime.Serialization.DataMember>
    Public Property GroupEquipmentDsc As String
    <Runtime.Serialization.DataMember>
    Public Property GroupID As Guid
    <Runtime.Serialization.DataMember>
    Public Property SizeRequired As Boolean
    <Runtime.Serialization.DataMember>
    Public Property SizeExample As String
    <Runtime.Serialization.DataMember>
    Public Property Mandatory As Boolean
    <Runtime.Serialization.DataMember>
    Public Property Cost As Decimal
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Reads through to GroupEquipment, so ID and that key always hold the same value.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.GroupEquipment
        End Get
    End Property
End Class
