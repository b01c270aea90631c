''' <summary>
''' Lists seven schedule layouts: day, week and work-week for two view kinds, plus month.
''' </summary>
Public Enum ScheduleViewOptionEnum

  DayViewDay = 0
  DayViewWeek = 1
  DayViewWorkWeek = 2
  MonthView = 3
  ScheduleViewDay = 4
  ScheduleViewWeek = 5
  ScheduleViewWorkWeek = 6

End Enum
