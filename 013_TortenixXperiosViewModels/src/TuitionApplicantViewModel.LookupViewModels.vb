' Two private async wrappers each await exactly one matching Ensure...LoadedAsync call, giving the
' booker and venue contact lookups their own load methods.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

#Region "Lookup Methods"


    Private Async Function LoadBookerLookupAsync() As Task
        Await EnsureBooker_BookerLKLoadedAsync()
    End Function

    Private Async Function LoadVenueContactLookupAsync() As Task
        Await EnsureVenueContactID_ContactLKLoadedAsync()
    End Function

#End Region

#Region "Default Methods"




#End Region


End Class
