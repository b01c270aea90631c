' Wraps the base proxy's list, single-item and update calls for web link records by building query
' strings from the arguments and passing the optional UseMaster flag through to the base calls.
' Read methods return the base reply context unchanged. Update methods call AcceptAllChanges on
' the models they sent only when the reply reports success, so after a failed call the models keep
' their pending changes and can be sent again.
Imports Tortenix.Core
Imports Tortenix.Models

Public Class WebLinkProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' No base constructor is named here, so the parameterless base constructor runs first and then
    ''' the key is assigned.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    Public Async Function GetWebLinkListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of WebLinkModel))
        ' Values are interpolated without URL encoding, and a Boolean formats as True or False,
        ' giving for example IncludeArchive=True&Offset=0&Take=50.
        Dim Query = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Dim replyCtx = Await GetListAsync(Of WebLinkModel)(
            "WebLink/GetWebLinkListAsync",
            Query,
            UseMaster
        ).ConfigureAwait(False)

        Return replyCtx
    End Function

    Public Async Function GetWebLinkAsync(WebLink As Guid,
                    Optional UseMaster As Boolean = False) _
                As Task(Of ServerModelReplyContext(Of WebLinkModel))

        ' A Guid interpolates in its default hyphenated 36-character form.
        Dim Query = $"WebLink={WebLink}"
        Dim replyCtx = Await GetAsync(Of WebLinkModel)(
            "WebLink",
            Query,
            UseMaster
        ).ConfigureAwait(False)

        Return replyCtx
    End Function

    Public Async Function GetWebLinkByWebLinkTypeWebLinkKeyAsync(WebLinkType As Integer, WebLinkKey As Guid,
                    Optional UseMaster As Boolean = False) _
                As Task(Of ServerModelListReplyContext(Of WebLinkModel))

        Dim Query = $"WebLinkType={WebLinkType}&WebLinkKey={WebLinkKey}"
        Dim replyCtx = Await GetListAsync(Of WebLinkModel)(
            "WebLink/GetWebLinkByWebLinkTypeWebLinkKeyAsync",
            Query,
            UseMaster
        ).ConfigureAwait(False)

        Return replyCtx
    End Function

    Public Async Function UpdateWebLinkAsync(WebLinkModel As WebLinkModel,
                                         Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx = Await UpdateAsync(
            "WebLink",
            WebLinkModel,
            UseMaster
        ).ConfigureAwait(False)
        If ctx.Success Then WebLinkModel.AcceptAllChanges()

        Return ctx
    End Function

    Public Async Function UpdateWebLinkListAsync(WebLinkModels As List(Of WebLinkModel),
                                         Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list returns a successful context without contacting the server.
        If WebLinkModels.Count > 0 Then
            ' Unchanged models are filtered out. Because Or does not short-circuit, IsDeleted is
            ' evaluated even when IsAddedOrModified is True.
            Dim models = WebLinkModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()

            Dim ctx = Await UpdateListAsync(
                "WebLink",
                models,
                UseMaster
            ).ConfigureAwait(False)
            If ctx.Success Then
                ' Only the filtered models have their changes accepted; models that were skipped
                ' are not touched.
                For Each model In models
                    model.AcceptAllChanges()
                Next
            End If
            Return ctx
        Else
            Return New ServerReplyContext With {.Success = True}
        End If
    End Function
End Class
