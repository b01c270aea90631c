' Carries one customer association row on Core.ListBaseModel; CustomerAssociation gets a fresh
' Guid per instance while CustomerID starts at Guid.Empty, and text fields start empty.
Imports System.Runtime.Serialization

Public Class CustomerAssociation_SelectDetailedAssociationsModel
    Inherits Core.ListBaseModel

    <DataMember()>
    Public Property CustomerAssociation As Guid = Guid.NewGuid

    <DataMember()>
    Public Property CustomerID As Guid = Guid.Empty

    <DataMember()>
    Public Property CustomerNo As Integer = 0

    <DataMember()>
    Public Property CustomerPrefix As String = ""

    <DataMember()>
    Public Property ContactName As String = ""

End Class
