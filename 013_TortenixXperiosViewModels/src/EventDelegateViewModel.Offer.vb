Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' The delegate's own address: the pupil's, as its lookup holds it (PupilID_Email); Nothing
    ''' while that lookup is not loaded.
    ''' </summary>
    Public ReadOnly Property Email As String
        Get
            Return PupilID_Email
        End Get
    End Property

    ''' <summary>
    ''' The delegate: the pupil the place is for (PupilID).
    ''' </summary>
    Public ReadOnly Property [Delegate] As Guid?
        Get
            Return PupilID
        End Get
    End Property

    ''' <summary>
    ''' The delegate's service type lookup (LKServiceTypeViewModel), under the name the other pupil
    ''' activities give it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            Return LKServiceTypeViewModel
        End Get
    End Property

End Class
