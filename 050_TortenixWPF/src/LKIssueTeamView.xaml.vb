''' <summary>
''' Declares a public view class whose body holds no code, state or handlers.
''' </summary>
Public Class LKIssueTeamView
End Class
