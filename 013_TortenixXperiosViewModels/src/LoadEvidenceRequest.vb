''' <summary>
''' Asks an evidence view model to load the evidence of its context (LoadEvidenceAsync).
''' </summary>
Public Class LoadEvidenceRequest
    ''' <summary>The record whose evidence is loaded (the view model's EvidenceContext).</summary>
    Public Property Context As Object
End Class

''' <summary>
''' The answer to a LoadEvidenceRequest: the server's reply to the evidence load.
''' </summary>
Public Class LoadEvidenceReply
    Public Property ServerResponse As ServerReplyContext
End Class
