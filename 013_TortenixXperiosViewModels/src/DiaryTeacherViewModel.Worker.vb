' The row's teacher as the activity plan's commit checks it for duplicates (ActivityPlanViewModelCollection.ProcessCommandAsync, CommitActivity).
Partial Public Class DiaryTeacherViewModel

    ''' <summary>
    ''' The chosen teacher's ID; Nothing while no teacher is chosen.
    ''' </summary>
    Public ReadOnly Property Teacher_WorkerID As Guid?
        Get
            Return m_LKTeacherViewModel?.ID
        End Get
    End Property

End Class
