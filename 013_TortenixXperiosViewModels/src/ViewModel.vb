''' <summary>
''' What the view models share about their list requests to the data server.
''' </summary>
Public Class ViewModel

    ''' <summary>
    ''' The paging of the last list request.
    ''' </summary>
    Public Shared ReadOnly Property ServerContext As New ServerRequestContext

End Class

''' <summary>
''' The paging of a list request: a freshly loaded list starts again at page 0.
''' </summary>
Public Class ServerRequestContext

    Public Property LastRequestPageNo As Integer

End Class
