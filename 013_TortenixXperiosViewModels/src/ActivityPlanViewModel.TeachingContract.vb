Partial Public Class ActivityPlanViewModel

    ''' <summary>
    ''' The academic year whose plan years were last loaded through the teacher (LoadYearCollectionAsync).
    ''' </summary>
    Friend YearCollectionAcademicYear As Guid?

    ''' <summary>
    ''' True once the plan's years of that academic year are loaded; a change of year loads them again.
    ''' </summary>
    Public ReadOnly Property AcademicYearCollectionLoaded As Boolean
        Get
            Return AcademicYear <> Guid.Empty AndAlso YearCollectionAcademicYear.HasValue AndAlso YearCollectionAcademicYear.Value = AcademicYear
        End Get
    End Property

    ''' <summary>
    ''' The teacher whose plans these are: the teacher of the contact card the plans belong to.
    ''' </summary>
    Public ReadOnly Property TeacherViewModel As TeacherViewModel
        Get
            Return TryCast(ParentCollection?.ParentViewModel, ContactViewModel)?.TeacherViewModel
        End Get
    End Property

End Class
