' Wraps six Diary query endpoints as async calls that each return a typed model list. Each method
' turns its arguments into a name=value query string and passes it, with a fixed "Diary/..."
' route, to the inherited GetModelListAsync. The reply is returned unchanged. The methods share no
' state and can be called in any order; dates are sent as UTC text and Guids in their default
' hyphenated form.
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

#Region "Proxy Calls"

    Public Async Function SelectInForceActivityPlansByVenueTeacherAsync(TeacherID As Guid, VenueID As Guid, AsAt As Date) As Task(Of ServerModelListReplyContext(Of Diary_SelectInForceActivityPlansByVenueTeacherModel))

        ' ToUniversalTime converts a Local or Unspecified date to UTC before formatting, so the
        ' trailing Z holds; for example 09:30 local in a UTC+1 zone is sent as 08:30:00.000Z. The
        ' quoted separators keep the text the same in every culture.
        Dim uri As String = String.Format("TeacherID={0}&VenueID={1}&AsAt={2}", TeacherID, VenueID, AsAt.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

        ' ConfigureAwait(False) means the rest of the method need not resume on the caller's
        ' synchronization context.
        Dim retVal As ServerModelListReplyContext(Of Diary_SelectInForceActivityPlansByVenueTeacherModel) = Await Me.GetModelListAsync(Of Diary_SelectInForceActivityPlansByVenueTeacherModel)("Diary/SelectInForceActivityPlansByVenueTeacher", uri).ConfigureAwait(False)

        Return retVal

    End Function

    Public Async Function SelectInForceDiaryForActivityAcademicYearStartDateAsync(ActivityPlan As Guid, AcademicYear As Guid, AsAtDate As Date) As Task(Of ServerModelListReplyContext(Of Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel))

        ' Uses the same UTC millisecond format as the teacher query, but the key here is AsAtDate
        ' rather than AsAt, so each key must match the route it is sent with.
        Dim uri As String = String.Format("ActivityPlan={0}&AcademicYear={1}&AsAtDate={2}", ActivityPlan, AcademicYear, AsAtDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

        Dim retVal As ServerModelListReplyContext(Of Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel) = Await Me.GetModelListAsync(Of Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel)("Diary/SelectInForceDiaryForActivityAcademicYearStartDate", uri).ConfigureAwait(False)

        Return retVal

    End Function

    Public Async Function SelectLatestDataByTuitionApplicantAsync(Owner As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectLatestDataByTuitionApplicantModel))

        ' String.Format writes a Guid in its default D form: 32 hex digits in hyphenated groups,
        ' with no braces.
        Dim uri As String = String.Format("Owner={0}", Owner)

        Dim retVal As ServerModelListReplyContext(Of Diary_SelectLatestDataByTuitionApplicantModel) = Await Me.GetModelListAsync(Of Diary_SelectLatestDataByTuitionApplicantModel)("Diary/SelectLatestDataByTuitionApplicant", uri).ConfigureAwait(False)

        Return retVal

    End Function

    Public Async Function SelectOneToOneSummaryAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectOneToOneSummaryModel))

        Dim uri As String = String.Format("ActivityPlanYear={0}", ActivityPlanYear)

        Dim retVal As ServerModelListReplyContext(Of Diary_SelectOneToOneSummaryModel) = Await Me.GetModelListAsync(Of Diary_SelectOneToOneSummaryModel)("Diary/SelectOneToOneSummary", uri).ConfigureAwait(False)

        Return retVal

    End Function

    Public Async Function SelectOutstandingDiaryByOwnerAsync(Owner As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectOutstandingDiaryByOwnerModel))

        ' Uses the same Owner key as SelectLatestDataByTuitionApplicantAsync, so only the route
        ' string decides which server query runs.
        Dim uri As String = String.Format("Owner={0}", Owner)

        Dim retVal As ServerModelListReplyContext(Of Diary_SelectOutstandingDiaryByOwnerModel) = Await Me.GetModelListAsync(Of Diary_SelectOutstandingDiaryByOwnerModel)("Diary/SelectOutstandingDiaryByOwner", uri).ConfigureAwait(False)

        Return retVal

    End Function

    Public Async Function SelectOutstandingMakeUpSessionsAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectOutstandingMakeUpSessionsModel))

        ' A Guid's text holds only hex digits and hyphens, so this single value needs no escaping
        ' in the query string.
        Dim uri As String = String.Format("ContactID={0}", ContactID)

        Dim retVal As ServerModelListReplyContext(Of Diary_SelectOutstandingMakeUpSessionsModel) = Await Me.GetModelListAsync(Of Diary_SelectOutstandingMakeUpSessionsModel)("Diary/SelectOutstandingMakeUpSessions", uri).ConfigureAwait(False)

        Return retVal

    End Function

#End Region

End Class
