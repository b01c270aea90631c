' Asks the server to translate text. The language code is URL-escaped into the post body, with
' null sent as empty. The text goes to GetObjectAsync as a separate argument, and exceptions are
' rethrown.
Imports Tortenix.Xperios.Core
Public Class TranslatorProxy
    Inherits TortenixBaseProxy


    Public Async Function TranslateTextAsync(ByVal LanguageCode As String, ByVal Text As String) As Task(Of ServerObjectReplyContext(Of String))
        Try
            Dim PostBody As String
            PostBody = String.Format("LanguageCode={0}", Uri.EscapeDataString(If(LanguageCode, String.Empty)))
            ' Call to the server
            Return Await GetObjectAsync(Of String)("Translator/TranslateText", PostBody, Text).ConfigureAwait(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
