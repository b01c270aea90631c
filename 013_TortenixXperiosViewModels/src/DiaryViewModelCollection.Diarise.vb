' A pupil's bookings elsewhere, as ActivityPlanYearViewModel.DiariseEntryChangedAsync reads them.
Partial Public Class DiaryViewModelCollection

    ''' <summary>
    ''' The times the pupil (their tuition place) is booked in the diary in other activity plan
    ''' years than ActivityPlanYear (and in that one too when IncludeActivityPlanYear); Nothing
    ''' for no pupil.
    ''' </summary>
    Public Function GetConstraintsForPupilInGroupsAssociatedToActivityGroups(Pupil As Guid?, ActivityPlan As Guid?, ActivityPlanYear As Guid?, IncludeActivityPlanYear As Boolean) As List(Of TransitionConstraint)
        If Pupil Is Nothing Then Return Nothing
        Return (From x In VmList
                Where x.Owner = Pupil.Value AndAlso x.StartDateTime IsNot Nothing AndAlso (IncludeActivityPlanYear OrElse Not Nullable.Equals(x.ActivityPlanYear, ActivityPlanYear))
                Select New TransitionConstraint With {.FromDateTime = x.StartDateTime.Value, .ToDateTime = x.StartDateTime.Value.AddMinutes(x.Duration)}).ToList
    End Function

    ''' <summary>
    ''' The teacher rows of the schedule's edit panel while it shows an entry of that activity
    ''' plan; none otherwise.
    ''' </summary>
    Public Function GetDiaryTeacherViewModelListForActivity(ActivityPlan As Guid) As List(Of DiaryTeacherViewModel)
        Dim EditDiaryInfoViewModel = TryCast(RootViewModel, IActivityServiceViewModel)?.ActivityPlanViewModelCollection?.EditDiaryInfoViewModel
        If EditDiaryInfoViewModel?.SelectedActivity Is Nothing OrElse EditDiaryInfoViewModel.SelectedActivity.ActivityPlan <> ActivityPlan Then Return New List(Of DiaryTeacherViewModel)
        Return EditDiaryInfoViewModel.DiaryTeacherList.ToList
    End Function

End Class
