' Holds one user row as a set of data-member properties and exposes it through ILKRowBaseModel,
' whose ID is read from UserID and whose Archive flag is stored separately.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKUserModel
    Inherits BaseModel

    Implements ILKRowBaseModel


    <DataMember()> Public Property UserID As Guid

    <DataMember()> Public Property EmailSignature As String

    <DataMember()> Public Property LicenceAllocated As Boolean

    <DataMember()> Public Property Theme As String

    <DataMember()> Public Property WorkEmail As String

    <DataMember()> Public Property Email As String

    <DataMember()> Public Property Title As String

    <DataMember()> Public Property FirstName As String

    <DataMember()> Public Property LastName As String

    <DataMember()> Public Property Mobile1 As String

    ''' <summary>
    ''' Nullable, so a user can have no linked contact, and Nothing is a valid value here.
    ''' </summary>
    <DataMember()> Public Property ZendevioContactID As Guid?

    <DataMember()> Public Property BlockAllCommunication As Boolean


    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Computed on every read from UserID, so assigning UserID also changes ID; ID has no setter of
    ''' its own.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return UserID
        End Get
    End Property

End Class
