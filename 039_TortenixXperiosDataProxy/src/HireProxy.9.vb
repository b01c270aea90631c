' Builds read requests for hire records. Each lookup method picks the hire table name from
' UseMasterDatabase, turns one Guid key column into a filter text and awaits HireLookupAsync with
' it. The assigned-resources method instead sends a route name and a parameter string to
' GetModelListAsync. Lookups return lookup-model replies, while that method returns a full model
' list.
Imports System.Text.Json
Imports System.Threading.Tasks
Imports Azure.Storage.Blobs
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy
    Inherits TortenixBaseProxy

#Region "Hire Lookup List"

    Public Async Function HireLookupByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of LKHireModel))
        ' The table name is chosen again on each call, so a change to UseMasterDatabase between
        ' calls switches the table used by the next filter.
        Dim strTable = If(Me.UseMasterDatabase, "tblHireMaster", "tblHire")
        ' A Guid interpolates in its default hyphenated 36-character form, wrapped in single
        ' quotes as a literal, giving for example tblHire.AcademicYear =
        ' 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
        Dim strWhere = $"{strTable}.AcademicYear = '{AcademicYear}'"
        Return Await HireLookupAsync(strWhere)
    End Function

    Public Async Function HireLookupByActivityRateAsync(ByVal ActivityRate As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of LKHireModel))
        Dim strTable = If(Me.UseMasterDatabase, "tblHireMaster", "tblHire")
        Dim strWhere = $"{strTable}.ActivityRate = '{ActivityRate}'"
        Return Await HireLookupAsync(strWhere)
    End Function

    Public Async Function HireLookupByBookerAsync(ByVal Booker As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of LKHireModel))
        Dim strTable = If(Me.UseMasterDatabase, "tblHireMaster", "tblHire")
        Dim strWhere = $"{strTable}.Booker = '{Booker}'"
        Return Await HireLookupAsync(strWhere)
    End Function

    Public Async Function HireLookupByBursary1Async(ByVal Bursary1 As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of LKHireModel))
        Dim strTable = If(Me.UseMasterDatabase, "tblHireMaster", "tblHire")
        Dim strWhere = $"{strTable}.Bursary1 = '{Bursary1}'"
        Return Await HireLookupAsync(strWhere)
    End Function

    Public Async Function HireLookupByBursary2Async(ByVal Bursary2 As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of LKHireModel))
        Dim strTable = If(Me.UseMasterDatabase, "tblHireMaster", "tblHire")
        Dim strWhere = $"{strTable}.Bursary2 = '{Bursary2}'"
        Return Await HireLookupAsync(strWhere)
    End Function

#End Region

#Region "Assigned Resources"
    Public Async Function SelectSchoolAssignedResourcesAsync(ByVal SchoolID As Guid) As Task(Of Core.ServerModelListReplyContext(Of Hire_SelectSchoolAssignedResourcesModel))
        ' The parameter is a single name=value pair, and the Guid text holds only hex digits and
        ' hyphens.
        Dim strParams = $"SchoolID={SchoolID}"
        ' ConfigureAwait(False) resumes off the captured context. The lookup methods above await
        ' with the default.
        Return Await Me.GetModelListAsync(Of Hire_SelectSchoolAssignedResourcesModel)("Hire/SelectSchoolAssignedResources", strParams).ConfigureAwait(False)
    End Function
#End Region

#Region "Debtor Lookup List"
    ''' <summary>
    ''' The filter is built the same way as the other lookups, here keyed on the Debtor column.
    ''' </summary>
    Public Async Function HireLookupByDebtorAsync(ByVal Debtor As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of LKHireModel))
        Dim strTable = If(Me.UseMasterDatabase, "tblHireMaster", "tblHire")
        Dim strWhere = $"{strTable}.Debtor = '{Debtor}'"
        Return Await HireLookupAsync(strWhere)
    End Function

#End Region

End Class
