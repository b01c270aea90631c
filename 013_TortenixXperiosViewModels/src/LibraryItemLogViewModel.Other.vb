Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class LibraryItemLogViewModel
    ''' <summary>
    ''' Awaits EnsureContactID_ContactLKLoadedAsync. All the ContactID_ read-only fields take
    ''' their values from ContactID_ContactLK.
    ''' </summary>
    Private Async Function LoadContactLookupAsync() As Task
        Await EnsureContactID_ContactLKLoadedAsync()
    End Function

End Class
