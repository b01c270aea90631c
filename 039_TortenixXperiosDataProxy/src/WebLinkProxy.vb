' Wraps the server's WebLink endpoints in typed async calls, building each query string and
' passing it with a route to the generic get and update helpers inherited from TortenixBaseProxy.
' The constructors set the API key, master-database and unauthorised-service flags that the base
' proxy carries. After a successful update, the update methods accept changes on the models they
' sent.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class WebLinkProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' When an API key is supplied, UseUnauthorisedAPIService defaults to True. The constructor at
    ''' 21 defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

#Region "WebLink"

    Public Async Function GetWebLinkModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of WebLinkModel))

        ' With the defaults, this yields "IncludeArchive=False&Offset=0&Take=10000". Offset and
        ' Take page through the list.
        Dim Arguments As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Dim Reply As ServerModelListReplyContext(Of WebLinkModel) = Await GetModelListAsync(Of WebLinkModel)("WebLink/GetWebLinkModelList", Arguments).ConfigureAwait(False)

        Return Reply

    End Function

    Public Async Function GetWebLinkModelAsync(WebLink As Guid) As Task(Of ServerModelReplyContext(Of WebLinkModel))

        Dim Arguments As String = $"WebLink={WebLink}"

        ' A single model is fetched from the bare "WebLink" route. The list calls use named
        ' sub-routes.
        Dim Reply As ServerModelReplyContext(Of WebLinkModel) = Await GetModelAsync(Of WebLinkModel)("WebLink", Arguments).ConfigureAwait(False)

        Return Reply

    End Function

    Public Async Function GetWebLinkModelListByWebLinkTypeWebLinkKeyAsync(WebLinkType As Integer, WebLinkKey As Guid) As Task(Of ServerModelListReplyContext(Of WebLinkModel))

        Dim Arguments As String = $"WebLinkType={WebLinkType}&WebLinkKey={WebLinkKey}"

        Dim Reply As ServerModelListReplyContext(Of WebLinkModel) = Await GetModelListAsync(Of WebLinkModel)("WebLink/GetWebLinkModelListByWebLinkTypeWebLinkKey", Arguments).ConfigureAwait(False)

        Return Reply

    End Function

    Public Async Function UpdateWebLinkModelAsync(WebLinkModel As WebLinkModel) As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext = Await UpdateModelAsync(Of WebLinkModel)("WebLink", WebLinkModel).ConfigureAwait(False)

        ' Changes are accepted only when the server reports success, so a failed save leaves the
        ' model's change state as it was.
        If Reply.Success = True Then

            WebLinkModel.AcceptAllChanges()

        End If

        Return Reply

    End Function

    Public Async Function UpdateWebLinkModelListAsync(WebLinkModels As List(Of WebLinkModel)) As Task(Of ServerReplyContext)

        If WebLinkModels.Count > 0 Then

            ' Only added, modified or deleted models are sent. Unchanged ones are skipped and keep
            ' their state.
            Dim UpdateModels As List(Of WebLinkModel) = WebLinkModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim Reply As ServerReplyContext = Await UpdateModelListAsync("WebLink", UpdateModels).ConfigureAwait(False)

            If Reply.Success = True Then

                For Each Model In UpdateModels

                    Model.AcceptAllChanges()

                Next Model

            End If

            Return Reply

        Else

            ' An empty input list returns a fresh reply without calling the server.
            Return New ServerReplyContext

        End If

    End Function

#End Region

End Class
