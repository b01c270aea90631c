' The lookup rows' keys under the names a sheet import gives them to a pupil (AddPupilManagerViewModel.ProcessImportExcel).

Partial Public Class LKSubjectViewModel

    ''' <summary>
    ''' The subject's key (its ID).
    ''' </summary>
    Public ReadOnly Property Subject As Guid
        Get
            Return ID
        End Get
    End Property

End Class

Partial Public Class LKGenderViewModel

    ''' <summary>
    ''' The gender's key (its ID).
    ''' </summary>
    Public ReadOnly Property Gender As Guid
        Get
            Return ID
        End Get
    End Property

End Class

Partial Public Class LKTeachingGroupViewModel

    ''' <summary>
    ''' The teaching group's key (its ID).
    ''' </summary>
    Public ReadOnly Property TeachingGroup As Guid
        Get
            Return ID
        End Get
    End Property

End Class
