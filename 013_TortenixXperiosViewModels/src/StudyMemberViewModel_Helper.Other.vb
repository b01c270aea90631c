Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.OpenAI
Imports System.Runtime.CompilerServices

Partial Public Class StudyMemberViewModel

    Private Async Function LoadWebLinksChildAsync() As task
        Dim wReply As ServerReplyContext = Await Me.LoadWebLinksAsync()
    End Function

End Class
