Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
''' <summary>
''' Every member may arrive as Nothing; ZendevioContactID is nullable, so a parent need not carry
''' one.
''' </summary>
<DataContract()>
Public Class dtoParentMobile

    <DataMember()>
    Public Property RelationshipType As String

    <DataMember()>
    Public Property Name As String

    <DataMember()>
    Public Property Mobile As String

    <DataMember()>
    Public Property Landline As String

    <DataMember()>
    Public Property ZendevioContactID As Guid?

End Class
End Namespace
