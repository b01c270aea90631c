' Forwards request-connection lookups and updates to the inherited TortenixBaseProxy helpers. Each
' lookup wraps one Guid in a single-field parameter string and passes it with a RequestConnection
' route to GetModelListAsync, returning that reply unchanged. The update sends the model to
' UpdateModelAsync and calls AcceptAllChanges on the model only when the reply reports success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' 获取request关系列表
    ''' </summary>
    Public Async Function GetRequestConnectionModelListByRelationshipTypeAsync(RelationshipType As Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        ' The parameter string is the field name, "=", the Guid in its default hyphenated form;
        ' every lookup below uses this same shape.
        Dim param As String = $"RelationshipType={RelationshipType}"
        ' The route is the RequestConnection prefix plus the action matching this method.
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByRelationshipType", param).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 获取Request关系列表
    ''' </summary>
    Public Async Function GetRequestConnectionModelListByHireRemissionAsync(HireRemission As Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        ' Only the field name and the route action differ from the lookup above. They are written
        ' separately, so renaming one means editing both the parameter text and the route.
        Dim param As String = $"HireRemission={HireRemission}"
        Return Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByHireRemission", param).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 获取Request关系列表
    ''' </summary>
    Public Async Function GetRequestConnectionModelListByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        Dim param As String = $"ResourceGroup={ResourceGroup}"
        Return Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByResourceGroup", param).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 获取Request关系列表
    ''' </summary>
    Public Async Function GetRequestConnectionModelListByResourceTypeAsync(ResourceType As Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        Dim param As String = $"ResourceType={ResourceType}"
        Return Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByResourceType", param).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 获取Request关系列表
    ''' </summary>
    Public Async Function GetRequestConnectionModelListBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        Dim param As String = $"SchoolID={SchoolID}"
        Return Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListBySchoolID", param).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 获取Request关系列表
    ''' </summary>
    ''' <param name="TeacherID">教师ID</param>
    Public Async Function GetRequestConnectionModelListByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        ' No argument check happens here; whatever Guid arrives is formatted and sent as is.
        Dim param As String = $"TeacherID={TeacherID}"
        Return Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByTeacherID", param).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 更新 request关系
    ''' </summary>
    ''' <param name="RequestConnectionModel">request关系</param>
    Public Async Function UpdateRequestConnectionModelAsync(RequestConnectionModel As RequestConnectionModel) As Task(Of ServerReplyContext)
        ' Unlike the lookups, the update passes only the RequestConnection prefix and the model
        ' object itself, not a parameter string.
        Dim rtn = Await UpdateModelAsync("RequestConnection", RequestConnectionModel).ConfigureAwait(False)
        ' Changes are accepted only on success, so after a failed reply the model stays as the
        ' caller passed it. The reply is returned either way, so callers can check Success.
        If rtn.Success Then
            RequestConnectionModel.AcceptAllChanges()
        End If
        Return rtn
    End Function

End Class
