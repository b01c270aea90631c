' Wraps the ExamSession server endpoints as awaitable calls. Each method builds a query string
' from its argument and passes it, with an endpoint route and the UseMaster flag, to the inherited
' GetListAsync, GetObjectAsync or UpdateAsync, then returns that reply. Lookups by service type or
' code return lists of models, the four per-session lookups return a single string, and the update
' touches the model afterwards. ConfigureAwait(False) keeps continuations off the caller's
' synchronization context.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ExamSessionProxy

    Inherits TortenixBaseProxy

#Region "Async Methods"


#End Region

#Region "Async Await Methods"

    Public Async Function GetExamSessionByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        ' A Guid formats in its default hyphenated hex form, which needs no URL escaping.
        Dim cmd = String.Format("ServiceType={0}", ServiceType)
        Return Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionByServiceTypeAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionByExamSessionCodeAsync(ByVal ExamSessionCode As String, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        ' A null code is sent as an empty value ("ExamSessionCode="). Escaping turns a code like
        ' "A&B" into "A%26B", so the ampersand is not read as a parameter separator.
        Dim cmd = String.Format("ExamSessionCode={0}", Uri.EscapeDataString(If(ExamSessionCode, "")))
        Return Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionByExamSessionCodeAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionFullDscAsync(ByVal ExamSession As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Same Guid formatting as the service-type lookup, which is why no escaping is done here
        ' either.
        Dim cmd = "ExamSession=" & ExamSession.ToString
        Return Await GetObjectAsync(Of String)("ExamSession/GetExamSessionFullDscAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionAudienceAsync(ByVal ExamSession As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim cmd = "ExamSession=" & ExamSession.ToString
        Return Await GetObjectAsync(Of String)("ExamSession/GetExamSessionAudienceAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionMinimumRequirementsAsync(ByVal ExamSession As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim cmd = "ExamSession=" & ExamSession.ToString
        Return Await GetObjectAsync(Of String)("ExamSession/GetExamSessionMinimumRequirementsAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionInstructionsAsync(ByVal ExamSession As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim cmd = "ExamSession=" & ExamSession.ToString
        Return Await GetObjectAsync(Of String)("ExamSession/GetExamSessionInstructionsAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateExamSessionAsync(ByVal ExamSessionModel As ExamSessionModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateAsync(Of ExamSessionModel)("ExamSession", ExamSessionModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges runs only on a successful reply, so a failed update leaves the model's
        ' pending edits in place for a retry.
        If Reply.Success = True Then ExamSessionModel.AcceptAllChanges()
        Return Reply
    End Function

#End Region

End Class
