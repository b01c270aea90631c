' Retrieves lists of GroupMemberModel records from the server, each list filtered by the Guid of
' one related record. Every method formats its single Guid into a "Name=value" parameter text. It
' pairs that text with a "GroupMember/GetGroupMemberModelListBy..." route whose suffix repeats the
' same name, hands both to the inherited GetModelListAsync, and returns its reply context
' unchanged. The methods keep no state of their own, and none depends on another having been
' called first.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits Tortenix.Xperios.DataProxy.TortenixBaseProxy


    ''' <summary>
    ''' For example, a Guid g yields the parameter text "AcademicYear=" followed by g, sent to the
    ''' GetGroupMemberModelListByAcademicYear route.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByAcademicYearAsync(
        ByVal AcademicYear As System.Guid
    ) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' The text before "=" must match the parameter name the server route expects. The Guid is
        ' written in its default 36-character hyphenated form, as every sibling method sends it.
        Dim wStrParameters As System.String =
            String.Format("AcademicYear={0}", AcademicYear)
        ' ConfigureAwait(False) lets the continuation resume without returning to the caller's
        ' synchronization context, which is harmless here because the only remaining step is
        ' returning the result.
        Dim wResult =
            Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByAcademicYear", wStrParameters).ConfigureAwait(False)
        Return wResult
    End Function

    ''' <summary>
    ''' Same pattern as the academic-year lookup; only the filter name changes, and it appears in
    ''' both the route and the parameter text, so the two must be edited together.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByActivityRateAsync(
        ByVal ActivityRate As System.Guid
    ) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim wStrParameters As System.String =
            String.Format("ActivityRate={0}", ActivityRate)
        Dim wResult =
            Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByActivityRate", wStrParameters).ConfigureAwait(False)
        Return wResult
    End Function

    Public Async Function GetGroupMemberModelListByAuditionApplicantAsync(
        ByVal AuditionApplicant As System.Guid
    ) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim wStrParameters As System.String =
            String.Format("AuditionApplicant={0}", AuditionApplicant)
        Dim wResult =
            Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByAuditionApplicant", wStrParameters).ConfigureAwait(False)
        Return wResult
    End Function

    ''' <summary>
    ''' Audition applicant and invite audition applicant are separate filters, and the "Invite"
    ''' prefix must appear in both the route and the parameter name to reach the second one.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByInviteAuditionApplicantAsync(
        ByVal InviteAuditionApplicant As System.Guid
    ) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim wStrParameters As System.String =
            String.Format("InviteAuditionApplicant={0}", InviteAuditionApplicant)
        Dim wResult =
            Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByInviteAuditionApplicant", wStrParameters).ConfigureAwait(False)
        Return wResult
    End Function

    Public Async Function GetGroupMemberModelListByBookerAsync(
        ByVal Booker As System.Guid
    ) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim wStrParameters As System.String =
            String.Format("Booker={0}", Booker)
        Dim wResult =
            Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByBooker", wStrParameters).ConfigureAwait(False)
        Return wResult
    End Function

    ''' <summary>
    ''' The digit in Bursary1 and Bursary2 is part of both the route and the parameter name, so each
    ''' of these two methods reaches its own server filter.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByBursary1Async(
        ByVal Bursary1 As System.Guid
    ) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim wStrParameters As System.String =
            String.Format("Bursary1={0}", Bursary1)
        Dim wResult =
            Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByBursary1", wStrParameters).ConfigureAwait(False)
        Return wResult
    End Function

    Public Async Function GetGroupMemberModelListByBursary2Async(
        ByVal Bursary2 As System.Guid
    ) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' A Guid's default text form does not vary with culture, so String.Format produces the
        ' same parameter text on any machine.
        Dim wStrParameters As System.String =
            String.Format("Bursary2={0}", Bursary2)
        Dim wResult =
            Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByBursary2", wStrParameters).ConfigureAwait(False)
        Return wResult
    End Function

End Class
