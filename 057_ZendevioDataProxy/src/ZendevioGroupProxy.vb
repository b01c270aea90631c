' Wraps the "ZendevioGroup" service routes: lookups, paged lists, one-group fetches and saves.
' Each read method builds a query string, escaping any free-text values, and hands it with a route
' to the inherited GetListAsync or GetAsync. The save methods send models through the inherited
' UpdateAsync or UpdateListAsync. They call AcceptAllChanges only when the reply reports success.
' The optional constructor flag is set on the base class before any call is made.
Imports Zendevio.Models
Imports Tortenix.Core
''' <summary>
''' Group lookups, paged lists and saves against the "ZendevioGroup" service routes.
''' </summary>
Public Class ZendevioGroupProxy
    Inherits ZendevioBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The flag is assigned after MyBase.New runs, so it replaces whatever value the base
    ''' constructor left on the inherited property.
    ''' </summary>
    Public Sub New(ByVal UseUnauthorisedAPIService As Boolean)
        MyBase.New()

        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService

    End Sub

    Public Async Function SelectByGroupNameAsync(ByVal Name As String, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioGroup_SelectByGroupNameModel))

        ' A null Name is turned into an empty string before escaping. Escaping keeps reserved
        ' characters from splitting the query, so "A&B" is sent as "A%26B" and cannot start a new
        ' parameter. Offset and Take are written as plain integers.
        Dim _ParameterString As String = $"Name={Uri.EscapeDataString(If(Name, ""))}&Offset={Offset}&Take={Take}"

        Return Await MyBase.GetListAsync(Of ZendevioGroup_SelectByGroupNameModel)("ZendevioGroup/SelectByGroupName", _ParameterString).ConfigureAwait(False)

    End Function

    Public Async Function GetZendevioGroupSelectGroupExtendedAsync(ByVal LoggedInZendevioID As Guid, ByVal GroupName As String, ByVal Take As Integer, ByVal Offset As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioGroupModel))

        Dim _ServerModelReplyContext As ServerModelListReplyContext(Of ZendevioGroupModel)

        ' A Take of zero sends no request and returns a new, empty list reply context instead.
        If Take = 0 Then

            _ServerModelReplyContext = New ServerModelListReplyContext(Of ZendevioGroupModel)

        Else

            ' Both Guids in this file are written in their default hyphenated text form. Note that
            ' this route takes Take before Offset, unlike the other paged calls.
            Dim _ParameterString As String = $"LoggedInZendevioID={LoggedInZendevioID}&GroupName={Uri.EscapeDataString(If(GroupName, ""))}&Take={Take}&Offset={Offset}"

            _ServerModelReplyContext = Await MyBase.GetListAsync(Of ZendevioGroupModel)("ZendevioGroup/GetZendevioGroupSelectGroupExtended", _ParameterString).ConfigureAwait(False)

        End If

        Return _ServerModelReplyContext

    End Function

    Public Async Function GetZendevioGroupListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioGroupModel))

        ' A Boolean interpolates as "True" or "False" in the query.
        Dim _ParameterString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await MyBase.GetListAsync(Of ZendevioGroupModel)("ZendevioGroup/GetZendevioGroupList", _ParameterString).ConfigureAwait(False)

    End Function

    Public Async Function GetZendevioGroupAsync(ByVal ZendevioGroup As Guid) As Task(Of ServerModelReplyContext(Of ZendevioGroupModel))

        Dim _ParameterString As String = $"ZendevioGroup={ZendevioGroup}"

        ' A single group is fetched from the base "ZendevioGroup" route, not a named
        ' sub-route, and returns a single-model reply.
        Return Await MyBase.GetAsync(Of ZendevioGroupModel)("ZendevioGroup", _ParameterString).ConfigureAwait(False)

    End Function

    Public Async Function GetZendevioGroupByParentZendevioGroupAsync(ByVal ParentZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupModel))

        Dim _ParameterString As String = $"ParentZendevioGroup={ParentZendevioGroup}"

        Return Await MyBase.GetListAsync(Of ZendevioGroupModel)("ZendevioGroup/GetZendevioGroupByParentZendevioGroup", _ParameterString).ConfigureAwait(False)

    End Function

    Public Async Function GetZendevioGroupByGroupNameAsync(ByVal GroupName As String) As Task(Of ServerModelListReplyContext(Of ZendevioGroupModel))

        Dim _ParameterString As String = $"GroupName={Uri.EscapeDataString(If(GroupName, ""))}"

        Return Await MyBase.GetListAsync(Of ZendevioGroupModel)("ZendevioGroup/GetZendevioGroupByGroupName", _ParameterString).ConfigureAwait(False)

    End Function

    Public Async Function UpdateZendevioGroupAsync(ByVal ZendevioGroupModel As ZendevioGroupModel) As Task(Of ServerReplyContext)

        Dim _ServerReplyContext As ServerReplyContext = Await MyBase.UpdateAsync(Of ZendevioGroupModel)("ZendevioGroup", ZendevioGroupModel).ConfigureAwait(False)

        ' Changes are accepted only on success, so a failed save leaves the model marked as
        ' changed and it can be sent again.
        If _ServerReplyContext.Success Then ZendevioGroupModel.AcceptAllChanges()

        Return _ServerReplyContext

    End Function

    Public Async Function UpdateZendevioGroupListAsync(ByVal ZendevioGroupModels As List(Of ZendevioGroupModel)) As Task(Of ServerReplyContext)

        ' An empty input list makes no server call and returns a fresh reply context.
        If ZendevioGroupModels.Count > 0 Then

            ' Only models that are added, modified or deleted are sent. For example, if three
            ' models are passed and one is unchanged, two are sent.
            Dim _ZendevioGroupModels As List(Of ZendevioGroupModel) = ZendevioGroupModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted()).ToList

            Dim _ServerReplyContext As ServerReplyContext = Await MyBase.UpdateListAsync(Of ZendevioGroupModel)("ZendevioGroup", _ZendevioGroupModels).ConfigureAwait(False)

            If _ServerReplyContext.Success Then

                ' Only the models that were sent are accepted. Unchanged ones are left as they
                ' were.
                For Each _ZendevioGroupModel In _ZendevioGroupModels

                    _ZendevioGroupModel.AcceptAllChanges()

                Next

            End If

            Return _ServerReplyContext

        Else

            Return New ServerReplyContext

        End If

    End Function

    Public Async Function GetZendevioGroupHierachyAsync(ByVal ZendevioGroupID As Guid, ByVal LoggedInZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupModel))

        ' The group ID and the logged-in ID are both passed, and the reply is a list rather than a
        ' single model.
        Dim _ParameterString As String = $"ZendevioGroupID={ZendevioGroupID}&LoggedInZendevioID={LoggedInZendevioID}"

        Return Await MyBase.GetListAsync(Of ZendevioGroupModel)("ZendevioGroup/GetZendevioGroupHierachy", _ParameterString).ConfigureAwait(False)

    End Function

End Class
