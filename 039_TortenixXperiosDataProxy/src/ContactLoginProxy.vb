' Wraps the ContactLogin endpoints of a remote service behind typed async calls. Each read builds
' a query string from its arguments and passes it, with a route, to the inherited GetModelAsync or
' GetModelListAsync. Each write sends models through the inherited update calls. The constructors
' set the inherited flags for the master database and the unauthorised API service, plus the API
' key, before any call is made. After a successful write, the sent models accept their changes so
' their tracked state matches the server.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ContactLoginProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Sets no flags, so the base class defaults stay in place.
    ''' </summary>
    Public Sub New()
        ' THIS IS ONLY HERE FOR JSON Deserialisation
    End Sub

    ''' <summary>
    ''' Unlike the other constructor, this one defaults UseUnauthorisedAPIService to True and also
    ''' stores the API key.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "SelectListByContact"

    Public Async Function [SelectListByContactAsync](ByVal ContactID As Guid, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of Models.ContactLogin_SelectListByContactModel))
        ' For example, Offset 20 and Take 10 produce "ContactID=<guid>&Offset=20&Take=10".
        Dim ParamsQuery = $"ContactID={ContactID}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of Models.ContactLogin_SelectListByContactModel)("ContactLogin/SelectListByContact", ParamsQuery).ConfigureAwait(False)
    End Function

#End Region

#Region "GetModelList"

    Public Async Function [GetContactLoginModelListAsync](Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Models.ContactLoginModel))
        ' The Boolean is interpolated as "True" or "False". With the defaults, up to 10000 rows
        ' are requested from offset 0.
        Dim ParamsQuery = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of Models.ContactLoginModel)("ContactLogin/GetContactLoginModelList", ParamsQuery).ConfigureAwait(False)
    End Function

#End Region

#Region "Get Model"

    Public Async Function [GetContactLoginModelAsync](ByVal ContactLogin As Guid) As Task(Of ServerModelReplyContext(Of Models.ContactLoginModel))
        Dim ParamsQuery = $"ContactLogin={ContactLogin}"
        ' The route has no action segment, so the login key travels only in the query string.
        Return Await Me.GetModelAsync(Of Models.ContactLoginModel)("ContactLogin", ParamsQuery).ConfigureAwait(False)
    End Function

#End Region

#Region "GetModelListByContactID"

    Public Async Function [GetContactLoginModelListByContactIDAsync](ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Models.ContactLoginModel))
        Dim ParamsQuery = $"ContactID={ContactID}"
        Return Await Me.GetModelListAsync(Of Models.ContactLoginModel)("ContactLogin/GetContactLoginModelListByContactID", ParamsQuery).ConfigureAwait(False)
    End Function

#End Region

#Region "Update Model"

    Public Async Function [UpdateContactLoginModelAsync](ByVal ContactLoginModel As Models.ContactLoginModel) As Task(Of ServerReplyContext)
        Dim reply = Await Me.UpdateModelAsync("ContactLogin", ContactLoginModel).ConfigureAwait(False)
        ' Changes are accepted only on success, so a failed save keeps its pending state for a
        ' retry.
        If reply.Success Then
            ContactLoginModel.AcceptAllChanges()
        End If
        Return reply
    End Function

#End Region

#Region "Update Model List"

    Public Async Function [UpdateContactLoginModelListAsync](ByVal ContactLoginModels As List(Of Models.ContactLoginModel)) As Task(Of ServerReplyContext)
        If ContactLoginModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none have changed, an empty list
            ' is still sent to the server.
            Dim modelList = ContactLoginModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim reply = Await Me.UpdateModelListAsync("ContactLogin", modelList).ConfigureAwait(False)
            If reply.Success Then
                For Each model In modelList
                    model.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            ' An empty input list makes no server call and returns a newly constructed reply.
            Return New ServerReplyContext
        End If
    End Function

#End Region

End Class
