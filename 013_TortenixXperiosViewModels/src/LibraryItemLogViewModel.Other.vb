Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class LibraryItemLogViewModel
        ' Every log view model starts with its relationship set to NotSpecified.
        Relationship = TortenixCoreEnums.XeroRelationship.NotSpecified
    ''' <summary>
    ''' Awaits EnsureContactID_ContactLKLoadedAsync. All the ContactID_ read-only fields take
    ''' their values from ContactID_ContactLK.
    ''' </summary>
    Private Async Function LoadContactLookupAsync() As Task
        Await EnsureContactID_ContactLKLoadedAsync()
    End Function

End Class
