Partial Public Class BookingViewModel

    ''' <summary>
    ''' The SLA the booking comes under and the SLA's type code, set by SLAViewModel's loaders for the
    ''' bookings of the school's plans in the SLA's year.
    ''' </summary>
    Public Property SLA As Guid

    Public Property SetupTypeCode As String

End Class
