' Fetches exam session applicant models filtered by one Guid key (discount code, invoice
' transaction, exam centre or exam session) and loads them into this collection. Each method
' follows the same path: a new ExamSessionApplicantProxy built with UseMaster runs the query, then
' LoadListAsync receives the reply along with the ClearList flag, and then lookups are loaded
' unless the collection is a dependency view model. The same reply object passed to LoadListAsync
' is returned to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System


Partial Public Class ExamSessionApplicantViewModelCollection

    Public Async Function GetItemsByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim procResponse As ServerModelListReplyContext(Of ExamSessionApplicantModel)

        ' A new proxy is built on every call, so UseMaster is read at call time; the second
        ' constructor argument is always False here.
        procResponse = Await New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByDiscountCodeIDAsync(DiscountCodeID)

        ' The list is loaded before the lookups. ClearList is False when the caller omits it.
        Await LoadListAsync(procResponse, ClearList)

        ' When IsDependancyViewModel is True, lookups are skipped and LookupsLoaded keeps its
        ' previous value.
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return procResponse
    End Function

    Public Async Function GetItemsByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim procResponse As ServerModelListReplyContext(Of ExamSessionApplicantModel)

        procResponse = Await New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByInvoiceTransIDAsync(InvoiceTransID)

        Await LoadListAsync(procResponse, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return procResponse
    End Function

    Public Async Function GetItemsByExamCentreAsync(ExamCentre As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim procResponse As ServerModelListReplyContext(Of ExamSessionApplicantModel)

        procResponse = Await New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByExamCentreAsync(ExamCentre)

        Await LoadListAsync(procResponse, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return procResponse
    End Function

    Public Async Function GetItemsByExamSessionAsync(ExamSession As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim procResponse As ServerModelListReplyContext(Of ExamSessionApplicantModel)

        ' Only this query differs from the other three methods; the loading steps match.
        procResponse = Await New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByExamSessionAsync(ExamSession)

        Await LoadListAsync(procResponse, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return procResponse
    End Function

End Class
