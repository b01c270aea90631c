' The delegate's key under the name a pupil activity list compares (PupilActivityViewModelCollection.PupilActivityLookupByActivityPlanAsync).
Partial Public Class LKEventDelegateModel

    ''' <summary>
    ''' The event delegate row's key (EventDelegate).
    ''' </summary>
    Public ReadOnly Property EventDelegateID As Guid
        Get
            Return EventDelegate
        End Get
    End Property

End Class
