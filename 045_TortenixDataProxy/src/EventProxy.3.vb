' Lookup routines on the partial event proxy that fetch events by one foreign-key or code value,
' plus one call that returns an event's full description text. Each method builds a single
' "Name=value" parameter string and passes it, with a fixed "Event/..." route and the caller's
' UseMaster flag, to the inherited GetListAsync or GetObjectAsync. Every await uses
' ConfigureAwait(False), so the continuation does not resume on the caller's context.
Imports Tortenix.Models
Imports Tortenix.Core
Partial Public Class EventProxy
    Inherits TortenixBaseProxy

#Region " Proxy-SubClass-Methods "

#End Region
#Region " Standalone Routines "

    ''' <summary>
    ''' The key comes from NameOf, so renaming this parameter also changes the key sent to the
    ''' server. The Guid is interpolated in its default hyphenated form.
    ''' </summary>
    Public Async Function GetEventByActivityCancelReasonAsync(ActivityCancelReason As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByActivityCancelReasonAsync", $"{NameOf(ActivityCancelReason)}={ActivityCancelReason}", UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetEventByActivityLevelAsync(ActivityLevel As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByActivityLevelAsync", $"{NameOf(ActivityLevel)}={ActivityLevel}", UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetEventByActivitySectionAsync(ActivitySection As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByActivitySectionAsync", $"{NameOf(ActivitySection)}={ActivitySection}", UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetEventByLedgerCodeAsync(LedgerCode As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByLedgerCodeAsync", $"{NameOf(LedgerCode)}={LedgerCode}", UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetEventByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByAdditionalInformationFormAsync", $"{NameOf(AdditionalInformationForm)}={AdditionalInformationForm}", UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The code is interpolated as given, with no encoding in this method. A Nothing code produces
    ''' "EventCode=" with an empty value.
    ''' </summary>
    Public Async Function GetEventByEventCodeAsync(EventCode As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        Return Await Me.GetListAsync(Of EventModel)("Event/GetEventByEventCodeAsync", $"{NameOf(EventCode)}={EventCode}", UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' This returns a single String reply rather than a list of EventModel.
    ''' </summary>
    Public Async Function GetEventFullDscAsync(EventID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim l_ParametersString As String
        ' The key here is the literal "EventID", so renaming the parameter leaves it unchanged.
        l_ParametersString = "EventID=" & EventID.ToString
        Return Await Me.GetObjectAsync(Of String)("Event/GetEventFullDscAsync", l_ParametersString, UseMaster).ConfigureAwait(False)

    End Function

#End Region

End Class
