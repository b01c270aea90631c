' Fetches booking lines from the server filtered by a single Guid key (service type, subject,
' transfer source or VAT code) and turns each returned model into a view model for this
' collection. Each public fetch goes through the same sequence: proxy call, then LoadListAsync,
' then lookups unless the collection serves as a dependency, and finally the raw server reply is
' handed back to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingLineViewModel)

    Public Async Function GetItemsByServiceTypeAsync(ServiceType As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        ' ClearList defaults to False here, so by default rows from successive calls accumulate
        ' rather than replace each other.
        Dim Result As ServerModelListReplyContext(Of BookingLineModel) = Await (New BookingLineProxy(UseMaster, False)).GetBookingLineModelListByServiceTypeAsync(ServiceType)
        Await LoadListAsync(Result, ClearList)

        ' Lookups load after the list and even when the server reply failed, so LookupsLoaded is
        ' refreshed on every call.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' The reply is returned unchanged so the caller can check Success, because a failure
        ' leaves the list untouched and is not otherwise reported.
        Return Result
    End Function

    Public Async Function GetItemsBySubjectAsync(Subject As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim Result As ServerModelListReplyContext(Of BookingLineModel) = Await (New BookingLineProxy(UseMaster, False)).GetBookingLineModelListBySubjectAsync(Subject)
        Await LoadListAsync(Result, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return Result
    End Function

    Public Async Function GetItemsByTransferedFromAsync(TransferedFrom As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim Result As ServerModelListReplyContext(Of BookingLineModel) = Await (New BookingLineProxy(UseMaster, False)).GetBookingLineModelListByTransferedFromAsync(TransferedFrom)
        Await LoadListAsync(Result, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return Result
    End Function

    Public Async Function GetItemsByVATCodeAsync(VATCode As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim Result As ServerModelListReplyContext(Of BookingLineModel) = Await (New BookingLineProxy(UseMaster, False)).GetBookingLineModelListByVATCodeAsync(VATCode)
        Await LoadListAsync(Result, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return Result
    End Function

    ''' <summary>
    ''' A failed reply is ignored entirely, with no clearing and no change notifications.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of BookingLineModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success = True Then

            If ClearList = True Then
                VmList.Clear()
            End If

            ' Each view model finishes its data load before the next one is built, so rows
            ' initialise one at a time.
            For Each Model As BookingLineModel In ServerReply.ModelList
                Dim NewVM As New BookingLineViewModel(Me, True, Model, Nothing, False)
                Await NewVM.InitialiseDataloadAsync
            Next

            ' Notifications are raised once after the loop, so bound views refresh a single time
            ' rather than once per row.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If
    End Function

End Class
