''' <summary>
''' A plan year's lookup row as a plan commit leaves it changed (013 ActivityPlanViewModel's
''' CurrentActivityPlanYearViewModelProxy change log), with the lookup row of its plan, which takes
''' the plan's dates.
''' </summary>
Public Interface ILKActivityPlanYearModel
    ReadOnly Property ActivityPlanLkvm As LKActivityPlanModel
End Interface

Partial Public Class LKActivityPlanYearModel
    Implements ILKActivityPlanYearModel

    ''' <summary>
    ''' The lookup row of the plan this year belongs to, where a commit has set it; not stored.
    ''' </summary>
    Public Property ActivityPlanLkvm As LKActivityPlanModel Implements ILKActivityPlanYearModel.ActivityPlanLkvm
End Class
