' Builds the requests for service request lookups and one list query, and hands each to shared
' helpers on the base proxy or other parts of this class. Every lookup method chooses the table
' name from UseMasterDatabase and turns one Guid key into a single equality filter for
' ServiceRequestLookupAsync. The select method passes a query name and a query string to
' GetModelListAsync.
Imports System.Net.Http
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestProxy
    Inherits TortenixBaseProxy

#Region " LK Lookups "

    ''' <summary>
    ''' UseMasterDatabase is read on each call, so the table named in the filter follows the flag's
    ''' current value. The Guid is written in its default hyphenated 36-character form inside single
    ''' quotes, giving a filter such as tblServiceRequestMaster.AcademicYear = '&lt;guid&gt;'.
    ''' </summary>
    Public Async Function ServiceRequestLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))
        Dim tablename = If(UseMasterDatabase, "tblServiceRequestMaster", "tblServiceRequest")
        Return Await ServiceRequestLookupAsync($"{tablename}.AcademicYear = '{AcademicYear}'")
    End Function

#End Region

#Region " Select Methods "

    ''' <summary>
    ''' Both keys go into an ampersand-joined name=value query string. ConfigureAwait(False) lets
    ''' the await resume without returning to the caller's synchronization context.
    ''' </summary>
    Public Async Function SelectWaitingBySchoolByAcademicYearAsync(ContactID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequest_SelectWaitingBySchoolByAcademicYearModel))
        Dim QueryName = "ServiceRequest/SelectWaitingBySchoolByAcademicYear"
        Dim QueryString = $"ContactID={ContactID}&AcademicYear={AcademicYear}"
        Return Await GetModelListAsync(Of ServiceRequest_SelectWaitingBySchoolByAcademicYearModel)(QueryName, QueryString).ConfigureAwait(False)


    End Function

#End Region

#Region " By Key "

#Region " By ActivityRate "

    ''' <summary>
    ''' The By Key lookups follow the academic year pattern and differ only in the column they
    ''' filter.
    ''' </summary>
    Public Async Function ServiceRequestLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))
        Dim tablename = If(UseMasterDatabase, "tblServiceRequestMaster", "tblServiceRequest")
        Return Await ServiceRequestLookupAsync($"{tablename}.ActivityRate = '{ActivityRate}'")
    End Function

#End Region

#Region " By Booker "

    Public Async Function ServiceRequestLookupByBookerAsync(Booker As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))
        Dim tablename = If(UseMasterDatabase, "tblServiceRequestMaster", "tblServiceRequest")
        Return Await ServiceRequestLookupAsync($"{tablename}.Booker = '{Booker}'")
    End Function

#End Region

#Region " By Debtor "

    Public Async Function ServiceRequestLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))
        Dim tablename = If(UseMasterDatabase, "tblServiceRequestMaster", "tblServiceRequest")
        Return Await ServiceRequestLookupAsync($"{tablename}.Debtor = '{Debtor}'")
    End Function

#End Region

#Region " By ProspectusItem "

    Public Async Function ServiceRequestLookupByProspectusItemAsync(ProspectusItem As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))
        Dim tablename = If(UseMasterDatabase, "tblServiceRequestMaster", "tblServiceRequest")
        Return Await ServiceRequestLookupAsync($"{tablename}.ProspectusItem = '{ProspectusItem}'")
    End Function

#End Region

#Region " By ResourceID "

    ''' <summary>
    ''' The ResourceID column is matched against the quoted Guid text, just as in the other lookups.
    ''' </summary>
    Public Async Function ServiceRequestLookupByResourceIDAsync(ResourceID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))
        Dim tablename = If(UseMasterDatabase, "tblServiceRequestMaster", "tblServiceRequest")
        Return Await ServiceRequestLookupAsync($"{tablename}.ResourceID = '{ResourceID}'")
    End Function

#End Region

#End Region

End Class
