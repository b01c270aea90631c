' Requests the LKContactModel lookup key through Client, finishing only after that request
' completes.
Imports Tortenix.Xperios.Core.ModelBase
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core.Utils
Imports Tortenix.Xperios.DataProxy

Partial Public Class ContactActivityViewModel

    Public Async Function EnsureUserID_ContactLKLoadedAsync() As Task
        ' Any exception from this request reaches callers through the returned Task.
        Dim loadResponse = Await Me.Client.GetLookupKeyAsync(Of LKContactModel)()
    End Function
End Class
