' Fetches service requests filtered by one Guid key (prospectus item, resource, resource group or
' service type) and loads them into this collection. Each public method asks a new
' ServiceRequestProxy, built with UseMaster, for the list, then passes the reply to LoadListAsync.
' Unless this is a dependency view model, each method then loads lookups and stores the outcome in
' LookupsLoaded. The server reply is returned unchanged.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModelCollection


    ''' <summary>
    ''' ClearList defaults to False here, so repeated calls add to VmList unless the caller asks for
    ''' a clear.
    ''' </summary>
    Public Async Function GetItemsByProspectusItemAsync(ProspectusItem As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))

        'Get items for this prospectus item
        Dim ServerReply = Await New ServiceRequestProxy(UseMaster, False).GetServiceRequestModelListByProspectusItemAsync(ProspectusItem)

        'Load collection
        Await LoadListAsync(ServerReply, ClearList)

        ' Lookups load even when the reply failed; dependency view models skip this step.
        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' Callers must check Success themselves, because a failed reply leaves the collection
        ' untouched without raising an error.
        Return ServerReply

    End Function


    Public Async Function GetItemsByResourceIDAsync(ResourceID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))

        'Get items for this resource
        Dim ServerReply = Await New ServiceRequestProxy(UseMaster, False).GetServiceRequestModelListByResourceIDAsync(ResourceID)

        'Load collection
        Await LoadListAsync(ServerReply, ClearList)

        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function


    Public Async Function GetItemsByResourceGroupAsync(ResourceGroup As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))

        'Get items for this resource group
        Dim ServerReply = Await New ServiceRequestProxy(UseMaster, False).GetServiceRequestModelListByResourceGroupAsync(ResourceGroup)

        'Load collection
        Await LoadListAsync(ServerReply, ClearList)

        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByServiceTypeAsync(ServiceType As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))

        'Get items for this service type
        Dim ServerReply = Await New ServiceRequestProxy(UseMaster, False).GetServiceRequestModelListByServiceTypeAsync(ServiceType)

        'Load collection
        Await LoadListAsync(ServerReply, ClearList)

        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ServiceRequestModel), Optional ClearList As Boolean = True) As Task

        ' On a failed reply nothing is cleared, created or notified.
        If ServerReply.Success = True Then

            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each Item In ServerReply.ModelList
                ' Each view model finishes its data load before the next starts, following
                ' ModelList order.
                Await New ServiceRequestViewModel(Me, True, Item, Nothing, False).InitialiseDataloadAsync()
            Next

            ' Notifications are raised once after the loop rather than per item, covering both the
            ' full and filtered lists.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

    End Function


End Class
