' Holds one contact association row linking ContactID to ChildContactID, with role, persona,
' portal and contact details carried alongside the link. ILKRowBaseModel.ID returns
' ContactAssociation, so interface-based code and direct property access see the same key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKContactAssociationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ContactAssociation As Guid
    <DataMember>
    Public Property ContactID As Guid
    <DataMember>
    Public Property ChildContactID As Guid
    ''' <summary>
    ''' JobRole and Persona are optional Guid keys, while JobRoleDsc and PersonaDsc hold their text
    ''' separately; nothing here keeps each pair in step.
    ''' </summary>
    <DataMember>
    Public Property JobRole As Guid?
    <DataMember>
    Public Property IsPrimaryContact As Boolean
    <DataMember>
    Public Property JobTitle As String
    <DataMember>
    Public Property Persona As Guid?
    <DataMember>
    Public Property PortalAccess As Boolean
    <DataMember>
    Public Property Email As String
    <DataMember>
    Public Property SignSLAs As Boolean
    <DataMember>
    Public Property ContactName As String
    <DataMember>
    Public Property Title As String
    <DataMember>
    Public Property FirstName As String
    <DataMember>
    Public Property LastName As String
    <DataMember>
    Public Property Mobile1 As String
    <DataMember>
    Public Property ZendevioContactID As Guid?
    <DataMember>
    Public Property JobRoleDsc As String
    <DataMember>
    Public Property PersonaDsc As String
    <DataMember>
    Public Property Tags As String

    ''' <summary>
    ''' Archive has no DataMember attribute, unlike every other settable property in this class.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ContactAssociation
        End Get
    End Property
End Class
