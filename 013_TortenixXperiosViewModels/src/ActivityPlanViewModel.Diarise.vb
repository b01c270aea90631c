' The plan's schedule as ActivityPlanYearViewModel.DiariseEntryChangedAsync reads it.
Partial Public Class ActivityPlanViewModel

    ''' <summary>
    ''' The venue schedule the plan's sessions follow: the sessions at its venue, named by the
    ''' venue; Nothing for a plan with no venue.
    ''' </summary>
    Public ReadOnly Property VenueActivityPlanScheduleGuid As Guid?
        Get
            Return VenueID
        End Get
    End Property

End Class
