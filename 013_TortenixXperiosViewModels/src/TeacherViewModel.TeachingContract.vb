Imports Tortenix.Xperios.Core

Partial Public Class TeacherViewModel

    ''' <summary>
    ''' Loads the years of each of the teacher's activity plans for the academic year, for the
    ''' teaching contract's dashboard. A plan whose years do not load stays not loaded.
    ''' </summary>
    Public Async Function LoadYearCollectionAsync(AcademicYear As LKAcademicYearViewModel) As Task
        If AcademicYear Is Nothing OrElse ActivityPlanViewModelCollection Is Nothing Then Return
        For Each Plan As ActivityPlanViewModel In ActivityPlanViewModelCollection.VmList.ToList
            Dim Reply As ServerReplyContext = Await Plan.LoadCurrentYearActivityPlanYearLookupAsync(AcademicYear)
            If Reply.Success Then Plan.YearCollectionAcademicYear = AcademicYear.ID
        Next
    End Function

End Class
