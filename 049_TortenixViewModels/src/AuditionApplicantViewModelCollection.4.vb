' Fetches audition applicant records from the server filtered by one related Guid key (invoice
' transaction, Bursary2, additional information form or debtor) and feeds each reply into this
' collection. All four methods follow the same sequence: create a new AuditionApplicantProxy,
' await the matching query with the caller's dependants mask, pass the reply to LoadList, then
' load lookups unless the collection is a dependancy view model. The reply is also returned, so
' callers can inspect it after the collection has been filled.
Imports Tortenix.Core
Imports Tortenix.Core.Analytics
Imports Tortenix.Core.Collections.Generic
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.DataProxyQuery
Imports Tortenix.Core.Planner
Imports Tortenix.Core.Validation
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Threading.Tasks
Partial Public Class AuditionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection

    ''' <summary>
    ''' The dependants mask is passed to the proxy unchanged, and the third argument is False in all
    ''' four queries.
    ''' </summary>
    Public Async Function GetItemsByInvoiceTransID(InvoiceTransID As Guid, IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim Proxy As New AuditionApplicantProxy()
        With Proxy
            Dim Result As ServerModelListReplyContext(Of AuditionApplicantModel) = Await .GetAuditionApplicantByInvoiceTransIDAsync(InvoiceTransID, IncludeAuditionApplicantDependantsMask, False)
            LoadList(Result)
            ' Lookups load only after LoadList has received the reply; when IsDependancyViewModel
            ' is true, LookupsLoaded keeps its previous value.
            If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
            Return Result
        End With
    End Function

    Public Async Function GetItemsByBursary2(Bursary2 As Guid, IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim Proxy As New AuditionApplicantProxy()
        With Proxy
            Dim Result As ServerModelListReplyContext(Of AuditionApplicantModel) = Await .GetAuditionApplicantByBursary2Async(Bursary2, IncludeAuditionApplicantDependantsMask, False)
            LoadList(Result)
            If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
            Return Result
        End With
    End Function

    Public Async Function GetItemsByAdditionalInformationForm(AdditionalInformationForm As Guid, IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim Proxy As New AuditionApplicantProxy()
        With Proxy
            Dim Result As ServerModelListReplyContext(Of AuditionApplicantModel) = Await .GetAuditionApplicantByAdditionalInformationFormAsync(AdditionalInformationForm, IncludeAuditionApplicantDependantsMask, False)
            LoadList(Result)
            If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
            Return Result
        End With
    End Function

    ''' <summary>
    ''' Each call creates its own proxy, so no proxy state is shared between these methods or
    ''' between calls.
    ''' </summary>
    Public Async Function GetItemsByDebtor(Debtor As Guid, IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim Proxy As New AuditionApplicantProxy()
        With Proxy
            Dim Result As ServerModelListReplyContext(Of AuditionApplicantModel) = Await .GetAuditionApplicantByDebtorAsync(Debtor, IncludeAuditionApplicantDependantsMask, False)
            LoadList(Result)
            If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
            Return Result
        End With
    End Function

End Class
