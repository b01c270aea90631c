''' <summary>
''' Picks the day, week, month, diary-list or Gantt view by integer value.
''' </summary>
Public Enum enumCurrentView As Integer
    DayView = 0
    WeekView = 1
    MonthView = 2
    DiaryListView = 3
    GanttView = 4
End Enum
