Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.Extentions

Partial Public Class GroupMemberViewModel
    Public Overrides Async Function GetPupilActivityAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.GetPupilActivityAsync
    End Function

End Class
