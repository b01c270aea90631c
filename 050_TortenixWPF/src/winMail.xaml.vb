''' <summary>
''' The mail a record card prepares (MailViewModel: sender, reply address and recipients), opened
''' by ViewLoader.SendMail for its subject, body and attachments; Send hands it to the server and
''' closes the window, Discard closes it.
''' </summary>
Public Class winMail
End Class
