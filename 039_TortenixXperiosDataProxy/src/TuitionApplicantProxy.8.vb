' Wraps TuitionApplicant server routes as awaitable calls. Each method formats its arguments into
' a name=value parameter string and passes it, with a fixed route path, to the inherited
' GetModelListAsync. It then returns that call's reply context unchanged. Five methods filter
' applicants by a single Guid key; one sends an applicant Guid with a status and expects a
' different reply model. The methods keep no state between calls and need no call order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy
    Public Async Function GetTuitionApplicantModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        ' The Guid is written in its default hyphenated form. The other single-key lookups build
        ' their parameter string the same way.
        Dim prmVal As String = String.Format("ActivityRate={0}", ActivityRate)
        ' ConfigureAwait(False) lets the continuation run without going back to the caller's
        ' synchronization context, and the awaited reply is passed straight back.
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByActivityRate", prmVal).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionApplicantModelListByBookerAsync(Booker As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim prmVal As String = String.Format("Booker={0}", Booker)
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByBooker", prmVal).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Bursary1 and Bursary2 each have their own route and parameter name.
    ''' </summary>
    Public Async Function GetTuitionApplicantModelListByBursary1Async(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim prmVal As String = String.Format("Bursary1={0}", Bursary1)
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByBursary1", prmVal).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionApplicantModelListByBursary2Async(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim prmVal As String = String.Format("Bursary2={0}", Bursary2)
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByBursary2", prmVal).ConfigureAwait(False)
    End Function
    Public Async Function ProcessWaitingListUpdateAsync(TuitionAppicant As Guid, NewStatus As String) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_ProcessWaitingListUpdateModel))
        ' Unlike the lookups, this joins two name=value pairs with "&". NewStatus is URL-encoded.
        Dim prmVal As String = String.Format("TuitionAppicant={0}&NewStatus={1}", TuitionAppicant, Uri.EscapeDataString(If(NewStatus, String.Empty)))
        ' The reply holds TuitionApplicant_ProcessWaitingListUpdateModel items rather than
        ' TuitionApplicantModel items.
        Return Await GetModelListAsync(Of TuitionApplicant_ProcessWaitingListUpdateModel)("TuitionApplicant/ProcessWaitingListUpdate", prmVal).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionApplicantModelListByVenueContactIDAsync(VenueContactID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim prmVal As String = String.Format("VenueContactID={0}", VenueContactID)
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByVenueContactID", prmVal).ConfigureAwait(False)
    End Function
End Class
