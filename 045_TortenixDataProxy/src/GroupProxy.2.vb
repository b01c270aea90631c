' Adds seven lookups to the partial GroupProxy class, each returning a list of GroupModel records
' filtered by one Guid key. Each method builds a query string from that key and
' GroupDependantsMask, then passes it to GetListAsync along with a "Group/..." route named after
' the method and the UseMaster flag. The reply comes back unchanged. No state is shared between
' the methods, so they can be called in any order.
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Get a list of Group where TeacherID is assigned to the Group
    ''' </summary>
    Public Async Function GetGroupByTeacherIDAsync(ByVal TeacherID As Guid, ByVal GroupDependantsMask As Int32, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim reply As ServerModelListReplyContext(Of GroupModel)

        ' A Guid formats as 32 hex digits with hyphens, and the mask as a plain decimal, so a mask
        ' of 5 gives "GroupDependantsMask=5". Neither value needs URL encoding, which is why none
        ' is applied here.
        Dim data As String = String.Format("TeacherID={0}&GroupDependantsMask={1}", TeacherID, GroupDependantsMask)
        ' ConfigureAwait(False) lets the rest of the method run without the caller's
        ' synchronization context, which is harmless because only the local reply is touched
        ' afterwards.
        reply = Await GetListAsync(Of GroupModel)("Group/GetGroupByTeacherIDAsync", data, UseMaster).ConfigureAwait(False)

        ' The reply is not inspected here, so callers must check its contents themselves. Any
        ' exception from GetListAsync surfaces through the returned Task.
        Return reply
    End Function

    ''' <summary>
    ''' Get a list of Group for the specified ActivitySection
    ''' </summary>
    Public Async Function GetGroupByActivitySectionAsync(ByVal ActivitySection As Guid, ByVal GroupDependantsMask As Int32, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim reply As ServerModelListReplyContext(Of GroupModel)

        ' The query key is "ActivitySection" with no ID suffix, matching the parameter name rather
        ' than the ID naming used by the other lookups.
        Dim data As String = String.Format("ActivitySection={0}&GroupDependantsMask={1}", ActivitySection, GroupDependantsMask)
        reply = Await GetListAsync(Of GroupModel)("Group/GetGroupByActivitySectionAsync", data, UseMaster).ConfigureAwait(False)

        Return reply
    End Function

    ''' <summary>
    ''' Get a list of Group which belong to the ServiceType
    ''' </summary>
    Public Async Function GetGroupByServiceTypeAsync(ByVal ServiceType As Guid, ByVal GroupDependantsMask As Int32, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim reply As ServerModelListReplyContext(Of GroupModel)

        ' The key text must match the parameter name the route expects, here "ServiceType".
        Dim data As String = String.Format("ServiceType={0}&GroupDependantsMask={1}", ServiceType, GroupDependantsMask)
        reply = Await GetListAsync(Of GroupModel)("Group/GetGroupByServiceTypeAsync", data, UseMaster).ConfigureAwait(False)

        Return reply
    End Function

    ''' <summary>
    ''' Get a list of Group for the specified GroupID
    ''' </summary>
    Public Async Function GetGroupByGroupIDAsync(ByVal GroupID As Guid, ByVal GroupDependantsMask As Int32, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim reply As ServerModelListReplyContext(Of GroupModel)

        Dim data As String = String.Format("GroupID={0}&GroupDependantsMask={1}", GroupID, GroupDependantsMask)
        ' Filtering by GroupID still goes through GetListAsync, so the caller receives a list
        ' rather than a single model.
        reply = Await GetListAsync(Of GroupModel)("Group/GetGroupByGroupIDAsync", data, UseMaster).ConfigureAwait(False)

        Return reply
    End Function

    ''' <summary>
    ''' Get a list of Group of the ActivityLevel
    ''' </summary>
    Public Async Function GetGroupByActivityLevelAsync(ByVal ActivityLevel As Guid, ByVal GroupDependantsMask As Int32, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim reply As ServerModelListReplyContext(Of GroupModel)

        Dim data As String = String.Format("ActivityLevel={0}&GroupDependantsMask={1}", ActivityLevel, GroupDependantsMask)
        ' The same GroupDependantsMask is forwarded untouched, so each lookup receives whatever
        ' bits the caller supplies.
        reply = Await GetListAsync(Of GroupModel)("Group/GetGroupByActivityLevelAsync", data, UseMaster).ConfigureAwait(False)

        Return reply
    End Function

    ''' <summary>
    ''' Get a list of Group for a CentreID
    ''' </summary>
    Public Async Function GetGroupByCentreIDAsync(ByVal CentreID As Guid, ByVal GroupDependantsMask As Int32, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim reply As ServerModelListReplyContext(Of GroupModel)

        Dim data As String = String.Format("CentreID={0}&GroupDependantsMask={1}", CentreID, GroupDependantsMask)
        ' As with the other lookups, UseMaster is passed straight through and defaults to False
        ' when omitted.
        reply = Await GetListAsync(Of GroupModel)("Group/GetGroupByCentreIDAsync", data, UseMaster).ConfigureAwait(False)

        Return reply
    End Function

    ''' <summary>
    ''' Get a list of Group for Department
    ''' </summary>
    Public Async Function GetGroupByDepartmentAsync(ByVal Department As Guid, ByVal GroupDependantsMask As Int32, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim reply As ServerModelListReplyContext(Of GroupModel)

        Dim data As String = String.Format("Department={0}&GroupDependantsMask={1}", Department, GroupDependantsMask)
        ' The route string "Group/GetGroupByDepartmentAsync" is the only link to the endpoint, so
        ' renaming the method does not change it.
        reply = Await GetListAsync(Of GroupModel)("Group/GetGroupByDepartmentAsync", data, UseMaster).ConfigureAwait(False)

        Return reply
    End Function

End Class
