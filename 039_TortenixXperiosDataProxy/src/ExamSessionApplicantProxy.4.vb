' Wraps server calls for exam session applicants: the list queries put one or two Guid filters
' into a query string and pass it, with an "ExamSessionApplicant/..." route, to the inherited
' GetModelListAsync. The update methods send models to the "ExamSessionApplicant" route through
' UpdateModelAsync or UpdateModelListAsync. Only after the server reports success do they call
' AcceptAllChanges, which clears the models' change tracking.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Lists the exam session applicant using subject.
    ''' </summary>
    ''' <param name="Subject">The subject.</param>
    ''' <returns></returns>
    Public Async Function GetExamSessionApplicantModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' A Guid formats as hex digits and hyphens, so it can go into the query string without
        ' escaping.
        Dim Parameters As String = $"Subject={Subject}"
        Return Await GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListBySubject", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Lists the exam session applicant using subsidy.
    ''' </summary>
    ''' <param name="Subsidy">The subsidy.</param>
    ''' <returns></returns>
    Public Async Function GetExamSessionApplicantModelListBySubsidyAsync(Subsidy As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameters As String = $"Subsidy={Subsidy}"
        Return Await GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListBySubsidy", Parameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Lists the exam session applicant using v a t code.
    ''' </summary>
    ''' <param name="VATCode">The v a t code.</param>
    ''' <returns></returns>
    Public Async Function GetExamSessionApplicantModelListByVATCodeAsync(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameters As String = $"VATCode={VATCode}"
        Return Await GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByVATCode", Parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Lists the exam session applicant using invoice transaction i d exam session.
    ''' </summary>
    ''' <param name="InvoiceTransID">The invoice trans i d.</param>
    ''' <param name="ExamSession">The exam session.</param>
    ''' <returns></returns>
    Public Async Function GetExamSessionApplicantModelListByInvoiceTransIDExamSessionAsync(InvoiceTransID As Guid?, ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' When InvoiceTransID is Nothing, interpolation writes an empty value, e.g.
        ' "InvoiceTransID=&ExamSession=<guid>", so the ExamSession filter is still sent.
        Dim Parameters As String = $"InvoiceTransID={InvoiceTransID}&ExamSession={ExamSession}"
        Return Await GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByInvoiceTransIDExamSession", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function UpdateExamSessionApplicantModelAsync(ExamSessionApplicantModel As ExamSessionApplicantModel) As Task(Of ServerReplyContext)

        Dim _Reply As ServerReplyContext = Await UpdateModelAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant", ExamSessionApplicantModel).ConfigureAwait(False)
        ' Changes are accepted only on success, so after a failed update the model keeps its
        ' pending changes and can be sent again.
        If _Reply.Success Then
            ExamSessionApplicantModel.AcceptAllChanges()
        End If
        Return _Reply
    End Function
    Public Async Function UpdateExamSessionApplicantModelListAsync(ExamSessionApplicantModels As List(Of ExamSessionApplicantModel)) As Task(Of ServerReplyContext)

        ' An empty input list returns a new reply without any server call.
        If ExamSessionApplicantModels.Count <= 0 Then Return New ServerReplyContext()

        ' Only added, modified or deleted models are sent. If every model is unchanged,
        ' UpdateModelListAsync is still called, with an empty list.
        Dim UpdatingModelsList As List(Of ExamSessionApplicantModel) = ExamSessionApplicantModels.Where(Function(m As ExamSessionApplicantModel) m.IsAddedOrModified Or m.IsDeleted).ToList()

        Dim _Reply As ServerReplyContext = Await UpdateModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant", UpdatingModelsList).ConfigureAwait(False)
        If _Reply.Success Then
            ' Only the models that were actually sent, including deleted ones, have their changes
            ' accepted. Unchanged models in the input are left as they are.
            For Each _ExamSessionApplicantModel As ExamSessionApplicantModel In UpdatingModelsList
                _ExamSessionApplicantModel.AcceptAllChanges()
            Next
        End If
        Return _Reply
    End Function

End Class
