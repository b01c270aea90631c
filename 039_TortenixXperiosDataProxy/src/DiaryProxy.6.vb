' Fetches lists of diary records from the server, one method per query. Each method puts its
' arguments into a query-style payload of name=value pairs joined by ampersands. It then passes a
' relative "Diary/" URL and that payload to the inherited GetModelListAsync, typed to the matching
' model, and returns that reply unchanged. The methods share no state, so they can be called in
' any order.
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the records for one contact between two instants, sending both bounds in UTC.
    ''' </summary>
    Public Async Function SelectPupilRecordsByContactDateAsync(ContactID As Guid,
                                                    StartDate As Date,
                                                    UptoDate As Date) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilRecordsByContactDateModel))


            Dim URL As String = "Diary/SelectPupilRecordsByContactDate"
            ' The quoted characters in the format string are literals, so culture-specific date
            ' and time separators never replace them. HH gives a 24-hour clock, and 'Z' is fixed
            ' text rather than a zone specifier. ToUniversalTime treats a Date of Unspecified kind
            ' as local time, leaves one of Utc kind unchanged, and converts one of Local kind.
            Dim Payload As String = String.Format("ContactID={0}&StartDate={1}&UptoDate={2}",
                                              ContactID,
                                              StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"),
                                              UptoDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")
                                              )
            ' ConfigureAwait(False) lets the continuation run without returning to the caller's
            ' synchronization context.
            Return Await GetModelListAsync(Of Models.Diary_SelectPupilRecordsByContactDateModel)(URL, Payload).ConfigureAwait(False)

    End Function

    Public Async Function SelectPupilRecordsByDateAsync(PupilID As Guid,
                                                StartDate As Date,
                                                UptoDate As Date) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilRecordsByDateModel))


        Dim URL As String = "Diary/SelectPupilRecordsByDate"
        ' Uses the same UTC date encoding as the contact query; only the identifier key and the
        ' endpoint differ.
        Dim Payload As String = String.Format("PupilID={0}&StartDate={1}&UptoDate={2}",
                                              PupilID,
                                              StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"),
                                              UptoDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")
                                              )
        Return Await GetModelListAsync(Of Models.Diary_SelectPupilRecordsByDateModel)(URL, Payload).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The Guid is written in its default hyphenated form and the session number as a plain
    ''' integer, so SessionNo 3 gives "SessionNo=3" after the plan-year pair.
    ''' </summary>
    Public Async Function SelectPupilSummaryAsync(ActivityPlanYear As Guid,
                                                  SessionNo As Integer) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilSummaryModel))


        Dim URL As String = "Diary/SelectPupilSummary"
        Dim Payload As String = String.Format("ActivityPlanYear={0}&SessionNo={1}",
                                              ActivityPlanYear,
                                              SessionNo
                                              )
        Return Await GetModelListAsync(Of Models.Diary_SelectPupilSummaryModel)(URL, Payload).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Sends the same two keys as the pupil summary query; only the URL and the reply model differ.
    ''' </summary>
    Public Async Function SelectRequiredDurationStatsAsync(ActivityPlanYear As Guid,
                                                  SessionNo As Integer) As Task(Of ServerModelListReplyContext(Of Models.Diary_SelectRequiredDurationStatsModel))


        Dim URL As String = "Diary/SelectRequiredDurationStats"
        Dim Payload As String = String.Format("ActivityPlanYear={0}&SessionNo={1}",
                                                  ActivityPlanYear,
                                                  SessionNo
                                                  )
        Return Await GetModelListAsync(Of Models.Diary_SelectRequiredDurationStatsModel)(URL, Payload).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Both identifiers are Guids formatted by String.Format with no format specifier.
    ''' </summary>
    Public Async Function SelectSchoolContactsByTeacherAsync(TeacherID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectSchoolContactsByTeacherModel))


        Dim URL As String = "Diary/SelectSchoolContactsByTeacher"
        Dim Payload As String = String.Format("TeacherID={0}&AcademicYear={1}",
                                              TeacherID,
                                              AcademicYear
                                              )
        Return Await GetModelListAsync(Of Models.Diary_SelectSchoolContactsByTeacherModel)(URL, Payload).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Uses the same ActivityPlanYear and SessionNo payload as the summary and duration-stats
    ''' queries, sent to its own endpoint.
    ''' </summary>
    Public Async Function SelectSkeletonPupilListAsync(ActivityPlanYear As Guid,
                                                  SessionNo As Integer) As Task(Of ServerModelListReplyContext(Of Models.Diary_SelectSkeletonPupilListModel))


        Dim URL As String = "Diary/SelectSkeletonPupilList"
        Dim Payload As String = String.Format("ActivityPlanYear={0}&SessionNo={1}",
                                                  ActivityPlanYear,
                                                  SessionNo
                                                  )
        Return Await GetModelListAsync(Of Models.Diary_SelectSkeletonPupilListModel)(URL, Payload).ConfigureAwait(False)

    End Function

End Class
