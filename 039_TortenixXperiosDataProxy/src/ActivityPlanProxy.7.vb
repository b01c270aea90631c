' Finds activity plans by a single column: each method picks the table name from
' UseMasterDatabase, builds a condition comparing that table's column to the given Guid, and
' awaits ActivityPlanLookupAsync with it. UseMasterDatabase is read on every call, so the methods
' can run in any order.
Imports System.Text.Json

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports Newtonsoft.Json

Partial Public Class ActivityPlanProxy
    Inherits TortenixBaseProxy
    Public Async Function ActivityPlanLookupBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))

        ' The column is qualified with whichever table the flag selects. For example, True gives
        ' tblActivityPlanMaster.SchoolID and False gives tblActivityPlan.SchoolID.
        Dim TableRef As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")

        ' The Guid is interpolated in its default hyphenated 36-character form inside single
        ' quotes, giving text such as tblActivityPlan.SchoolID = '<guid>'.
        Return Await ActivityPlanLookupAsync($"{TableRef}.SchoolID = '{SchoolID}'")

    End Function
    Public Async Function ActivityPlanLookupByActivityAsync(Activity As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))

        Dim TableRef As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")

        Return Await ActivityPlanLookupAsync($"{TableRef}.Activity = '{Activity}'")

    End Function
    Public Async Function ActivityPlanLookupByAuditionAsync(Audition As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))

        Dim TableRef As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")

        Return Await ActivityPlanLookupAsync($"{TableRef}.Audition = '{Audition}'")

    End Function
    Public Async Function ActivityPlanLookupByVenueIDAsync(VenueID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))

        Dim TableRef As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")

        ' This follows the same pattern as the other lookups, and only the compared column
        ' differs.
        Return Await ActivityPlanLookupAsync($"{TableRef}.VenueID = '{VenueID}'")

    End Function
    Public Async Function ActivityPlanLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))

        Dim TableRef As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")

        Return Await ActivityPlanLookupAsync($"{TableRef}.Debtor = '{Debtor}'")

    End Function
    Public Async Function ActivityPlanLookupByEventIDAsync(EventID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))

        Dim TableRef As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")

        Return Await ActivityPlanLookupAsync($"{TableRef}.EventID = '{EventID}'")

    End Function
    Public Async Function ActivityPlanLookupByExamSessionAsync(ExamSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))

        Dim TableRef As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")

        ' To add a lookup for another column, copy this method and change the column name in both
        ' the signature and the filter.
        Return Await ActivityPlanLookupAsync($"{TableRef}.ExamSession = '{ExamSession}'")

    End Function
End Class
