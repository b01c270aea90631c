' Part of the data server stand-in (DataServer.vb), which stands in for the program's REST data
' server: the Zendevio proxies' rooms and messages (057 RoomProxy, MessageProxy), served from 058's
' models as the other routes serve 038's, in the master database that the Zendevio key names:
' Room/UpdateRoomList, Room/UpdateRoom, Room/GetRoom, Room/GetRoomList, Message/UpdateMessageList,
' Message/GetMessage, Message/GetMessageList ... A list by a column, Message/GetMessageByRoom, is
' read as Get{Model}ListBy{Column}.
Partial Public Class DataServer

    Private Shared ReadOnly ZendevioModels As New ModelSet With {.ModelAssembly = GetType(Zendevio.Models.RoomModel).Assembly, .ModelNamespace = "Zendevio.Models."}

    ''' <summary>
    ''' A request for a model that 058 holds and 038 does not (a room, a message); its list by a
    ''' column loses its List-less form.
    ''' </summary>
    Private Shared Function IsZendevioRequest(Controller As String, ByRef Action As String) As Boolean
        If XperiosModels.ModelAssembly.GetType(XperiosModels.ModelNamespace & Controller & "Model", False, True) IsNot Nothing OrElse
           ZendevioModels.ModelAssembly.GetType(ZendevioModels.ModelNamespace & Controller & "Model", False, True) Is Nothing Then Return False
        Dim ByColumn = "Get" & Controller & "By"
        If Action.StartsWith(ByColumn, StringComparison.OrdinalIgnoreCase) Then Action = "Get" & Controller & "ListBy" & Action.Substring(ByColumn.Length)
        Return True
    End Function

End Class
