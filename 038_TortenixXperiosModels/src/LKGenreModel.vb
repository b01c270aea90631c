' Row model for a genre, where ID returns the Genre Guid.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKGenreModel
    Inherits Core.BaseModel
    Implements ILKRowBaseModel
    <DataMember> Public Property Genre As Guid
    <DataMember> Public Property GenreDsc As String
    ''' <summary>
    ''' Position is a plain Integer defaulting to 0, and nothing here checks it for duplicates or
    ''' range.
    ''' </summary>
    <DataMember> Public Property Position As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Genre
        End Get
    End Property
End Class
