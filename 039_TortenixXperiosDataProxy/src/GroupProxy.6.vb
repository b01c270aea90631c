' Runs asynchronous group queries against the server. One call sends a service type to the
' SelectOnLineAvailability endpoint as a query parameter and returns the model list reply. Each
' lookup call builds a filter on one Guid column and hands it to GroupLookupAsync. The column is
' qualified with tblGroupMaster when UseMasterDatabase is set and tblGroup otherwise, so the flag
' must hold the intended value before a lookup starts.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectOnLineAvailabilityAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of Group_SelectOnLineAvailabilityModel))
        ' The Guid is interpolated in its default hyphenated form, giving a single
        ' ServiceType=value pair.
        Dim params As String = $"ServiceType={ServiceType}"
        ' ConfigureAwait(False) lets the continuation resume without returning to the caller's
        ' context.
        Dim retVal As ServerModelListReplyContext(Of Group_SelectOnLineAvailabilityModel) =
            Await GetModelListAsync(Of Group_SelectOnLineAvailabilityModel)("Group/SelectOnLineAvailability", params).ConfigureAwait(False)
        Return retVal
    End Function

    Public Async Function GroupLookupByActivityLevelAsync(ActivityLevel As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        ' The flag is read at call time; with it set, the clause becomes
        ' tblGroupMaster.ActivityLevel = 'guid', with the value in quotes.
        Dim tableName As String = If(Me.UseMasterDatabase, "tblGroupMaster", "tblGroup")
        Return Await GroupLookupAsync($"{tableName}.ActivityLevel = '{ActivityLevel}'")

    End Function

    Public Async Function GroupLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim tableName As String = If(Me.UseMasterDatabase, "tblGroupMaster", "tblGroup")
        Return Await GroupLookupAsync($"{tableName}.ActivityRate = '{ActivityRate}'")

    End Function

    Public Async Function GroupLookupByActivitySectionAsync(ActivitySection As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim tableName As String = If(Me.UseMasterDatabase, "tblGroupMaster", "tblGroup")
        Return Await GroupLookupAsync($"{tableName}.ActivitySection = '{ActivitySection}'")

    End Function

    Public Async Function GroupLookupByCentreIDAsync(CentreID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim tableName As String = If(Me.UseMasterDatabase, "tblGroupMaster", "tblGroup")
        Return Await GroupLookupAsync($"{tableName}.CentreID = '{CentreID}'")

    End Function

    Public Async Function GroupLookupByDepartmentAsync(Department As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim tableName As String = If(Me.UseMasterDatabase, "tblGroupMaster", "tblGroup")
        Return Await GroupLookupAsync($"{tableName}.Department = '{Department}'")

    End Function

    Public Async Function GroupLookupByGenreAsync(Genre As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim tableName As String = If(Me.UseMasterDatabase, "tblGroupMaster", "tblGroup")
        ' This follows the same pattern, filtering on the Genre column.
        Return Await GroupLookupAsync($"{tableName}.Genre = '{Genre}'")

    End Function

End Class
