' Describes one outgoing mail: recipients, subject, related IDs and the message itself as
' serialised bytes.
Imports System.Runtime.Serialization


<DataContract()> Public Class dtoTortenixMail


    <DataMember()> Public Property CustomerNo() As Integer

    <DataMember()> Public Property MailTo() As String

    <DataMember()> Public Property MailReplyTo() As String

    <DataMember()> Public Property MailCopyTo() As String

    <DataMember()> Public Property MailSubject() As String

    <DataMember()> Public Property ContactActivityId() As Guid

    <DataMember()> Public Property CorrespondenceId() As Integer

    <DataMember()> Public Property SerializedMailMessage() As Byte()

    ''' <summary>
    ''' This has no DataMember attribute, so DataContractSerializer neither sends nor fills MailId,
    ''' and it stays 0 on a deserialised object.
    ''' </summary>
    Public Property MailId As Long


End Class
