' Loads the booking lines that match one Guid key (academic year, activity rate, audition time
' slot or booking) into this collection. Each method builds a new BookingLineProxy with the
' collection's UseMaster setting and awaits the server reply. It then passes the reply to
' LoadListAsync and loads lookups unless IsDependancyViewModel is set. Finally it returns the
' unchanged reply to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class BookingLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingLineViewModel)



    ''' <summary>
    ''' ClearList is only forwarded to LoadListAsync, so whether existing items are kept is decided
    ''' there.
    ''' </summary>
    Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.BookingLineModel))
        Dim LServerReply As Core.ServerModelListReplyContext(Of Models.BookingLineModel) = Await New DataProxy.BookingLineProxy(Me.UseMaster, False).GetBookingLineModelListByAcademicYearAsync(AcademicYear)

        ' Items are loaded before lookups, so LookupsLoaded is set only after the list has been
        ' filled; the reply is not checked here before loading.
        Await LoadListAsync(LServerReply, ClearList)
        ' When IsDependancyViewModel is set, lookups are skipped and LookupsLoaded keeps its
        ' previous value.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return LServerReply
    End Function

    ''' <summary>
    ''' Same load-then-lookups sequence as the academic-year query, keyed on the activity rate.
    ''' </summary>
    Public Async Function GetItemsByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.BookingLineModel))
        Dim LServerReply As Core.ServerModelListReplyContext(Of Models.BookingLineModel) = Await New DataProxy.BookingLineProxy(Me.UseMaster, False).GetBookingLineModelListByActivityRateAsync(ActivityRate)

        Await LoadListAsync(LServerReply, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return LServerReply
    End Function

    ''' <summary>
    ''' Same sequence, keyed on the audition time slot.
    ''' </summary>
    Public Async Function GetItemsByAuditionTimeSlotAsync(AuditionTimeSlot As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.BookingLineModel))
        Dim LServerReply As Core.ServerModelListReplyContext(Of Models.BookingLineModel) = Await New DataProxy.BookingLineProxy(Me.UseMaster, False).GetBookingLineModelListByAuditionTimeSlotAsync(AuditionTimeSlot)

        Await LoadListAsync(LServerReply, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return LServerReply
    End Function

    ''' <summary>
    ''' Same sequence, keyed on the owning booking's ID.
    ''' </summary>
    Public Async Function GetItemsByBookingIDAsync(BookingID As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.BookingLineModel))
        Dim LServerReply As Core.ServerModelListReplyContext(Of Models.BookingLineModel) = Await New DataProxy.BookingLineProxy(Me.UseMaster, False).GetBookingLineModelListByBookingIDAsync(BookingID)

        Await LoadListAsync(LServerReply, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return LServerReply
    End Function

End Class
