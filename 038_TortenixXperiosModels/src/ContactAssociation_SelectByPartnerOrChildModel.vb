' Holds one contact association between a contact and a child contact, with job role and persona
' IDs, job title, email, names and permission flags for primary contact, portal access, SLA
' signing and diary confirmation.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactAssociation_SelectByPartnerOrChildModel
    Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        ' Each new instance gets a random association ID; both contact IDs start as Guid.Empty.
        Me.ContactAssociation = Guid.NewGuid()
        Me.ContactID = Guid.Empty
        Me.ChildContactID = Guid.Empty
        ' JobRole and Persona are nullable, so Nothing leaves them with no value instead of
        ' Guid.Empty.
        Me.JobRole = Nothing
        ' All four Boolean flags start False and all strings start empty.
        Me.IsPrimaryContact = False
        Me.JobTitle = ""
        Me.Persona = Nothing
        Me.PortalAccess = False
        Me.Email = ""
        Me.SignSLAs = False
        Me.ConfirmDiary = False
        Me.ContactName = ""
        Me.FirstName = ""
        Me.LastName = ""
    End Sub
#End Region

#Region "Properties"
    <DataMember>
    Public Property ContactAssociation() As Guid

    <DataMember>
    Public Property ContactID() As Guid

    <DataMember>
    Public Property ChildContactID() As Guid

    <DataMember>
    Public Property JobRole() As Guid?

    <DataMember>
    Public Property IsPrimaryContact() As Boolean

    <DataMember>
    Public Property JobTitle() As String

    <DataMember>
    Public Property Persona() As Guid?

    <DataMember>
    Public Property PortalAccess() As Boolean

    <DataMember>
    Public Property Email() As String

    <DataMember>
    Public Property SignSLAs() As Boolean

    <DataMember>
    Public Property ConfirmDiary() As Boolean

    <DataMember>
    Public Property ContactName() As String

    <DataMember>
    Public Property FirstName() As String

    <DataMember>
    Public Property LastName() As String

#End Region
End Class
