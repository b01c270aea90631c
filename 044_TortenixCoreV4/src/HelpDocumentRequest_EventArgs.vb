' Event data for a help document request, carrying the requested document's identifier.
Option Strict Off
<Serializable()> Public Class HelpDocumentRequest_EventArgs
    Inherits EventArgs
    Public DocumentRequestID As String
    Public Sub New(ByVal DocumentRequestID As String)
        Me.DocumentRequestID = DocumentRequestID
    End Sub

End Class
