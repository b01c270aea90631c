' Holds a file's raw bytes together with its file type and content type.
Partial Public Interface IStorageFile

  Property FileType As String
  Property ContentType As String
  Property Content As Byte()

End Interface
