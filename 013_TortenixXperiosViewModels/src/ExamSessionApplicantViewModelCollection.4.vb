' Each method fetches the exam session applicant list filtered by one Guid key through a new
' proxy, passes the reply to LoadListAsync, then refreshes lookups unless the collection is a
' dependency view model. The methods share this flow and return the raw server reply to the
' caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModelCollection

    Public Async Function GetItemsByBursary1Async(Bursary1 As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' A fresh proxy is built on every call from the current UseMaster value, so a change to
        ' UseMaster applies to the next fetch.
        Dim oServerReply = Await (New ExamSessionApplicantProxy(UseMaster, False)).GetExamSessionApplicantModelListByBursary1Async(Bursary1)

        Await LoadListAsync(oServerReply, ClearList)

        ' When IsDependancyViewModel is True, lookups are skipped and LookupsLoaded keeps its
        ' earlier value.
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' The reply is returned after loading, so callers can inspect it themselves.
        Return oServerReply
    End Function
    Public Async Function GetItemsByBursary2Async(Bursary2 As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' Same flow as GetItemsByBursary1Async, keyed on Bursary2.
        Dim oServerReply = Await (New ExamSessionApplicantProxy(UseMaster, False)).GetExamSessionApplicantModelListByBursary2Async(Bursary2)

        Await LoadListAsync(oServerReply, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return oServerReply
    End Function
    Public Async Function GetItemsByBookerAsync(Booker As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' Same flow, keyed on Booker.
        Dim oServerReply = Await (New ExamSessionApplicantProxy(UseMaster, False)).GetExamSessionApplicantModelListByBookerAsync(Booker)

        Await LoadListAsync(oServerReply, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return oServerReply
    End Function
    Public Async Function GetItemsByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' Same flow, keyed on Debtor.
        Dim oServerReply = Await (New ExamSessionApplicantProxy(UseMaster, False)).GetExamSessionApplicantModelListByDebtorAsync(Debtor)

        Await LoadListAsync(oServerReply, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return oServerReply
    End Function

End Class
