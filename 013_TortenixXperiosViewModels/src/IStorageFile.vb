''' <summary>
''' Declares a file held in memory: its file type, content type and content bytes.
''' </summary>
Public Interface IStorageFile
    Property FileType() As String
    Property ContentType() As String
    Property Content() As Byte()

End Interface
