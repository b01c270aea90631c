' Builds a query string from each method's arguments and sends it, with a route under "Group", to
' GetModelListAsync for list replies or to GetModelAsync for a single-model reply. The methods
' share no state and need no call order. Each awaits with ConfigureAwait(False), so the
' continuation does not resume on a captured synchronization context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

#Region "GROUP Proxy Methods"
    Public Async Function GetGroupModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of GroupModel))
        ' With the defaults the string is "IncludeArchive=False&Offset=0&Take=10000", because
        ' String.Format writes Boolean values as "True" or "False".
        Dim inputString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelList", inputString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Gets the group model by id
    ''' </summary>
    ''' <param name="GroupID">Group ID to lookup</param>
    ''' <param name="GroupDependantsMask">Dependants Mask to be used for lookup</param>
    ''' <returns>Task of ServerModelReplyContext of GroupModel</returns>
    Public Async Function GetGroupModelAsync(ByVal GroupID As Guid, ByVal GroupDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of GroupModel))
        ' The Guid is written in its default hyphenated form, and the mask is written as a plain
        ' decimal integer.
        Dim inputString As String = String.Format("GroupID={0}&GroupDependantsMask={1}", GroupID, GroupDependantsMask)

        ' Unlike the list calls, this route is the bare "Group", with no action segment after it.
        Return Await GetModelAsync(Of GroupModel)("Group", inputString).ConfigureAwait(False)
    End Function

#End Region

#Region "GROUP Proxy Methods"

    Public Async Function GetGroupModelListByActivityLevelAsync(ByVal ActivityLevel As Guid, ByVal GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
        ' Follows the same pattern as the other list calls, with the activity-level Guid as the
        ' filter key.
        Dim inputString As String = String.Format("ActivityLevel={0}&GroupDependantsMask={1}", ActivityLevel, GroupDependantsMask)

        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByActivityLevel", inputString).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupModelListByActivityRateAsync(ByVal ActivityRate As Guid, ByVal GroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of GroupModel))
        ' Differs from the activity-level call only in the parameter name and the route.
        Dim inputString As String = String.Format("ActivityRate={0}&GroupDependantsMask={1}", ActivityRate, GroupDependantsMask)

        Return Await GetModelListAsync(Of GroupModel)("Group/GetGroupModelListByActivityRate", inputString).ConfigureAwait(False)
    End Function

#End Region

End Class
