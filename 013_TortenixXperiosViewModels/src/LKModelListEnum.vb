''' <summary>
''' The kinds of lookup model list that ActivityPlanViewModelCollection.CoreWarehouse_LKModelListAsync
''' reads for an academic year.
''' </summary>
Public Enum LKModelListEnum
    ActivityPlanYear
End Enum
