' Fetches applicant models for an invoice transaction and audition through the proxy, builds and
' initialises one view model per returned model, then notifies both list properties; lookups load
' last unless the collection is a dependency view model.
Imports System.Dynamic
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModelCollection


#Region " AuditionApplicant Helpers "

    ''' <summary>
    ''' ClearList defaults to False here, so by default fetched items are appended to the current
    ''' list; the reply is returned so callers can check Success themselves.
    ''' </summary>
    Public Async Function GetItemsByInvoiceTransIDAuditionAsync(ByVal InvoiceTransID As Guid?, ByVal Audition As Guid, Optional ByVal IncludeAuditionApplicantDependantsMask As Int32 = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        Dim ServerReply As ServerModelListReplyContext(Of AuditionApplicantModel) = Await New AuditionApplicantProxy(MyBase.UseMaster, False).GetAuditionApplicantModelListByInvoiceTransIDAuditionAsync(InvoiceTransID, Audition, IncludeAuditionApplicantDependantsMask)
        Await LoadListAsync(ServerReply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of AuditionApplicantModel), Optional ByVal ClearList As Boolean = True) As Task

        ' A failed reply leaves the list untouched and raises no notifications, though the caller
        ' still loads lookups afterwards.
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If

            For Each ApplicantModel As AuditionApplicantModel In ServerReply.ModelList
                Await New AuditionApplicantViewModel(Me, True, ApplicantModel, Nothing, False).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

#End Region


End Class
