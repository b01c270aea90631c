''' <summary>
''' Declares an empty class with no members, properties or behaviour.
''' </summary>
Public Class TextBlockExtension
End Class
