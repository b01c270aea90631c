Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    Public Async Function GetGroupMemberModelListByProgressedFromAsync(ByVal ProgressedFrom As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' The Guid is written in its default hyphenated form, followed by two tab characters.
        Dim parameter As String = $"ProgressedFrom={ProgressedFrom}{vbTab}{vbTab}"
        Dim routeName As String = "GroupMember/GetGroupMemberModelListByProgressedFrom"

        ' ConfigureAwait(False) resumes without the caller's synchronization context.
        Dim reply = Await GetModelListAsync(Of GroupMemberModel)(routeName, parameter).ConfigureAwait(False)
        Return reply

    End Function

End Class
