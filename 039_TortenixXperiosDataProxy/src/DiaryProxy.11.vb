' Fetches lists of DiaryModel by building a query-style parameter string from each method's
' arguments. Each method passes that string to the inherited GetModelListAsync along with a route
' of the form "Diary/GetDiaryModelListBy" followed by the filter names. No method keeps state or
' depends on another, so they can be called in any order. Single-filter methods send one
' "Name=value" pair, while the combined ones join pairs with "&" in the same order as their
' parameters.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' The Guid is interpolated with its default ToString form, hex digits in hyphenated groups,
    ''' and that text goes straight into the parameter string.
    ''' </summary>
    Public Async Function GetDiaryModelListByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        ' The combined filters below join keys with "&"; keep each method's layout as it is.
        Dim parameters As String = $"TeacherID={TeacherID}"
        ' ConfigureAwait(False) lets the continuation resume on any thread instead of the caller's
        ' captured context; every method here awaits the same way.
        Return Await Me.GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByTeacherID", parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetDiaryModelListByTeacherContractAsync(ByVal TeacherContract As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        Dim parameters As String = $"TeacherContract={TeacherContract}"
        Return Await Me.GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByTeacherContract", parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetDiaryModelListByTuitionApplicantAsync(ByVal TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        Dim parameters As String = $"TuitionApplicant={TuitionApplicant}"
        Return Await Me.GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByTuitionApplicant", parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetDiaryModelListByVenueRoomAsync(ByVal VenueRoom As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        Dim parameters As String = $"VenueRoom={VenueRoom}"
        Return Await Me.GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByVenueRoom", parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Seven keys are sent in parameter order. The "?." operator calls ToUniversalTime only when a
    ''' date is present.
    ''' </summary>
    Public Async Function GetDiaryModelListByContactCategoryCreditProcessedOwnerActivityPlanYearSessionNoStartDateTimeRegisterKeyAsync(ByVal ContactCategory As Integer, ByVal CreditProcessed As Date?, ByVal Owner As Guid, ByVal ActivityPlanYear As Guid?, ByVal SessionNo As Integer, ByVal StartDateTime As Date?, ByVal RegisterKey As Guid?) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        ' Every key is always sent: a null date or Guid interpolates as empty text after "=".
        ' The quoted literals keep the separators fixed, and "Z" is written as text, so a time
        ' of 9:05:03.5, once converted to UTC, renders as "09:05:03.500Z".
        Dim parameters As String = $"ContactCategory={ContactCategory}&CreditProcessed={CreditProcessed?.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&Owner={Owner}&ActivityPlanYear={ActivityPlanYear}&SessionNo={SessionNo}&StartDateTime={StartDateTime?.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&RegisterKey={RegisterKey}"
        ' The route repeats every filter name in the same order as the keys.
        Return Await Me.GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByContactCategoryCreditProcessedOwnerActivityPlanYearSessionNoStartDateTimeRegisterKey", parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetDiaryModelListByActivityPlanYearOwnerAsync(ByVal ActivityPlanYear As Guid?, ByVal Owner As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        ' A missing ActivityPlanYear yields "ActivityPlanYear=&Owner=" followed by the Owner Guid.
        Dim parameters As String = $"ActivityPlanYear={ActivityPlanYear}&Owner={Owner}"
        Return Await Me.GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByActivityPlanYearOwner", parameters).ConfigureAwait(False)

    End Function

End Class
