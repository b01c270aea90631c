' Adds four queries to the applicant collection, and each one fetches the applicant models
' matching a single Guid key (Bursary1, Bursary2, Debtor or DiscountCodeID) through a new
' AuditionApplicantProxy. Every method follows the same awaited sequence. First the proxy list
' call, then LoadListAsync with the reply and ClearList, then LoadLookupsAsync into LookupsLoaded
' unless IsDependancyViewModel is set. The server reply context is then returned unchanged.
#If Not REMOVE_TORTENIX_CLIENT_NAMESPACE Then
Imports Tortenix.Xperios.Client
#End If
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModelCollection


    ''' <summary>
    ''' Omitted optional arguments take their type defaults: the dependants mask becomes 0 and
    ''' ClearList becomes False, and both are passed on as given.
    ''' </summary>
    Public Async Function GetItemsByBursary1Async(Bursary1 As Guid, Optional IncludeAuditionApplicantDependantsMask As Integer = Nothing, Optional ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        ' A fresh proxy is built on every call, so UseMaster is read anew each time; the second
        ' constructor argument is always False here.
        Dim _retval = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantModelListByBursary1Async(Bursary1, IncludeAuditionApplicantDependantsMask)
        Await LoadListAsync(_retval, ClearList)

        ' When this collection is a dependency view model the lookup load is skipped, and
        ' LookupsLoaded keeps its previous value.
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' The same reply that filled the list is returned, so callers can inspect the server
        ' result.
        Return _retval
    End Function

    Public Async Function GetItemsByBursary2Async(Bursary2 As Guid, Optional IncludeAuditionApplicantDependantsMask As Integer = Nothing, Optional ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim _retval = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantModelListByBursary2Async(Bursary2, IncludeAuditionApplicantDependantsMask)
        Await LoadListAsync(_retval, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return _retval
    End Function

    Public Async Function GetItemsByDebtorAsync(Debtor As Guid, Optional IncludeAuditionApplicantDependantsMask As Integer = Nothing, Optional ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim _retval = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantModelListByDebtorAsync(Debtor, IncludeAuditionApplicantDependantsMask)
        Await LoadListAsync(_retval, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return _retval
    End Function

    ''' <summary>
    ''' Same sequence as the bursary queries, keyed on the discount code instead.
    ''' </summary>
    Public Async Function GetItemsByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional IncludeAuditionApplicantDependantsMask As Integer = Nothing, Optional ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim _retval = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantModelListByDiscountCodeIDAsync(DiscountCodeID, IncludeAuditionApplicantDependantsMask)
        Await LoadListAsync(_retval, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return _retval
    End Function


End Class
