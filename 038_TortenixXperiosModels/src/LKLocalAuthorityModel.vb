Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
'''Represents a Local Authority for LKLocalAuthority table
''' </summary>
''' <remarks>
'''LocalAuthority Guid PK
'''LocalAuthorityDsc str
'''LocalAuthorityNo str
'''ArchiveAll IDs For this table are Guids
''' </remarks>
Public Class LKLocalAuthorityModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember> Public Property LocalAuthority As Guid
    <DataMember> Public Property LocalAuthorityDsc As String
    ''' <summary>
    ''' As a String, the number keeps leading zeros, so "0123" is not shortened to 123.
    ''' </summary>
    <DataMember> Public Property LocalAuthorityNo As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID always returns LocalAuthority.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.LocalAuthority
        End Get
    End Property
End Class
