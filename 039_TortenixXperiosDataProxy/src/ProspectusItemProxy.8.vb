' Builds a one-column equality filter for each prospectus item lookup and passes it to
' ProspectusItemLookupAsync. It also sends venue, service type and language as a query string to
' the SelectByVenueAndServiceType route through GetModelListAsync. Each lookup picks its table
' prefix from UseMasterDatabase at call time, so the same Guid filter targets either the master
' table or the regular table. The lookups differ only in the column they compare.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy

    Public Async Function ProspectusItemLookupByActivityAsync(Activity As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))

        ' With UseMasterDatabase true and an Activity Guid, the filter reads
        ' tblProspectusItemMaster.Activity = '<guid>', with the Guid in its default hyphenated
        ' form inside single quotes.
        Dim x = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")
        Return Await ProspectusItemLookupAsync($"{x}.Activity = '{Activity}'")

    End Function

    Public Async Function ProspectusItemLookupByActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))

        Dim x = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")
        Return Await ProspectusItemLookupAsync($"{x}.ActivityPlan = '{ActivityPlan}'")

    End Function

    Public Async Function ProspectusItemLookupByActivityRate1Async(ActivityRate1 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))

        Dim x = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")
        ' Rates 1 to 4 each compare their own numbered column, and only that column name changes
        ' between these methods.
        Return Await ProspectusItemLookupAsync($"{x}.ActivityRate1 = '{ActivityRate1}'")

    End Function

    Public Async Function ProspectusItemLookupByActivityRate2Async(ActivityRate2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))

        Dim x = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")
        Return Await ProspectusItemLookupAsync($"{x}.ActivityRate2 = '{ActivityRate2}'")

    End Function

    Public Async Function SelectByVenueAndServiceTypeAsync(VenueID As Guid, ServiceType As Guid, LanguageCode As String) As Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectByVenueAndServiceTypeModel))
        ' The Guids take their default hyphenated form, and LanguageCode is URL-encoded into the
        ' query string.
        Dim qs = $"VenueID={VenueID}&ServiceType={ServiceType}&LanguageCode={Uri.EscapeDataString(If(LanguageCode, ""))}"
        ' ConfigureAwait(False) lets the continuation resume without the captured context, while
        ' the lookups in this class await without it.
        Return Await GetModelListAsync(Of ProspectusItem_SelectByVenueAndServiceTypeModel)("ProspectusItem/SelectByVenueAndServiceType", qs).ConfigureAwait(False)
    End Function

    Public Async Function ProspectusItemLookupByActivityRate3Async(ActivityRate3 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))

        Dim x = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")
        Return Await ProspectusItemLookupAsync($"{x}.ActivityRate3 = '{ActivityRate3}'")

    End Function

    Public Async Function ProspectusItemLookupByActivityRate4Async(ActivityRate4 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))

        Dim x = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")
        Return Await ProspectusItemLookupAsync($"{x}.ActivityRate4 = '{ActivityRate4}'")

    End Function

End Class
