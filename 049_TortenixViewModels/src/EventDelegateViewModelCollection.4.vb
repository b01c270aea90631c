Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy

Partial Public Class EventDelegateViewModelCollection
    Inherits PupilActivityViewModelCollection


#Region " 'By' Functions "

    ''' <summary>
    ''' Asynchronusly populates the list with PupilActivityViewModels whose Bursary2 matches the passed value,
    ''' and returns a 'reply'.
    ''' </summary>
    ''' <param name="Bursary2">Specifies the Bursary2 value to be used in the database query</param>
    <System.Diagnostics.DebuggerStepThrough()>
    Async Function GetItemsByBursary2(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))


        ' Get data access
        Dim prx As New EventDelegateProxy

        ' The list is loaded from this reply before the lookups are awaited, so if LoadLookups
        ' throws, the list already holds the new rows.
        Dim Reply As ServerModelListReplyContext(Of EventDelegateModel) = Await prx.GetEventDelegateByBursary2Async(Bursary2, False)

        'Load whole List with entity-values (no cache-lookup because the ItemViewModels are still considered 'detatched')
        Me.LoadList(Reply)

        ' Check Lookups loaded
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookups()

        ' The reply is returned as received so the caller can check it. LookupsLoaded is set again
        ' on every call when IsDependancyViewModel is False, and is left unchanged otherwise.
        Return Reply
    End Function
#End Region

#Region " 'By' Functions "

    ''' <summary>
    ''' Asynchronusly populates the list with PupilActivityViewModels whose DiscountCodeID matches the passed value,
    ''' and returns a 'reply'.
    ''' </summary>
    ''' <param name="DiscountCodeID">Specifies the DiscountCodeID value to be used in the database query</param>
    <System.Diagnostics.DebuggerStepThrough()>
    Async Function GetItemsByDiscountCodeID(DiscountCodeID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))


        ' Get data access
        Dim prx As New EventDelegateProxy

        ' Same order as GetItemsByBursary2: the list first, then the lookups, which are skipped
        ' when IsDependancyViewModel is True.
        Dim Reply As ServerModelListReplyContext(Of EventDelegateModel) = Await prx.GetEventDelegateByDiscountCodeIDAsync(DiscountCodeID, False)

        'Load whole List with entity-values (no cache-lookup because the ItemViewModels are still considered 'detatched')
        Me.LoadList(Reply)

        ' Check Lookups loaded
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookups()

        Return Reply
    End Function
#End Region

#Region " 'By' Functions "

    ''' <summary>
    ''' Asynchronusly populates the list with PupilActivityViewModels whose LeaveReason matches the passed value,
    ''' and returns a 'reply'.
    ''' </summary>
    ''' <param name="LeaveReason">Specifies the LeaveReason value to be used in the database query</param>
    <System.Diagnostics.DebuggerStepThrough()>
    Async Function GetItemsByLeaveReason(LeaveReason As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))


        ' Get data access
        Dim prx As New EventDelegateProxy

        ' LeaveReason is passed as a Guid key, like the other two filters, with the same False
        ' argument to the proxy.
        Dim Reply As ServerModelListReplyContext(Of EventDelegateModel) = Await prx.GetEventDelegateByLeaveReasonAsync(LeaveReason, False)

        'Load whole List with entity-values (no cache-lookup because the ItemViewModels are still considered 'detatched')
        Me.LoadList(Reply)

        ' Check Lookups loaded
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookups()

        Return Reply
    End Function
#End Region

End Class
