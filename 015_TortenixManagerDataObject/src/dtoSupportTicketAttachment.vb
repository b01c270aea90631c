' Holds one ticket attachment's name and raw bytes, linked to a ticket event by Guid.
Imports System.Runtime.Serialization
<DataContract>
Public Class dtoSupportTicketAttachment

	<DataMember()>
	Public Property AttachmentID As Guid
	<DataMember()>
	Public Property TicketEventId As Guid
	<DataMember()>
	Public Property AttachmentName As String
	<DataMember()>
	Public Property Attachment As Byte()
End Class
