Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanViewModel

    ''' <summary>
    ''' The academic year whose plan years were last loaded through the teacher (LoadYearCollectionAsync).
    ''' </summary>
    Friend YearCollectionAcademicYear As Guid?

    ''' <summary>
    ''' The academic year chosen in the plan's collection: the year a teacher's dashboard shows.
    ''' </summary>
    Public ReadOnly Property AcademicYear As LKAcademicYearViewModel
        Get
            Return ParentCollection?.LKAcademicYearViewModel
        End Get
    End Property

    ''' <summary>
    ''' True once the plan's years of that academic year are loaded; a change of year loads them again.
    ''' </summary>
    Public ReadOnly Property AcademicYearCollectionLoaded As Boolean
        Get
            Return AcademicYear IsNot Nothing AndAlso YearCollectionAcademicYear.HasValue AndAlso YearCollectionAcademicYear.Value = AcademicYear.ID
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
