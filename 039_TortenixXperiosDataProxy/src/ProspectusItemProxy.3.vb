' Each function looks up a list of prospectus items by one key. It builds a form-style body of
' key=value pairs joined by "&" and passes that body, with a route string, to GetModelListAsync.
' It then returns the awaited ServerModelListReplyContext unchanged. The functions share no state,
' so they can be called in any order or at the same time.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Looks up items by venue. The mask is passed through as its decimal text and is not checked
    ''' here, so the server alone decides what each value means.
    ''' </summary>
    Public Async Function GetProspectusItemModelListByVenueIDAsync(
                                                               VenueID As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' A Guid here takes its default form of 32 hex digits in five hyphen-separated
        ' groups, which needs no form escaping.
        Dim PostContent As String = $"VenueID={VenueID}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' The route and the generic type argument must both match the server action, because
        ' GetModelListAsync reads the reply as a list of that model. ConfigureAwait(False) lets
        ' the continuation run without returning to the caller's synchronization context.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByVenueID",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Looks up items by additional-information form. A mask of 3 gives a body ending in
    ''' "&amp;ProspectusItemDependantsMask=3".
    ''' </summary>
    Public Async Function GetProspectusItemModelListByAdditionalInformationFormAsync(
                                                               AdditionalInformationForm As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' The body layout matches the venue lookup, with only the key name changed.
        Dim PostContent As String = $"AdditionalInformationForm={AdditionalInformationForm}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' Only the route differs from the venue lookup; the reply handling is the same.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByAdditionalInformationForm",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' This lookup returns ProspectusItem_SelectBySchoolProspectusModel rather than
    ''' ProspectusItemModel and takes no dependants mask.
    ''' </summary>
    Public Async Function SelectBySchoolProspectusAsync(
                                                          ProspectusSchoolPurchase As Guid,
                                                          LanguageCode As String
                                                          ) As Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectBySchoolProspectusModel))
        ' LanguageCode is URL-encoded; Nothing is sent as an empty value.
        Dim PostContent As String = $"ProspectusSchoolPurchase={ProspectusSchoolPurchase}&LanguageCode={Uri.EscapeDataString(If(LanguageCode, ""))}"
        ' The generic argument here has to be the SelectBySchoolProspectus model, or the reply
        ' would be read against the wrong shape. A LanguageCode of "en GB" is sent as "en%20GB",
        ' so any "&" or "=" inside it cannot split the body.
        Return Await Me.GetModelListAsync(Of ProspectusItem_SelectBySchoolProspectusModel)(
                                    "ProspectusItem/SelectBySchoolProspectus",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Looks up items by hire-information form, with the same two-pair body as the other keyed
    ''' lookups.
    ''' </summary>
    Public Async Function GetProspectusItemModelListByHireInformationFormAsync(
                                                               HireInformationForm As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' The Guid key goes first and the mask second, the same order used by every mask-taking
        ' lookup in this class.
        Dim PostContent As String = $"HireInformationForm={HireInformationForm}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' The route names the HireInformationForm action, and the reply is read as
        ' ProspectusItemModel.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByHireInformationForm",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Looks up items belonging to one prospectus.
    ''' </summary>
    Public Async Function GetProspectusItemModelListByProspectusAsync(
                                                               Prospectus As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' The key name "Prospectus" must match the field name the server action reads.
        Dim PostContent As String = $"Prospectus={Prospectus}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' The result is returned as received, with no filtering or re-sorting here.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByProspectus",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Looks up items by resource group.
    ''' </summary>
    Public Async Function GetProspectusItemModelListByResourceGroupAsync(
                                                               ResourceGroup As Guid,
                                                               ProspectusItemDependantsMask As Integer
                                                           ) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' The key name is "ResourceGroup"; the mask is sent as in the other lookups.
        Dim PostContent As String = $"ResourceGroup={ResourceGroup}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' As in the other lookups, any failure inside GetModelListAsync reaches the caller through
        ' the awaited task.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)(
                                    "ProspectusItem/GetProspectusItemModelListByResourceGroup",
                                    PostContent
                                    ).ConfigureAwait(False)
    End Function

End Class
