' Carries a contact association for data-contract serialization, linking ContactID to
' ChildContactID; JobRole and Persona may be Nothing.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class syncContactAssociationModel
    Inherits BaseModel
    <DataMember> Public Property ContactAssociation As Guid
    <DataMember> Public Property ContactID As Guid
    <DataMember> Public Property ChildContactID As Guid
    <DataMember> Public Property JobRole As Guid?
    <DataMember> Public Property IsPrimaryContact As Boolean
    <DataMember> Public Property JobTitle As String
    <DataMember> Public Property Persona As Guid?
    <DataMember> Public Property Tags As String
End Class
