' Adds constructors, a lookup by ZendevioID, a batch update and a group-hierarchy query to the
' same proxy, using the same criteria-string and inherited-call pattern.
Imports System.Net.Http
Imports Tortenix.Core
Imports Zendevio.Models
Partial Public Class ZendevioGroupMemberProxy : Inherits ZendevioBaseProxy
    Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' The flag is set after base construction; the parameterless constructor leaves it as the base
    ''' sets it.
    ''' </summary>
    Sub New(UseUnauthorisedAPIService As Boolean)
        MyBase.new()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub
    Public Async Function SelectByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMember_SelectByZendevioIDModel))
        Dim Criteria As String = $"ZendevioID={ZendevioID}"
        Return Await GetListAsync(Of ZendevioGroupMember_SelectByZendevioIDModel)($"ZendevioGroupMember/SelectByZendevioID", Criteria).ConfigureAwait(False)
    End Function
    Public Async Function UpdateZendevioGroupMemberListAsync(ZendevioGroupMemberModels As List(Of ZendevioGroupMemberModel)) As Task(Of ServerReplyContext)
        ' The list must not be Nothing. An empty list returns a new ServerReplyContext without a
        ' server call, but a non-empty list with no pending changes still calls UpdateListAsync
        ' with an empty list.
        If ZendevioGroupMemberModels.Count>0 Then
            Dim ModifiedZendevioGroupMemberModels As List(Of ZendevioGroupMemberModel) = ZendevioGroupMemberModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim SRC As ServerReplyContext = Await UpdateListAsync(Of ZendevioGroupMemberModel)($"ZendevioGroupMember", ModifiedZendevioGroupMemberModels).ConfigureAwait(False)
            ' Only the filtered models accept changes, and only on success.
            If SRC.Success Then For Each M In ModifiedZendevioGroupMemberModels : M.AcceptAllChanges() : Next
            Return SRC
        Else
            Return New ServerReplyContext
        End If
    End Function
    Public Async Function GetZendevioMembershipHierachyAsync(ContextZendevioID As Guid, LoggedInZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupModel))
        ' The reply holds ZendevioGroupModel items, not member models.
        Dim Criteria As String = $"ContextZendevioID={ContextZendevioID}&LoggedInZendevioID={LoggedInZendevioID}"
        Return Await GetListAsync(Of ZendevioGroupModel)($"ZendevioGroupMember/GetZendevioMembershipHierachy", Criteria).ConfigureAwait(False)
    End Function
End Class 'ZendevioGroupMemberProxy
