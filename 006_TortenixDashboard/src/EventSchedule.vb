''' <summary>
''' Values of an event schedule record (tblEventSchedule) that the event code tests by name.
''' </summary>
Public Class EventSchedule

    ''' <summary>
    ''' tblEventSchedule.Status, as the event schedule grid lists it: Scheduled 0, Cancelled 1.
    ''' </summary>
    Public Enum EventScheduleStatus As Byte
        Scheduled = 0
        Cancelled = 1
    End Enum

End Class
