' Sends a changed user group to the server and calls AcceptAllChanges only on success, so a failed
' update leaves the model's changes pending.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class UserGroupProxy
    Inherits TortenixBaseProxy

    <DebuggerStepThrough>
    Public Async Function UpdateUserGroupAsync(UserGroupModel As UserGroupModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await UpdateAsync(Of UserGroupModel)("UserGroup", UserGroupModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then UserGroupModel.AcceptAllChanges()
        Return cmd
    End Function

End Class
