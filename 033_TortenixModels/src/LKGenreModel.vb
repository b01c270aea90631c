' Holds one genre lookup row and exposes its key and Archive flag through ILKRowBaseModel, for
' code that handles lookup rows generically.
Imports Tortenix.Core

Public Class LKGenreModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    'Item set for LKGenre
    Public Property Genre() As System.Guid
    Public Property GenreDsc() As String
    Public Property Position() As Int32
    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    'Generic access to ID field
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.Genre
        End Get
    End Property
End Class
