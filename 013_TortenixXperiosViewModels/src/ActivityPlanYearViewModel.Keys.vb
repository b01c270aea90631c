' The plan year's key under the name the pupil activity list reads it by (PupilActivityViewModelCollection.PupilActivityLookupByActivityPlanAsync).
Partial Public Class ActivityPlanYearViewModel

    ''' <summary>
    ''' The plan year's key (ActivityPlanYear).
    ''' </summary>
    Public ReadOnly Property ActivityPlanYearID As Guid
        Get
            Return ActivityPlanYear
        End Get
    End Property

End Class
