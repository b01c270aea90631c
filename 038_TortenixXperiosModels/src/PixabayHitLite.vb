''' <summary>
''' Keeps six of PixabayHit's fields, the id, tags, type and three image URLs, without serialization
''' attributes.
''' </summary>
Public Class PixabayHitLite
    Public Property Id As Integer
    Public Property Tags As String
    Public Property Type As String
    Public Property PreviewURL As String
    Public Property WebformatURL As String
    Public Property LargeImageURL As String
End Class
