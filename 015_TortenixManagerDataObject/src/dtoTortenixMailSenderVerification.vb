' Records one request to verify a sender email address: its ID, the request time, the address and
' whether it was verified.
Imports System.Runtime.Serialization


<DataContract()> Public Class dtoTortenixMailSenderVerification


    <DataMember()> Public Property MailSenderVerificationId As Integer

    <DataMember()> Public Property VerificationRequestDateTime() As Date

    <DataMember()> Public Property VerificationEmailAddress() As String

    <DataMember()> Public Property Verified() As Boolean


End Class
