' Client for the ITortenixMail service. QueueMail flattens a System.Net.Mail.MailMessage into a
' dtoTortenixMail and queues it, while the verification methods request, resend and query sender
' addresses. Every call sends the customer number from the shared
' Connector.ConnectorSharedData.curConnection, so that connection must be set before any method
' here is used.
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Public Class TortenixMail
  Inherits ManagerWCFClientBase(Of Tortenix.Manager.IDataAccess.ITortenixMail)
    Protected Overloads Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(ManagerCloudService.GetManagerEndpointAddress("TortenixMail", ""))
    End Function


  Public Function QueueMail(ByVal MailMessage As System.Net.Mail.MailMessage, ByVal ContactActivity As System.Guid) As DataObject.dtoTortenixMailQueueResult
    Dim dtoTortenixMailSendp As DataObject.dtoTortenixMail
    dtoTortenixMailSendp = New DataObject.dtoTortenixMail
    dtoTortenixMailSendp.ContactActivityId = ContactActivity
    Dim s As New List(Of String)
    ' CC and To addresses are each joined with semicolons, so two CC entries become two addresses
    ' separated by one ";". An empty collection yields an empty string.
    For Each mailaddress In MailMessage.CC
      s.Add(mailaddress.Address)
    Next
    dtoTortenixMailSendp.MailCopyTo = String.Join(";", s.ToArray)

    ' Only the first reply-to address is kept; with none, MailReplyTo stays at its default.
    If MailMessage.ReplyToList.Count <> 0 Then
      dtoTortenixMailSendp.MailReplyTo = MailMessage.ReplyToList(0).Address
    End If
    dtoTortenixMailSendp.MailSubject = MailMessage.Subject

    Dim s1 As New List(Of String)
    For Each mailaddress In MailMessage.To
      s1.Add(mailaddress.Address)
    Next
    dtoTortenixMailSendp.MailTo = String.Join(";", s1.ToArray)

    ' Besides the summary fields, the whole message is wrapped in SerializeableMailMessage,
    ' binary-serialized, rewound to position 0 and read into the byte array sent as
    ' SerializedMailMessage.
    Dim SMailMessage As New DataObject.SerializeableMailMessage(MailMessage)
    Dim MyFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

    Dim b As Byte()
    Using ms As New IO.MemoryStream
      MyFormatter.Serialize(ms, SMailMessage)
      ms.Position = 0
      Dim buffer(CInt(ms.Length)) As Byte
      ms.Read(buffer, 0, CInt(ms.Length))
      b = buffer
    End Using
    dtoTortenixMailSendp.SerializedMailMessage = b

    Return Me.Client.Queuemail(Connector.ConnectorSharedData.curConnection.TortenixCustomerNo, dtoTortenixMailSendp, ContactActivity, 0, "test")
  End Function

  ''' <summary>
  ''' An empty reply means success; any other text becomes an InvalidOperationException carrying
  ''' that text. A Nothing reply also counts as success, because VB compares Nothing equal to "".
  ''' ResendVerificationEmail follows the same rule.
  ''' </summary>
  Public Sub QueueSenderVerificationEmailRequest(ByVal VerificationEmailAddress As String)
    Dim ret As String
    ret = Me.Client.QueueSenderVerificationEmailRequest(Connector.ConnectorSharedData.curConnection.TortenixCustomerNo, VerificationEmailAddress, "test")
    If ret <> "" Then
      Throw New InvalidOperationException(ret)
    End If
  End Sub

  Public Sub ResendVerificationEmail(ByVal VerificationEmailAddress As String)
    Dim ret As String
    ret = Me.Client.ResendVerificationEmail(Connector.ConnectorSharedData.curConnection.TortenixCustomerNo, VerificationEmailAddress, "test")
    If ret <> "" Then
      Throw New InvalidOperationException(ret)
    End If
  End Sub

  Public Function IsSenderEmailVerified(VerificationEmailAddress As String) As String
    Return Me.Client.IsSenderEmailVerified(Connector.ConnectorSharedData.curConnection.TortenixCustomerNo, VerificationEmailAddress)
  End Function

End Class
