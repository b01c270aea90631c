Imports Tortenix.Core.Models
Imports Tortenix.Core.DataProxy
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

Partial Public Class GroupMemberViewModel
    Public Async Function LoadPupilActivity() As Task
        Dim result As ServerReplyContext = Await GetPupilActivityAsync()
    End Function


End Class
