' Wraps the server's RoomMember endpoints for client code. Each read method builds a query string
' from its arguments and passes it with an endpoint path to the inherited GetAsync or GetListAsync
' helpers. The update methods send models through UpdateAsync or UpdateListAsync. After a
' successful update, AcceptAllChanges is called on the sent models so their tracked changes are
' cleared; after a failure they keep those changes, so a retry resends them. Every await uses
' ConfigureAwait(False), so continuations do not resume on the caller's context.
Imports Zendevio.Models
Imports Tortenix.Core

Public Class RoomMemberProxy
    Inherits ZendevioBaseProxy

    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' VB still runs the parameterless base constructor implicitly before the flag is stored on the
    ''' inherited property.
    ''' </summary>
    Sub New(UseUnauthorisedAPIService As Boolean)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

    Public Async Function SelectByMembersAsync(ZendevioID1 As Guid, ZendevioID2 As Guid) As Task(Of ServerModelListReplyContext(Of RoomMember_SelectByMembersModel))
        ' Guids interpolate as hyphenated hex, so unlike ConnectionID they need no escaping.
        Dim parmsUrl As String = $"ZendevioID1={ZendevioID1}&ZendevioID2={ZendevioID2}"
        Return Await GetListAsync(Of RoomMember_SelectByMembersModel)("RoomMember/SelectByMembers", parmsUrl).ConfigureAwait(False)
    End Function

    Public Async Function UpdateRoomMemberAsync(RoomMemberModel As RoomMemberModel) As Task(Of ServerReplyContext)
        Dim ret = Await UpdateAsync("RoomMember", RoomMemberModel).ConfigureAwait(False)
        ' Changes are accepted only on success.
        If ret.Success Then RoomMemberModel.AcceptAllChanges()
        Return ret
    End Function

    Public Async Function UpdateRoomMemberListAsync(RoomMemberModels As List(Of RoomMemberModel)) As Task(Of ServerReplyContext)
        If RoomMemberModels.Count > 0 Then
            ' Unchanged models are filtered out: with five models of which two are modified and
            ' one deleted, three are sent. If none changed, the empty filtered list is still
            ' passed to UpdateListAsync.
            Dim updatedModels = RoomMemberModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim ret = Await UpdateListAsync("RoomMember", updatedModels).ConfigureAwait(False)
            If ret.Success Then
                For Each model As RoomMemberModel In updatedModels
                    model.AcceptAllChanges()
                Next
            End If
            Return ret
        Else
            ' An empty input list skips the server call entirely.
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetRoomMemberListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))
        ' Offset and Take page the results, for example Offset=20&Take=10 for the third page of
        ' ten.
        Dim parmsUrl As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of RoomMemberModel)("RoomMember/GetRoomMemberList", parmsUrl).ConfigureAwait(False)
    End Function

    Public Async Function GetRoomMemberAsync(RoomMember As Guid) As Task(Of ServerModelReplyContext(Of RoomMemberModel))
        Dim parmsUrl As String = $"RoomMember={RoomMember}"
        ' Fetches a single model via GetAsync on the bare "RoomMember" path, which is also used
        ' for updates.
        Return Await GetAsync(Of RoomMemberModel)("RoomMember", parmsUrl).ConfigureAwait(False)
    End Function

    Public Async Function GetRoomMemberByRoomAsync(Room As Guid) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))
        Dim parmsUrl As String = $"Room={Room}"
        Return Await GetListAsync(Of RoomMemberModel)("RoomMember/GetRoomMemberByRoom", parmsUrl).ConfigureAwait(False)
    End Function

    Public Async Function GetRoomMemberByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))
        Dim parmsUrl As String = $"ZendevioID={ZendevioID}"
        Return Await GetListAsync(Of RoomMemberModel)("RoomMember/GetRoomMemberByZendevioID", parmsUrl).ConfigureAwait(False)
    End Function

    Public Async Function GetRoomMemberByInvitedByZendevioIDAsync(InvitedByZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))
        Dim parmsUrl As String = $"InvitedByZendevioID={InvitedByZendevioID}"
        Return Await GetListAsync(Of RoomMemberModel)("RoomMember/GetRoomMemberByInvitedByZendevioID", parmsUrl).ConfigureAwait(False)
    End Function

    Public Async Function GetRoomMemberByConnectionIDAsync(ConnectionID As String) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))
        ' A Nothing ConnectionID becomes an empty value, and escaping keeps characters such as &
        ' or = from splitting the query.
        Dim parmsUrl As String = $"ConnectionID={Uri.EscapeDataString(If(ConnectionID, ""))}"
        Return Await GetListAsync(Of RoomMemberModel)("RoomMember/GetRoomMemberByConnectionID", parmsUrl).ConfigureAwait(False)
    End Function

    Public Async Function GetRoomMemberByInvitedByZendevioIDZendevioIDAsync(InvitedByZendevioID As Guid, ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of RoomMemberModel))
        Dim parmsUrl As String = $"InvitedByZendevioID={InvitedByZendevioID}&ZendevioID={ZendevioID}"
        Return Await GetListAsync(Of RoomMemberModel)("RoomMember/GetRoomMemberByInvitedByZendevioIDZendevioID", parmsUrl).ConfigureAwait(False)
    End Function

End Class
