' Holds a ward with its description and an optional LocalAuthority key. ID returns the Ward key to
' ILKRowBaseModel callers.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKWardModel : Inherits BaseModel : Implements ILKRowBaseModel
    <DataMember>
    Public Property Ward As Guid

    <DataMember>
    Public Property WardDsc As String

    ''' <summary>
    ''' Nullable, so a ward may have no local authority set.
    ''' </summary>
    <DataMember>
    Public Property LocalAuthority As Guid?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Ward
        End Get
    End Property

End Class
