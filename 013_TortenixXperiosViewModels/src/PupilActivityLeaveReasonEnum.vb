''' <summary>
''' The leave reasons that the activity plan screens test a pupil activity's WithdrawalReason
''' against.
''' </summary>
Public NotInheritable Class PupilActivityLeaveReasonEnum
    ''' <summary>A pupil that has not been withdrawn has no leave reason.</summary>
    Public Shared ReadOnly NoLeaveReasonID As Guid = Guid.Empty
End Class
