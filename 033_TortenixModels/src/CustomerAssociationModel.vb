Imports System.Runtime.Serialization

''' <summary>
''' Links a customer to a Zendevio record. This is a list model, not a record card, so there are
''' no table or record ID overrides.
''' </summary>
Public Class CustomerAssociationModel : Inherits Xperios.Core.ListBaseModel
  <DataMember()>
  Public Property CustomerAssociation As Guid
  <DataMember()>
  Public Property CustomerID As Guid
  <DataMember()>
  Public Property ZendevioID As Guid

  Public Sub New()
    CustomerAssociation = Guid.NewGuid
    ' Both IDs stay Guid.Empty until a customer and a Zendevio record are assigned.
    CustomerID = Guid.Empty
    ZendevioID = Guid.Empty
  End Sub

End Class
