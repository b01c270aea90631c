''' <summary>
''' Declares no members of its own, so all its behavior is inherited from LKBaseView.
''' </summary>
Public Class LKIssueTeamView
    Inherits LKBaseView

End Class
