' Builds a MailMessage with a plain-text body and, when HTML is given, an HTML alternate view
' whose local image sources become embedded linked resources. On failure it returns Nothing and
' puts the reason in ResultMessage; on success the caller owns the message and must dispose it.
Imports System.Net.Mail
Imports Tortenix.Models

Public Class MailShared

    Public Function BuildMailMessage(ByVal MailFrom As String, ByVal MailTo As String, ByVal MailCopyTo As String,
                                     ByVal Subject As String, ByVal HTMLFileLocation As String,
                                     ByVal HTMLText As String, ByVal RTFText As String, ByVal PlainText As String,
                                     ByRef ResultMessage As String, ByVal RecipientID As Guid,
                                     Optional Attachments() As System.Net.Mail.Attachment = Nothing) As System.Net.Mail.MailMessage

        Dim MailBody As String = ""

        ' Checked before anything disposable exists, so this early return needs no cleanup.
        If String.IsNullOrEmpty(MailTo) Then
            ResultMessage = "Empty Email Address"
            Return Nothing
        End If

        Dim ResourceCount As Integer = 0
        Dim Message As New MailMessage()
        ' MailAddress throws on a malformed address, so the message is disposed before returning
        ' Nothing.
        Try
            Message.From = New MailAddress(MailFrom)
            Message.To.Add(New MailAddress(MailTo))
        Catch CreateError As Exception
            ResultMessage = "Invalid Email Address"
            Message.Dispose()
            Return Nothing
        End Try

        Message.IsBodyHtml = False
        Message.Subject = Subject
        ' The plain text stays the default body even when an HTML view is added below.
        Message.Body = PlainText

        If MailCopyTo <> "" Then
            Message.CC.Add(MailCopyTo)
        End If

        Dim Resources As New List(Of LinkedResource)
        Try

            If HTMLText <> "" Then


                Message.BodyEncoding = System.Text.Encoding.GetEncoding("Windows-1252")

                MailBody = HTMLText

                ' InStr is 1-based, so starting at -1 makes the first search begin at 1, and each
                ' later search starts just past the previous match.
                Dim x As Integer = -1
                Do
                    x = InStr(x + 2, MailBody, "src=")
                    If x <> 0 Then
                        Dim y As Integer = InStr(x + 5, MailBody, Chr(34))
                        ' Assumes a double-quoted value: for src="a.png" found at x=10, the name
                        ' starts at 15 and ends before the closing quote at y.
                        Dim ResourceFile As String = Mid(MailBody, x + 5, y - (x + 5))
                        If ResourceFile.IndexOf("http:") < 0 And ResourceFile.IndexOf("https:") < 0 And ResourceFile.IndexOf("www.") < 0 Then

                            ResourceCount = ResourceCount + 1
                            MailBody = Mid(MailBody, 1, x - 1) & "src=""cid:resource" & ResourceCount & """" & Mid(MailBody, y + 1)

                            ' HTMLFileLocation is joined by plain concatenation, so it needs its
                            ' own trailing separator; a missing file throws into the Catch below.
                            Dim ContentID As New LinkedResource(HTMLFileLocation & ResourceFile)
                            ContentID.ContentId = "resource" & ResourceCount
                            Resources.Add(ContentID)

                        End If
                    End If
                Loop Until x = 0
                ' Uses the same Windows-1252 encoding as BodyEncoding.
                Dim AsByte() = System.Text.Encoding.GetEncoding("Windows-1252").GetBytes(MailBody)
                Dim Stream As New System.IO.MemoryStream(AsByte)
                Dim htmlView = New AlternateView(Stream, "text/html")


                For Each ContentID As LinkedResource In Resources
                    htmlView.LinkedResources.Add(ContentID)
                Next


                Message.AlternateViews.Add(htmlView)

            End If

        Catch CreateError As Exception
            ResultMessage = "Invalid HTML Formatted file - " + CreateError.Message
            ' Releases every resource created so far, along with the message.
            For Each CreatedResource As LinkedResource In Resources
                CreatedResource.Dispose()
            Next
            Message.Dispose()
            Return Nothing
        End Try
        Message.ReplyToList.Add("server@mailhost.example")
        Return Message


    End Function


End Class
