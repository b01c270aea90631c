' Fills this collection with non-working time lookup entries fetched from the server, filtered by
' academic year, contact, leave type or service type. Each of the four methods follows the same
' path: it optionally empties VmList, opens a NonWorkingTimeProxy and awaits the matching lookup
' call. On failure it hands back the proxy's reply converted to a ServerReplyContext. On success
' each returned LKNonWorkingTimeModel is wrapped in an LKNonWorkingTimeViewModel, passed to a new
' NonWorkingTimeViewModel built with this collection as its first argument, and initialised in
' turn. ClearList chooses between replacing the list and appending to it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class NonWorkingTimeViewModelCollection
    Inherits ListBaseViewModelCollection(Of NonWorkingTimeViewModel)

    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so in replace mode a failed lookup returns with
        ' the list already empty.
        If ClearList Then Me.VmList.Clear()

        ' The Using block disposes the proxy on every exit, including the early return on failure,
        ' and UseMaster is passed straight through as the proxy's first constructor argument.
        Using TheProxy As New NonWorkingTimeProxy(UseMaster, False)

            Dim TheReply As ServerLKModelListReplyContext(Of LKNonWorkingTimeModel) = Await TheProxy.NonWorkingTimeLookupByAcademicYearAsync(AcademicYear)
            If TheReply.Success = False Then Return TheReply.ToServerReplyContext

            For Each ThisLookup As LKNonWorkingTimeModel In TheReply.ModelList
                ' In append mode, an entry whose NonWorkingTime is already listed is skipped. In
                ' replace mode there is no check, so duplicates within one reply are not filtered.
                If ClearList = False AndAlso VmList.Any(Function(m) m.NonWorkingTime = ThisLookup.NonWorkingTime) Then Continue For
                ' The new view model is not kept in a local here; Me goes to its constructor, and
                ' each one is awaited before the next starts, so entries are initialised one at a
                ' time in reply order.
                Await New NonWorkingTimeViewModel(Me, True, Nothing, New LKNonWorkingTimeViewModel With {.LKNonWorkingTimeModel = ThisLookup}, False).InitialiseDataloadAsync()
            Next

        End Using

        ' Success is reported with a new ServerReplyContext rather than the proxy's reply.
        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        Using TheProxy As New NonWorkingTimeProxy(UseMaster, False)

            Dim TheReply As ServerLKModelListReplyContext(Of LKNonWorkingTimeModel) = Await TheProxy.NonWorkingTimeLookupByContactIDAsync(ContactID)
            If TheReply.Success = False Then Return TheReply.ToServerReplyContext

            For Each ThisLookup As LKNonWorkingTimeModel In TheReply.ModelList
                ' For example, with ClearList False and VmList already holding NonWorkingTime A, a
                ' reply of A and B builds only B.
                If ClearList = False AndAlso VmList.Any(Function(m) m.NonWorkingTime = ThisLookup.NonWorkingTime) Then Continue For
                Await New NonWorkingTimeViewModel(Me, True, Nothing, New LKNonWorkingTimeViewModel With {.LKNonWorkingTimeModel = ThisLookup}, False).InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Same flow as the lookups above, keyed on the leave type Guid.
    ''' </summary>
    Public Async Function GetLookupByLeaveTypeAsync(LeaveType As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        Using TheProxy As New NonWorkingTimeProxy(UseMaster, False)

            Dim TheReply As ServerLKModelListReplyContext(Of LKNonWorkingTimeModel) = Await TheProxy.NonWorkingTimeLookupByLeaveTypeAsync(LeaveType)
            If TheReply.Success = False Then Return TheReply.ToServerReplyContext

            For Each ThisLookup As LKNonWorkingTimeModel In TheReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(m) m.NonWorkingTime = ThisLookup.NonWorkingTime) Then Continue For
                Await New NonWorkingTimeViewModel(Me, True, Nothing, New LKNonWorkingTimeViewModel With {.LKNonWorkingTimeModel = ThisLookup}, False).InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Same flow again, using the proxy's service type lookup.
    ''' </summary>
    Public Async Function GetLookupByServiceTypeAsync(ServiceType As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        Using TheProxy As New NonWorkingTimeProxy(UseMaster, False)

            Dim TheReply As ServerLKModelListReplyContext(Of LKNonWorkingTimeModel) = Await TheProxy.NonWorkingTimeLookupByServiceTypeAsync(ServiceType)
            If TheReply.Success = False Then Return TheReply.ToServerReplyContext

            For Each ThisLookup As LKNonWorkingTimeModel In TheReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(m) m.NonWorkingTime = ThisLookup.NonWorkingTime) Then Continue For
                Await New NonWorkingTimeViewModel(Me, True, Nothing, New LKNonWorkingTimeViewModel With {.LKNonWorkingTimeModel = ThisLookup}, False).InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext

    End Function

End Class
