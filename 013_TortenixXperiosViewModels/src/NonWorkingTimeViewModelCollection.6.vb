' Loads non-working-time records from the server into VmList, filtered by academic year plus
' either a contact or a service type. Both public loaders fetch through NonWorkingTimeProxy, hand
' the reply to LoadListAsync, then load lookups only when this collection is not a dependency view
' model. LoadDependantListAsync instead merges a list the caller supplies, matching entries on
' NonWorkingTime.
Option Explicit On
Option Strict On

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class NonWorkingTimeViewModelCollection
    Inherits ListBaseViewModelCollection(Of NonWorkingTimeViewModel)


#Region "Non Working Time Specific Data Loading Methods"

    Public Async Function GetItemsByAcademicYearContactIDAsync(AcademicYear As Guid, ContactID As Guid?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        ' Get our Model List from the Server
        Dim ServerReply As ServerModelListReplyContext(Of NonWorkingTimeModel) = Await New NonWorkingTimeProxy(Me.UseMaster).GetNonWorkingTimeModelListByAcademicYearContactIDAsync(AcademicYear, ContactID)
        Await Me.LoadListAsync(ServerReply, ClearList)
        ' This runs even when the reply failed. The reply is returned so the caller can check
        ' Success.
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ServerReply
    End Function

    Public Async Function GetItemsByAcademicYearServiceTypeAsync(AcademicYear As Guid, ServiceType As Guid?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        ' Get our Model List from the Server
        Dim ServerReply As ServerModelListReplyContext(Of NonWorkingTimeModel) = Await New NonWorkingTimeProxy(Me.UseMaster).GetNonWorkingTimeModelListByAcademicYearServiceTypeAsync(AcademicYear, ServiceType)
        Await Me.LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ServerReply
    End Function

    ''' <summary>
    ''' Both public callers pass ClearList explicitly, so their default of False (append) applies
    ''' rather than this True.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of NonWorkingTimeModel), Optional ClearList As Boolean = True) As Task
        ' A failed reply leaves VmList untouched, raises no change events and ignores ClearList.
        If ServerReply.Success Then
            If ClearList Then Me.VmList.Clear()
            For Each Item In ServerReply.ModelList
                ' Each model is wrapped with this collection as parent, and each load is awaited
                ' in turn, so items initialise one at a time in server order.
                Await New NonWorkingTimeViewModel(Me, True, Item, Nothing, False).InitialiseDataloadAsync
            Next
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Entries are matched on NonWorkingTime, so calling this again updates items instead of
    ''' duplicating them. Items missing from ItemList stay in VmList, and no change events are
    ''' raised here.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As System.Collections.Generic.List(Of NonWorkingTimeModel)) As Task
        Dim VMItem As NonWorkingTimeViewModel
        For Each Item In ItemList
            ' If several entries share a NonWorkingTime value, only the first one is updated.
            VMItem = (From i In Me.VmList Where CBool(i.NonWorkingTime = Item.NonWorkingTime)).FirstOrDefault
            If VMItem Is Nothing Then
                VMItem = New NonWorkingTimeViewModel(Me, True, Item)
            Else
                VMItem.ItemModel = Item
            End If
            ' The data load runs before the linked tables are fetched for each item.
            Await VMItem.InitialiseDataloadAsync
            Await VMItem.GetLinkedTablesAsync

        Next

    End Function

#End Region


End Class
