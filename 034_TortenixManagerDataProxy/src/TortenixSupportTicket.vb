' Client for the ITortenixSupportTickets service covering tickets, their events and their
' attachments. Each method passes its arguments unchanged to Me.Client; list replies are copied
' into new Lists, which throws ArgumentNullException on a Nothing reply. Eight operations come in
' pairs: a plain form using dtoSupportTicket and dtoSupportTicketEvent, and an Extended form using
' the Extended DTOs. Attachments use dtoSupportTicketAttachment in both forms. The endpoint name
' "TortenixSupportTickets" differs from the class name.
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Imports Tortenix.Manager.DataObject

Public Class TortenixSupportTicket
    Inherits ManagerWCFClientBase(Of Tortenix.Manager.IDataAccess.ITortenixSupportTickets)
    Protected Overloads Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(ManagerCloudService.GetManagerEndpointAddress("TortenixSupportTickets", ""))
    End Function


    ''' <summary>
    ''' Returns the Integer the service gives back for the insert. InsertSupportTicketExtended does
    ''' the same for a dtoSupportTicketExtended.
    ''' </summary>
    Public Function InsertSupportTicket(ByVal dtosupportTicket As dtoSupportTicket) As Integer
        Return Me.Client.InsertSupportTicket(dtosupportTicket)
    End Function

    Public Function InsertSupportTicketExtended(ByVal dtoSupportTicketExtended As dtoSupportTicketExtended) As Integer
        Return Me.Client.InsertSupportTicketExtended(dtoSupportTicketExtended)
    End Function

    ''' <summary>
    ''' The update and insert methods that are Subs give no result to check, so a failure surfaces
    ''' only as an exception from the client.
    ''' </summary>
    Public Sub UpdateSupportTicket(ByVal dtosupportTicket As dtoSupportTicket)
        Me.Client.UpdateSupportTicket(dtosupportTicket)
    End Sub
    Public Sub UpdateSupportTicketExtended(ByVal dtosupportTicket As dtoSupportTicketExtended)
        Me.Client.UpdateSupportTicketExtended(dtosupportTicket)
    End Sub

    Public Sub InsertSupportTicketAttachment(ByVal dtosupportTicketAttachment As dtoSupportTicketAttachment)
        Me.Client.InsertSupportTicketAttachment(dtosupportTicketAttachment)
    End Sub

    ''' <summary>
    ''' The event and its attachment list go in one call, not through separate
    ''' InsertSupportTicketEvent and InsertSupportTicketAttachment calls, so the service receives
    ''' them together.
    ''' </summary>
    Public Sub InsertSupportTicketEventPlusAttachments(ByVal dtosupportTicketEvent As dtoSupportTicketEvent, ByVal listOfSupportTicketAttachments As List(Of dtoSupportTicketAttachment))
        Me.Client.InsertSupportTicketEventPlusAttachments(dtosupportTicketEvent, listOfSupportTicketAttachments)
    End Sub

    Public Sub InsertSupportTicketEventPlusAttachmentsExtended(ByVal dtosupportTicketEvent As dtoSupportTicketEventExtended, ByVal listOfSupportTicketAttachments As List(Of dtoSupportTicketAttachment))
        Me.Client.InsertSupportTicketEventPlusAttachmentsExtended(dtosupportTicketEvent, listOfSupportTicketAttachments)
    End Sub


    Public Sub InsertSupportTicketEvent(ByVal dtosupportTicketEvent As dtoSupportTicketEvent)
        Me.Client.InsertSupportTicketEvent(dtosupportTicketEvent)
    End Sub

    Public Sub InsertSupportTicketEventExtended(ByVal dtosupportTicketEvent As dtoSupportTicketEventExtended)
        Me.Client.InsertSupportTicketEventExtended(dtosupportTicketEvent)
    End Sub

    ''' <summary>
    ''' Sends ticket, event and attachment list in one call and returns the service's Integer. The
    ''' Extended form takes the Extended ticket and event but the same attachment type.
    ''' </summary>
    Public Function InsertSupportTicketPlusEventPlusAttachment(ByVal dtosupportTicket As dtoSupportTicket, ByVal dtosupportTicketEvent As dtoSupportTicketEvent, ByVal listOfSupportTicketAttachments As List(Of dtoSupportTicketAttachment)) As Integer
        Return Me.Client.InsertSupportTicketPlusEventPlusAttachment(dtosupportTicket, dtosupportTicketEvent, listOfSupportTicketAttachments)
    End Function
    Public Function InsertSupportTicketPlusEventPlusAttachmentExtended(ByVal dtosupportTicket As dtoSupportTicketExtended, ByVal dtosupportTicketEvent As dtoSupportTicketEventExtended, ByVal listOfSupportTicketAttachments As List(Of dtoSupportTicketAttachment)) As Integer
        Return Me.Client.InsertSupportTicketPlusEventPlusAttachmentExtended(dtosupportTicket, dtosupportTicketEvent, listOfSupportTicketAttachments)
    End Function

    ''' <summary>
    ''' The four Include flags and the UpdatedSince and FromDate values are forwarded as they are;
    ''' how they filter is decided by the service, not here.
    ''' </summary>
    Public Function GetSupportTickets(ByVal CustomerNo As Integer, ByVal IncludeClosed As Boolean, ByVal IncludeWithSupport As Boolean, ByVal IncludeWithUser As Boolean, ByVal IncludeWithDeveloper As Boolean, ByVal UpdatedSince As Date, ByVal FromDate As Date) As List(Of dtoSupportTicket)
        Return New List(Of dtoSupportTicket)(Me.Client.GetSupportTickets(CustomerNo, IncludeClosed, IncludeWithSupport, IncludeWithUser, IncludeWithDeveloper, UpdatedSince, FromDate))
    End Function
    Public Function GetSupportTicketsExtended(ByVal CustomerNo As Integer, ByVal IncludeClosed As Boolean, ByVal IncludeWithSupport As Boolean, ByVal IncludeWithUser As Boolean, ByVal IncludeWithDeveloper As Boolean, ByVal UpdatedSince As Date, ByVal FromDate As Date) As List(Of dtoSupportTicketExtended)
        Return New List(Of dtoSupportTicketExtended)(Me.Client.GetSupportTicketsExtended(CustomerNo, IncludeClosed, IncludeWithSupport, IncludeWithUser, IncludeWithDeveloper, UpdatedSince, FromDate))
    End Function
    ''' <summary>
    ''' Attachments are fetched by a Guid event ID, whereas GetSupportTicketEvents fetches events by
    ''' a Guid ticket ID plus a RequestType string.
    ''' </summary>
    Public Function GetSupportTicketsAttachments(ByVal TicketEventID As Guid) As List(Of dtoSupportTicketAttachment)
        Return New List(Of dtoSupportTicketAttachment)(Me.Client.GetSupportTicketsAttachments(TicketEventID))
    End Function

    Public Function GetSupportTicketEvents(ByVal TicketId As Guid, ByVal RequestType As String) As List(Of dtoSupportTicketEvent)
        Return New List(Of dtoSupportTicketEvent)(Me.Client.GetSupportTicketEvents(TicketId, RequestType))
    End Function
    Public Function GetSupportTicketEventsExtended(ByVal TicketId As Guid, ByVal RequestType As String) As List(Of dtoSupportTicketEventExtended)
        Return New List(Of dtoSupportTicketEventExtended)(Me.Client.GetSupportTicketEventsExtended(TicketId, RequestType))
    End Function

    ''' <summary>
    ''' Returns the service's Boolean for the given customer number, login name and status string.
    ''' </summary>
    Public Function CheckSupportTicketStatus(ByVal CustomerNo As Integer, ByVal LoginName As String, ByVal TicketStatus As String) As Boolean
        Return Me.Client.CheckSupportTicketStatus(CustomerNo, LoginName, TicketStatus)
    End Function
    ''' <summary>
    ''' The search criteria go to SearchSupportTickets as passed; TicketNo is an Integer here while
    ''' ticket IDs elsewhere in this class are Guids.
    ''' </summary>
    Public Function SearchTickets(ByVal CustomerNo As Integer, ByVal TicketNo As Integer, ByVal IssueSummary As String, ByVal IssueDetail As String) As List(Of dtoSupportTicket)
        Dim l As New List(Of dtoSupportTicket)
        Return New List(Of dtoSupportTicket)(Me.Client.SearchSupportTickets(CustomerNo, TicketNo, IssueSummary, IssueDetail))
    End Function
    Public Function SearchTicketsExtended(ByVal CustomerNo As Integer, ByVal TicketNo As Integer, ByVal IssueSummary As String, ByVal IssueDetail As String) As List(Of dtoSupportTicketExtended)
        Return New List(Of dtoSupportTicketExtended)(Me.Client.SearchSupportTicketsExtended(CustomerNo, TicketNo, IssueSummary, IssueDetail))
    End Function
    ''' <summary>
    ''' Takes no arguments and has only an Extended form, returning dtoSupportTicketExtended items.
    ''' </summary>
    Public Function SearchCallRequests() As List(Of dtoSupportTicketExtended)
        Return New List(Of dtoSupportTicketExtended)(Me.Client.SearchCallRequests())
    End Function

    ''' <summary>
    ''' Returns a copied list of ticket Guids for the given customer number and login name.
    ''' </summary>
    Public Function ListStatusChangedTickets(ByVal CustomerNo As Integer, ByVal LoginName As String) As List(Of Guid)
        Return New List(Of Guid)(Me.Client.ListStatusChangedTickets(CustomerNo, LoginName))
    End Function
End Class
