' Fetches booking lines filtered by one Guid key through a new BookingLineProxy, then loads them
' into this collection. All four methods follow the same order: query the proxy, pass the reply to
' LoadListAsync, and then, unless the collection is a dependency view model, await
' LoadLookupsAsync and store its result in LookupsLoaded. The proxy reply is returned to the
' caller after the list has loaded.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class BookingLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingLineViewModel)

#Region "Get Items Lists Asynchronously"

    Public Async Function GetItemsByExamSessionTimeSlotAsync(ExamSessionTimeSlot As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        ' A fresh proxy is built on each call, so the current UseMaster value applies to each
        ' fetch.
        Dim dataProxy As New BookingLineProxy(Me.UseMaster, False)

        Dim tmListRes = Await dataProxy.GetBookingLineModelListByExamSessionTimeSlotAsync(ExamSessionTimeSlot)

        ' The list is loaded before any lookups are requested; when ClearList is omitted, False is
        ' passed on.
        Await Me.LoadListAsync(tmListRes, ClearList)
        ' Dependency view models skip lookup loading, leaving LookupsLoaded unchanged.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        ' The caller gets the full proxy reply, not just the loaded items.
        Return tmListRes
    End Function

    ''' <summary>
    ''' This uses the same fetch, load and lookup sequence, keyed by parent booking line ID.
    ''' </summary>
    Public Async Function GetItemsByParentBookingLineIDAsync(ParentBookingLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim dataProxy As New BookingLineProxy(Me.UseMaster, False)

        Dim tmListRes = Await dataProxy.GetBookingLineModelListByParentBookingLineIDAsync(ParentBookingLineID)

        Await Me.LoadListAsync(tmListRes, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return tmListRes
    End Function

    ''' <summary>
    ''' This uses the same sequence, keyed by additional information form.
    ''' </summary>
    Public Async Function GetItemsByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim dataProxy As New BookingLineProxy(Me.UseMaster, False)

        Dim tmListRes = Await dataProxy.GetBookingLineModelListByAdditionalInformationFormAsync(AdditionalInformationForm)

        Await Me.LoadListAsync(tmListRes, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return tmListRes
    End Function

    ''' <summary>
    ''' This uses the same sequence, keyed by resource group.
    ''' </summary>
    Public Async Function GetItemsByResourceGroupAsync(ResourceGroup As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim dataProxy As New BookingLineProxy(Me.UseMaster, False)

        Dim tmListRes = Await dataProxy.GetBookingLineModelListByResourceGroupAsync(ResourceGroup)

        Await Me.LoadListAsync(tmListRes, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return tmListRes
    End Function

#End Region

End Class
