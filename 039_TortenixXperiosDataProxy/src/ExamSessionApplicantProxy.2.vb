' Fetches lists of exam session applicant models filtered by one related record's GUID. Each
' method formats its GUID into a single key=value request string and passes it, with a route whose
' last segment is the method name minus "Async", to the proxy's GetModelListAsync. The methods
' keep no state of their own and need no call order.
Imports System.Net.Http
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

#Region "Custom Method"

    Public Async Function GetExamSessionApplicantModelListByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' The request is the key, "=", then the GUID in its default hyphenated form. For
        ' example, "DiscountCodeID=" (15 chars) + 36 = 51 characters.
        Dim RequestString As String = $"DiscountCodeID={DiscountCodeID}"
        ' ConfigureAwait(False) lets the rest of the method resume off the caller's
        ' synchronization context. The reply comes back unchanged, so any check for success or an
        ' empty list falls to the caller.
        Return Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByDiscountCodeID", RequestString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Each filter below builds the same key=value string, changing only the key and the route.
    ''' </summary>
    Public Async Function GetExamSessionApplicantModelListByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim RequestString As String = $"InvoiceTransID={InvoiceTransID}"
        ' The route and the key must change together. A key that doesn't match the route's filter
        ' gives a request that no longer names the field the route expects.
        Return Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByInvoiceTransID", RequestString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This key, like the next three, has no "ID" suffix. The key text is a literal, so renaming
    ''' the parameter leaves the request unchanged.
    ''' </summary>
    Public Async Function GetExamSessionApplicantModelListByExamCentreAsync(ExamCentre As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim RequestString As String = $"ExamCentre={ExamCentre}"
        Return Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByExamCentre", RequestString).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionApplicantModelListByExamSessionAsync(ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim RequestString As String = $"ExamSession={ExamSession}"
        Return Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByExamSession", RequestString).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionApplicantModelListByExamSessionGradeAsync(ExamSessionGrade As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim RequestString As String = $"ExamSessionGrade={ExamSessionGrade}"
        Return Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByExamSessionGrade", RequestString).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionApplicantModelListByExamSessionTimeSlotAsync(ExamSessionTimeSlot As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim RequestString As String = $"ExamSessionTimeSlot={ExamSessionTimeSlot}"
        ' The format is identical across all six methods, so the output differs only by key and
        ' route.
        Return Await Me.GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByExamSessionTimeSlot", RequestString).ConfigureAwait(False)
    End Function

#End Region

End Class
