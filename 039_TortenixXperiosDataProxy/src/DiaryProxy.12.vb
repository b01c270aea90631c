' Wraps server calls for diary records. Each query method builds a criteria string of name=value
' pairs joined by "&" and passes it, with a route under "Diary/", to the inherited
' GetModelListAsync. The update method sends a model to the "Diary" route and calls
' AcceptAllChanges on it only when the reply reports Success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    Public Async Function GetDiaryModelListByActivityPlanYearSessionNoAsync(ActivityPlanYear As Guid?, SessionNo As Integer) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' A Nothing ActivityPlanYear interpolates as an empty string, so the criteria become
        ' "ActivityPlanYear=&SessionNo=3" for SessionNo 3.
        Dim CriteriaString As String = $"ActivityPlanYear={ActivityPlanYear}&SessionNo={SessionNo}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByActivityPlanYearSessionNo", CriteriaString).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByContactCategoryActivityPlanYearAsync(ContactCategory As Integer, ActivityPlanYear As Guid?) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim CriteriaString As String = $"ContactCategory={ContactCategory}&ActivityPlanYear={ActivityPlanYear}"
        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByContactCategoryActivityPlanYear", CriteriaString).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByOwnerAsync(Owner As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim CriteriaString As String = $"Owner={Owner}"
        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByOwner", CriteriaString).ConfigureAwait(False)
    End Function

    Public Async Function SelectByOwnerDateAsync(Owner As Guid, StartDate As DateTime, UptoDate As DateTime, ContactCategory As Integer) As Task(Of ServerModelListReplyContext(Of Diary_SelectByOwnerDateModel))
        ' Both dates are converted to UTC and written with milliseconds and a literal Z. The
        ' quoted separators keep the current culture's date and time separators out of the string.
        Dim CriteriaString As String = $"Owner={Owner}&StartDate={StartDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&UptoDate={UptoDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&ContactCategory={ContactCategory}"
        Return Await GetModelListAsync(Of Diary_SelectByOwnerDateModel)("Diary/SelectByOwnerDate", CriteriaString).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByOwnerStartDateTimeAsync(Owner As Guid, StartDateTime As DateTime?) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' A missing StartDateTime is sent as an empty value, and .Value is read only when a value
        ' exists.
        Dim CriteriaString As String = $"Owner={Owner}&StartDateTime={If(StartDateTime Is Nothing, "", StartDateTime.Value.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))}"
        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByOwnerStartDateTime", CriteriaString).ConfigureAwait(False)
    End Function

    Public Async Function UpdateDiaryModelAsync(DiaryModel As DiaryModel) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerReplyContext
        ServerReply = Await UpdateModelAsync("Diary", DiaryModel).ConfigureAwait(False)
        ' AcceptAllChanges runs only on success, so a failed update leaves the model's state
        ' untouched.
        If ServerReply.Success Then
            DiaryModel.AcceptAllChanges()
        End If
        Return ServerReply
    End Function

End Class
