' Represents one row that links an audition to a genre by their Guid keys, and exposes its own key
' and archive flag through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKAuditionGenreModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property AuditionGenre As System.Guid
    Public Property Audition As System.Guid
    Public Property Genre As System.Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Reads straight from AuditionGenre, so setting that key also changes the ID seen through the
    ''' interface.
    ''' </summary>
    Public ReadOnly Property ID As System.Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionGenre
        End Get
    End Property

End Class
