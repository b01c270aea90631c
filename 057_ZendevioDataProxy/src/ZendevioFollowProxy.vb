' Client-side proxy for follow relationships: each method turns its arguments into a query string
' and passes it with a route to a helper inherited from ZendevioBaseProxy. The helpers return
' reply contexts wrapping models, object lists or a bare status. The two update methods call
' AcceptAllChanges only after the server reports success, so a failed save leaves the models'
' pending changes in place for another try.
Imports Tortenix.Core
Imports Zendevio.Models

Public Class ZendevioFollowProxy
    Inherits ZendevioBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(UseUnauthorisedAPIService As Boolean)
        MyBase.New()
        ' The flag is assigned after the base constructor has run, so this value replaces whatever
        ' the base set.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

#Region "ZendevioFollow"

    Public Async Function SelectFollowersAndFollowingByZendevioIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel))
        ' Interpolating a Guid uses its default hyphenated 36-character form.
        Dim QueryParams As String = $"ZendevioID={ZendevioID}"
        Return Await GetListAsync(Of ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel)("ZendevioFollow/SelectFollowersAndFollowingByZendevioID", QueryParams).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioFollowHierachyAsync(ByVal ContextZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupModel))
        Dim QueryParams As String = $"ContextZendevioID={ContextZendevioID}"
        Return Await GetListAsync(Of ZendevioGroupModel)("ZendevioFollow/GetZendevioFollowHierachy", QueryParams).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioFollowFilterFollowingAsync(ByVal LoggedinZendevioID As Guid, ByVal ZendevioIDList As List(Of Guid)) As Task(Of ServerObjectListReplyContext(Of Guid))
        Dim QueryParams As String = $"LoggedinZendevioID={LoggedinZendevioID.ToString}"
        ' The ID list goes to GetObjectListAsync as its own argument rather than in the query
        ' string, so only the logged-in ID appears in the query; the reply is a list of Guids, not
        ' models.
        Return Await GetObjectListAsync(Of Guid)("ZendevioFollow/GetZendevioFollowFilterFollowing", QueryParams, ZendevioIDList).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioFollowListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioFollowModel))
        ' Booleans interpolate as True or False; for example, IncludeArchive False, Offset 20 and
        ' Take 10 give "IncludeArchive=False&Offset=20&Take=10".
        Dim QueryParams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ZendevioFollowModel)("ZendevioFollow/GetZendevioFollowList", QueryParams).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioFollowAsync(ByVal ZendevioFollow As Guid) As Task(Of ServerModelReplyContext(Of ZendevioFollowModel))
        Dim QueryParams As String = $"ZendevioFollow={ZendevioFollow}"
        ' Unlike the list calls, this uses the bare "ZendevioFollow" route with no action
        ' segment.
        Return Await GetAsync(Of ZendevioFollowModel)("ZendevioFollow", QueryParams).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioFollowByZendevioIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioFollowModel))
        Dim QueryParams As String = $"ZendevioID={ZendevioID}"
        Return Await GetListAsync(Of ZendevioFollowModel)("ZendevioFollow/GetZendevioFollowByZendevioID", QueryParams).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioFollowByFollowingZendevioIDAsync(ByVal FollowingZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioFollowModel))
        Dim QueryParams As String = $"FollowingZendevioID={FollowingZendevioID}"
        Return Await GetListAsync(Of ZendevioFollowModel)("ZendevioFollow/GetZendevioFollowByFollowingZendevioID", QueryParams).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioFollowByFollowingZendevioGroupAsync(ByVal FollowingZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioFollowModel))
        Dim QueryParams As String = $"FollowingZendevioGroup={FollowingZendevioGroup}"
        Return Await GetListAsync(Of ZendevioFollowModel)("ZendevioFollow/GetZendevioFollowByFollowingZendevioGroup", QueryParams).ConfigureAwait(False)
    End Function

    Public Async Function UpdateZendevioFollowAsync(ByVal ZendevioFollowModel As ZendevioFollowModel) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await UpdateAsync("ZendevioFollow", ZendevioFollowModel).ConfigureAwait(False)
        ' On failure the model keeps its tracked changes, so the caller can retry with the same
        ' object.
        If ReplyContext.Success Then
            ZendevioFollowModel.AcceptAllChanges
        End If
        Return ReplyContext
    End Function

    Public Async Function UpdateZendevioFollowListAsync(ByVal ZendevioFollowModels As List(Of ZendevioFollowModel)) As Task(Of ServerReplyContext)
        ' A null list throws here. An empty list returns a fresh ServerReplyContext without
        ' calling the server.
        If ZendevioFollowModels.Count > 0 Then
            ' Only models that are added, modified or deleted are sent. For example, five models
            ' with two modified and one deleted send three. If none have changed, an empty list is
            ' still sent.
            Dim ModelList As List(Of ZendevioFollowModel) = (From m In ZendevioFollowModels Where m.IsAddedOrModified Or m.IsDeleted()).ToList
            Dim ReplyContext As ServerReplyContext = Await UpdateListAsync("ZendevioFollow", ModelList).ConfigureAwait(False)
            If ReplyContext.Success Then
                ' Only the models that were sent accept their changes; unchanged ones in the input
                ' are not touched.
                For Each m In ModelList
                    m.AcceptAllChanges()
                Next
            End If
            Return ReplyContext
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

End Class
