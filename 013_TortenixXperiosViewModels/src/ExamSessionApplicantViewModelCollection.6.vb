' Fetches exam session applicant lists from the server, each method filtered by one Guid key, and
' loads the reply into this collection. Every method keeps the same order: a fresh
' ExamSessionApplicantProxy request, then LoadListAsync with the caller's ClearList flag, then
' lookups unless the collection is a dependency view model, and finally the reply is returned.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModelCollection

    Public Async Function GetItemsByExamSessionGradeAsync(ExamSessionGrade As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' A new proxy is created for each call from the collection's UseMaster setting, so no
        ' proxy state carries between requests.
        Dim aRet As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await (New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByExamSessionGradeAsync(ExamSessionGrade))
        Await Me.LoadListAsync(aRet, ClearList)
        ' Lookups load only after the list and are skipped for a dependency view model, in which
        ' case LookupsLoaded keeps its previous value.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        ' Returning the reply lets callers inspect the server's answer after it has been passed to
        ' LoadListAsync.
        Return aRet
    End Function


    Public Async Function GetItemsByExamSessionTimeSlotAsync(ExamSessionTimeSlot As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim aRet As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await (New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByExamSessionTimeSlotAsync(ExamSessionTimeSlot))
        Await Me.LoadListAsync(aRet, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return aRet
    End Function


    Public Async Function GetItemsByInterestSourceAsync(InterestSource As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim aRet As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await (New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByInterestSourceAsync(InterestSource))
        Await Me.LoadListAsync(aRet, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return aRet
    End Function


    ''' <summary>
    ''' Same sequence as the methods above, with the list filtered by the given LeaveReason Guid.
    ''' </summary>
    Public Async Function GetItemsByLeaveReasonAsync(LeaveReason As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim aRet As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await (New ExamSessionApplicantProxy(Me.UseMaster, False).GetExamSessionApplicantModelListByLeaveReasonAsync(LeaveReason))
        Await Me.LoadListAsync(aRet, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return aRet
    End Function

End Class
