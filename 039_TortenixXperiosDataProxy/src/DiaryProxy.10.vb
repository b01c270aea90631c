' Each method turns one Guid argument into a single "Name=value" form string and passes it, with a
' fixed "Diary/..." route, to the inherited GetModelListAsync. The typed list reply comes back to
' the caller unchanged. No state is kept between calls, so they can be made in any order. Only the
' form key, the route and the model type differ between methods.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    Public Async Function GetDiaryModelListByAcademicYearTermAsync(AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' The Guid goes in its default hyphenated 36-character form.
        Dim FormData As String = $"AcademicYearTerm={AcademicYearTerm}"

        ' ConfigureAwait(False) lets the continuation run off the caller's context. Nothing
        ' after the await here needs that context.
        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByAcademicYearTerm", FormData).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The reply holds Diary_SelectAssociatedTeachersByTuitionApplicantModel rows rather than
    ''' DiaryModel, so callers cannot share the diary-list handling.
    ''' </summary>
    Public Async Function SelectAssociatedTeachersByTuitionApplicantAsync(Owner As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectAssociatedTeachersByTuitionApplicantModel))
        ' The form key is Owner, the parameter name, not TuitionApplicant as in the route name.
        Dim FormData As String = $"Owner={Owner}"

        ' Only the type argument and route differ from the diary-list methods; the same inherited
        ' call does the work.
        Return Await GetModelListAsync(Of Diary_SelectAssociatedTeachersByTuitionApplicantModel)("Diary/SelectAssociatedTeachersByTuitionApplicant", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByActivityPlanYearAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' The key text before "=" is the parameter name, repeated by hand in every method, so
        ' renaming a parameter does not change what is sent.
        Dim FormData As String = $"ActivityPlanYear={ActivityPlanYear}"

        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByActivityPlanYear", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByAssessmentAsync(Assessment As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim FormData As String = $"Assessment={Assessment}"

        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByAssessment", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByCentreIDAsync(CentreID As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' "CentreID=" is 9 characters, and the Guid adds 36, so the form string is always 45
        ' characters long.
        Dim FormData As String = $"CentreID={CentreID}"

        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByCentreID", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByConsultationEventBookingAsync(ConsultationEventBooking As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' No URL encoding is applied; a Guid's default form holds only hex digits and hyphens, so
        ' none is needed.
        Dim FormData As String = $"ConsultationEventBooking={ConsultationEventBooking}"

        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByConsultationEventBooking", FormData).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByConsultationEventSessionAsync(ConsultationEventSession As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim FormData As String = $"ConsultationEventSession={ConsultationEventSession}"

        ' Whatever reply GetModelListAsync builds, including an empty list, is returned as is;
        ' nothing here inspects it.
        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByConsultationEventSession", FormData).ConfigureAwait(False)
    End Function

End Class
