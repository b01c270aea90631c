' The standard charge a diary entry with no rate charge of its own takes (ActivityPlanYearViewModel.RecalculateCostAsync).
Partial Public Class ActivityRateChargeViewModelCollection

    ''' <summary>
    ''' Stands for the activity rate's standard charge of the year, whichever row that is: its ID is
    ''' Guid.Empty, which ActivityRateChargeProxy.UpdateDiaryInstanceActivityRateChargeModelListAsync
    ''' resolves to the plan year's own charge.
    ''' </summary>
    Public Shared ReadOnly Property DefaultStandardActivityRateChargeViewModel As New LKActivityRateChargeViewModel With {.LKActivityRateChargeModel = New LKActivityRateChargeModel With {.ActivityRateCharge = Guid.Empty}}

End Class
