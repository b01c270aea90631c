Imports Tortenix.Xperios.Core

Partial Public Class TeacherViewModel

    ''' <summary>
    ''' Loads the years of each of the teacher's activity plans for the academic year, for the
    ''' teaching contract's dashboard. A plan whose years do not load stays not loaded.
    ''' </summary>
    Public Async Function LoadYearCollectionAsync(AcademicYear As Guid) As Task
        If ActivityPlanViewModelCollection Is Nothing Then Return
        For Each Plan As ActivityPlanViewModel In ActivityPlanViewModelCollection.VmList.ToList
            Dim Year = Plan.ParentCollection.AcademicYearLK?.FirstOrDefault(Function(x) x.ID = AcademicYear)
            If Year Is Nothing Then Continue For
            Dim Reply As ServerReplyContext = Await Plan.LoadCurrentYearActivityPlanYearLookupAsync(Year)
            If Reply.Success Then Plan.YearCollectionAcademicYear = AcademicYear
        Next
    End Function

End Class
