' Wraps the server's message endpoints, turning each call's arguments into a query string or model
' and passing it to the inherited GetListAsync, GetAsync, UpdateAsync or UpdateListAsync methods.
' Update methods call AcceptAllChanges only after a successful reply, so the local change state is
' cleared only once the server has confirmed it.
Imports Tortenix.Core
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Zendevio.Models

Public Class MessageProxy
    Inherits ZendevioBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The parameterless constructor leaves UseUnauthorisedAPIService at whatever the base class
    ''' sets.
    ''' </summary>
    Public Sub New(ByVal UseUnauthorisedAPIService As Boolean)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

	Public Async Function GetMessageListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of MessageModel))
        ' Values are interpolated without encoding, so booleans appear as their names, for example
        ' IncludeArchive=True&Offset=40&Take=20.
        Dim Message As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetListAsync(Of MessageModel)("Message/GetMessageList", Message).ConfigureAwait(False)
    End Function

    Public Async Function GetMessageAsync(ByVal Message As Guid) As Task(Of ServerModelReplyContext(Of MessageModel))
        Dim QueryValues As String = $"Message={Message}"
        Return Await Me.GetAsync(Of MessageModel)("Message", QueryValues).ConfigureAwait(False)
    End Function

    Public Async Function GetMessageByZendevioIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of MessageModel))
        Dim QueryValues As String = $"ZendevioID={ZendevioID}"
        Return Await Me.GetListAsync(Of MessageModel)("Message/GetMessageByZendevioID", QueryValues).ConfigureAwait(False)
    End Function

    Public Async Function GetMessageByRoomAsync(ByVal Room As Guid) As Task(Of ServerModelListReplyContext(Of MessageModel))
        Dim QueryValues As String = $"Room={Room}"
        Return Await Me.GetListAsync(Of MessageModel)("Message/GetMessageByRoom", QueryValues).ConfigureAwait(False)
    End Function

    Public Async Function UpdateMessageAsync(ByVal MessageModel As MessageModel) As Task(Of ServerReplyContext)
        Dim ReturnValue As ServerReplyContext
        ReturnValue = Await Me.UpdateAsync(Of MessageModel)("Message", MessageModel).ConfigureAwait(False)
        ' On failure the model keeps its pending changes, so the same model can be sent again.
        If ReturnValue.Success Then
            MessageModel.AcceptAllChanges()
        End If
        Return ReturnValue
    End Function

    Public Async Function UpdateMessageListAsync(ByVal MessageModels As List(Of MessageModel)) As Task(Of ServerReplyContext)
        If MessageModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. Or does not short-circuit, so both
            ' checks run for each model.
            Dim MessageToProcess As List(Of MessageModel) = MessageModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            ' A non-empty input with no changed models still reaches the server with an empty
            ' list.
            Dim ReturnValue As ServerReplyContext = Await Me.UpdateListAsync(Of MessageModel)("Message", MessageToProcess).ConfigureAwait(False)
            If ReturnValue.Success Then
                For Each Message As MessageModel In MessageToProcess
                    Message.AcceptAllChanges()
                Next
            End If
            Return ReturnValue
        End If
        ' An empty input never contacts the server and returns a new default reply.
        Return New ServerReplyContext
    End Function

End Class
