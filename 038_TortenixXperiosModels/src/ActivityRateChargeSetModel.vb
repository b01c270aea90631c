''' <summary>
''' The charges a diary instance's rate charges are reset to (ActivityPlanYearViewModel's
''' RecalculateCostAsync, through ActivityRateChargeProxy.UpdateDiaryInstanceActivityRateChargeModelListAsync):
''' the pupil's SLA rate charge, set to nothing before a recalculation.
''' </summary>
Public Class ActivityRateChargeSetModel
    Public Property PaySLARateCharge As Decimal
End Class
