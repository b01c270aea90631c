' Fetches lists of exam-session applicant records from a server, filtered either by one identifier
' or, in one case, by a contact and a date range. Every method follows the same path: it formats
' its arguments into a query string of name=value pairs, passes that string with a
' controller/action route to the inherited GetModelListAsync, and returns the reply context
' unchanged. No state is kept between calls, so the methods can be called in any order. Each await
' uses ConfigureAwait(False), so the code after it does not return to the caller's synchronization
' context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function GetExamSessionApplicantModelListByInterestSourceAsync(ByVal InterestSource As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim reply As ServerModelListReplyContext(Of ExamSessionApplicantModel)
        Dim tempstring As String

        ' A Guid formats by default as 32 hex digits in hyphen-separated groups, which contain no
        ' characters that need escaping in a query string; the same holds for every single-Guid
        ' method in this class.
        tempstring = String.Format("InterestSource={0}", InterestSource)
        ' The reply, including any error state it carries, is handed back as is, with no check or
        ' retry at this level.
        reply = Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByInterestSource", tempstring).ConfigureAwait(False)
        Return reply
    End Function

    Public Async Function GetExamSessionApplicantModelListByLeaveReasonAsync(ByVal LeaveReason As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim reply As ServerModelListReplyContext(Of ExamSessionApplicantModel)
        Dim tempstring As String

        tempstring = String.Format("LeaveReason={0}", LeaveReason)
        reply = Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByLeaveReason", tempstring).ConfigureAwait(False)
        Return reply
    End Function

    Public Async Function GetExamSessionApplicantModelListByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim reply As ServerModelListReplyContext(Of ExamSessionApplicantModel)
        Dim tempstring As String

        tempstring = String.Format("AdditionalInformationForm={0}", AdditionalInformationForm)
        reply = Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByAdditionalInformationForm", tempstring).ConfigureAwait(False)
        Return reply
    End Function

    Public Async Function SelectExamsByDateRangeAsync(ByVal ContactID As Guid, ByVal StartDate As Date, ByVal UptoDate As Date) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicant_SelectExamsByDateRangeModel))
        Dim reply As ServerModelListReplyContext(Of ExamSessionApplicant_SelectExamsByDateRangeModel)
        Dim tempstring As String

        ' Both dates are converted to UTC before formatting, and a Date whose Kind is Unspecified
        ' is treated as local time by ToUniversalTime. The quoted literals keep the separators
        ' fixed whatever the current culture, which gives an ISO 8601 style value with
        ' milliseconds and a Z suffix.
        tempstring = String.Format("ContactID={0}&StartDate={1}&UptoDate={2}", ContactID, StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), UptoDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        reply = Await Me.GetModelListAsync(Of ExamSessionApplicant_SelectExamsByDateRangeModel)("ExamSessionApplicant/SelectExamsByDateRange", tempstring).ConfigureAwait(False)
        Return reply
    End Function

    Public Async Function GetExamSessionApplicantModelListByPupilIDAsync(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim reply As ServerModelListReplyContext(Of ExamSessionApplicantModel)
        Dim tempstring As String

        tempstring = String.Format("PupilID={0}", PupilID)
        reply = Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByPupilID", tempstring).ConfigureAwait(False)
        Return reply
    End Function

    Public Async Function GetExamSessionApplicantModelListByRemissionAsync(ByVal Remission As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim reply As ServerModelListReplyContext(Of ExamSessionApplicantModel)
        Dim tempstring As String

        tempstring = String.Format("Remission={0}", Remission)
        reply = Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByRemission", tempstring).ConfigureAwait(False)
        Return reply
    End Function

End Class
