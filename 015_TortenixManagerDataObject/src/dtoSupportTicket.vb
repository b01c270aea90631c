' Carries one support ticket as auto-properties, each marked DataMember so all are serialized. It
' identifies the ticket by both a Guid TicketId and an Integer Ticket, alongside customer,
' product, status, priority and assignment details.
Imports System.Runtime.Serialization
<DataContract>
Public Class dtoSupportTicket

	<DataMember()>
	Public Property TicketId As Guid
	<DataMember()>
	Public Property CustomerName As String
	<DataMember()>
	Public Property Ticket As Integer
	<DataMember()>
	Public Property TicketDateTime As Date
	''' <summary>
	''' ClosedDate is a non-nullable Date, so a ticket whose close date was never set holds
	''' Date.MinValue.
	''' </summary>
	<DataMember()>
	Public Property ClosedDate As Date
	<DataMember()>
	Public Property CustomerNo As Integer
	<DataMember()>
	Public Property Product As Integer
	''' <summary>
	''' Byte restricts ProductVariation, like Priority, to 0..255.
	''' </summary>
	<DataMember()>
	Public Property ProductVariation As Byte
	<DataMember()>
	Public Property RaisedBy As String
	<DataMember()>
	Public Property TicketStatus As String
	<DataMember()>
	Public Property IssueSummary As String
	<DataMember()>
	Public Property Priority As Byte
	<DataMember()>
	Public Property LastUpdateDateTime As Date
	<DataMember()>
	Public Property RequiresDev As Boolean
	<DataMember()>
	Public Property TicketClassification As String
	<DataMember()>
	Public Property FeatureRequest As Boolean
	<DataMember()>
	Public Property AllocatedTo As String
End Class
