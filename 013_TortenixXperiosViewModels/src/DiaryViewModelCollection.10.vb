' Loads diary view models filtered by one related record's Guid, with one method per relation:
' consultation event booking, consultation event session, original diary and event delegate. Each
' method builds a DiaryProxy, awaits the filtered list, hands the reply to LoadListAsync and only
' then loads lookups, so lookups always follow the list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

    ''' <summary>
    ''' Returns the proxy's reply unchanged after loading it, so callers can inspect it; ClearList
    ''' is passed straight to LoadListAsync.
    ''' </summary>
    Async Function GetItemsByConsultationEventBookingAsync(ByVal ConsultationEventBooking As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' A fresh proxy is made on every call, taking the collection's current UseMaster value.
        Dim DataProxy As New DiaryProxy(UseMaster, False)
        Dim Result = Await DataProxy.GetDiaryModelListByConsultationEventBookingAsync(ConsultationEventBooking)
        Await LoadListAsync(Result, ClearList)
        ' Dependency view models skip lookup loading, leaving LookupsLoaded at whatever it held
        ' before.
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return Result
    End Function

    Async Function GetItemsByConsultationEventSessionAsync(ByVal ConsultationEventSession As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim DataProxy As New DiaryProxy(UseMaster, False)
        Dim Result = Await DataProxy.GetDiaryModelListByConsultationEventSessionAsync(ConsultationEventSession)
        Await LoadListAsync(Result, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Same flow, filtered by the diary's OriginalDiaryID.
    ''' </summary>
    Async Function GetItemsByOriginalDiaryIDAsync(ByVal OriginalDiaryID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim DataProxy As New DiaryProxy(UseMaster, False)
        Dim Result = Await DataProxy.GetDiaryModelListByOriginalDiaryIDAsync(OriginalDiaryID)
        Await LoadListAsync(Result, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Same flow, filtered by event delegate.
    ''' </summary>
    Async Function GetItemsByEventDelegateAsync(ByVal EventDelegate As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim DataProxy As New DiaryProxy(UseMaster, False)
        Dim Result = Await DataProxy.GetDiaryModelListByEventDelegateAsync(EventDelegate)
        Await LoadListAsync(Result, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return Result
    End Function

End Class
