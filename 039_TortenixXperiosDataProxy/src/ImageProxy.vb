' Fetches images matching a search term from the server's image-list route as a typed reply.
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ImageProxy

    Inherits TortenixBaseProxy
    Public Async Function GetPixelBayImageListAsync(ByVal SearchTerm As String, NoToReturn As Integer) As Task(Of ServerObjectReplyContext(Of PixabayResponse))
        ' A Nothing term becomes empty, and escaping turns "red car" into "red%20car".
        Dim Response = Await GetObjectAsync(Of PixabayResponse)("Image/GetPixelBayImageList", $"SearchTerm={System.Uri.EscapeDataString(If(SearchTerm, ""))}&NoToReturn={NoToReturn}")

        Return Response

    End Function
End Class
