' Each method here turns one key into a query string and passes it, with a fixed route under
' GroupMember/, to the inherited GetModelListAsync, returning that reply unchanged. The methods
' share no state and need no call order. Every await uses ConfigureAwait(False), so the rest of
' the method does not resume on the caller's synchronization context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

#Region "PupilProgression"

    ''' <summary>
    ''' Selects pupil progression summary for given GroupMember.
    ''' </summary>
    Public Async Function SelectPupilProgressionSummaryAsync(GroupMember As Guid) As Task(Of ServerModelListReplyContext(Of GroupMember_SelectPupilProgressionSummaryModel))

        ' A Guid interpolates in its hyphenated form, which holds only hex digits and hyphens, so
        ' it goes into the query without escaping.
        Dim Params = $"GroupMember={GroupMember}"
        Dim result = Await Me.GetModelListAsync(Of GroupMember_SelectPupilProgressionSummaryModel)("GroupMember/SelectPupilProgressionSummary", Params).ConfigureAwait(False)

        Return result
    End Function

#End Region

#Region "GroupMemberModel"

    Public Async Function GetGroupMemberModelListByRemissionAsync(Remission As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' As with the other Guid keys, the value's text form needs no escaping after Remission=.
        Dim Params = $"Remission={Remission}"
        Dim Result = Await Me.GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByRemission", Params).ConfigureAwait(False)

        Return Result
    End Function


    Public Async Function GetGroupMemberModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim Params = $"Subject={Subject}"
        Dim Result = Await Me.GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListBySubject", Params).ConfigureAwait(False)

        Return Result
    End Function


    Public Async Function GetGroupMemberModelListBySubsidyAsync(Subsidy As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim Params = $"Subsidy={Subsidy}"
        Dim Result = Await Me.GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListBySubsidy", Params).ConfigureAwait(False)

        Return Result
    End Function


    Public Async Function GetGroupMemberModelListByVATCodeAsync(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim Params = $"VATCode={VATCode}"
        Dim Result = Await Me.GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByVATCode", Params).ConfigureAwait(False)

        Return Result
    End Function


#End Region

    Public Async Function GetGroupMemberModelListByStatusAsync(Status As String) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' Free text is escaped so that a value such as "A&B" is sent as "A%26B" and cannot start a
        ' second parameter. Nothing becomes an empty string, so the query is just "Status=".
        Dim Params = $"Status={Uri.EscapeDataString(If(Status, ""))}"
        Dim Result = Await Me.GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByStatus", Params).ConfigureAwait(False)

        Return Result
    End Function

    Public Async Function GetGroupMemberModelListByGroupIDAcademicYearAsync(GroupID As Guid, AcademicYear As Guid?) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' When AcademicYear is Nothing, the nullable interpolates as an empty string, so the query
        ' ends with "AcademicYear=" and no value, while GroupID is always filled in.
        Dim Params = $"GroupID={GroupID}&AcademicYear={AcademicYear}"
        Dim Result = Await Me.GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByGroupIDAcademicYear", Params).ConfigureAwait(False)

        Return Result
    End Function

End Class
