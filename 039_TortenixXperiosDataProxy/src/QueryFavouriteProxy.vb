' Wraps the server calls for query favourites. Each download method builds a query string and
' passes it, with a resource path, to the inherited model-fetch helpers. Each update method sends
' models through the inherited update helpers. The constructors fill in base-class settings for
' the API key, master database use and unauthorised service use. After a successful update the
' sent models have their change tracking reset, so a failed update leaves them marked as changed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class QueryFavouriteProxy
    Inherits TortenixBaseProxy
#Region "Constructors / Destructors"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' With an API key, use of the unauthorised API service defaults to True, while the key-less
    ''' constructor below defaults it to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region
#Region "Download Methods"
    Public Async Function GetQueryFavouriteModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of QueryFavouriteModel))
        ' With the defaults this gives "IncludeArchive=False&Offset=0&Take=10000".
        Dim Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of QueryFavouriteModel)("QueryFavourite/GetQueryFavouriteModelList", Params).ConfigureAwait(False)
    End Function
    Public Async Function GetQueryFavouriteModelAsync(ByVal QueryFavourite As Guid) As Task(Of ServerModelReplyContext(Of QueryFavouriteModel))
        Dim Params As String = $"QueryFavourite={QueryFavourite.ToString()}"
        ' The single-model fetch uses the bare "QueryFavourite" path, the same path the updates
        ' send to, with the ID as a query parameter.
        Return Await Me.GetModelAsync(Of QueryFavouriteModel)("QueryFavourite", Params).ConfigureAwait(False)
    End Function
    Public Async Function GetQueryFavouriteModelListByQueryIDAsync(QueryID As Guid) As Task(Of ServerModelListReplyContext(Of QueryFavouriteModel))
        Dim Params As String = $"QueryID={QueryID.ToString()}"
        Return Await Me.GetModelListAsync(Of QueryFavouriteModel)("QueryFavourite/GetQueryFavouriteModelListByQueryID", Params).ConfigureAwait(False)
    End Function
    Public Async Function GetQueryFavouriteModelListByUserIDAsync(UserID As Guid) As Task(Of ServerModelListReplyContext(Of QueryFavouriteModel))
        Dim Params As String = $"UserID={UserID.ToString()}"
        Return Await Me.GetModelListAsync(Of QueryFavouriteModel)("QueryFavourite/GetQueryFavouriteModelListByUserID", Params).ConfigureAwait(False)
    End Function
#End Region
#Region "Update Methods"
    Public Async Function UpdateQueryFavouriteModelAsync(ByVal QueryFavouriteModel As QueryFavouriteModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await Me.UpdateModelAsync(Of QueryFavouriteModel)("QueryFavourite", QueryFavouriteModel).ConfigureAwait(False)
        If Reply.Success Then QueryFavouriteModel.AcceptAllChanges()
        Return Reply
    End Function
    Public Async Function UpdateQueryFavouriteModelListAsync(ByVal QueryFavouriteModels As List(Of QueryFavouriteModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new ServerReplyContext without any server call, and a Nothing
        ' list throws at Count.
        If QueryFavouriteModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, so unchanged entries are left out
            ' of the request.
            Dim UpdateList As List(Of QueryFavouriteModel) = QueryFavouriteModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim Reply As ServerReplyContext = Await Me.UpdateModelListAsync(Of QueryFavouriteModel)("QueryFavourite", UpdateList).ConfigureAwait(False)
            ' Changes are accepted only on success and only on the models that were sent, so after
            ' a failure they stay pending for a later call.
            If Reply.Success Then
                For Each Model As QueryFavouriteModel In UpdateList
                    Model.AcceptAllChanges()
                Next
            End If
            Return Reply
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region
End Class
