' The charge's key under the name a diary entry takes it by (ActivityPlanYearViewModel.RecalculateCostAsync).
Partial Public Class LKActivityRateChargeViewModel

    ''' <summary>
    ''' The charge's ID.
    ''' </summary>
    Public ReadOnly Property EntityGuid As Guid
        Get
            Return ID
        End Get
    End Property

End Class
