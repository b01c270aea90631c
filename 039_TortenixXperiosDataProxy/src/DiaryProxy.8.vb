' Each method turns its arguments into a name=value query string and passes it, with a fixed
' "Diary/..." route, to the inherited GetModelListAsync. It then returns that call's list reply,
' typed to the matching Diary model. The methods share no state and can be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectTeachersByLessonAsync(ActivityPlanYear As Guid, SessionNo As Integer) As Task(Of ServerModelListReplyContext(Of Diary_SelectTeachersByLessonModel))
        ' Guid and Integer values interpolate as hyphenated hex and plain digits, so they need no
        ' URL encoding; SessionNo 3 gives "SessionNo=3".
        Dim URI As String = $"ActivityPlanYear={ActivityPlanYear}&SessionNo={SessionNo}"
        ' ConfigureAwait(False) lets the rest of this method resume without the caller's
        ' synchronization context.
        Return Await Me.GetModelListAsync(Of Diary_SelectTeachersByLessonModel)("Diary/SelectTeachersByLesson", URI).ConfigureAwait(False)
    End Function

    Public Async Function SelectTeachersBySchoolAsync(SchoolID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTeachersBySchoolModel))
        Dim URI As String = $"SchoolID={SchoolID}&AcademicYear={AcademicYear}"
        Return Await Me.GetModelListAsync(Of Diary_SelectTeachersBySchoolModel)("Diary/SelectTeachersBySchool", URI).ConfigureAwait(False)
    End Function

    Public Async Function SelectTeacherScheduleAsync(ContactID As Guid, WeekStart As Date) As Task(Of ServerModelListReplyContext(Of Diary_SelectTeacherScheduleModel))
        ' ToUniversalTime treats a Local or Unspecified date as local time, so midnight at UTC+2
        ' is sent as the previous day's 22:00:00.000Z. The quoted separators keep the text free of
        ' culture-specific date and time separators.
        Dim URI As String = $"ContactID={ContactID}&WeekStart={WeekStart.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}"
        Return Await Me.GetModelListAsync(Of Diary_SelectTeacherScheduleModel)("Diary/SelectTeacherSchedule", URI).ConfigureAwait(False)
    End Function

    Public Async Function SelectTermStartDatesAsync(DiaryID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTermStartDatesModel))
        Dim URI As String = $"DiaryID={DiaryID}"
        Return Await Me.GetModelListAsync(Of Diary_SelectTermStartDatesModel)("Diary/SelectTermStartDates", URI).ConfigureAwait(False)
    End Function

    Public Async Function SelectUnconfirmedByVenueAsync(VenueID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectUnconfirmedByVenueModel))
        Dim URI As String = $"VenueID={VenueID}&AcademicYear={AcademicYear}"
        Return Await Me.GetModelListAsync(Of Diary_SelectUnconfirmedByVenueModel)("Diary/SelectUnconfirmedByVenue", URI).ConfigureAwait(False)
    End Function

    Public Async Function SelectUnconfirmedLessonsByTeacherAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectUnconfirmedLessonsByTeacherModel))
        Dim URI As String = $"TeacherID={TeacherID}"
        Return Await Me.GetModelListAsync(Of Diary_SelectUnconfirmedLessonsByTeacherModel)("Diary/SelectUnconfirmedLessonsByTeacher", URI).ConfigureAwait(False)
    End Function

End Class
