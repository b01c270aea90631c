' Sends text to the server for sentiment scoring and returns the numeric score in a reply context.
' The text is URL-escaped into the post body, null is sent as empty, and exceptions are rethrown.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class TextAnalyticsProxy
    Inherits TortenixBaseProxy


    Public Async Function GetTextSentimentAsync(ByVal Text As String) As Task(Of ServerObjectReplyContext(Of Double))
        Try
            Dim PostBody As String
            PostBody = String.Format("Text={0}", Uri.EscapeDataString(If(Text, String.Empty)))
            ' Call to the server
            Return Await GetObjectAsync(Of Double)("TextAnalytics/GetTextSentiment", PostBody).ConfigureAwait(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
