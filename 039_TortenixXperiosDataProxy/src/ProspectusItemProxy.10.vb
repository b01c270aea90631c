' Adds prospectus item queries to the proxy. The VAT code lookup builds a filter on the master or
' regular table and hands it to ProspectusItemLookupAsync. The other three methods build a query
' string and pass it, with a route, to GetModelListAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy


#Region " Procedures"

    Public Async Function ProspectusItemLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))


        ' The column is qualified with the table UseMasterDatabase selects, giving for example
        ' tblProspectusItemMaster.VATCode = '<guid>'.
        Dim tableName =
                If(UseMasterDatabase,
                 "tblProspectusItemMaster",
                 "tblProspectusItem")

        Return Await ProspectusItemLookupAsync($"{tableName}.VATCode = '{VATCode}'").ConfigureAwait(False)


    End Function


    Public Async Function SelectByVenueAsync(VenueID As Guid, LanguageCode As String) As Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectByVenueModel))


        ' A null LanguageCode is sent as an empty value, since Uri.EscapeDataString throws on
        ' Nothing.
        Dim criteria = $"VenueID={VenueID}&LanguageCode={Uri.EscapeDataString(If(LanguageCode, ""))}"


        Return Await GetModelListAsync(Of ProspectusItem_SelectByVenueModel)("ProspectusItem/SelectByVenue", criteria).ConfigureAwait(False)


    End Function

    Public Async Function SelectParticipatingCentresAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectParticipatingCentresModel))


        ' A Guid formats as hex digits and hyphens, so it needs no escaping.
        Dim criteria = $"ServiceType={ServiceType}"


        Return Await GetModelListAsync(Of ProspectusItem_SelectParticipatingCentresModel)("ProspectusItem/SelectParticipatingCentres", criteria).ConfigureAwait(False)


    End Function

    Public Async Function SelectParticipatingSchoolsAsync(LikeTown As String, LikeName As String, ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectParticipatingSchoolsModel))


        ' Escaping stops an & or = typed in a search term from splitting the query string.
        Dim criteria = $"LikeTown={Uri.EscapeDataString(If(LikeTown, ""))}&LikeName={Uri.EscapeDataString(If(LikeName, ""))}&ServiceType={ServiceType}"


        Return Await GetModelListAsync(Of ProspectusItem_SelectParticipatingSchoolsModel)("ProspectusItem/SelectParticipatingSchools", criteria).ConfigureAwait(False)


    End Function

#End Region

End Class
