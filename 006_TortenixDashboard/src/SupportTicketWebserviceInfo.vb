' Holds the request and outcome of a support-ticket web service call in public fields that the
' caller fills in and reads back. Each constructor chooses the request kind and starts the outcome
' as not successful with an empty message.
#Region "Imports"


#End Region '/ Imports

Friend Class SupportTicketWebserviceInfo

#Region "Enumerations"

    Friend Enum WebServiceRequestEnum
        GetSupportTickets
        GetSupportTicketEvent
    End Enum

#End Region '/ Enumerations

#Region "Variables/Properties"

#Region "Variables"

    Friend FileName As String
    Friend Success As Boolean
    Friend Message As String
    Friend TicketEventId As Guid
    Friend WebServiceRequest As WebServiceRequestEnum
    Friend IncludedClosed As Boolean
    Friend ReturnedData As Object
    Friend Key As Guid
    Friend RequiredOption As Integer
    Friend SQLCmd As String

#End Region '/Variables

#End Region '/Variables / Properties

#Region "Constructors"

    ''' <summary>
    ''' Sets up a GetSupportTickets request, with IncludeClosed stored in IncludedClosed.
    ''' </summary>
    Friend Sub New(ByVal IncludeClosed As Boolean)
        WebServiceRequest = WebServiceRequestEnum.GetSupportTickets
        IncludedClosed = IncludeClosed
        Success = False
        Message = ""
    End Sub

    Friend Sub New(ByVal WebServiceRequest As WebServiceRequestEnum, ByVal Key As Guid)
        Me.WebServiceRequest = WebServiceRequestEnum.GetSupportTicketEvent
        Me.Key = Key
        Success = False
        Message = ""
    End Sub

#End Region '/ Constructors

End Class
