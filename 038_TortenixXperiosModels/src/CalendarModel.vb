''' <summary>
''' One session of an activity plan's draw calendar (013 TuitionApplicantViewModel.LoadDiaryAsync):
''' a working session on weekdays or at the weekend.
''' </summary>
Public Class CalendarModel

    Public Enum CalendarTypeEnum
        Working
        Teaching
    End Enum

    Public Property CalendarModelType As CalendarTypeEnum
    Public Property Weekend As Boolean

End Class
