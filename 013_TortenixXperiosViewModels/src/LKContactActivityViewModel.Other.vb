Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class LKContactActivityViewModel
    ''' <summary>
    ''' Fetches only when no model is held yet. If a model is already loaded, the ID argument is
    ''' ignored, even when it names a different record. Inside this method, ID means the
    ''' parameter, which hides the ID property.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKContactActivityModel Is Nothing Then
            Dim sr = Await New ContactActivityProxy().ContactActivityLookupItemAsync(ID)
            ' On failure the held model stays Nothing, so every field keeps returning its
            ' sample value, and the caller gets the server's reply back.
            If Not sr.Success Then Return sr.ToServerReplyContext
            ' Assigning through the property setter raises the change notice, so bound views
            ' refresh after the fetch.
            Me.LKContactActivityModel = sr.Model
        End If
        ' The already-loaded path and the freshly-loaded path both return a new default reply,
        ' so details from a successful fetch are not passed back.
        Return New ServerReplyContext
    End Function

End Class
