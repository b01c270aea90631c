' Wraps the server calls for like records. Each read method formats its arguments into a query
' string and passes it with a route to the inherited GetAsync or GetListAsync. The update methods
' send models through UpdateAsync or UpdateListAsync. Only when the reply reports success do they
' call AcceptAllChanges, so those models no longer count as added, modified or deleted.
Imports Tortenix.Core
Imports Zendevio.Models

Public Class ZendevioLikeProxy
    Inherits ZendevioBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the flag in the inherited property. The parameterless constructor leaves that
    ''' property at whatever value the base class gives it.
    ''' </summary>
    Public Sub New(UseUnauthorisedAPIService As Boolean)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

    Public Async Function GetZendevioLikeListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioLikeModel))
        Dim Params As String
        Dim Reply As ServerModelListReplyContext(Of ZendevioLikeModel)

        ' Booleans interpolate as True or False, giving for example
        ' IncludeArchive=True&Offset=20&Take=10. Nothing is URL-encoded, which these Booleans,
        ' integers and Guids do not need.
        Params = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Reply = Await GetListAsync(Of ZendevioLikeModel)("ZendevioLike/GetZendevioLikeList", Params).ConfigureAwait(False)

        Return Reply
    End Function

    Public Async Function GetZendevioLikeAsync(ZendevioLike As Guid) As Task(Of ServerModelReplyContext(Of ZendevioLikeModel))
        Dim Params As String
        Dim Reply As ServerModelReplyContext(Of ZendevioLikeModel)

        Params = $"ZendevioLike={ZendevioLike}"

        ' Unlike the list calls, the single-record fetch uses the bare ZendevioLike route.
        Reply = Await GetAsync(Of ZendevioLikeModel)("ZendevioLike", Params).ConfigureAwait(False)

        Return Reply
    End Function

    Public Async Function GetZendevioLikeByZendevioPostAsync(ZendevioPost As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioLikeModel))
        Dim Params As String
        Dim Reply As ServerModelListReplyContext(Of ZendevioLikeModel)

        Params = $"ZendevioPost={ZendevioPost}"

        Reply = Await GetListAsync(Of ZendevioLikeModel)("ZendevioLike/GetZendevioLikeByZendevioPost", Params).ConfigureAwait(False)

        Return Reply
    End Function

    Public Async Function GetZendevioLikeByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioLikeModel))
        Dim Params As String
        Dim Reply As ServerModelListReplyContext(Of ZendevioLikeModel)

        Params = $"ZendevioID={ZendevioID}"

        Reply = Await GetListAsync(Of ZendevioLikeModel)("ZendevioLike/GetZendevioLikeByZendevioID", Params).ConfigureAwait(False)

        Return Reply
    End Function

    Public Async Function UpdateZendevioLikeAsync(ZendevioLikeModel As ZendevioLikeModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext

        Reply = Await UpdateAsync(Of ZendevioLikeModel)("ZendevioLike", ZendevioLikeModel).ConfigureAwait(False)

        ' Skipping AcceptAllChanges on failure keeps the model's change state, so the same model
        ' can be sent again.
        If Reply.Success Then ZendevioLikeModel.AcceptAllChanges()

        Return Reply
    End Function

    Public Async Function UpdateZendevioLikeListAsync(ZendevioLikeModels As List(Of ZendevioLikeModel)) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        Dim ChangedModels As List(Of ZendevioLikeModel)

        If ZendevioLikeModels.Count > 0 Then
            ' Unchanged models are filtered out, but if none changed, an empty list is still sent
            ' to the server.
            ChangedModels = (From m As ZendevioLikeModel In ZendevioLikeModels Where m.IsAddedOrModified() Or m.IsDeleted()).ToList

            Reply = Await UpdateListAsync(Of ZendevioLikeModel)("ZendevioLike", ChangedModels).ConfigureAwait(False)

            If Reply.Success Then
                For Each Model As ZendevioLikeModel In ChangedModels
                    Model.AcceptAllChanges()
                Next
            End If
        Else
            ' An empty input makes no server call. The reply is a new ServerReplyContext whose
            ' Success value is that type's default.
            Reply = New ServerReplyContext
        End If

        Return Reply
    End Function

End Class
