' Holds one result of a contact-association lookup by email: a record type code, the association
' ID, email, names, an Individual integer and an optional ZendevioID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactAssociation_SelectByEmailModel
    Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        Me.RecordType = 0
        ' Unlike the partner-or-child model, the association ID starts as Guid.Empty rather than a
        ' new random Guid.
        Me.ContactAssociation = Guid.Empty
        Me.Email = ""
        Me.FirstName = ""
        Me.LastName = ""
        Me.ContactName = ""
        Me.Individual = 0
        Me.ZendevioID = Nothing
    End Sub
#End Region

#Region "Properties"
    <DataMember>
    Public Property RecordType() As Integer

    <DataMember>
    Public Property ContactAssociation() As Guid

    <DataMember>
    Public Property Email() As String

    <DataMember>
    Public Property FirstName() As String

    <DataMember>
    Public Property LastName() As String

    <DataMember>
    Public Property ContactName() As String

    <DataMember>
    Public Property Individual() As Integer

    <DataMember>
    Public Property ZendevioID() As Guid?

#End Region

End Class
