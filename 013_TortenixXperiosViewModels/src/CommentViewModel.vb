Public Class CommentViewModel
    Inherits BaseViewModel

    Private _From As String
    Private _FromId As Guid
    Private _TimeSent As DateTime
    Private _Message As String

    ''' <summary>
    ''' Property to contain description of the calling details
    ''' </summary>
    Public ReadOnly Property From() As String
        Get
            Return _From
        End Get
    End Property

    ''' <summary>
    ''' Property to contain the ID of the caller (assigned to the message)
    ''' </summary>
    Public ReadOnly Property FromId() As Guid
        Get
            Return _FromId
        End Get
    End Property

    ''' <summary>
    ''' Property to store the time the message was sent at
    ''' </summary>
    Public ReadOnly Property TimeSent As DateTime
        Get
            Return _TimeSent
        End Get
    End Property

    ''' <summary>
    ''' Property to store the actual message content
    ''' </summary>
    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

End Class
