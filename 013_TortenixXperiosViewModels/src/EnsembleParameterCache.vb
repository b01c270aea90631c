Imports Tortenix.Xperios.Core

''' <summary>Allowing for a one-time Async point where the Ensemble Parameters can be captured for Caching.</summary>
Public Class EnsembleParameterCache
    ''' <summary>
    ''' Completes immediately with a new ServerReplyContext, and no parameters are fetched.
    ''' </summary>
    Public Shared Async Function LoadParametersAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

End Class
