' Each read method formats its arguments into a query string and passes it, with a route under
' "ZendevioPost", to the inherited GetListAsync, or to GetAsync for a single post. Date arguments
' are converted to UTC and written as ISO-8601 text with milliseconds and a trailing Z. The two
' update methods send models through the inherited UpdateAsync and UpdateListAsync, and clear the
' models' change tracking only when the reply reports success. Every await uses
' ConfigureAwait(False), so continuations do not resume on the caller's captured context.
Imports Tortenix.Core
Imports Zendevio.Models

''' <summary>
''' This class wraps the ZendevioPost web service routes and builds a query string for each call.
''' </summary>
Public Class ZendevioPostProxy
    Inherits ZendevioBaseProxy

#Region " Constructors "
    ''' <summary>
    ''' Leaves UseUnauthorisedAPIService at whatever value the base proxy gives it.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Runs the base constructor first, then stores the caller's choice in the inherited
    ''' UseUnauthorisedAPIService property.
    ''' </summary>
    Sub New(ByVal UseUnauthorisedAPIService As Boolean)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

#End Region

#Region " Server Methods "
#Region " ZendevioPost "
#Region " GETs "
    ''' <summary>
    ''' Offset and Take page the results, and the two dates bound when posts were made.
    ''' ToUniversalTime treats a Date of Unspecified kind as local time, so 14:30 local at UTC+2 is
    ''' sent as T12:30:00.000Z. The quoted literals keep the separators fixed under any culture.
    ''' </summary>
    Public Async Function SelectByGroupAsync(ByVal Offset As Integer, ByVal Take As Integer, ByVal ZendevioGroup As Guid, ByVal ZendevioID As Guid, ByVal PostsMadeBeforeDateTime As Date, ByVal PostsMadeSinceDateTime As Date) As Task(Of ServerModelListReplyContext(Of ZendevioPost_SelectByGroupModel))
        Dim QueryString As String = String.Format("Offset={0}&Take={1}&ZendevioGroup={2}&ZendevioID={3}&PostsMadeBeforeDateTime={4}&PostsMadeSinceDateTime={5}", Offset, Take, ZendevioGroup, ZendevioID, PostsMadeBeforeDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), PostsMadeSinceDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Return Await GetListAsync(Of ZendevioPost_SelectByGroupModel)("ZendevioPost/SelectByGroup", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The Guid is written in its default hyphenated form, which the route receives as a plain
    ''' value.
    ''' </summary>
    Public Async Function GetZendevioPostByZendevioGroupAsync(ByVal ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPostModel))
        Dim QueryString As String = String.Format("ZendevioGroup={0}", ZendevioGroup)
        Return Await GetListAsync(Of ZendevioPostModel)("ZendevioPost/GetZendevioPostByZendevioGroup", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same pattern as the group lookup, but keyed on the parent post's Guid.
    ''' </summary>
    Public Async Function GetZendevioPostByPostParentAsync(ByVal PostParent As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPostModel))
        Dim QueryString As String = String.Format("PostParent={0}", PostParent)
        Return Await GetListAsync(Of ZendevioPostModel)("ZendevioPost/GetZendevioPostByPostParent", QueryString).ConfigureAwait(False)
    End Function
#End Region

#Region " PUTs "
    ''' <summary>
    ''' AcceptAllChanges runs only after a successful reply, so a failed save keeps the model's
    ''' pending changes and it can be sent again.
    ''' </summary>
    Public Async Function UpdateZendevioPostAsync(ByVal ZendevioPostModel As ZendevioPostModel) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerReplyContext = Await UpdateAsync(Of ZendevioPostModel)("ZendevioPost", ZendevioPostModel).ConfigureAwait(False)
        If ServerReply.Success Then ZendevioPostModel.AcceptAllChanges()
        Return ServerReply
    End Function

    ''' <summary>
    ''' The list must not be Nothing, because Count is read before anything else. An empty list
    ''' returns a new ServerReplyContext without calling the server.
    ''' </summary>
    Public Async Function UpdateZendevioPostListAsync(ByVal ZendevioPostModels As List(Of ZendevioPostModel)) As Task(Of ServerReplyContext)
        If ZendevioPostModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none of them changed, the
            ' filtered list is empty but is still sent.
            Dim _ZendevioPostModels = ZendevioPostModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim ServerReply As ServerReplyContext = Await UpdateListAsync(Of ZendevioPostModel)("ZendevioPost", _ZendevioPostModels).ConfigureAwait(False)
            If ServerReply.Success Then
                ' Only the models that were sent have their change state accepted. Models that
                ' were filtered out are left untouched.
                For Each m In _ZendevioPostModels
                    m.AcceptAllChanges()
                Next
            End If
            Return ServerReply
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region
#End Region

#Region " ZendevioPost_SelectByInvolvement "
    ''' <summary>
    ''' Like SelectByGroupAsync, but with no group. The results depend only on ZendevioID and the
    ''' date window.
    ''' </summary>
    Public Async Function SelectByInvolvementAsync(ByVal Offset As Integer, ByVal Take As Integer, ByVal ZendevioID As Guid, ByVal PostsMadeBeforeDateTime As Date, ByVal PostsMadeSinceDateTime As Date) As Task(Of ServerModelListReplyContext(Of ZendevioPost_SelectByInvolvementModel))
        Dim QueryString As String = String.Format("Offset={0}&Take={1}&ZendevioID={2}&PostsMadeBeforeDateTime={3}&PostsMadeSinceDateTime={4}", Offset, Take, ZendevioID, PostsMadeBeforeDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), PostsMadeSinceDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Return Await GetListAsync(Of ZendevioPost_SelectByInvolvementModel)("ZendevioPost/SelectByInvolvement", QueryString).ConfigureAwait(False)
    End Function
#End Region

#Region " ZendevioPost_SelectbyParentPost "

    ''' <summary>
    ''' Pages the posts under one parent post, using the same date encoding as the other Select
    ''' methods.
    ''' </summary>
    Public Async Function SelectByParentPostAsync(ByVal Offset As Integer, ByVal Take As Integer, ByVal PostParent As Guid, ByVal ZendevioID As Guid, ByVal PostsMadeBeforeDateTime As Date, ByVal PostsMadeSinceDateTime As Date) As Task(Of ServerModelListReplyContext(Of ZendevioPost_SelectByParentPostModel))
        Dim QueryString As String = String.Format("Offset={0}&Take={1}&PostParent={2}&ZendevioID={3}&PostsMadeBeforeDateTime={4}&PostsMadeSinceDateTime={5}", Offset, Take, PostParent, ZendevioID, PostsMadeBeforeDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), PostsMadeSinceDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Return Await GetListAsync(Of ZendevioPost_SelectByParentPostModel)("ZendevioPost/SelectByParentPost", QueryString).ConfigureAwait(False)
    End Function

#End Region

#Region " ZendevioPost_SelectByZendevioPost "

    ''' <summary>
    ''' The ZendevioPost Guid takes the place that the group or parent has in the sibling Select
    ''' methods.
    ''' </summary>
    Public Async Function SelectByZendevioPostAsync(ByVal Offset As Integer, ByVal Take As Integer, ByVal ZendevioPost As Guid, ByVal ZendevioID As Guid, ByVal PostsMadeBeforeDateTime As Date, ByVal PostsMadeSinceDateTime As Date) As Task(Of ServerModelListReplyContext(Of ZendevioPost_SelectByZendevioPostModel))
        Dim QueryString As String = String.Format("Offset={0}&Take={1}&ZendevioPost={2}&ZendevioID={3}&PostsMadeBeforeDateTime={4}&PostsMadeSinceDateTime={5}", Offset, Take, ZendevioPost, ZendevioID, PostsMadeBeforeDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), PostsMadeSinceDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Return Await GetListAsync(Of ZendevioPost_SelectByZendevioPostModel)("ZendevioPost/SelectByZendevioPost", QueryString).ConfigureAwait(False)
    End Function

#End Region

#Region " ZendevioPost_SelectSummaryByGroupModel "

    ''' <summary>
    ''' A summary query with only the group Guid. It takes no paging or date arguments.
    ''' </summary>
    Public Async Function SelectSummaryByGroupAsync(ByVal ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPost_SelectSummaryByGroupModel))
        Dim QueryString As String = String.Format("ZendevioGroup={0}", ZendevioGroup)
        Return Await GetListAsync(Of ZendevioPost_SelectSummaryByGroupModel)("ZendevioPost/SelectSummaryByGroup", QueryString).ConfigureAwait(False)
    End Function

