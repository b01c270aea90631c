Imports Tortenix.Xperios.Models

' The entry as the activity plan commands and the plan year's cost recalculation read it
' (ActivityPlanViewModelCollection.ProcessCommandAsync, ActivityPlanYearViewModel.RecalculateCostAsync).
Partial Public Class DiaryViewModel

    ''' <summary>
    ''' The entry's diary record (its ItemModel).
    ''' </summary>
    Public ReadOnly Property DiaryModel As DiaryModel
        Get
            Return ItemModel
        End Get
    End Property

    ''' <summary>
    ''' The activity plan year whose sessions the entry provides; Nothing for an entry of no plan year.
    ''' </summary>
    Public ReadOnly Property ServiceProvision_ActivityPlanYear_ActivityPlanYearID As Guid?
        Get
            Return ActivityPlanYear
        End Get
    End Property

    ''' <summary>
    ''' The result the entry is claimed under once it is held (its task result); Guid.Empty while it has none.
    ''' </summary>
    Public ReadOnly Property FundingClaimID As Guid
        Get
            Return If(TaskResult, Guid.Empty)
        End Get
    End Property

End Class
