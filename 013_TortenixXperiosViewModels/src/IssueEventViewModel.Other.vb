Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading

Partial Public Class IssueEventViewModel
    Private Async Function EnsureIssueID_IssueLKLoadedAsync_Doubles() As Task
        Await EnsureIssueID_IssueLKLoadedAsync()
    End Function

End Class
