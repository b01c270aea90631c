''' <summary>
''' Looks up the MIME type of a file from its extension alone, not from its contents, through the
''' MimeTypesMap package's table. An unknown extension gives "application/octet-stream".
''' </summary>
Public Class MimeTypeMap

    ''' <summary>
    ''' Extension holds its leading dot, as Path.GetExtension gives it, for example ".txt".
    ''' </summary>
    Public Shared Function GetExtensionMimeType(Extension As String) As String
        Return HeyRed.Mime.MimeTypesMap.GetMimeType("file" & Extension)
    End Function

    Public Shared Function GetFileNameMimeType(FileName As String) As String
        Return HeyRed.Mime.MimeTypesMap.GetMimeType(FileName)
    End Function

End Class
