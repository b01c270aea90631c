' Fetches lists of ActivityPlanModel records filtered by a single Guid key, one public method per
' filter key. Each method formats the key and a dependants mask into a query-style context string.
' It then sends that string, with a fixed "ActivityPlan/..." route, to the inherited
' GetModelListAsync. The reply context comes back to the caller unchanged. No state is kept
' between calls, so the methods can be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' The result is whatever GetModelListAsync yields for this route and context; the method adds
    ''' no filtering or checks of its own.
    ''' </summary>
    Public Async Function GetActivityPlanModelListByActivityAsync(Activity As Guid, ActivityPlanDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
        Dim Context As String
        Dim ReplyContext As ServerModelListReplyContext(Of ActivityPlanModel)

        ' The Guid prints in its default hyphenated form and the mask as plain decimal, so neither
        ' needs escaping; a mask of 5 ends the string with "ActivityPlanDependantsMask=5".
        Context = String.Format("Activity={0}&ActivityPlanDependantsMask={1}", Activity, ActivityPlanDependantsMask)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context, which avoids deadlocks when callers block on the task.
        ReplyContext = Await Me.GetModelListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByActivity", Context).ConfigureAwait(False)

        ' Failures are not caught here, so they reach the caller however GetModelListAsync reports
        ' them.
        Return ReplyContext
    End Function

    Public Async Function GetActivityPlanModelListByAuditionAsync(Audition As Guid, ActivityPlanDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
        Dim Context As String
        Dim ReplyContext As ServerModelListReplyContext(Of ActivityPlanModel)

        ' Only the first key name and the route differ between these methods, while the mask key
        ' is identical, so a new filter needs both strings changed together.
        Context = String.Format("Audition={0}&ActivityPlanDependantsMask={1}", Audition, ActivityPlanDependantsMask)
        ReplyContext = Await Me.GetModelListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByAudition", Context).ConfigureAwait(False)

        Return ReplyContext
    End Function

    Public Async Function GetActivityPlanModelListByVenueIDAsync(VenueID As Guid, ActivityPlanDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
        Dim Context As String
        Dim ReplyContext As ServerModelListReplyContext(Of ActivityPlanModel)

        ' The mask is not range-checked, so a negative value such as -1 is sent as
        ' "ActivityPlanDependantsMask=-1".
        Context = String.Format("VenueID={0}&ActivityPlanDependantsMask={1}", VenueID, ActivityPlanDependantsMask)
        ReplyContext = Await Me.GetModelListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByVenueID", Context).ConfigureAwait(False)

        Return ReplyContext
    End Function

    Public Async Function GetActivityPlanModelListByDebtorAsync(Debtor As Guid, ActivityPlanDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
        Dim Context As String
        Dim ReplyContext As ServerModelListReplyContext(Of ActivityPlanModel)

        ' The key name in the string must be edited together with the route suffix, since nothing
        ' ties the two together.
        Context = String.Format("Debtor={0}&ActivityPlanDependantsMask={1}", Debtor, ActivityPlanDependantsMask)
        ReplyContext = Await Me.GetModelListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByDebtor", Context).ConfigureAwait(False)

        Return ReplyContext
    End Function

    Public Async Function GetActivityPlanModelListByEventIDAsync(EventID As Guid, ActivityPlanDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
        Dim Context As String
        Dim ReplyContext As ServerModelListReplyContext(Of ActivityPlanModel)

        ' This follows the same two-step pattern: format the context, then await the shared list
        ' fetch.
        Context = String.Format("EventID={0}&ActivityPlanDependantsMask={1}", EventID, ActivityPlanDependantsMask)
        ReplyContext = Await Me.GetModelListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByEventID", Context).ConfigureAwait(False)

        Return ReplyContext
    End Function

    Public Async Function GetActivityPlanModelListByExamSessionAsync(ExamSession As Guid, ActivityPlanDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
        Dim Context As String
        Dim ReplyContext As ServerModelListReplyContext(Of ActivityPlanModel)

        ' Passing 0 as the mask still sends the parameter explicitly, as
        ' "ActivityPlanDependantsMask=0".
        Context = String.Format("ExamSession={0}&ActivityPlanDependantsMask={1}", ExamSession, ActivityPlanDependantsMask)
        ReplyContext = Await Me.GetModelListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByExamSession", Context).ConfigureAwait(False)

        Return ReplyContext
    End Function

End Class
