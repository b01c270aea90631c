''' <summary>
''' An entry's keys as a diarised change stores its schedule under them
''' (ActivityPlanYearViewModel.DiariseEntryChangedAsync); not stored.
''' </summary>
Partial Public Class DiaryModel

    ''' <summary>
    ''' The activity plan year whose sessions the entry is one of.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYearDiaryInstanceOfID As Guid?
        Get
            Return ActivityPlanYear
        End Get
    End Property

    ''' <summary>
    ''' The entry's key (DiaryID).
    ''' </summary>
    Public ReadOnly Property EntityGuid As Guid
        Get
            Return DiaryID
        End Get
    End Property

End Class
