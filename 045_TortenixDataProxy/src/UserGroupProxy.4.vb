' Requests a single user group by key from the server, passing the key and UserGroupDependantsMask
' as a query string to the base GetAsync call.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class UserGroupProxy
    Inherits TortenixBaseProxy

    <DebuggerStepThrough>
    Public Async Function GetUserGroupAsync(UserGroup As Guid, UserGroupDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of UserGroupModel))
        Dim Parameters As String = $"UserGroup={UserGroup}&UserGroupDependantsMask={UserGroupDependantsMask}"
        Return Await GetAsync(Of UserGroupModel)("UserGroup", Parameters, UseMaster).ConfigureAwait(False)
    End Function

End Class
