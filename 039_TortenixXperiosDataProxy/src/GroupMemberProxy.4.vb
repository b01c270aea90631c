' Looks up GroupMember records filtered by one foreign-key Guid and returns them as a list reply.
' Each public method pairs a fixed "GroupMember/..." request path with a single "Name=value" query
' fragment and hands both to GetModelListAsync typed to GroupMemberModel. The methods keep no
' state and don't depend on each other, so they can be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy : Inherits TortenixBaseProxy

    ''' <summary>
    ''' The Guid goes into the query fragment, not the path, so the path stays constant and only
    ''' Extra varies between calls.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByTerm5InvoiceLineIDAsync(Term5InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim RequestUri = "GroupMember/GetGroupMemberModelListByTerm5InvoiceLineID"
        ' A Guid interpolates in its default hyphenated form, for example
        ' "GroupID=1b4e28ba-2fa1-11d2-883f-0000f8b9d9a0".
        Dim Extra As String = $"Term5InvoiceLineID={Term5InvoiceLineID}"
        ' ConfigureAwait(False) lets the continuation run without the caller's synchronization
        ' context, and the reply context comes back unchanged.
        Return Await GetModelListAsync(Of GroupMemberModel)(RequestUri, Extra).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupMemberModelListByTerm6InvoiceLineIDAsync(Term6InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim RequestUri = "GroupMember/GetGroupMemberModelListByTerm6InvoiceLineID"
        ' The query key, the parameter name and the endpoint suffix all use the same spelling, so
        ' renaming one means renaming all three.
        Dim Extra As String = $"Term6InvoiceLineID={Term6InvoiceLineID}"
        Return Await GetModelListAsync(Of GroupMemberModel)(RequestUri, Extra).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupMemberModelListByGroupIDAsync(GroupID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim RequestUri = "GroupMember/GetGroupMemberModelListByGroupID"
        Dim Extra As String = $"GroupID={GroupID}"
        Return Await GetModelListAsync(Of GroupMemberModel)(RequestUri, Extra).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupMemberModelListByInterestSourceAsync(InterestSource As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim RequestUri = "GroupMember/GetGroupMemberModelListByInterestSource"
        ' The InterestSource key has no "ID" suffix but is still a Guid, and it is sent exactly as
        ' written.
        Dim Extra As String = $"InterestSource={InterestSource}"
        Return Await GetModelListAsync(Of GroupMemberModel)(RequestUri, Extra).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupMemberModelListByLeaveReasonAsync(LeaveReason As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim RequestUri = "GroupMember/GetGroupMemberModelListByLeaveReason"
        Dim Extra As String = $"LeaveReason={LeaveReason}"
        Return Await GetModelListAsync(Of GroupMemberModel)(RequestUri, Extra).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupMemberModelListByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim RequestUri = "GroupMember/GetGroupMemberModelListByAdditionalInformationForm"
        ' The AdditionalInformationForm key follows the same unsuffixed naming as InterestSource
        ' and LeaveReason.
        Dim Extra As String = $"AdditionalInformationForm={AdditionalInformationForm}"
        Return Await GetModelListAsync(Of GroupMemberModel)(RequestUri, Extra).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupMemberModelListByPupilIDAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim RequestUri = "GroupMember/GetGroupMemberModelListByPupilID"
        Dim Extra As String = $"PupilID={PupilID}"
        ' The PupilID lookup follows the same path-plus-fragment pattern as the lookups above it.
        Return Await GetModelListAsync(Of GroupMemberModel)(RequestUri, Extra).ConfigureAwait(False)
    End Function

End Class
