Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy
    Public Async Function GetTuitionApplicantModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        ' The Guid is written in its default hyphenated form, followed by two tab characters. The
        ' other single-key lookups build their parameter string the same way.
        Dim prmVal As String = String.Format("ActivityRate={0}" & vbTab & vbTab, ActivityRate)
        ' ConfigureAwait(False) means the code after the await does not return to the caller's
        ' synchronization context.
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByActivityRate", prmVal).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionApplicantModelListByBookerAsync(Booker As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim prmVal As String = String.Format("Booker={0}" & vbTab & vbTab, Booker)
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByBooker", prmVal).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionApplicantModelListByBursary1Async(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim prmVal As String = String.Format("Bursary1={0}" & vbTab & vbTab, Bursary1)
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByBursary1", prmVal).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionApplicantModelListByBursary2Async(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim prmVal As String = String.Format("Bursary2={0}" & vbTab & vbTab, Bursary2)
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByBursary2", prmVal).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' The outcome of the update comes back as a list reply of update models, and is read the same
    ''' way as the lookups.
    ''' </summary>
    Public Async Function ProcessWaitingListUpdateAsync(TuitionAppicant As Guid, NewStatus As String) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_ProcessWaitingListUpdateModel))
        ' Unlike the lookups, this joins two name=value pairs with "&" and adds no trailing tabs.
        ' NewStatus goes into the string exactly as passed.
        Dim prmVal As String = String.Format("TuitionAppicant={0}&NewStatus={1}", TuitionAppicant, NewStatus)
        Return Await GetModelListAsync(Of TuitionApplicant_ProcessWaitingListUpdateModel)("TuitionApplicant/ProcessWaitingListUpdate", prmVal).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionApplicantModelListByVenueContactIDAsync(VenueContactID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim prmVal As String = String.Format("VenueContactID={0}" & vbTab & vbTab, VenueContactID)
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByVenueContactID", prmVal).ConfigureAwait(False)
    End Function
End Class
