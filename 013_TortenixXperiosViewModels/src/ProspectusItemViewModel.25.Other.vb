Imports System.ComponentModel
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.FilterModels
Imports VelneNor.SDKCore.Utility

Partial Public Class ProspectusItemViewModel
       Public Async Function EnsureVenueID_ContactLKLoadedAsync() As Task

           Dim List As IList(Of LKContactModel) = Await CType(Bootstrapper.Resolve(GetType(IProspectusViewModelCollection)), IProspectusViewModelCollection).GetLookupByContactCategoryAsync(XperiosEnums.ContactCategoryEnum.Venue)
           ' The venue lookup is always fetched, but it is merged into the list only when the
           ' context asks for synchronization.
           If Me.ParentCollection.Context.ShouldSynchronize Then Await Me.Venue_ContactLKSynchronizeLookupList(List)

       End Function

End Class
