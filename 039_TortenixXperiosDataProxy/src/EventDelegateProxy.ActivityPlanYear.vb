Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateProxy

    ''' <summary>
    ''' The event delegates an activity plan year's diary entries name (each once), in the order of
    ''' their entries, newest first when asked.
    ''' </summary>
    Public Async Function EventDelegateLookupByActivityPlanYearIDAsync(ActivityPlanYear As Guid, NewestFirst As Boolean) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))
        Dim Reply As New ServerLKModelListReplyContext(Of LKEventDelegateModel)
        Dim Diary = Await New DiaryProxy(UseMasterDatabase).DiaryLookupByActivityPlanYearAsync(ActivityPlanYear)
        If Not Diary.Success Then
            Reply.SetError(Diary.ErrorContext, "")
            Return Reply
        End If

        Dim Entries = If(NewestFirst, Diary.ModelList.OrderByDescending(Function(x) x.StartDateTime), Diary.ModelList.OrderBy(Function(x) x.StartDateTime))
        Dim Delegates As New List(Of LKEventDelegateModel)
        For Each EventDelegate In Entries.Where(Function(x) x.EventDelegate.HasValue).Select(Function(x) x.EventDelegate.Value).Distinct().ToList()
            Dim Item = Await EventDelegateLookupItemAsync(EventDelegate)
            If Not Item.Success Then
                Reply.SetError(Item.ErrorContext, "")
                Return Reply
            End If
            If Item.Model IsNot Nothing Then Delegates.Add(Item.Model)
        Next
        Reply.ModelList = Delegates
        Return Reply
    End Function

End Class
