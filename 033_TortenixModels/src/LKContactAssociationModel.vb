' Holds one contact-association row as plain properties and presents it to ILKRowBaseModel
' consumers through the Archive flag and a derived ID.
Imports Tortenix.Core

Public Class LKContactAssociationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property ContactAssociation As Guid
    Public Property ContactID As Guid
    Public Property ChildContactID As Guid
    Public Property JobRole As Guid?
    Public Property IsPrimaryContact As Boolean
    Public Property JobTitle As String
    Public Property Persona As Guid?

    Public Property ContactName As String
    Public Property Title As String
    Public Property FirstName As String
    Public Property LastName As String

    Public Property JobRoleDsc As String
    Public Property PersonaDsc As String
    Public Property Tags As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no setter or backing field: it always returns the current ContactAssociation value,
    ''' so assigning that key also changes the ID seen through the interface.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ContactAssociation
        End Get
    End Property

End Class
