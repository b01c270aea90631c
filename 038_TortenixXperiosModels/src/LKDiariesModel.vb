''' <summary>
''' One diary entry as an activity plan's draw calendar reads it (013 LKDiariesViewModel): its plan
''' year, its day, and whether it is one of the plan's scheduled sessions.
''' </summary>
Public Class LKDiariesModel
    Public Property ActivityPlanYear As Guid
    Public Property EventDay As Date
    Public Property CalendarTypeFlag As Boolean
    Public Property IsSelected As Boolean
End Class
