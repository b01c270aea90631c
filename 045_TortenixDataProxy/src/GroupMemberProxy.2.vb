Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Threading.Tasks

'/// <summary>
'/// GroupMember(participant) proxy
'/// </summary>
'/// <remarks></remarks>
Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    '/// <summary>
    '/// Get Group member by leave reason.
    '/// </summary>
    '/// <param name="LeaveReason">The ref leavereason of group member.</param>
    '/// <returns>List of groupmembers.</returns>
    '/// <remarks></remarks>
    Public Async Function GetGroupMemberByLeaveReasonAsync(ByVal LeaveReason As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        ' A Guid is formatted in its default "D" form, 36 characters of hex digits and
        ' hyphens, so the query value needs no escaping.
        Dim param As String = String.Format("LeaveReason={0}", LeaveReason)
        ' ConfigureAwait(False) resumes without the caller's context, so a caller blocking on
        ' this task does not deadlock. The route is a literal, so renaming this method leaves
        ' it unchanged.
        Return Await Me.GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberByLeaveReasonAsync", param, UseMaster).ConfigureAwait(False)
    End Function


    '/// <summary>
    '/// Get Group member by the additional informationform
    '/// </summary>
    '/// <param name="AdditionalInformationForm">The ref additionalinformationform of group member.</param>
    '/// <returns>List of groupmembers.</returns>
    '/// <remarks></remarks>
    Public Async Function GetGroupMemberByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        ' This follows the same pattern as above: one key=value pair built from the Guid, with
        ' UseMaster passed straight through.
        Dim param As String = String.Format("AdditionalInformationForm={0}", AdditionalInformationForm)
        Return Await Me.GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberByAdditionalInformationFormAsync", param, UseMaster).ConfigureAwait(False)
    End Function


    '/// <summary>
    '/// Get Group member by pupilid.
    '/// </summary>
    '/// <param name="PupilID">The ref PupilID of group member.</param>
    '/// <returns>List of groupmembers.</returns>
    '/// <remarks></remarks>
    Public Async Function GetGroupMemberByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        ' A Guid is a value type, so this query always carries a PupilID value and there is no
        ' null case to handle.
        Dim param As String = String.Format("PupilID={0}", PupilID)
        Return Await Me.GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberByPupilIDAsync", param, UseMaster).ConfigureAwait(False)
    End Function


    '/// <summary>
    '/// Get Group member by the subject.
    '/// </summary>
    '/// <param name="Subject">The ref Subject of group member.</param>
    '/// <returns>List of groupmembers.</returns>
    '/// <remarks></remarks>
    Public Async Function GetGroupMemberBySubjectAsync(ByVal Subject As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim param As String = String.Format("Subject={0}", Subject)
        Return Await Me.GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberBySubjectAsync", param, UseMaster).ConfigureAwait(False)
    End Function


    '/// <summary>
    '/// Get Group member by booker.
    '/// </summary>
    '/// <param name="Booker">The ref Booker of group member.</param>
    '/// <returns>List of groupmembers.</returns>
    '/// <remarks></remarks>
    Public Async Function GetGroupMemberByBookerAsync(ByVal Booker As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim param As String = String.Format("Booker={0}", Booker)
        Return Await Me.GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberByBookerAsync", param, UseMaster).ConfigureAwait(False)
    End Function


    '/// <summary>
    '/// Get Group member by debtor.
    '/// </summary>
    '/// <param name="Debtor">The ref Debtor of group member.</param>
    '/// <returns>List of groupmembers.</returns>
    '/// <remarks></remarks>
    Public Async Function GetGroupMemberByDebtorAsync(ByVal Debtor As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        ' Each lookup in this class sends exactly one filter pair, so a combined search needs
        ' more than one call.
        Dim param As String = String.Format("Debtor={0}", Debtor)
        Return Await Me.GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberByDebtorAsync", param, UseMaster).ConfigureAwait(False)
    End Function

End Class
