' Mail attachment with BaseModel change tracking. Each instance gets a fresh random ID, and its
' text fields start empty.
Imports System.Runtime.Serialization

Public Class MailAttachmentModel
    Inherits BaseModel

    <DataMember>
    Public Property AttachmentID As Guid = Guid.NewGuid()
    <DataMember>
    Public Property AttachmentName As String = ""
    <DataMember>
    Public Property Attachment As Byte() = Nothing
    <DataMember>
    Public Property Disposition As String = ""
    <DataMember>
    Public Property AttachmentType As String = ""

    Public ReadOnly Property AttachmentAsString As String
        Get
            ' With no content this returns an empty string instead of Nothing, so callers need no
            ' null check.
            If Attachment Is Nothing Then
                Return ""
            Else
                Return Convert.ToBase64String(Attachment)
            End If
        End Get
    End Property
End Class
