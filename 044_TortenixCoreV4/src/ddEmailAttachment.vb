''' <summary>
''' Holds one attachment's bytes, its name, and a single-byte type value.
''' </summary>
Public Class ddEmailAttachment


#Region "Properties"

    Public Attachment As Byte()
    Public AttachmantName As String
    Public AttachmentType As Byte

#End Region

End Class
