''' <summary>
''' An entry's rate charge as a cost recalculation sets it (ActivityPlanYearViewModel.RecalculateCostAsync);
''' not stored.
''' </summary>
Partial Public Class DiaryModel

    ''' <summary>
    ''' The rate charge the entry is charged at; Guid.Empty for its activity rate's standard charge
    ''' of the year (ActivityRateChargeProxy.UpdateDiaryInstanceActivityRateChargeModelListAsync names it).
    ''' </summary>
    Public Property ActivityRateChargeGuid As Guid?

    ''' <summary>
    ''' Set True to send the entry with the next save or sync (an unchanged entry becomes modified).
    ''' </summary>
    Public Property ModelUpdateRequired As Boolean
        Get
            Return IsModified()
        End Get
        Set(value As Boolean)
            If value Then MarkAsModified()
        End Set
    End Property

End Class
