''' <summary>
''' Join row pairing one audition with one genre key.
''' </summary>
Public Interface ILKAuditionGenreViewModel
    Inherits ILKBaseViewModel
    Property LKAuditionGenreModel() As Models.LKAuditionGenreModel
    ReadOnly Property Audition As Guid
    ReadOnly Property Genre As Guid
End Interface
