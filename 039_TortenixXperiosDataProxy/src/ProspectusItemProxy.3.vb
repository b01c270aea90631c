Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Asks the service for the items of one venue. The mask is sent unchanged as a decimal
    ''' integer. The other mask-based lookups below follow the same pattern.
    ''' </summary>
    Public Async Function GetProspectusItemModelListByVenueIDAsync(
                                                               VenueID As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' Every mask-based body here ends in two tab characters after the mask. The
        ' school-prospectus body does not, so keep or drop them to match the endpoint being
        ' called. A Guid here takes its default form of 32 hex digits in five hyphen-separated
        ' groups, which needs no form escaping.
        Dim PostContent As String = $"VenueID={VenueID}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}{vbTab}{vbTab}"
        ' ConfigureAwait(False) lets the rest of this method run without returning to the caller's
        ' synchronisation context.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByVenueID",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemModelListByAdditionalInformationFormAsync(
                                                               AdditionalInformationForm As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' The body layout matches the venue lookup, including the trailing tabs, with only the key
        ' name changed.
        Dim PostContent As String = $"AdditionalInformationForm={AdditionalInformationForm}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}{vbTab}{vbTab}"
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByAdditionalInformationForm",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' This lookup returns ProspectusItem_SelectBySchoolProspectusModel rather than
    ''' ProspectusItemModel, takes no dependants mask, and sends no trailing tabs.
    ''' </summary>
    Public Async Function SelectBySchoolProspectusAsync(
                                                          ProspectusSchoolPurchase As Guid,
                                                          LanguageCode As String
                                                          ) As Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectBySchoolProspectusModel))
        ' LanguageCode is inserted as given, with no escaping.
        Dim PostContent As String = $"ProspectusSchoolPurchase={ProspectusSchoolPurchase}&LanguageCode={LanguageCode}"
        Return Await Me.GetModelListAsync(Of ProspectusItem_SelectBySchoolProspectusModel)(
                                    "ProspectusItem/SelectBySchoolProspectus",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemModelListByHireInformationFormAsync(
                                                               HireInformationForm As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' The body layout matches the venue lookup, keyed by HireInformationForm.
        Dim PostContent As String = $"HireInformationForm={HireInformationForm}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}{vbTab}{vbTab}"
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByHireInformationForm",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function


    Public Async Function GetProspectusItemModelListByProspectusAsync(
                                                               Prospectus As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' The body layout matches the venue lookup, keyed by Prospectus.
        Dim PostContent As String = $"Prospectus={Prospectus}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}{vbTab}{vbTab}"
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByProspectus",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemModelListByResourceGroupAsync(
                                                               ResourceGroup As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' The body layout matches the venue lookup, keyed by ResourceGroup.
        Dim PostContent As String = $"ResourceGroup={ResourceGroup}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}{vbTab}{vbTab}"
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByResourceGroup",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function

End Class
