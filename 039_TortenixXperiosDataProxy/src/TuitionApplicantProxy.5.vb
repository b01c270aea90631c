' Wraps TuitionApplicant server endpoints as async calls. Each call builds a name=value query
' string from its arguments and passes it, with an endpoint path, to the inherited
' GetModelListAsync, then returns that list reply unchanged. The methods keep no state between
' calls, so they can be called in any order. Date arguments are converted to UTC and written in a
' fixed pattern ending in a literal Z, while Guids and Booleans use their default text forms.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Sends the venue, academic year and a date range, and returns the server's per-school tuition
  ''' statistics list for them.
  ''' </summary>
  Public Async Function SelectSchoolTuitionStatsAsync(
      VenueID As Guid,
      AcademicYear As Guid,
      FromDt As Date,
      ToDate As Date) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectSchoolTuitionStatsModel))

    ' ToUniversalTime shifts a Local or Unspecified Date by the machine's offset and leaves a Utc
    ' one as it is. The quoted separators keep the fixed shape yyyy-MM-ddTHH:mm:ss.fffZ whatever
    ' the current culture, so a local time of 14:05:09.3 at offset +01:00 is written as
    ' 13:05:09.300Z.
    Dim QueryString As String = String.Format("VenueID={0}&AcademicYear={1}&FromDt={2}&ToDate={3}",
                                    VenueID, AcademicYear,
                                    FromDt.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"),
                                    ToDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
    ' ConfigureAwait(False) lets the rest of the method run on any thread instead of returning to
    ' the caller's synchronization context, so a blocked UI thread cannot hold it up.
    Dim retModel As ServerModelListReplyContext(Of TuitionApplicant_SelectSchoolTuitionStatsModel) = Await GetModelListAsync(Of TuitionApplicant_SelectSchoolTuitionStatsModel)("TuitionApplicant/SelectSchoolTuitionStats", QueryString).ConfigureAwait(False)
    Return retModel
  End Function

  Public Async Function SelectUnconnectedPupilsByTeacherAsync(
      TeacherID As Guid,
      SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectUnconnectedPupilsByTeacherModel))

    ' Guids format in their default hyphenated 36-character form, so the server must parse that
    ' form.
    Dim QueryString As String = String.Format("TeacherID={0}&SchoolID={1}", TeacherID, SchoolID)
    Dim retModel As ServerModelListReplyContext(Of TuitionApplicant_SelectUnconnectedPupilsByTeacherModel) = Await GetModelListAsync(Of TuitionApplicant_SelectUnconnectedPupilsByTeacherModel)("TuitionApplicant/SelectUnconnectedPupilsByTeacher", QueryString).ConfigureAwait(False)
    Return retModel
  End Function

  Public Async Function SelectValidationListAsync() As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectValidationListModel))


    ' The endpoint takes no parameters, so no name=value pairs are built.
    Dim QueryString As String = String.Format("")
    Return Await GetModelListAsync(Of TuitionApplicant_SelectValidationListModel)("TuitionApplicant/SelectValidationList", QueryString).ConfigureAwait(False)
  End Function

  Public Async Function FinishOrRemoveSchoolBilledPupilAsync(
      TuitionApplicant As Guid,
      FinishDate As Date,
      Remove As Boolean) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel))


    ' String.Format writes the Boolean as True or False. FinishDate gets the same UTC conversion
    ' and pattern as the statistics range.
    Dim QueryString As String = String.Format("TuitionApplicant={0}&FinishDate={1}&Remove={2}",
                                    TuitionApplicant, FinishDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), Remove)
    Dim retModel As ServerModelListReplyContext(Of TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel) = Await GetModelListAsync(Of TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel)("TuitionApplicant/FinishOrRemoveSchoolBilledPupil", QueryString).ConfigureAwait(False)
    Return retModel
  End Function

  Public Async Function SelectWaitingListByManagerAsync(
      ContactID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByManagerModel))

    ' The only filter here is the contact's Guid, so the endpoint picks out the waiting list for
    ' that contact.
    Dim QueryString As String = String.Format("ContactID={0}", ContactID)
    Dim retModel As ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByManagerModel) = Await GetModelListAsync(Of TuitionApplicant_SelectWaitingListByManagerModel)("TuitionApplicant/SelectWaitingListByManager", QueryString).ConfigureAwait(False)
    Return retModel
  End Function

  Public Async Function SelectWaitingListByTeacherAsync(
      TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByTeacherModel))

    ' Works like the manager variant, but keyed by the teacher's Guid against its own endpoint and
    ' model.
    Dim QueryString As String = String.Format("TeacherID={0}", TeacherID)
    Dim retModel As ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByTeacherModel) = Await GetModelListAsync(Of TuitionApplicant_SelectWaitingListByTeacherModel)("TuitionApplicant/SelectWaitingListByTeacher", QueryString).ConfigureAwait(False)
    Return retModel
  End Function

  ''' <summary>
  ''' The server's fee calculation for a tuition: one model per term with its term, start time and
  ''' sibling lists. StartDate uses the same UTC millisecond format as FinishOrRemoveSchoolBilledPupil.
  ''' </summary>
  Public Async Function FeeCalculationAsync(
      AcademicYear As Guid,
      AcademicYearTerm As Guid,
      StartDate As Date,
      ActivityRate As Guid,
      ActivityPlan As Guid,
      Subsidy As Guid,
      Remission As Guid,
      DiscountCodeID As Guid,
      Debtor As Guid,
      PupilID As Guid,
      TuitionApplicant As Guid,
      VATCode As Guid,
      ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_FeeCalculationModel))

    ' Placeholders {0} to {12} map by position to the thirteen arguments that follow. Adding or
    ' reordering a parameter means renumbering both lists together, or a value will land under the
    ' wrong name.
    Dim QueryString As String = String.Format("AcademicYear={0}&AcademicYearTerm={1}&StartDate={2}&ActivityRate={3}&ActivityPlan={4}&Subsidy={5}&Remission={6}&DiscountCodeID={7}&Debtor={8}&PupilID={9}&TuitionApplicant={10}&VATCode={11}&ServiceType={12}",
                                    AcademicYear, AcademicYearTerm, StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"),
                                    ActivityRate, ActivityPlan, Subsidy, Remission, DiscountCodeID, Debtor, PupilID, TuitionApplicant, VATCode, ServiceType)
    ' Returns the awaited reply directly. The result is the same as storing it in a local first,
    ' as the other methods do.
    Return Await GetModelListAsync(Of TuitionApplicant_FeeCalculationModel)("TuitionApplicant/FeeCalculation", QueryString).ConfigureAwait(False)
  End Function

End Class
