''' <summary>
''' Carries a schedule (calendar) event from the view to the view model's ScheduleCommand.
''' EventName tells which event fired; ActivityList holds the activities it concerns and
''' SelectedDates the dates that were newly selected.
''' </summary>
Public Class ScheduleEventArgs
    Property EventName As String
    Property ActivityList As List(Of DiaryViewModel)
    Property SelectedDates As List(Of Date)
End Class
