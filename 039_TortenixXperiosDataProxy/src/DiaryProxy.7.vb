' Exposes Diary read queries as async calls. Each method formats its arguments into a query
' string, pairs it with a fixed "Diary/..." route, and awaits GetModelListAsync for a typed list
' reply. The methods use no fields of their own, so they can be called in any order. Values are
' not encoded here; Guids, integers and the timestamp format below produce only hex digits,
' hyphens, colons, dots and letters.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

#Region "API Endpoints"

    Public Async Function SelectStatsByActivityPlanYearAsync(ActivityPlanYear As Guid, ContactCategory As Integer, ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectStatsByActivityPlanYearModel))
        ' Each Guid is written in its default hyphenated 36-character form, and ContactCategory as
        ' a plain decimal number.
        Dim urlParameters As String = String.Format("ActivityPlanYear={0}&ContactCategory={1}&ContactID={2}", ActivityPlanYear, ContactCategory, ContactID)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' captured synchronization context.
        Return Await GetModelListAsync(Of Diary_SelectStatsByActivityPlanYearModel)("Diary/SelectStatsByActivityPlanYear", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function SelectActivityPlansInWeekByTeacherAsync(WeekStart As DateTime, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectActivityPlansInWeekByTeacherModel))
        ' WeekStart is converted to UTC before formatting, with milliseconds and a literal Z. For
        ' example, a local 09:00 in a UTC+2 zone is sent as 07:00:00.000Z. A value whose Kind is
        ' Unspecified is treated as local time by ToUniversalTime.
        Dim urlParameters As String = String.Format("WeekStart={0}&TeacherID={1}", WeekStart.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), TeacherID)
        Return Await GetModelListAsync(Of Diary_SelectActivityPlansInWeekByTeacherModel)("Diary/SelectActivityPlansInWeekByTeacher", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function SelectTaskResultBreakdownByActivityPlanYearAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTaskResultBreakdownByActivityPlanYearModel))
        Dim urlParameters As String = String.Format("ActivityPlanYear={0}", ActivityPlanYear)
        ' The route string repeats the method name without "Async", so renaming a method leaves
        ' the endpoint unchanged.
        Return Await GetModelListAsync(Of Diary_SelectTaskResultBreakdownByActivityPlanYearModel)("Diary/SelectTaskResultBreakdownByActivityPlanYear", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function SelectTaskResultsByActivityPlanYearAcademicYearTermAsync(ActivityPlanYear As Guid, AcademicYearTerm As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel))
        Dim urlParameters As String = String.Format("ActivityPlanYear={0}&AcademicYearTerm={1}&TeacherID={2}", ActivityPlanYear, AcademicYearTerm, TeacherID)
        Return Await GetModelListAsync(Of Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel)("Diary/SelectTaskResultsByActivityPlanYearAcademicYearTerm", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function SelectTeacherGroupLessonAssociationAsync(TeacherID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTeacherGroupLessonAssociationModel))
        Dim urlParameters As String = String.Format("TeacherID={0}&AcademicYear={1}", TeacherID, AcademicYear)
        Return Await GetModelListAsync(Of Diary_SelectTeacherGroupLessonAssociationModel)("Diary/SelectTeacherGroupLessonAssociation", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function SelectTeacherLessonsByAcademicYearAsync(AcademicYear As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTeacherLessonsByAcademicYearModel))
        ' The keys appear in the reverse order from SelectTeacherGroupLessonAssociationAsync, but
        ' each value is labelled by its key name.
        Dim urlParameters As String = String.Format("AcademicYear={0}&TeacherID={1}", AcademicYear, TeacherID)
        Return Await GetModelListAsync(Of Diary_SelectTeacherLessonsByAcademicYearModel)("Diary/SelectTeacherLessonsByAcademicYear", urlParameters).ConfigureAwait(False)
    End Function

#End Region
End Class
