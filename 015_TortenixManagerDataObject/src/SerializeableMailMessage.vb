Imports System.IO
Imports System.Net.Mail

''' <summary>
''' A mail message in a form the BinaryFormatter can write (MailMessage itself is not serializable):
''' addresses, subject, body, priority and the attachments' names, media types and contents. The mail
''' service receives it inside dtoTortenixMail.SerializedMailMessage.
''' </summary>
<Serializable()>
Public Class SerializeableMailMessage

    <Serializable()>
    Public Class SerializeableAttachment
        Public Property Name As String
        Public Property MediaType As String
        Public Property ContentId As String
        Public Property Content As Byte()
    End Class

    Public ReadOnly Property From As String
    Public ReadOnly Property [To] As New List(Of String)
    Public ReadOnly Property CC As New List(Of String)
    Public ReadOnly Property Bcc As New List(Of String)
    Public ReadOnly Property ReplyTo As New List(Of String)
    Public ReadOnly Property Subject As String
    Public ReadOnly Property Body As String
    Public ReadOnly Property IsBodyHtml As Boolean
    Public ReadOnly Property Priority As MailPriority
    Public ReadOnly Property Attachments As New List(Of SerializeableAttachment)

    Public Sub New(ByVal MailMessage As MailMessage)
        If MailMessage.From IsNot Nothing Then _From = MailMessage.From.ToString
        _To.AddRange(MailMessage.To.Select(Function(a) a.ToString))
        _CC.AddRange(MailMessage.CC.Select(Function(a) a.ToString))
        _Bcc.AddRange(MailMessage.Bcc.Select(Function(a) a.ToString))
        _ReplyTo.AddRange(MailMessage.ReplyToList.Select(Function(a) a.ToString))
        _Subject = MailMessage.Subject
        _Body = MailMessage.Body
        _IsBodyHtml = MailMessage.IsBodyHtml
        _Priority = MailMessage.Priority

        For Each Attachment As Attachment In MailMessage.Attachments
            Using ms As New MemoryStream
                Attachment.ContentStream.Position = 0
                Attachment.ContentStream.CopyTo(ms)
                _Attachments.Add(New SerializeableAttachment With {.Name = Attachment.Name,
                                                                   .MediaType = Attachment.ContentType.MediaType,
                                                                   .ContentId = Attachment.ContentId,
                                                                   .Content = ms.ToArray})
            End Using
        Next
    End Sub

End Class
