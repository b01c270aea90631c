' Sends email either through a mail queue or directly over SMTP, then records the send as contact
' activity. Each method builds a message with a plain-text view and an HTML view, and embeds local
' images referenced by img tags as linked resources. It then adds any attachments, sends, and
' logs, returning early with an error text as soon as a stage fails. SendMail reports through a
' Boolean and ResultMessage, while SendLiveAccessMail composes its own access notice and returns
' an empty string on success. Both depend on shared state set elsewhere: curSMTPSettings,
' ConnectionKey, CurrenttblUser, ConnectorSharedData and curConfiguration.
Imports System.IO
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports Tortenix.Manager.DataProxy


Public Class Mail

    ''' <summary>
    ''' Hands the failed-send details to ContactActivity under the current ConnectionKey; it sends
    ''' nothing itself.
    ''' </summary>
    Public Sub LogInvalidPublish(ByVal SendToContactID As Guid, ByVal ToEmail As String, ByVal CCEmail As String, ByVal BCCMail As String, ByVal MailSubject As String, ByVal UserEmail As String, ByVal UserID As Guid, ByVal ErrorMessage As String)

        Dim oContactActivity As New ContactActivity(ConnectionKey)
        oContactActivity.LogInvalidPublish(SendToContactID, ToEmail, CCEmail, BCCMail, MailSubject, UserEmail, UserID, ErrorMessage)


    End Sub

    ''' <summary>
    ''' Returns True only when the message is sent or queued and, where applicable, logged; every
    ''' failure returns False with ResultMessage naming the stage that failed. ListSharedAttachment,
    ''' when given, is read in step with Attachments by index.
    ''' </summary>
    Public Function SendMail(ByVal MailFrom As String, ByVal MailTo As String, ByVal MailCopyTo As String, ByVal MailBCC As String, ByVal Subject As String, ByVal HTMLFileLocation As String, ByVal HTMLText As String, ByVal PlainText As String, ByRef ResultMessage As String, ContactID As Guid, RecipientID As Guid, ListSharedAttachment As ContactActivitySharedAttachment(), Optional Attachments() As Attachment = Nothing) As Boolean

        If String.IsNullOrEmpty(MailTo) Then
            ResultMessage = "Empty Email Address"
            Return False
        End If

        Dim StrBodyText As String = ""
        Const imgRegexTemplate As String = "<img[^>]*?src\s*=\s*([""']?[^'"">]+?['""])[^>]*?>"

        Dim oAltView As AlternateView
        Dim message As MailMessage = Nothing

        ' The message, its views and their linked resources are released when this method
        ' ends. Attachments belong to the caller and are detached first so they stay open.
        Try

        ' Addresses are split on ";" and added one by one, so "a@x;b@y" gives two To entries,
        ' while a trailing ";" yields an empty entry that fails and returns "Invalid Email
        ' Address". Returning from here still runs the outer Finally.
        Try

            message = New MailMessage
            message.From = New System.Net.Mail.MailAddress(MailFrom)
            Dim ListMailTo As String() = MailTo.Split(";")
            For Each SingleMailTo As String In ListMailTo
                message.To.Add(SingleMailTo)
            Next

        Catch Ex As Exception
            ResultMessage = "Invalid Email Address"
            Return False
        End Try

        ' Copy and blind-copy lists use the same ";" split, but failures here are not turned into
        ' a ResultMessage; the exception leaves the method after the Finally block disposes the
        ' message.
        If MailCopyTo <> "" Then
            Dim ListMailCopyTo As String() = MailCopyTo.Split(";")
            For Each SingleMailCopyTo As String In ListMailCopyTo
                message.CC.Add(SingleMailCopyTo)
            Next
        End If

        If MailBCC <> "" Then
            Dim ListMailBCC As String() = MailBCC.Split(";")
            For Each SingleMailBcc As String In ListMailBCC
                message.Bcc.Add(SingleMailBcc)
            Next
        End If

        Dim sCSet As String = "unicode"

        Try

            StrBodyText = HTMLText
            Dim LinkedResources As New List(Of LinkedResource)
            message.IsBodyHtml = True

            ' Each match captures the src value with its quotes; only local files that exist and
            ' have an extension are embedded, so web URLs and missing paths stay unchanged in the
            ' HTML.
            Dim imageMatch As MatchCollection = Regex.Matches(StrBodyText, imgRegexTemplate, RegexOptions.Multiline Or RegexOptions.IgnoreCase Or RegexOptions.IgnorePatternWhitespace)
            Dim aliasId As Integer = 1
            For Each groups As Match In imageMatch
                Dim fileName = groups.Groups(1).Value
                fileName = fileName.Trim(""""c)
                If (fileName.Contains("~")) Then fileName = CoreFunctions.GetLongName(fileName)
                If (File.Exists(fileName)) Then
                    Dim x = Path.GetExtension(fileName)
                    If (x.Length > 0) Then
                        x = x.Substring(1)
                        Dim res = New LinkedResource(fileName)
                        ' Interlocked.Increment returns the new value, so the first embedded image
                        ' gets number 2: for C:\pics\logo.png the content ID is img2.png and the
                        ' media type image/png, and later images count up from there.
                        res.ContentId = String.Format("img{0}.{1}", Math.Max(Threading.Interlocked.Increment(aliasId), aliasId - 1), x)
                        res.TransferEncoding = System.Net.Mime.TransferEncoding.Base64
                        res.ContentType.MediaType = String.Format("image/{0}", x)
                        res.ContentType.Name = res.ContentId
                        LinkedResources.Add(res)

                        fileName = String.Format("'cid:{0}'", res.ContentId)
                        ' The whole captured src text, quotes included, is replaced by a
                        ' single-quoted cid reference so the tag points at the linked resource;
                        ' Replace affects every occurrence of that text in the body.
                        StrBodyText = StrBodyText.Replace(groups.Groups(1).Value, fileName)
                    End If
                End If
            Next

            ' The body travels only in the alternate views. The plain-text view is added before
            ' the HTML one because mail clients generally show the last alternative they can
            ' render.
            message.Body = Nothing

            message.Subject = Subject

            oAltView = AlternateView.CreateAlternateViewFromString(PlainText, Nothing, "text/plain")
            message.AlternateViews.Add(oAltView)

            oAltView = AlternateView.CreateAlternateViewFromString(StrBodyText, Nothing, "text/html")
            ' Base64 keeps the HTML intact regardless of line length or non-ASCII characters; the
            ' linked images belong to this view only, so the plain view carries none.
            oAltView.TransferEncoding = System.Net.Mime.TransferEncoding.Base64
            For Each res In LinkedResources
                oAltView.LinkedResources.Add(res)
            Next res

            message.AlternateViews.Add(oAltView)

        Catch ex As Exception
            ResultMessage = "Invalid HTML Formatted file - " & ex.Message
            Return False
        End Try

        Dim oSharedAttachments As List(Of ContactActivityAttachment) = Nothing
        Dim oListSharedAttachments As List(Of ContactActivitySharedAttachment) = Nothing

        Try

            ' Without attachments both lists stay Nothing and are logged that way. Each stream is
            ' rewound so a stream already read by the caller is sent from its start.
            If (Attachments IsNot Nothing) AndAlso Attachments.Length > 0 Then
                Dim iPos As Integer = 0
                oSharedAttachments = New List(Of ContactActivityAttachment)
                If ListSharedAttachment IsNot Nothing Then oListSharedAttachments = New List(Of ContactActivitySharedAttachment)

                For Each oAttachment As Attachment In Attachments
                    oAttachment.ContentStream.Position = 0
                    message.Attachments.Add(oAttachment)
                    ' Without shared attachments the stream itself is recorded; with them, the
                    ' shared ID at the same index is recorded instead. ListSharedAttachment
                    ' therefore needs at least as many entries as Attachments, or the index fails
                    ' and "Invalid Attachment" is returned.
                    If ListSharedAttachment Is Nothing Then
                        oSharedAttachments.Add(New ContactActivityAttachment(oAttachment.ContentStream, oAttachment.Name))
                    Else
                        oSharedAttachments.Add(New ContactActivityAttachment(ListSharedAttachment(iPos).SharedAttachmentID, oAttachment.Name))
                        oListSharedAttachments.Add(ListSharedAttachment(iPos))
                    End If
                    iPos += 1
                Next

            End If

        Catch ex As Exception

            ResultMessage = "Invalid Attachment - " & ex.Message
            Return False
        End Try

        Try

            ' Unlike SendLiveAccessMail, this method does not load curSMTPSettings, so it must be
            ' populated before the call. Either the router setting or the fixed sender address
            ' sends the message to the mail queue instead of SMTP, with replies directed to the
            ' configured user address; only a QueueResult of "S" counts as success.
            If curSMTPSettings.UseTortenixMailRouter Or MailFrom = "server@mailer.example" Then
                message.ReplyToList.Add(New System.Net.Mail.MailAddress(curSMTPSettings.SMTPUserEmail))
                Dim oDataProxy As New TortenixMail
                Dim result As Manager.DataObject.dtoTortenixMailQueueResult = oDataProxy.QueueMail(message, Guid.Empty)
                If result.QueueResult <> "S" Then
                    ResultMessage = result.ErrorMessage
                    Return False
                Else
                    ResultMessage = "Sent"
                End If

            Else

                Using TortenixSmtpClient As New Net.Mail.SmtpClient(curSMTPSettings.SMTPServer, curSMTPSettings.SMTPPortNo)
                    ' With no username the client uses the current security context's default
                    ' network credentials and EnableSsl keeps its default; SSL is set from the
                    ' settings only in the explicit-credential branch.
                    If curSMTPSettings.SMTPUsername = "" Then
                        TortenixSmtpClient.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                    Else
                        Dim smtpCredentials = New System.Net.NetworkCredential

                        smtpCredentials.UserName = curSMTPSettings.SMTPUsername
                        smtpCredentials.Password = curSMTPSettings.getPlainTextPassword
                        smtpCredentials.Domain = curSMTPSettings.SMTPDomainName

                        TortenixSmtpClient.UseDefaultCredentials = False
                        TortenixSmtpClient.Credentials = smtpCredentials
                        TortenixSmtpClient.EnableSsl = curSMTPSettings.SMTPEnableSSl
                    End If
                    TortenixSmtpClient.Send(message)
                End Using
                ResultMessage = "Sent"
            End If

        Catch ex As Exception
            ' Send failures are logged against the current user before being reported.
            ErrorLog.LogException(ConnectionKey, ex, CurrenttblUser.UserID)
            ResultMessage = "There is a problem sending mail. The error returned was " & ex.Message
            Return False
        End Try

        Try
            ' Logging runs only after a successful send and records the caller's original HTMLText
            ' converted to inline images, not the cid-rewritten body. A logging failure still
            ' returns False even though the mail went out, so callers must read ResultMessage to
            ' tell the two apart.
            If ContactID <> Guid.Empty AndAlso Product IsNot Nothing Then

                Dim actualHTMLText As String = CoreFunctions.ConvertFileSystemImagesToInLineImages(HTMLText)

                Dim oContactActivity As New ContactActivity(ConnectionKey)

                oContactActivity.LogContactActivity(ContactID, RecipientID, MailTo, MailCopyTo, MailBCC, Subject, actualHTMLText, oSharedAttachments, oListSharedAttachments, ContactActivityTypeEnum.Email)
            End If

        Catch ex As Exception
            ResultMessage = "The Mail has been sent but not logged. The error returned was " & ex.Message
            Return False
        End Try

        Return True

        Finally
            If message IsNot Nothing Then
                message.Attachments.Clear()
                message.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns an empty string on success and a message describing the failed stage otherwise.
    ''' Product picks the parent or teacher portal and subject, and release level "T" picks the test
    ''' portal. The new-account flag decides whether the sign-in address and Password are written
    ''' into both bodies.
    ''' </summary>
    Public Function SendLiveAccessMail(ByVal MailFrom As String, ByVal MailTo As String, ContactID As Guid, RecipientID As Guid, Product As TortenixProductID, ContactActivityType As ContactActivityTypeEnum, UserHasANewZendevioAccount As Boolean, ByVal RecipientFirstName As String, ByVal SenderFirstName As String, ByVal SenderSurname As String, ByVal CustomerNumber As Integer, ByVal CustomerName As String, ByVal Password As String) As String

        If String.IsNullOrEmpty(MailTo) Then
            Return "Empty To Email Address"
        End If

        If String.IsNullOrEmpty(MailFrom) Then
            Return "Empty From Email Address"
        End If

        Dim StrBodyText As String = ""
        Const imgRegexTemplate As String = "<img[^>]*?src\s*=\s*([""']?[^'"">]+?['""])[^>]*?>"

        Dim oAltView As AlternateView
        Dim message As MailMessage = Nothing


        ' Overwritten in both branches below. The link in both bodies is URLRoot followed by
        ' CustomerNumber, so a customer number of 1042 is appended directly after the chosen root.
        Dim MailSubject As String = CustomerName & " - Live Access"
        Dim URLRoot As String = ""

        If Product = TortenixProductID.TortenixLiveParent Then
            MailSubject = CustomerName & " - Live Parent Access"
            If ConnectorSharedData.ReleaseLevel = "T" Then
                URLRoot = "https://test.portal.example/p/"
            Else
                URLRoot = "https://portal.example/p/"
            End If
        Else
            MailSubject = CustomerName & " - Live Teacher Access"
            If ConnectorSharedData.ReleaseLevel = "T" Then
                URLRoot = "https://test.portal.example/t/"
            Else
                URLRoot = "https://portal.example/t/"
            End If
        End If

        ' CustomerName and RecipientFirstName are HTML-encoded; the portal link, MailTo, Password
        ' and BusinessName are inserted as they are.
        Dim AccessHTMLText As String = "Message from " & System.Net.WebUtility.HtmlEncode(CustomerName) & "<br/><br/>"
        AccessHTMLText &= "Dear " & System.Net.WebUtility.HtmlEncode(RecipientFirstName) & ",<br/><br/>" &
        "We are pleased to let you know that you now have access to our online portal. Please click on the link below which will take you to the login page<br/><br/>" &
         URLRoot & CustomerNumber & "<br/><br/>"
        If UserHasANewZendevioAccount Then
            AccessHTMLText &= "We have created you a Zendevio Account.  Zendevio is an authentication system designed to keep your details safe and secure.  The details of your account are as follows.  Please note you can change your password once you have logged in<br/><br/>"
            AccessHTMLText &= "Sign In  : " & MailTo & "<br/>"
            AccessHTMLText &= "Password : " & Password & "<br/><br/>"
        Else
            AccessHTMLText &= "Please sign in with your existing Zendevio Account with this email address<br/><br/>"
        End If
        AccessHTMLText &= "For and on behalf of<br/><br/>"
        AccessHTMLText &= curConfiguration.BusinessName


        ' The plain-text body repeats the same content with line breaks instead of tags and
        ' without encoding.
        Dim AccessPlainText As String = "Message from " & CustomerName & vbCrLf & vbCrLf
        AccessPlainText &= "Dear " & RecipientFirstName & "," & vbCrLf & vbCrLf &
        "We are pleased to let you know that you now have access to our online portal. Please click on the link below which will take you to the login page" & vbCrLf & vbCrLf &
         URLRoot & CustomerNumber & vbCrLf & vbCrLf
        If UserHasANewZendevioAccount Then
            AccessPlainText &= "We have created you a Zendevio Account.  Zendevio is an authentication system designed to keep your details safe and secure.  The details of your account are as follows.  Please note you can change your password once you have logged in" & vbCrLf & vbCrLf
            AccessPlainText &= "Sign In  : " & MailTo & vbCrLf
            AccessPlainText &= "Password : " & Password & vbCrLf & vbCrLf
        Else
            AccessPlainText &= "Please sign in with your existing Zendevio Account" & vbCrLf & vbCrLf
        End If
        AccessPlainText &= "For and on behalf of" & vbCrLf & vbCrLf
        AccessPlainText &= curConfiguration.BusinessName


        ' The message, its views and their linked resources are released when this method ends.
        Try

        Try
            message = New MailMessage
            message.From = New System.Net.Mail.MailAddress(MailFrom)
            Dim ListMailTo As String() = MailTo.Split(";")
            For Each SingleMailTo As String In ListMailTo
                message.To.Add(SingleMailTo)
            Next

        Catch Ex As Exception
            Return "Invalid Email Address"

        End Try

        Dim sCSet As String = "unicode"

        Try

            StrBodyText = AccessHTMLText
            Dim LinkedResources As New List(Of LinkedResource)
            message.IsBodyHtml = True

            ' The generated body has no img tags of its own. Only tags inside the inserted business
            ' name or sign-in details could match here.
            Dim imageMatch As MatchCollection = Regex.Matches(StrBodyText, imgRegexTemplate, RegexOptions.Multiline Or RegexOptions.IgnoreCase Or RegexOptions.IgnorePatternWhitespace)
            Dim aliasId As Integer = 1
            For Each groups As Match In imageMatch
                Dim fileName = groups.Groups(1).Value
                fileName = fileName.Trim(""""c)
                If (fileName.Contains("~")) Then fileName = CoreFunctions.GetLongName(fileName)
                If (File.Exists(fileName)) Then
                    Dim x = Path.GetExtension(fileName)
                    If (x.Length > 0) Then
                        x = x.Substring(1)
                        Dim res = New LinkedResource(fileName)
                        res.ContentId = String.Format("img{0}.{1}", Math.Max(Threading.Interlocked.Increment(aliasId), aliasId - 1), x)
                        res.TransferEncoding = System.Net.Mime.TransferEncoding.Base64
                        res.ContentType.MediaType = String.Format("image/{0}", x)
                        res.ContentType.Name = res.ContentId
                        LinkedResources.Add(res)

                        fileName = String.Format("'cid:{0}'", res.ContentId)
                        StrBodyText = StrBodyText.Replace(groups.Groups(1).Value, fileName)
                    End If
                End If
            Next

            message.Body = Nothing

            message.Subject = MailSubject

            oAltView = AlternateView.CreateAlternateViewFromString(AccessPlainText, Nothing, "text/plain")
            message.AlternateViews.Add(oAltView)

            oAltView = AlternateView.CreateAlternateViewFromString(StrBodyText, Nothing, "text/html")
            oAltView.TransferEncoding = System.Net.Mime.TransferEncoding.Base64
            For Each res In LinkedResources
                oAltView.LinkedResources.Add(res)
            Next res

            message.AlternateViews.Add(oAltView)

        Catch ex As Exception
            Return "Invalid HTML Formatted file - " & ex.Message
        End Try

        Dim oSharedAttachments As List(Of ContactActivityAttachment) = Nothing
        Dim oListSharedAttachments As List(Of ContactActivitySharedAttachment) = Nothing

        Try

            ' SMTP settings are loaded on demand when absent or when no server is set, and the
            ' loaded object replaces the shared curSMTPSettings for later callers.
            If curSMTPSettings Is Nothing OrElse curSMTPSettings.SMTPServer = "" Then
                'Lets load the current SMTP Settings
                curSMTPSettings = New SMTPSettings
                curSMTPSettings.GetSettings()
            End If

            ' Same routing as SendMail; after a successful queue or SMTP send, execution falls
            ' through to logging.
            If curSMTPSettings.UseTortenixMailRouter Or MailFrom = "server@mailer.example" Then
                message.ReplyToList.Add(New System.Net.Mail.MailAddress(curSMTPSettings.SMTPUserEmail))
                Dim oDataProxy As New TortenixMail
                Dim result As Manager.DataObject.dtoTortenixMailQueueResult = oDataProxy.QueueMail(message, Guid.Empty)
                If result.QueueResult <> "S" Then
                    Return result.ErrorMessage
                End If

            Else

                Using TortenixSmtpClient As New Net.Mail.SmtpClient(curSMTPSettings.SMTPServer, curSMTPSettings.SMTPPortNo)
                    If curSMTPSettings.SMTPUsername = "" Then
                        TortenixSmtpClient.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                    Else
                        Dim smtpCredentials = New System.Net.NetworkCredential

                        smtpCredentials.UserName = curSMTPSettings.SMTPUsername
                        smtpCredentials.Password = curSMTPSettings.getPlainTextPassword
                        smtpCredentials.Domain = curSMTPSettings.SMTPDomainName

                        TortenixSmtpClient.UseDefaultCredentials = False
                        TortenixSmtpClient.Credentials = smtpCredentials
                        TortenixSmtpClient.EnableSsl = curSMTPSettings.SMTPEnableSSl
                    End If
                    TortenixSmtpClient.Send(message)
                End Using
            End If

        Catch ex As Exception
            ErrorLog.LogException(ConnectionKey, ex, CurrenttblUser.UserID)
            Return "There is a problem sending mail. The error returned was " & ex.Message
        End Try

        Try
            ' Uses Common.Product rather than the Product parameter, which would otherwise shadow
            ' it, so the check ignores the caller's portal choice. The activity is logged with
            ' empty copy fields and no attachments, under the caller's ContactActivityType.
            If ContactID <> Guid.Empty AndAlso Common.Product IsNot Nothing Then

                Dim actualHTMLText As String = CoreFunctions.ConvertFileSystemImagesToInLineImages(AccessHTMLText)

                Dim oContactActivity As New ContactActivity(ConnectionKey)

                oContactActivity.LogContactActivity(ContactID, RecipientID, MailTo, "", "", MailSubject, actualHTMLText, oSharedAttachments, oListSharedAttachments, ContactActivityType)
            End If

        Catch ex As Exception
            Return "The Mail has been sent but not logged. The error returned was " & ex.Message
        End Try

        Return ""

        Finally
            ' No attachments were added, so the message is disposed without clearing them first.
            If message IsNot Nothing Then
                message.Dispose()
            End If
        End Try

    End Function

End Class
