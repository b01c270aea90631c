' The plan years a commit saves through this proxy (013 ActivityPlanViewModel.CommitExistingActivityAsync).
Partial Public Class ActivityPlanYearProxy

    ''' <summary>
    ''' The view models of the plan years this proxy saves, by plan year (013's
    ''' ActivityPlanYearViewModel; held as Object, since this part cannot name them).
    ''' </summary>
    Public ReadOnly Property ViewModelList As New Dictionary(Of Guid, Object)

End Class
