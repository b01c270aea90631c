''' <summary>
''' Defines nothing beyond inheritance, so UserControlBaseView governs all its behaviour.
''' </summary>
Public Class ucAuditionGenre
    Inherits UserControlBaseView



End Class
