''' <summary>
''' What a view model's read reports besides its outcome (DLRefundViewModel.GetItemAsync): messages
''' for the user and the record read.
''' </summary>
Partial Public Class ServerReplyContext

    Private m_DisplayMessages As List(Of DisplayMessage)

    ''' <summary>
    ''' Messages for the user that come with the reply.
    ''' </summary>
    Public ReadOnly Property DisplayMessages As List(Of DisplayMessage)
        Get
            If m_DisplayMessages Is Nothing Then m_DisplayMessages = New List(Of DisplayMessage)
            Return m_DisplayMessages
        End Get
    End Property

    ''' <summary>
    ''' The record the reply reports on.
    ''' </summary>
    Public Property ReplyModel As Object

    ''' <summary>
    ''' True while the reply reports success.
    ''' </summary>
    Public ReadOnly Property OK As Boolean
        Get
            Return Success
        End Get
    End Property

End Class

''' <summary>
''' A message for the user: the kind of record it is about, its code and its text.
''' </summary>
Public Class DisplayMessage

    Public Sub New(ItemType As String, Code As String, Message As String)
        Me.ItemType = ItemType
        Me.Code = Code
        Me.Message = Message
    End Sub

    Public ReadOnly Property ItemType As String
    Public ReadOnly Property Code As String
    Public ReadOnly Property Message As String

End Class
