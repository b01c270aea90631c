' The bookings as an SLA tags its plans' unallocated ones (SLAViewModel.LoadRelated*DataAsync).
Partial Public Class PupilActivityViewModelCollection

    ''' <summary>
    ''' The list's activities, each as an IPupilActivityViewModel.
    ''' </summary>
    Public ReadOnly Property VmIpupilActivityList As IEnumerable(Of IPupilActivityViewModel)
        Get
            Return VmList
        End Get
    End Property

End Class
