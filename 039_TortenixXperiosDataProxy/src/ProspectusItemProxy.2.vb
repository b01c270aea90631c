' Each method asks for a list of ProspectusItemModel records filtered by one Guid key. It builds a
' query string from that key and a dependants mask, then passes it to the inherited
' GetModelListAsync along with a route named after the method. The methods hold no state of their
' own and need no call order. The base proxy does the request and returns the
' ServerModelListReplyContext unchanged.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemProxy : Inherits TortenixBaseProxy

    'Model List By Activity
    Public Async Function GetProspectusItemModelListByActivityAsync(
                                      Activity As Guid,
                                      ProspectusItemDependantsMask As Integer) _
                    As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemModel))

        ' A Guid interpolates in its default hyphenated hex form, so it needs no URL escaping. For
        ' example, mask 3 gives "Activity=<guid>&ProspectusItemDependantsMask=3". The mask is
        ' passed through as given, and no bits are tested here.
        Dim SearchString As String =
            $"Activity={Activity}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context. The awaited reply is handed back as is.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelListByActivity", SearchString).ConfigureAwait(False)
    End Function

    'Model List By ActivityPlan
    Public Async Function GetProspectusItemModelListByActivityPlanAsync(
                                      ActivityPlan As Guid,
                                      ProspectusItemDependantsMask As Integer) _
                    As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemModel))

        ' Same shape as the Activity search, with the ActivityPlan key.
        Dim SearchString As String =
            $"ActivityPlan={ActivityPlan}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' The route suffix and the query key name change together. Editing one without the other
        ' would send the key to a different search.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelListByActivityPlan", SearchString).ConfigureAwait(False)
    End Function

    'Model List By ActivityRate1
    Public Async Function GetProspectusItemModelListByActivityRate1Async(
                                      ActivityRate1 As Guid,
                                      ProspectusItemDependantsMask As Integer) _
                    As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemModel))

        ' Rate1 through Rate4 differ only in the digit in the key and route. A Guid.Empty argument
        ' is still sent as a value rather than left out.
        Dim SearchString As String =
            $"ActivityRate1={ActivityRate1}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' The route ends in ActivityRate1, matching the ActivityRate1 key built above.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelListByActivityRate1", SearchString).ConfigureAwait(False)
    End Function

    'Model List By ActivityRate2
    Public Async Function GetProspectusItemModelListByActivityRate2Async(
                                      ActivityRate2 As Guid,
                                      ProspectusItemDependantsMask As Integer) _
                    As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemModel))

        Dim SearchString As String =
            $"ActivityRate2={ActivityRate2}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' The route ends in ActivityRate2, matching the ActivityRate2 key built above.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelListByActivityRate2", SearchString).ConfigureAwait(False)
    End Function

    'Model List By ActivityRate3
    Public Async Function GetProspectusItemModelListByActivityRate3Async(
                                      ActivityRate3 As Guid,
                                      ProspectusItemDependantsMask As Integer) _
                    As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemModel))

        Dim SearchString As String =
            $"ActivityRate3={ActivityRate3}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' The route ends in ActivityRate3, matching the ActivityRate3 key built above.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelListByActivityRate3", SearchString).ConfigureAwait(False)
    End Function

    'Model List By ActivityRate4
    Public Async Function GetProspectusItemModelListByActivityRate4Async(
                                      ActivityRate4 As Guid,
                                      ProspectusItemDependantsMask As Integer) _
                    As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemModel))

        Dim SearchString As String =
            $"ActivityRate4={ActivityRate4}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
        ' The route ends in ActivityRate4, matching the ActivityRate4 key built above.
        Return Await Me.GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelListByActivityRate4", SearchString).ConfigureAwait(False)
    End Function

End Class
