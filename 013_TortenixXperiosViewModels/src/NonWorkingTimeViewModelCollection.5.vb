' Loads non-working-time records filtered by one Guid key into this collection. Each method builds
' a new NonWorkingTimeProxy, fetches the matching list and passes the reply to LoadListAsync with
' ClearList. It then loads lookups and records the outcome in LookupsLoaded, unless the collection
' is a dependancy view model. The reply context is returned unchanged.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class NonWorkingTimeViewModelCollection
    Inherits ListBaseViewModelCollection(Of NonWorkingTimeViewModel)
#Region "Public Methods"

    Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        Dim replyContext = Await New DataProxy.NonWorkingTimeProxy(UseMaster, False).GetNonWorkingTimeModelListByAcademicYearAsync(AcademicYear)
        Await LoadListAsync(replyContext, ClearList)
        ' The list is loaded before lookups, and dependancy view models skip the lookup step,
        ' leaving LookupsLoaded as it was.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return replyContext
    End Function

    Public Async Function GetItemsByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        ' Same fetch, load and lookup sequence as the academic-year variant, keyed by contact.
        Dim replyContext = Await New DataProxy.NonWorkingTimeProxy(UseMaster, False).GetNonWorkingTimeModelListByContactIDAsync(ContactID)
        Await LoadListAsync(replyContext, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return replyContext
    End Function
    Public Async Function GetItemsByLeaveTypeAsync(LeaveType As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        ' Same sequence, keyed by leave type.
        Dim replyContext = Await New DataProxy.NonWorkingTimeProxy(UseMaster, False).GetNonWorkingTimeModelListByLeaveTypeAsync(LeaveType)
        Await LoadListAsync(replyContext, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return replyContext
    End Function

    Public Async Function GetItemsByServiceTypeAsync(ServiceType As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        ' Same sequence, keyed by service type.
        Dim replyContext = Await New DataProxy.NonWorkingTimeProxy(UseMaster, False).GetNonWorkingTimeModelListByServiceTypeAsync(ServiceType)
        Await LoadListAsync(replyContext, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return replyContext
    End Function

#End Region

End Class
