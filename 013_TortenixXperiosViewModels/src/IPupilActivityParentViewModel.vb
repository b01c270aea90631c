''' <summary>
''' Declares a parent exposing leave-reason and service-type lookup lists for pupil activities.
''' </summary>
Public Interface IPupilActivityParentViewModel
    ReadOnly Property ActivityLeaveReasonLK As List(Of LKLeaveReasonViewModel)
    ReadOnly Property ActivityServiceTypeLK As List(Of LKServiceTypeViewModel)
End Interface
