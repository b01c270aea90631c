''' <summary>
''' Holds two type strings and the raw file bytes in memory.
''' </summary>
Partial Public Interface IStorageFile

End Interface
