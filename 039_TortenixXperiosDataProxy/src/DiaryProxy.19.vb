' Each method fetches a list of diary models from the server through the inherited
' GetModelListAsync, using a fixed "Diary/..." route. Its arguments are formatted into a query
' string of name=value pairs joined by "&", where each name matches the parameter name. The reply
' comes back wrapped in ServerModelListReplyContext. The methods share no state, so they can be
' called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectDiaryForExportAsync(Owner As System.Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectDiaryForExportModel))
        ' Guid formats as 32 hyphenated hex digits without braces.
        Dim Parms As String = String.Format("Owner={0}", Owner)
        ' ConfigureAwait(False) avoids resuming on the caller's synchronization context.
        Return Await GetModelListAsync(Of Diary_SelectDiaryForExportModel)("Diary/SelectDiaryForExport", Parms).ConfigureAwait(False)
    End Function

    Public Async Function SelectTermStartSessionNoByActivityPlanYearAsync(ActivityPlanYear As System.Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTermStartSessionNoByActivityPlanYearModel))
        Dim Parms As String = String.Format("ActivityPlanYear={0}", ActivityPlanYear)
        Return Await GetModelListAsync(Of Diary_SelectTermStartSessionNoByActivityPlanYearModel)("Diary/SelectTermStartSessionNoByActivityPlanYear", Parms).ConfigureAwait(False)
    End Function

    Public Async Function SelectTeacherByVenueAsync(VenueID As System.Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTeacherByVenueModel))
        Dim Parms As String = String.Format("VenueID={0}", VenueID)
        Return Await GetModelListAsync(Of Diary_SelectTeacherByVenueModel)("Diary/SelectTeacherByVenue", Parms).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' SessionNo is formatted as a plain integer, so SessionNo 3 produces
    ''' "ActivityPlanYear=&lt;guid&gt;&amp;SessionNo=3"; the pairs keep the order of the format
    ''' placeholders.
    ''' </summary>
    Public Async Function SelectSchoolBilledPupilSummaryAsync(ActivityPlanYear As System.Guid, SessionNo As Integer) As Task(Of ServerModelListReplyContext(Of Diary_SelectSchoolBilledPupilSummaryModel))
        Dim Parms As String = String.Format("ActivityPlanYear={0}&SessionNo={1}", ActivityPlanYear, SessionNo)
        Return Await GetModelListAsync(Of Diary_SelectSchoolBilledPupilSummaryModel)("Diary/SelectSchoolBilledPupilSummary", Parms).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The three Guids go into the query without escaping, which works because a Guid's text holds
    ''' only hex digits and hyphens.
    ''' </summary>
    Public Async Function SelectRegisterAsync(AcademicYearTerm As System.Guid, ActivityPlanYear As System.Guid, TeacherID As System.Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectRegisterModel))
        Dim Parms As String = String.Format("AcademicYearTerm={0}&ActivityPlanYear={1}&TeacherID={2}", AcademicYearTerm, ActivityPlanYear, TeacherID)
        Return Await GetModelListAsync(Of Diary_SelectRegisterModel)("Diary/SelectRegister", Parms).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Both IDs are sent in one request, and the reply is still typed as a list model even though
    ''' two IDs are given.
    ''' </summary>
    Public Async Function SelectPupilDetailAsync(PupilID As System.Guid, DiaryID As System.Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilDetailModel))
        Dim Parms As String = String.Format("PupilID={0}&DiaryID={1}", PupilID, DiaryID)
        Return Await GetModelListAsync(Of Diary_SelectPupilDetailModel)("Diary/SelectPupilDetail", Parms).ConfigureAwait(False)
    End Function

End Class
