' LoadParameters awaits an already-completed task, so it returns a newly constructed
' ServerReplyContext without loading anything.
Imports Tortenix.Core
Imports Tortenix.DataProxy
Public Class EnsembleParameterCache


    Shared Async Function LoadParameters() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())

    End Function


End Class
