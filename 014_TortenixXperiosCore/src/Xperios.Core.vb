''' <summary>
''' Holds a file's type, content type and raw bytes together.
''' </summary>
Public Class StorageFile

    Public Property FileType As String
    Public Property ContentType As String
    Public Property Content As Byte()

End Class
