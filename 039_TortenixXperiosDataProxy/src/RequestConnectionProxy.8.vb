' Fetches request-connection models from the server by GUID, either one model by its ID or a list
' by activity plan or by contact. Each method builds a "Name=value" parameter string and hands it
' with a route to the inherited GetModelAsync or GetModelListAsync, returning that reply context
' unchanged.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionProxy
    Inherits TortenixBaseProxy

    Public Async Function GetRequestConnectionModelAsync(ByVal RequestConnectionID As System.Guid) As Task(Of ServerModelReplyContext(Of RequestConnectionModel))
        ' String.Format writes the Guid in its default form: 32 hex digits grouped by hyphens.
        Dim Params As String = String.Format("RequestConnectionID={0}", RequestConnectionID)
        ' The single-model route is the bare "RequestConnection", while the list methods add an
        ' action path after it.
        Return Await Me.GetModelAsync(Of RequestConnectionModel)("RequestConnection", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetRequestConnectionModelListByActivityPlanAsync(ByVal ActivityPlan As System.Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        Dim Params As String = String.Format("ActivityPlan={0}", ActivityPlan)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await Me.GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByActivityPlan", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetRequestConnectionModelListByContactIDAsync(ByVal ContactID As System.Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        Dim Params As String = String.Format("ContactID={0}", ContactID)
        ' This follows the activity-plan lookup but filters by ContactID.
        Return Await Me.GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByContactID", Params).ConfigureAwait(False)
    End Function

End Class
