Imports Tortenix.Core
Imports System.Runtime.Serialization
Partial Public Class ContactAssociationModel
    Inherits ListBaseModel
#Region "Properties"
    <DataMember>
    Public Property ContactAssociation As Guid
    <DataMember>
    Public Property ContactID As Guid
    <DataMember>
    Public Property ChildContactID As Guid
    <DataMember>
    Public Property JobRole As Guid?
    <DataMember>
    Public Property IsPrimaryContact As Boolean
    <DataMember>
    Public Property JobTitle As String
    <DataMember>
    Public Property Persona As Guid?
    <DataMember>
    Public Property Tags As String
#End Region

#Region "Constructor"
    Public Sub New()
        Me.ContactAssociation = Guid.NewGuid
        Me.ContactID = Guid.Empty
        Me.ChildContactID = Guid.Empty
        Me.JobRole = Nothing
        Me.IsPrimaryContact = Nothing
        Me.JobTitle = ""
        Me.Persona = Nothing
        Me.Tags = ""
    End Sub
#End Region

End Class
