' A server reply carrying one object of any type, which can be rebuilt around an object of another
' type while keeping its outcome.
Imports System.Runtime.Serialization

Public Class ServerObjectReplyContext(Of T)
    Inherits ServerReplyContext

    <DataMember()>
    Public Property ReplyObject As T

    ''' <summary>
    ''' Copies Success, ErrorContext and ResultInformation but not InternetConnection or Abort; the
    ''' ErrorContext instance is shared, not duplicated.
    ''' </summary>
    Public Function AsServerObjectReplyContext(Of A)(ByVal Reply As A) As ServerObjectReplyContext(Of A)

        Dim SR As New ServerObjectReplyContext(Of A)

        SR.Success = Me.Success
        SR.ErrorContext = Me.ErrorContext
        SR.ResultInformation = Me.ResultInformation
        SR.ReplyObject = Reply

        Return SR

    End Function

    Public Sub New()
    End Sub

    Public Sub New(ByVal ServerReplyContext As ServerReplyContext)
        Me.Success = ServerReplyContext.Success
        Me.ErrorContext = ServerReplyContext.ErrorContext
        Me.ResultInformation = ServerReplyContext.ResultInformation
        Me.ReplyObject = Nothing
    End Sub

End Class
