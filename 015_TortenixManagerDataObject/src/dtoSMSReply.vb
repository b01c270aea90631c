' Carries one SMS reply, keyed by a Guid and tied to a Long server message ID.
Imports System.Runtime.Serialization
<DataContract>
Public Class dtoSMSReply

	<DataMember()>
	Public Property SMSReplyId As Guid
	<DataMember()>
	Public Property ServerMessageID As Long
	<DataMember()>
	Public Property Message As String
	<DataMember()>
	Public Property ReplyDate As Date
End Class
