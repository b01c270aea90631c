' Carries a named event's activity Guid and its start and end times.
Imports System.Windows
Public Class ScheduleEventArgs
	Property EventName As String
	Property Activity As Guid
	Property StartDateTime As Date
	Property EndDateTime As Date
End Class
