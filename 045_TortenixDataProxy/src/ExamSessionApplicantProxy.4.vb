' Wraps the exam session applicant service routes. Each lookup puts one Guid into a query string
' and hands it, with a route named after the method, to a base-class helper. UseMaster is always
' passed through unchanged. The update also calls AcceptAllChanges on the model, but only when the
' server reports success.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function GetExamSessionApplicantByExamSessionAsync(ExamSession As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' A Guid formats as 36 hex-and-hyphen characters, so the value needs no escaping in the
        ' query string.
        Dim Parameters As String = String.Format("ExamSession={0}", ExamSession)
        ' A list reply is returned for any Guid, including Guid.Empty; this method performs no
        ' check of its own.
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByExamSessionAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionApplicantByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameters As String = String.Format("AdditionalInformationForm={0}", AdditionalInformationForm)
        ' As with the other lookups, the route text must match the server action name exactly.
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByAdditionalInformationFormAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionApplicantByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameters As String = String.Format("InvoiceTransID={0}", InvoiceTransID)
        ' The parameter key here is InvoiceTransID, matching the argument name.
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByInvoiceTransIDAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionApplicantByDebtorAsync(Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameters As String = String.Format("Debtor={0}", Debtor)
        ' The same pattern as the lookups above, keyed by Debtor.
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByDebtorAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    '获取附加信息的XML信息
    Public Async Function GetExamSessionApplicantAdditionalInformationXMLAsync(ExamSessionApplicant As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Concatenating Guid.ToString yields the same text that String.Format gives in the lookups
        ' above.
        Dim Parameters As String = "ExamSessionApplicant=" & ExamSessionApplicant.ToString
        Return Await GetObjectAsync(Of String)("ExamSessionApplicant/GetExamSessionApplicantAdditionalInformationXMLAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    '更新ExamSessionApplicantModel信息
    Public Overloads Async Function UpdateExamSessionApplicantAsync(ExamSessionApplicantModel As ExamSessionApplicantModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Context As ServerReplyContext = Await UpdateAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant", ExamSessionApplicantModel, UseMaster).ConfigureAwait(False)
        ' Skipped on failure, so a rejected update leaves the model exactly as the caller passed
        ' it.
        If Context.Success Then ExamSessionApplicantModel.AcceptAllChanges()
        ' The context is returned whether or not the update succeeded, so callers must check
        ' Success themselves.
        Return Context
    End Function

End Class
