' Adds a venue-and-service-type lookup, which builds a URL-encoded query string for the inherited
' GetModelListAsync, and a single-item sync update that delegates to the list version.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy

#Region "Select"

    Public Async Function SelectByServiceTypeVenueAsync(VenueID As Guid, ServiceType As Guid, LanguageCode As String) As _
                Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectByServiceTypeVenueModel))

        ' Guids interpolate as hyphenated "D" strings; LanguageCode is URL-encoded.
        Dim ParamString = $"VenueID={VenueID}&ServiceType={ServiceType}&LanguageCode={Uri.EscapeDataString(If(LanguageCode, ""))}"

        Return Await GetModelListAsync(Of ProspectusItem_SelectByServiceTypeVenueModel)("ProspectusItem/SelectByServiceTypeVenue", ParamString).ConfigureAwait(False)

    End Function

#End Region

#Region "Modify"

    Public Async Function UpdateProspectusItemToSyncAsync(RecordInSync As Boolean,
            ProspectusItemModel As ProspectusItemModel
        ) As Task(Of ServerReplyContext)

        ' Wraps the model in a one-element list; a Nothing model still yields a list of count one,
        ' so the list method receives it as an entry.
        Return Await UpdateProspectusItemListToSyncAsync(RecordInSync, New List(Of ProspectusItemModel)({ProspectusItemModel})).ConfigureAwait(False)

    End Function

#End Region

End Class
