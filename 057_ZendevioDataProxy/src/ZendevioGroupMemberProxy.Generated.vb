' Wraps the server's ZendevioGroupMember routes as typed async calls. Each query formats its
' arguments into a Criteria string of name=value pairs joined by "&" and passes it, with a route
' path, to the inherited GetAsync or GetListAsync, which return a reply context holding one model
' or a list. The update sends a model through UpdateAsync and clears its tracked changes only when
' the reply succeeds. Every await uses ConfigureAwait(False).
Imports Tortenix.Core
Imports Zendevio.Models
Partial Public Class ZendevioGroupMemberProxy : Inherits ZendevioBaseProxy
    Public Async Function SelectContactByZendevioGroupAsync(ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMember_SelectContactByZendevioGroupModel))
        Dim Criteria As String = $"ZendevioGroup={ZendevioGroup}"
        Return Await GetListAsync(Of ZendevioGroupMember_SelectContactByZendevioGroupModel)($"ZendevioGroupMember/SelectContactByZendevioGroup", Criteria).ConfigureAwait(False)
    End Function
    Public Async Function GetZendevioGroupMemberListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMemberModel))
        ' For example, IncludeArchive False, Offset 20 and Take 10 give
        ' "IncludeArchive=False&Offset=20&Take=10".
        Dim Criteria As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ZendevioGroupMemberModel)($"ZendevioGroupMember/GetZendevioGroupMemberList", Criteria).ConfigureAwait(False)
    End Function
    Public Async Function GetZendevioGroupMemberAsync(ZendevioGroupMember As Guid) As Task(Of ServerModelReplyContext(Of ZendevioGroupMemberModel))
        Dim Criteria As String = $"ZendevioGroupMember={ZendevioGroupMember}"
        ' The single-record fetch uses the bare "ZendevioGroupMember" route, while the list
        ' queries add a sub-path.
        Return Await GetAsync(Of ZendevioGroupMemberModel)($"ZendevioGroupMember", Criteria).ConfigureAwait(False)
    End Function
    Public Async Function GetZendevioGroupMemberByZendevioGroupAsync(ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMemberModel))
        Dim Criteria As String = $"ZendevioGroup={ZendevioGroup}"
        Return Await GetListAsync(Of ZendevioGroupMemberModel)($"ZendevioGroupMember/GetZendevioGroupMemberByZendevioGroup", Criteria).ConfigureAwait(False)
    End Function
    Public Async Function GetZendevioGroupMemberByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMemberModel))
        Dim Criteria As String = $"ZendevioID={ZendevioID}"
        Return Await GetListAsync(Of ZendevioGroupMemberModel)($"ZendevioGroupMember/GetZendevioGroupMemberByZendevioID", Criteria).ConfigureAwait(False)
    End Function
    Public Async Function GetZendevioGroupMemberByZendevioIDZendevioGroupAsync(ZendevioID As Guid, ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMemberModel))
        ' Both keys go in one criteria string, each Guid in its default hyphenated form.
        Dim Criteria As String = $"ZendevioID={ZendevioID}&ZendevioGroup={ZendevioGroup}"
        Return Await GetListAsync(Of ZendevioGroupMemberModel)($"ZendevioGroupMember/GetZendevioGroupMemberByZendevioIDZendevioGroup", Criteria).ConfigureAwait(False)
    End Function
    Public Async Function UpdateZendevioGroupMemberAsync(ZendevioGroupMemberModel As ZendevioGroupMemberModel) As Task(Of ServerReplyContext)
        Dim SRC As ServerReplyContext = Await UpdateAsync(Of ZendevioGroupMemberModel)($"ZendevioGroupMember", ZendevioGroupMemberModel).ConfigureAwait(False)
        ' A rejected update skips AcceptAllChanges, so the model keeps its pending edits and can
        ' be sent again.
        If SRC.Success Then ZendevioGroupMemberModel.AcceptAllChanges()
        Return SRC
    End Function
End Class 'ZendevioGroupMemberProxy
