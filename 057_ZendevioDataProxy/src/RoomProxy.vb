Imports Zendevio.Models
Imports Tortenix.Core

Public Class RoomProxy
    Inherits ZendevioBaseProxy

    ''' <summary>
    ''' VB calls the parameterless base constructor implicitly, so the flag is set after base
    ''' construction.
    ''' </summary>
    Sub New(UseUnauthorisedAPIService As Boolean)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

    Public Async Function UpdateRoomAsync(RoomModel As RoomModel) As Task(Of ServerReplyContext)
        Dim ret = Await UpdateAsync("Room", RoomModel).ConfigureAwait(False)
        ' Changes are accepted only after the server reports success, so a failed save leaves
        ' the model's pending state intact and a retry sends it again.
        If ret.Success Then RoomModel.AcceptAllChanges()
        Return ret
    End Function

    Public Async Function UpdateRoomListAsync(RoomModels As List(Of RoomModel)) As Task(Of ServerReplyContext)
        If RoomModels.Count > 0 Then
            ' Only added, modified or deleted models are sent.
            Dim updatedModels = RoomModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim ret = Await UpdateListAsync("Room", updatedModels).ConfigureAwait(False)
            If ret.Success Then
                For Each model As RoomModel In updatedModels
                    model.AcceptAllChanges()
                Next
            End If
            Return ret
        Else
            ' An empty input makes no server call and returns a fresh reply context.
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetRoomListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of RoomModel))
        ' Paging is done on the server: Offset rows are skipped and at most Take rows are
        ' returned.
        Dim parmsUrl As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of RoomModel)("Room/GetRoomList", parmsUrl).ConfigureAwait(False)
    End Function

    Public Async Function GetRoomAsync(Room As Guid) As Task(Of ServerModelReplyContext(Of RoomModel))
        Dim parmsUrl As String = $"Room={Room}"
        Return Await GetAsync(Of RoomModel)("Room", parmsUrl).ConfigureAwait(False)
    End Function

    Public Async Function GetRoomByRoomNameAsync(RoomName As String) As Task(Of ServerModelListReplyContext(Of RoomModel))
        Dim parmsUrl As String = $"RoomName={Uri.EscapeDataString(If(RoomName, ""))}"
        Return Await GetListAsync(Of RoomModel)("Room/GetRoomByRoomName", parmsUrl).ConfigureAwait(False)
    End Function

End Class
