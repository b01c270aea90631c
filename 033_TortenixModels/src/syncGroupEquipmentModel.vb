' Carries the group equipment row's fields, marked with DataMember for data contract
' serialization.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class syncGroupEquipmentModel
    Inherits BaseModel

    <DataMember> Public Property GroupEquipment() As System.Guid
    <DataMember> Public Property GroupEquipmentDsc() As String
    <DataMember> Public Property GroupID() As System.Guid
    <DataMember> Public Property SizeRequired() As System.Boolean
    <DataMember> Public Property SizeExample() As String
    <DataMember> Public Property Mandatory() As System.Boolean
    ''' <summary>
    ''' Unlike LKGroupEquipmentModel, this model has no Archive member, so it does not carry that
    ''' flag.
    ''' </summary>
    <DataMember> Public Property Cost() As System.Decimal

End Class