#Region " ZendevioPost_SelectByGroup "
#End Region

#End Region


    ''' <summary>
    ''' The Boolean formats as "True" or "False", so the query reads
    ''' IncludeArchive=True&amp;Offset=0&amp;Take=20 for those arguments.
    ''' </summary>
    Public Async Function GetZendevioPostListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioPostModel))
        Dim QueryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ZendevioPostModel)("ZendevioPost/GetZendevioPostList", QueryString).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioPostAsync(ByVal ZendevioPost As Guid) As Task(Of ServerModelReplyContext(Of ZendevioPostModel))
        Dim QueryString As String = String.Format("ZendevioPost={0}", ZendevioPost)
        ' A single post uses the bare "ZendevioPost" route and GetAsync rather than a list call.
        Return Await GetAsync(Of ZendevioPostModel)("ZendevioPost", QueryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list rather than a single model, unlike GetZendevioPostAsync, because it is keyed
    ''' on ZendevioID rather than on a post Guid.
    ''' </summary>
    Public Async Function GetZendevioPostByZendevioIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPostModel))
        Dim QueryString As String = String.Format("ZendevioID={0}", ZendevioID)
        Return Await GetListAsync(Of ZendevioPostModel)("ZendevioPost/GetZendevioPostByZendevioID", QueryString).ConfigureAwait(False)
    End Function

#End Region

End Class
