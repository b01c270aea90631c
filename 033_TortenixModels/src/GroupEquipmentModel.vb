' Holds one serializable equipment item belonging to a group. It records whether a size must be
' given, with an example size, whether the item is mandatory, and its cost.
Imports System.Runtime.Serialization

Public Class GroupEquipmentModel
  Inherits Xperios.Core.ListBaseModel

  <DataMember>
  Public Property GroupEquipment As Guid

  <DataMember>
  Public Property GroupEquipmentDsc As String

  <DataMember>
  Public Property GroupID As Guid

  <DataMember>
  Public Property SizeRequired As Boolean

  <DataMember>
  Public Property SizeExample As String

  <DataMember>
  Public Property Mandatory As Boolean

  <DataMember>
  Public Property Cost As Decimal

#Region "Constructors..."

  Public Sub New()
    Me.GroupEquipment = Guid.NewGuid
    Me.GroupEquipmentDsc = ""
    ' Unlike the item's own key, GroupID starts as Guid.Empty rather than a new Guid, so a new
    ' item points at no group until one is assigned.
    Me.GroupID = Guid.Empty
    Me.SizeRequired = False
    Me.SizeExample = ""
    Me.Mandatory = False
    Me.Cost = 0.00
  End Sub

#End Region

End Class
