' Defines the data-transfer shapes for support ticket events and ticket summaries passed through
' data-contract serialization. The extended event repeats every event field and adds TimeSpent
' rather than inheriting, so the two must be kept in step by hand. The date fields are
' non-nullable DateTime, so an unset Viewed or Notified value travels as DateTime.MinValue.
Imports System.Runtime.Serialization
Imports System.Net.Mime
<DataContract()>
Public Class dtoSupportTicketEvent
    <DataMember()>
    Public Property TicketEventId As Guid
    <DataMember()>
    Public Property TicketId As Guid
    <DataMember()>
    Public Property ContactName As String
    <DataMember()>
    Public Property ContactEmail As String
    <DataMember()>
    Public Property ContactNo As String
    <DataMember()>
    Public Property EventDetail As String
    <DataMember()>
    Public Property LoginName As String
    <DataMember()>
    Public Property TicketEventDateTime As DateTime
    <DataMember()>
    Public Property Viewed As DateTime
    <DataMember()>
    Public Property Notified As DateTime
    <DataMember()>
    Public Property EventType As String
    <DataMember()>
    Public Property HasAttachment As Boolean
End Class

''' <summary>
''' Same members as dtoSupportTicketEvent plus TimeSpent, declared separately so each contract
''' serializes on its own.
''' </summary>
<DataContract()>
Public Class dtoSupportTicketEventExtended

    <DataMember()>
    Public Property TicketEventId As Guid
    <DataMember()>
    Public Property TicketId As Guid
    <DataMember()>
    Public Property ContactName As String
    <DataMember()>
    Public Property ContactEmail As String
    <DataMember()>
    Public Property ContactNo As String
    <DataMember()>
    Public Property EventDetail As String
    <DataMember()>
    Public Property LoginName As String
    <DataMember()>
    Public Property TicketEventDateTime As DateTime
    <DataMember()>
    Public Property Viewed As DateTime
    <DataMember()>
    Public Property Notified As DateTime
    <DataMember()>
    Public Property EventType As String
    <DataMember()>
    Public Property HasAttachment As Boolean

    ''' <summary>
    ''' Stored as an Integer; no unit is enforced by this class.
    ''' </summary>
    <DataMember()>
    Public Property TimeSpent As Integer


End Class

''' <summary>
''' With no DataContract attribute on the class, the data contract serializer treats it as a plain
''' type, serializing all public read/write properties and ignoring the DataMember marks.
''' </summary>
Public Class dtoSupportTicketSummary
    <DataMember()>
    Public Property IssueSummary As String
    <DataMember()>
    Public Property TicketStatus As String
    <DataMember()>
    Public Property TicketDateTime As DateTime
    <DataMember()>
    Public Property LatestTicketEventDateTime As DateTime
    <DataMember()>
    Public Property LatestEventDetail As String
    <DataMember()>
    Public Property LatestEventContactName As String
End Class
