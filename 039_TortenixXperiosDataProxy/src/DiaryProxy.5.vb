Imports System
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

#Region " Select "

    ''' <summary>
    ''' Guids are formatted with hyphens and no braces, the same under every culture.
    ''' </summary>
    Public Async Function SelectOutstandingRegisterByTeacherAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectOutstandingRegisterByTeacherModel))

        ' Create the function parameters.
        Dim ps As String = String.Format("ContactID={0}", ContactID)

        ' Make the server call and return the results.
        Return Await Me.GetModelListAsync(Of Diary_SelectOutstandingRegisterByTeacherModel)("Diary/SelectOutstandingRegisterByTeacher", ps).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Asks the server for the teacher's outstanding task results. The continuation does not
    ''' resume on the caller's synchronization context.
    ''' </summary>
    Public Async Function SelectOutstandingTaskResultsByTeacherAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectOutstandingTaskResultsByTeacherModel))

        ' Create the function parameters.
        Dim ps As String = String.Format("ContactID={0}", ContactID)

        ' Make the server call and return the results.
        Return Await Me.GetModelListAsync(Of Diary_SelectOutstandingTaskResultsByTeacherModel)("Diary/SelectOutstandingTaskResultsByTeacher", ps).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The start time is converted to UTC before sending, and a Date of unspecified kind is
    ''' treated as local time. The separators are quoted so that culture settings cannot change
    ''' them. Sub-millisecond precision is dropped. For example, 14:30:05.1234 local time at
    ''' UTC+1 is sent as "...T13:30:05.123Z".
    ''' </summary>
    Public Async Function GenerateMakeUpSessionRecordsAsync(TeacherDiary As Guid, NewStartDateTime As Date) As Task(Of ServerModelListReplyContext(Of Diary_GenerateMakeUpSessionRecordsModel))

        ' Create the function parameters.
        Dim ps As String = String.Format("TeacherDiary={0}&NewStartDateTime={1}", TeacherDiary, NewStartDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

        ' Make the server call and return the results.
        Return Await Me.GetModelListAsync(Of Diary_GenerateMakeUpSessionRecordsModel)("Diary/GenerateMakeUpSessionRecords", ps).ConfigureAwait(False)

    End Function

    Public Async Function ProcessMakeUpSessionAsync(TeacherDiary As Guid) As Task(Of ServerModelListReplyContext(Of Diary_ProcessMakeUpSessionModel))

        ' Create the function parameters.
        Dim ps As String = String.Format("TeacherDiary={0}", TeacherDiary)

        ' Make the server call and return the results.
        Return Await Me.GetModelListAsync(Of Diary_ProcessMakeUpSessionModel)("Diary/ProcessMakeUpSession", ps).ConfigureAwait(False)

    End Function

    Public Async Function SelectDiaryByTeacherActivityPlanYearAcademicTermAsync(ActivityPlanYear As Guid, TeacherID As Guid, AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel))

        ' Create the function parameters.
        Dim ps As String = String.Format("ActivityPlanYear={0}&TeacherID={1}&AcademicYearTerm={2}", ActivityPlanYear, TeacherID, AcademicYearTerm)

        ' Make the server call and return the results.
        Return Await Me.GetModelListAsync(Of Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel)("Diary/SelectDiaryByTeacherActivityPlanYearAcademicTerm", ps).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Returns the assessment summary list for one pupil.
    ''' </summary>
    Public Async Function SelectPupilAssessmentSummaryAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilAssessmentSummaryModel))

        ' Create the function parameters.
        Dim ps As String = String.Format("TuitionApplicant={0}", TuitionApplicant)

        ' Make the server call and return the results.
        Return Await Me.GetModelListAsync(Of Diary_SelectPupilAssessmentSummaryModel)("Diary/SelectPupilAssessmentSummary", ps).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Both Guids are always sent together in one query string, first the plan year and then
    ''' the team.
    ''' </summary>
    Public Async Function SelectPupilAttendanceByActivityPlanYearAsync(ActivityPlanYear As Guid, AcademicYearTeam As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilAttendanceByActivityPlanYearModel))

        ' Create the function parameters.
        Dim ps As String = String.Format("ActivityPlanYear={0}&AcademicYearTeam={1}", ActivityPlanYear, AcademicYearTeam)

        ' Make the server call and return the results.
        Return Await Me.GetModelListAsync(Of Diary_SelectPupilAttendanceByActivityPlanYearModel)("Diary/SelectPupilAttendanceByActivityPlanYear", ps).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Returns the attendance list for one pupil across all activity plan years.
    ''' </summary>
    Public Async Function SelectPupilAttendanceAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilAttendanceModel))

        ' Create the function parameters.
        Dim ps As String = String.Format("TuitionApplicant={0}", TuitionApplicant)

        ' Make the server call and return the results.
        Return Await Me.GetModelListAsync(Of Diary_SelectPupilAttendanceModel)("Diary/SelectPupilAttendance", ps).ConfigureAwait(False)

    End Function

#End Region

End Class
