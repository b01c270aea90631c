' Holds one support ticket's details as a serializable data contract with no behavior of its own.
' Callers fill the properties, and DataContractSerializer writes or reads each marked member under
' its property name.
Imports System.Runtime.Serialization
''' <summary>
''' Under DataContract only members marked DataMember are serialized, so a new property needs the
''' attribute to be sent.
''' </summary>
<DataContract>
Public Class dtoSupportTicketExtended

	''' <summary>
	''' No Name is given, so each property name is also the serialized element name, and renaming a
	''' property changes the contract.
	''' </summary>
	<DataMember()>
	Public Property TicketId As Guid
	<DataMember()>
	Public Property CustomerName As String
	<DataMember()>
	Public Property Ticket As Integer
	<DataMember()>
	Public Property TicketDateTime As Date
	<DataMember()>
	Public Property ClosedDate As Date
	<DataMember()>
	Public Property CustomerNo As Integer
	<DataMember()>
	Public Property Product As Integer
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
	''' <summary>
	''' Like ClosedDate, these Date members hold Date.MinValue when unset.
	''' </summary>
	<DataMember()>
	Public Property ResolvedDate As Date
	<DataMember()>
	Public Property AllocatedDuration As Integer
	<DataMember()>
	Public Property TestedBy As String
	<DataMember()>
	Public Property TestedDate As Date
	''' <summary>
	''' ProductVersion, like ProductVariation and Priority, is a Byte, so it can only hold values
	''' from 0 to 255.
	''' </summary>
	<DataMember()>
	Public Property ProductVersion As Byte
	<DataMember()>
	Public Property Category As String
End Class
