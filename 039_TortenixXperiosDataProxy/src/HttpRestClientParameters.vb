''' <summary>
''' The client of the data server's named services (TuitionApplicantViewModel.52.2 posts its diary
''' requests to "SaveTuitionApplicantService" through it): posts a request to
''' "Service/{ServiceName}" through the proxies' object post (024 BaseProxy.PostObjectAsync) and
''' waits for the reply, so callers run it on a thread of its own.
''' </summary>
Public Class HttpRestClientParameters
    Inherits TortenixBaseProxy

    Public Sub New(ServiceName As String)
        MyBase.New()
        Me.ServiceName = ServiceName
    End Sub

    Public ReadOnly Property ServiceName As String

    ''' <summary>
    ''' The service's reply to the request; a failed post (no connection, an error of the server)
    ''' comes back as a failed reply, not as an exception.
    ''' </summary>
    Public Function TryPostCallToWCF(Request As Object) As ServerSyncReplyModel
        Dim Reply As ServerReplyContext = PostObjectAsync("Service/" & ServiceName, "", Request).GetAwaiter().GetResult()
        Return New ServerSyncReplyModel With {.Success = Reply.Success, .ErrorContext = Reply.ErrorContext}
    End Function

End Class

''' <summary>
''' The reply of a named service (HttpRestClientParameters.TryPostCallToWCF).
''' </summary>
Public Class ServerSyncReplyModel
    Inherits ServerReplyContext
End Class
