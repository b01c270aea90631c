' Requests one page of user groups from the server, sending the archive flag, Offset and Take as a
' query string through the base GetListAsync call.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class UserGroupProxy
    Inherits TortenixBaseProxy

    <DebuggerStepThrough>
    Public Async Function GetUserGroupListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserGroupModel))
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of UserGroupModel)("UserGroup/GetUserGroupListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

End Class
