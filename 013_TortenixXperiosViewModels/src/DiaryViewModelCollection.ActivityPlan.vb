' A plan year's diary as the activity plan reads it with its plan and venue
' (ActivityPlanViewModelCollection.ProcessCommandAsync, DeleteActivity; ActivityPlanYearViewModel.LoadDiaryAsync).
Partial Public Class DiaryViewModelCollection

    ''' <summary>
    ''' The plan year's entries: a plan year belongs to one plan and its venue, so the year alone picks them.
    ''' </summary>
    Public Function GetDiaryByActivityPlanYearLookupAsync(ByVal ActivityPlan As Guid, ByVal ActivityPlanYear As Guid, ByVal VenueID As Guid?) As Task(Of ServerReplyContext)
        Return GetDiaryByActivityPlanYearLookupAsync(ActivityPlanYear)
    End Function

End Class
