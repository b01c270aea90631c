' Wraps one moderation call: ModerateTextAsync sends the text to the "Moderator/ModerateText"
' route through the inherited GetObjectAsync, with an empty second argument, and returns its typed
' reply.
Imports Zendevio.Models
Imports Tortenix.Core

Public Class ModeratorProxy
    Inherits ZendevioBaseProxy

    Public Sub New(UseUnauthorisedAPIService As Boolean)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

    Public Async Function ModerateTextAsync(Text As String) As Task(Of ServerObjectReplyContext(Of ModeratorTextModel))
        Return Await GetObjectAsync(Of ModeratorTextModel)("Moderator/ModerateText", "", Text).ConfigureAwait(False)
    End Function

End Class
