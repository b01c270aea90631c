Partial Public Class ucIssueTeamMembers
    Inherits UserControlBaseView
End Class
