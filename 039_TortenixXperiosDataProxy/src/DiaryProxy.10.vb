Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    Public Async Function GetDiaryModelListByAcademicYearTermAsync(AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' The Guid goes in its default hyphenated 36-character form, followed by two tab
        ' characters. Every diary-list query in this class ends the same way, so keep that
        ' suffix when adding another filter.
        Dim FormData As String = $"AcademicYearTerm={AcademicYearTerm}" & vbTab & vbTab

        ' ConfigureAwait(False) lets the continuation run off the caller's context. Nothing
        ' after the await here needs that context.
        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByAcademicYearTerm", FormData).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The reply holds Diary_SelectAssociatedTeachersByTuitionApplicantModel rows rather than
    ''' DiaryModel, so callers cannot share the diary-list handling.
    ''' </summary>
    Public Async Function SelectAssociatedTeachersByTuitionApplicantAsync(Owner As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectAssociatedTeachersByTuitionApplicantModel))
        ' Unlike the diary-list queries, this form data has no trailing tabs, so don't copy it
        ' as a template for them.
        Dim FormData As String = $"Owner={Owner}"

        Return Await GetModelListAsync(Of Diary_SelectAssociatedTeachersByTuitionApplicantModel)("Diary/SelectAssociatedTeachersByTuitionApplicant", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByActivityPlanYearAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim FormData As String = $"ActivityPlanYear={ActivityPlanYear}" & vbTab & vbTab

        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByActivityPlanYear", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByAssessmentAsync(Assessment As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim FormData As String = $"Assessment={Assessment}" & vbTab & vbTab

        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByAssessment", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByCentreIDAsync(CentreID As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim FormData As String = $"CentreID={CentreID}" & vbTab & vbTab

        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByCentreID", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByConsultationEventBookingAsync(ConsultationEventBooking As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim FormData As String = $"ConsultationEventBooking={ConsultationEventBooking}" & vbTab & vbTab

        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByConsultationEventBooking", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByConsultationEventSessionAsync(ConsultationEventSession As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim FormData As String = $"ConsultationEventSession={ConsultationEventSession}" & vbTab & vbTab

        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByConsultationEventSession", FormData).ConfigureAwait(False)
    End Function

End Class
