' A teacher row's figures after the plan year's costs are recalculated (ActivityPlanYearViewModel.RecalculateCostAsync).
Partial Public Class DiaryTeacherViewModel

    ''' <summary>
    ''' Tells the edit panel to read the row's payment figures again.
    ''' </summary>
    Public Sub CalculateStats()
        RaisePropertyChanged(NameOf(AdhocPayment_Formatted))
        RaisePropertyChanged(NameOf(TravelDistance_Formatted))
        RaisePropertyChanged(NameOf(TravelAllowance_Formatted))
        RaisePropertyChanged(NameOf(BreakAllowance_Formatted))
    End Sub

End Class
