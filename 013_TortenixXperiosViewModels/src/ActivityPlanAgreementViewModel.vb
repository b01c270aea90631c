''' <summary>
''' The agreement a school books an activity plan under for one year: the SLA it comes under, the
''' year, and the bookings made for the plan's activity in that year.
''' </summary>
Public Class ActivityPlanAgreementViewModel

    Private ReadOnly m_ActivityPlanViewModel As ActivityPlanViewModel

    Public Sub New(ActivityPlanViewModel As ActivityPlanViewModel)
        m_ActivityPlanViewModel = ActivityPlanViewModel
    End Sub

    Public Property SLA As Guid

    Public Property AcademicYear As Guid

    Public Property FinancialYear As Integer

    Public Property BookingViewModelCollection As IEnumerable(Of BookingViewModel)

    ''' <summary>
    ''' The bookings with a line for the plan's activity among the booking lines of the year.
    ''' </summary>
    Friend Async Function LoadBookingsAsync() As Task(Of ServerReplyContext)
        Dim Lines = Await New BookingLineProxy(m_ActivityPlanViewModel.UseMaster).GetBookingLineModelListByAcademicYearAsync(AcademicYear)
        If Not Lines.Success Then Return Lines.ToServerReplyContext
        Dim Bookings As New BookingViewModelCollection(m_ActivityPlanViewModel.RootViewModel, m_ActivityPlanViewModel)
        For Each BookingID In Lines.ModelList.Where(Function(x) x.ActivityID = m_ActivityPlanViewModel.Activity).Select(Function(x) x.BookingID).Distinct()
            Dim Booking = Await New BookingProxy(m_ActivityPlanViewModel.UseMaster).GetBookingModelAsync(BookingID, 0)
            If Not Booking.Success Then Return Booking.ToServerReplyContext
            Dim Added As New BookingViewModel(Bookings, True, Booking.Model)
        Next
        BookingViewModelCollection = Bookings.VmList
        Return New ServerReplyContext
    End Function

End Class
